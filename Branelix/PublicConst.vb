' Holds the program's shared constants and no executable code: every member of the module is a
' Const, so nothing here holds state that can change at run time. Column captions for the fee,
' material and quota grids come in parallel sets: a caption text, a 1-based column number and a
' spreadsheet column letter. Keeping those three sets aligned is what ties a header to its
' position. The rest covers file type codes, key-path segments, folder and report file names,
' number formats, classification labels, fee names, and the names of menu and toolbar items.
Option Explicit On 
Imports System.Data.OleDb


''' <summary>
''' Because this is a Module, its public constants can be used anywhere in the project without the
''' module name in front.
''' </summary>
Module PublicConst
    ''' <summary>
    ''' Each file type has a numeric code and a three-letter tag with the same suffix, e.g. gi_SHT =
    ''' 3 pairs with gs_SHT = "SHT"; the report file names further down end in ".sht", the same
    ''' letters.
    ''' </summary>
    Public Const gi_JZP As Short = 1
    Public Const gi_MDB As Short = 2
    Public Const gi_SHT As Short = 3
    Public Const gs_JZP = "JZP"
    Public Const gs_MDB = "MDB"
    Public Const gs_SHT = "SHT"

    ''' <summary>
    ''' ThisApp has the form of a registry subkey path, and the names after it are single segment
    ''' names; nothing in this module joins them into one path.
    ''' </summary>
    Public Const ThisApp = "Software\Branelix"
    Public Const ThisSet = "Settings"
    Public Const ThisRecentFile = "RecentFile"
    Public Const ThisCurrent = "Current"

    Public Const ThisAdd = "Add"
    Public Const ThisJs = "Js"
    Public Const ThisDisp = "Disp"

    Public Const ThisDe = "De"
    Public Const ThisCltc = "Cltc"
    Public Const ThisFyqd = "Fyqd"
    Public Const ThisZb = "Zb"

    Public Const gsVer = "1.0"
    
    Public Const gs_HZ = "汇总"
    Public Const gs_TC = "调差"
    Public Const gs_HZTC = "汇总调差"
    '定额
    Public Const All_Num0 = "编号"
    ''' <summary>
    ''' Captions for the fee grid; iFL_ID to iFL_Data give their column numbers 1 to 5 in the same
    ''' order.
    ''' </summary>
    Public Const FL_ID = "序号"
    Public Const FL_Name = "费用名称"
    Public Const FL_GS = "计算公式"
    Public Const FL_Fl = "费率（%）"
    Public Const FL_Data = "费用金额（元）"

    Public Const iFL_ID As Short = 1
    Public Const iFL_Name As Short = 2
    Public Const iFL_GS As Short = 3
    Public Const iFL_Fl As Short = 4
    Public Const iFL_Data As Short = 5
    ''' <summary>
    ''' iFL_GS1 has no caption constant of its own, and column 6 lies beyond giFyCols = 5.
    ''' </summary>
    Public Const iFL_GS1 As Short = 6

    ''' <summary>
    ''' Only some material captions have matching iCL_/sCL_ column constants; CL_Deyy, CL_Lx,
    ''' CL_Types and CL_JJ have none.
    ''' </summary>
    Public Const CL_Type = "状态"
    Public Const CL_Xmname = "材料名称"
    Public Const CL_Dw = "单位"
    Public Const CL_Dj = "单价"
    Public Const CL_Data = "数量"
    Public Const CL_Scj = "市场价"
    Public Const CL_Zjj = "差价"
    Public Const CL_Hj = "合计"
    Public Const CL_Ly = "材料来源"
    Public Const CL_Demo = "备注"
    Public Const CL_Fn = "分类"
    Public Const CL_Deyy = "引用定额"
    Public Const CL_Lx = "所属四大材"
    Public Const CL_Types = "类型"
    Public Const CL_JJ = "计价方式"

    ''' <summary>
    ''' Column numbers are 1-based, and each iCL_ value n matches the sCL_ letter Chr(giASC_A + n -
    ''' 1), e.g. iCL_Hj = 8 gives Chr(72) = "H" = sCL_Hj. Changing one set without the other puts a
    ''' value under the wrong header.
    ''' </summary>
    Public Const iCL_Type As Short = 1
    Public Const iCL_Xmname As Short = 2
    Public Const iCL_Dw As Short = 3
    Public Const iCL_Dj As Short = 4
    Public Const iCL_Data As Short = 5
    Public Const iCL_Scj As Short = 6
    Public Const iCL_Zjj As Short = 7
    Public Const iCL_Hj As Short = 8
    Public Const iCL_Demo As Short = 9
    Public Const iCL_Fn As Short = 10
    Public Const iCL_Ly As Short = 11
    ''' <summary>
    ''' The caption list places CL_Ly before CL_Demo, but the numbers put Demo at 9, Fn at 10 and Ly
    ''' at 11, so go by the numbers; iCL_Ly1 = 12 has no caption and maps to letter "L".
    ''' </summary>
    Public Const iCL_Ly1 As Short = 12

    Public Const sCL_Type = "A"
    Public Const sCL_Xmname = "B"
    Public Const sCL_Dw = "C"
    Public Const sCL_Dj = "D"
    Public Const sCL_Data = "E"
    Public Const sCL_Scj = "F"
    Public Const sCL_Zjj = "G"
    Public Const sCL_Hj = "H"
    Public Const sCL_Demo = "I"
    Public Const sCL_Fn = "J"
    Public Const sCL_Ly = "K"
    Public Const sCL_Ly1 = "L"

    '定额
    Public Const DE_Debh = "定额编号"
    ''' <summary>
    ''' DE_Cl packs five material sub-field names into one header text, separated by double spaces.
    ''' </summary>
    Public Const DE_Xmmc = "项目名称"
    Public Const DE_Dw = "主单位"
    Public Const DE_Data = "工程量"
    Public Const DE_Jj = "基价"
    Public Const DE_Frg = "人工费"
    Public Const DE_Fcl = "材料费"
    Public Const DE_Fjx = "机械费"
    Public Const DE_Zjj = "总基价"
    Public Const DE_Zrg = "总人工费"
    Public Const DE_Zcl = "总材料费"
    Public Const DE_Zjx = "总机械费"
    Public Const DE_Tzxs = "调整系数"
    Public Const DE_Demo = "备注"
    Public Const DE_Cl = "材料  单位  单价  数量  类型"

    ''' <summary>
    ''' Quota column numbers follow the same letter rule as the material columns: iDE_Cl = 15 gives
    ''' Chr(65 + 14) = "O" = sDE_Cl.
    ''' </summary>
    Public Const iDE_Debh As Short = 1
    Public Const iDE_Xmmc As Short = 2
    Public Const iDE_Dw As Short = 3
    ''' <summary>
    ''' Number 4 has no iDE_ constant, yet sDE_Data places the quantity in column "D". The letter
    ''' set therefore covers every column from A to O, while the number set skips one.
    ''' </summary>
    Public Const iDE_Jj As Short = 5
    Public Const iDE_Frg As Short = 6
    Public Const iDE_Fcl As Short = 7
    Public Const iDE_Fjx As Short = 8
    Public Const iDE_Zjj As Short = 9
    Public Const iDE_Zrg As Short = 10
    Public Const iDE_Zcl As Short = 11
    Public Const iDE_Zjx As Short = 12
    Public Const iDE_Tzxs As Short = 13
    Public Const iDE_Demo As Short = 14
    Public Const iDE_Cl As Short = 15

    Public Const sDE_Debh = "A"
    Public Const sDE_Xmmc = "B"
    Public Const sDE_Dw = "C"
    Public Const sDE_Data = "D"
    Public Const sDE_Jj = "E"
    Public Const sDE_Frg = "F"
    Public Const sDE_Fcl = "G"
    Public Const sDE_Fjx = "H"
    Public Const sDE_Zjj = "I"
    Public Const sDE_Zrg = "J"
    Public Const sDE_Zcl = "K"
    Public Const sDE_Zjx = "L"
    Public Const sDE_Tzxs = "M"
    Public Const sDE_Demo = "N"
    Public Const sDE_Cl = "O"
    '模板摊销=10000/(C96+1)
    Public Const gsMBTXF = "模板摊销费"

    Public Const gsMBTX_G = "模板摊销钢模板"
    Public Const gsMBTX_K = "模板摊销卡具和支撑钢材"
    Public Const gsMBTX_M = "模板摊销园木"

    ''' <summary>
    ''' gsMBTXF_Data holds the 10000 numerator of the formula in the comment above.
    ''' </summary>
    Public Const gsMBTXF_Data As Single = 10000
    ''' <summary>
    ''' The three formwork materials share the suffixes G, K and M across the name, quantity, unit
    ''' and unit-price sets, so adding one needs an entry in each of the four.
    ''' </summary>
    Public Const gsMBTX_G_Data As Single = 0.9
    Public Const gsMBTX_K_Data As Single = 0.6
    Public Const gsMBTX_M_Data As Single = 6.79

    Public Const gsMBTX_G_Dw = "t"
    Public Const gsMBTX_K_Dw = "t"
    Public Const gsMBTX_M_Dw = "m3"

    ''' <summary>
    ''' Unit prices are strings already written with two decimals, the same shape gsFormat2
    ''' produces, and not numeric values.
    ''' </summary>
    Public Const gsMBTX_G_Dj = "3960.00"
    Public Const gsMBTX_K_Dj = "3960.00"
    Public Const gsMBTX_M_Dj = "500.00"

    '临时设施费
    Public Const gsLSSSF = "临时设施费"

    Public Const gsLSSS_G = "临时设施摊销钢材"
    Public Const gsLSSS_S = "临时设施摊销水泥"
    Public Const gsLSSS_M = "临时设施摊销杉原木"

    ''' <summary>
    ''' The temporary-facility materials have only names and this base value; no quantity, unit or
    ''' price constants go with them here.
    ''' </summary>
    Public Const gsLSSSF_Data As Single = 10000

    ''' <summary>
    ''' 65 is the ASCII code of "A", the base for turning a 1-based column number into its letter.
    ''' </summary>
    Public Const giASC_A As Short = 65
    ''' <summary>
    ''' "\fs" is the RTF control word for font size, which RTF gives in half-points, so 12 points is
    ''' written "\fs24".
    ''' </summary>
    Public Const gsRTFfs As String = "\fs"
    ''' <summary>
    ''' A single vertical bar character.
    ''' </summary>
    Public Const gsSX As String = "|"

    '文件目录
    Public Const gsDEKPath As String = "dek"
    ''' <summary>
    ''' Folder names are bare words without path separators, while gsAutoSave starts with a dot, the
    ''' form of a file extension.
    ''' </summary>
    Public Const gsSheetPath As String = "sheet"
    Public Const gsObjPath As String = "work"
    Public Const gsAutoSave As String = ".Auto"


    ''' <summary>
    ''' The FuLu names below are these four names with "FuLu" put in front, e.g. gsDE = "DE" and
    ''' gsFuLuDE = "FuLuDE".
    ''' </summary>
    Public Const gsDE As String = "DE"
    Public Const gsCL = "CL"
    Public Const gsDATA As String = "DATA"
    Public Const gsDIR As String = "DIR"
    'fulu
    Public Const gsFuLuDE As String = "FuLuDE"
    Public Const gsFuLuCL = "FuLuCL"
    Public Const gsFuLuDATA = "FuLuDATA"
    Public Const gsFuLuDIR = "FuLuDIR"
    Public Const gsSub = "Sub"
    Public Const gsOther = "Other"

    Public Const gsFY = "FY"
    Public Const gsZB = "ZB"
    Public Const gsPrint = "PRINT"
    Public Const giDebhLen As Short = 6
    Public Const giDebhIndex As Short = 2   '定额编号开始
    '报表
    Public Const gsSheetBranelix = "工程计价表.sht"
    ''' <summary>
    ''' Every report file name ends in ".sht", matching the gs_SHT tag.
    ''' </summary>
    Public Const gsSheetClhz = "材料汇总表.sht"
    Public Const gsSheetCltc = "材料调差表.sht"
    Public Const gsSheetFycd = "工程取费表.sht"
    Public Const gsSheetBzsm = "编制说明.sht"

    Public Const giDETableNum As Short = 4

    ''' <summary>
    ''' These are .NET custom numeric formats with three, two and one decimal places; 3.14159 gives
    ''' "3.142", "3.14" and "3.1".
    ''' </summary>
    Public Const gsFormat1 As String = "0.000"
    Public Const gsFormat2 As String = "0.00"
    Public Const gsFormat3 As String = "0.0"

    ''' <summary>
    ''' Centimetres per inch, so 10 cm is 10 / 2.54 ≈ 3.94 inches.
    ''' </summary>
    Public Const g_CM As Single = 2.54

    '工料机
    Public Const gsCLType1 = "人工"
    Public Const gsCLType2 = "材料"
    Public Const gsCLType3 = "机械"

    Public Const gs_JJ = "计价"
    Public Const gs_NJJ = "未计价"

    '调整系数
    Public Const giTzxsLen As Short = 2
    ''' <summary>
    ''' giTzxsLen matches the length of each adjustment prefix: every gsTzxs value is one character
    ''' followed by "*", two characters in all.
    ''' </summary>
    Public Const gsTzxs1 As String = "基*"
    Public Const gsTzxs2 As String = "人*"
    Public Const gsTzxs3 As String = "材*"
    Public Const gsTzxs4 As String = "机*"

    '钢材   木材 

    Public Const gsCl_GC = "钢材"
    Public Const gsCl_MC = "木材"
    Public Const gsCl_YM = "圆木"
    Public Const gsCl_SN = "水泥"

    '费用类别 gcfy

    Public Const gsFL_GZLB = "FL_GZLB"
    '工程工资   钢材  木材
    Public Const gsFL_GCLB_ZJ = "FL_GCLB_ZJ"
    ''' <summary>
    ''' Each gsFL_ value is its own constant name without the "gs" prefix, e.g. gsFL_QFJB_RG =
    ''' "FL_QFJB_RG". The ZJ and RG variants come in pairs for category, level and table.
    ''' </summary>
    Public Const gsFL_GCLB_RG = "FL_GCLB_RG"
    '取费基础  钢材  木材
    Public Const gsFL_QFJB_ZJ = "FL_QFJB_ZJ"
    Public Const gsFL_QFJB_RG = "FL_QFJB_RG"
    '   帐表     表
    Public Const gsFL_Table_ZJ = "FL_Table_ZJ"
    Public Const gsFL_Table_RG = "FL_Table_RG"

    Public Const gsFL_Name = "FL_Name"

    ''' <summary>
    ''' Five fee columns, the same count as iFL_ID through iFL_Data.
    ''' </summary>
    Public Const giFyCols As Short = 5
    '-----------------------------------工程信息
    Public Const gsJGLX_1 As String = "框架"
    Public Const gsJGLX_2 As String = "砖混"

    ''' <summary>
    ''' Classification labels are numbered from 1 in the constant names, except gsDQLB, whose
    ''' numbers start at 5 and match the class number written in the text.
    ''' </summary>
    Public Const gsGCLB_1 As String = "一类"
    Public Const gsGCLB_2 As String = "二类"
    Public Const gsGCLB_3 As String = "三类"
    Public Const gsGCLB_4 As String = "四类"
    Public Const gsGCLB_5 As String = "五类"

    Public Const gsQFJB_1 As String = "一级取费"
    Public Const gsQFJB_2 As String = "二级取费"
    Public Const gsQFJB_3 As String = "三级取费"
    Public Const gsQFJB_4 As String = "四级取费"
    Public Const gsQFJB_5 As String = "五级取费"
    Public Const gsQFJB2_1 = "Ⅰ"
    Public Const gsQFJB2_2 = "Ⅱ"
    Public Const gsQFJB2_3 = "Ⅲ"

    Public Const gsDZ_1 As String = "市区内"
    Public Const gsDZ_2 As String = "县城、镇内"
    Public Const gsDZ_3 As String = "不在市、区、县城、镇"


    ''' <summary>
    ''' Twelve project types, numbered 1 to 12 in the constant names.
    ''' </summary>
    Public Const gsGCLX_1 As String = "建筑工程"
    Public Const gsGCLX_2 As String = "筑炉工程"
    Public Const gsGCLX_3 As String = "市政工程"
    Public Const gsGCLX_4 As String = "仿古及园林工程"
    Public Const gsGCLX_5 As String = "机械土石方工程"
    Public Const gsGCLX_6 As String = "装饰工程"
    Public Const gsGCLX_7 As String = "人工土石方工程"
    Public Const gsGCLX_8 As String = "承包定额用工"
    Public Const gsGCLX_9 As String = "签证记工、零星借工"
    Public Const gsGCLX_10 As String = "安装工程"
    Public Const gsGCLX_11 As String = "给水、燃气管道安装工程"
    Public Const gsGCLX_12 As String = "维修工程"

    Public Const gsDQLB_5 As String = "五类"
    Public Const gsDQLB_6 As String = "六类"
    Public Const gsDQLB_7 As String = "七类"
    Public Const gsDQLB_8 As String = "八类"
    Public Const gsDQLB_9 As String = "九类"
    Public Const gsDQLB_10 As String = "十类"
    Public Const gsDQLB_11 As String = "十一类"


    '------------------------------------费用名称
    Public Const gsFyName_1 = "人工费调整"
    ''' <summary>
    ''' gsFyName_3 has the same text as gsLSSSF, so either constant yields the same fee name.
    ''' </summary>
    Public Const gsFyName_2 = "其它直接费"
    Public Const gsFyName_3 = "临时设施费"
    Public Const gsFyName_4 = "现场管理费"
    Public Const gsFyName_5 = "地区材料综合调整价差"
    Public Const gsFyName_6 = "施工图预算包干费"
    Public Const gsFyName_7 = "企业管理费"
    Public Const gsFyName_8 = "财务费用"
    Public Const gsFyName_9 = "劳动保险费"
    Public Const gsFyName_10 = "远地施工增加费"
    Public Const gsFyName_11 = "施工队伍迁移费"
    Public Const gsFyName_12 = "利润"
    Public Const gsFyName_13 = "定额管理费"
    Public Const gsFyName_14 = "钢筋砼预制构件增值税"
    Public Const gsFyName_15 = "金属构件增值税"
    Public Const gsFyName_16 = "木门窗增值税"
    Public Const gsFyName_17 = "税金"
    '---------------------------------费用明细
    Public Const gsFys_0 = "总基价"
    ''' <summary>
    ''' gsFys_0 to gsFys_3 repeat the texts of DE_Zjj, DE_Zrg, DE_Zcl and DE_Zjx, so a fee detail
    ''' and a quota column share one label.
    ''' </summary>
    Public Const gsFys_1 = "总人工费"
    Public Const gsFys_2 = "总材料费"
    Public Const gsFys_3 = "总机械费"
    Public Const gsFys_4 = "材料价差"
    Public Const gsFys_5 = "钢筋砼"
    Public Const gsFys_6 = "金属构件"
    Public Const gsFys_7 = "木门窗"
    Public Const gsFys_8 = "费率"

    '新建 FORM 
    Public Const tBB_DataAction_ON = "工程量的输入除以了主单位"
    ''' <summary>
    ''' Two opposite messages: one says quantity input was divided by the main unit, the other says
    ''' it was not.
    ''' </summary>
    Public Const tBB_DataAction_OFF = "工程量的输入未除以主单位"

    ''' <summary>
    ''' Windows message number of WM_CLOSE, 0x10.
    ''' </summary>
    Public Const WM_CLOSE = &H10

    ''' <summary>
    ''' Each S_ value equals the constant name without "S_", e.g. S_mnuFileOpen = "mnuFileOpen".
    ''' </summary>
    Public Const S_mnuMain As String = "mnuMain"
    Public Const S_toolbarMain As String = "toolbarMain"
    Public Const S_toolbarJs As String = "toolbarJs"
    Public Const S_mnuFile As String = "mnuFile"
    Public Const S_mnuEdit As String = "mnuEdit"
    Public Const S_mnuDe As String = "mnuDe"
    Public Const S_mnuTool As String = "mnuTool"
    Public Const S_mnuWindow As String = "mnuWindow"
    Public Const S_mnuHelp As String = "mnuHelp"

    Public Const S_cboFont As String = "cboFont"
    Public Const S_cboSize As String = "cboSize"
    Public Const S_tbbPrintView As String = "tbbPrintView"
    Public Const S_tbbPrint As String = "tbbPrint"
    Public Const S_tbbH As String = "tbbH"
    Public Const S_tbbX As String = "tbbX"
    Public Const S_tbbXH As String = "tbbXH"
    Public Const S_tbbLeft As String = "tbbLeft"
    Public Const S_tbbCent As String = "tbbCent"
    Public Const S_tbbRight As String = "tbbRight"
    Public Const S_tbbTop As String = "tbbTop"
    Public Const S_tbbCent1 As String = "tbbCent1"
    Public Const S_tbbBottom As String = "tbbBottom"
    Public Const S_tbbColor As String = "tbbColor"
    Public Const S_tbbBackColor As String = "tbbBackColor"
    Public Const S_cboLocate As String = "cboLocate"
    Public Const S_cboText As String = "cboText"
    Public Const S_tbbDataAction As String = "tbbDataAction"

    ''' <summary>
    ''' File menu items carry the mnuFile prefix, and the Edit, De, Tool, Window and Help items
    ''' below follow the same pattern with their own menu name.
    ''' </summary>
    Public Const S_mnuFileNew As String = "mnuFileNew"
    Public Const S_mnuFileNewSheet As String = "mnuFileNewSheet"
    Public Const S_mnuFileOpen As String = "mnuFileOpen"
    Public Const S_mnuFileClose As String = "mnuFileClose"
    Public Const S_mnuFileSave As String = "mnuFileSave"
    Public Const S_mnuFileSaveAs As String = "mnuFileSaveAs"
    Public Const S_mnuFileSaveAll As String = "mnuFileSaveAll"
    Public Const S_mnuFilePageSetup As String = "mnuFilePageSetup"
    Public Const S_mnuFilePrintView As String = "mnuFilePrintView"
    Public Const S_mnuFilePrint As String = "mnuFilePrint"
    Public Const S_mnuFileNewFile As String = "mnuFileNewFile"
    Public Const S_mnuFileExit As String = "mnuFileExit"

    Public Const S_mnuEditUndo As String = "mnuEditUndo"
    Public Const S_mnuEditRedo As String = "mnuEditRedo"
    Public Const S_mnuEditCut As String = "mnuEditCut"
    Public Const S_mnuEditCopy As String = "mnuEditCopy"
    Public Const S_mnuEditPaste As String = "mnuEditPaste"
    Public Const S_mnuEditFont As String = "mnuEditFont"

    Public Const S_mnuDeAdd As String = "mnuDeAdd"
    Public Const S_mnuDeTzxs As String = "mnuDeTzxs"
    Public Const S_mnuDeGcxx As String = "mnuDeGcxx"
    Public Const S_mnuDeSetH As String = "mnuDeSetH"
    Public Const S_mnuDeSetW As String = "mnuDeSetW"

    Public Const S_mnuToolCalc As String = "mnuToolCalc"
    Public Const S_mnuToolOption As String = "mnuToolOption"

    Public Const S_mnuWindowCascade As String = "mnuWindowCascade"
    Public Const S_mnuWindowTileHorizontal As String = "mnuWindowTileHorizontal"
    Public Const S_mnuWindowTileVertical As String = "mnuWindowTileVertical"
    Public Const S_mnuWindowArrangeIcons As String = "mnuWindowArrangeIcons"

    Public Const S_mnuHelpTest As String = "mnuHelpTest"
    Public Const S_mnuHelpAbout As String = "mnuHelpAbout"

    ''' <summary>
    ''' S_tbbAllHZ, S_tbbAllTC and S_tbbAllHZTC match by name the gs_HZ, gs_TC and gs_HZTC texts
    ''' near the top of the module.
    ''' </summary>
    Public Const S_tbbDelDe As String = "tbbDelDe"
    Public Const S_tbbPasteDe As String = "tbbPasteDe"
    Public Const S_tbbSetGJ As String = "tbbSetGJ"
    Public Const S_tbbSetMM As String = "tbbSetMM"
    Public Const S_tbbSetJS As String = "tbbSetJS"
    Public Const S_tbbSetCanel As String = "tbbSetCanel"
    Public Const S_tbbAllHZ As String = "tbbAllHZ"
    Public Const S_tbbAllTC As String = "tbbAllTC"
    Public Const S_tbbAllHZTC As String = "tbbAllHZTC"
    Public Const S_tbbAllCanel As String = "tbbAllCanel"
    Public Const S_tbbSetGC As String = "tbbSetGC"
    Public Const S_tbbSetJC As String = "tbbSetJC"
    Public Const S_tbbSetYM As String = "tbbSetYM"
    Public Const S_tbbSetSN As String = "tbbSetSN"
    Public Const S_tbbSetCanelFN As String = "tbbSetCanelFN"
    Public Const S_tbbSetDw As String = "tbbSetDw"

    Public Const S_tbbAddCl As String = "tbbAddCl"
    Public Const S_tbbDelCl As String = "tbbDelCl"
    Public Const S_tbbChangeCl As String = "tbbChangeCl"
    Public Const S_tbbClZH As String = "tbbClZH"

    Public Const S_tbbInsRow As String = "tbbInsRow"
    Public Const S_tbbDelRow As String = "tbbDelRow"
    Public Const S_tbbInsCol As String = "tbbInsCol"
    Public Const S_tbbDelCol As String = "tbbDelCol"

    ''' <summary>
    ''' A second pair of column insert and delete names, set apart from S_tbbInsCol and S_tbbDelCol
    ''' by the InEnd suffix.
    ''' </summary>
    Public Const S_tbbInsColInEnd As String = "tbbInsColInEnd"
    Public Const S_tbbDelColInEnd As String = "tbbDelColInEnd"

    Public Const S_tbbSetH As String = "tbbSetH"
    Public Const S_tbbSetW As String = "tbbSetW"

    Public Const S_tbbHB As String = "tbbHB"
    Public Const S_tbbNotHB As String = "tbbNotHB"

End Module
