Option Strict Off
Option Explicit On
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmMain
#Region "Windows Form Designer generated code "
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.DotNetBar1 = New DevComponents.DotNetBar.DotNetBarManager(Me.components)
        Me.mnuMain = New DevComponents.DotNetBar.Bar("mnuMain", "菜单", True)
        Me.toolbarMain = New DevComponents.DotNetBar.Bar("toolbarMain", "格式", False)
        Me.toolbarJs = New DevComponents.DotNetBar.Bar("toolbarJs", "计算", False)
        Me.mnuFile = New DevComponents.DotNetBar.ButtonItem("mnuFile", "文件(&F)")
        Me.mnuFileNew = New DevComponents.DotNetBar.ButtonItem("mnuFileNew", "新建工程(&N)...")
        Me.mnuFileNewSheet = New DevComponents.DotNetBar.ButtonItem("mnuFileNewSheet", "新建表格(&T)")
        Me.mnuFileOpen = New DevComponents.DotNetBar.ButtonItem("mnuFileOpen", "打开(&O)...")
        Me.mnuFileClose = New DevComponents.DotNetBar.ButtonItem("mnuFileClose", "关闭(&C)")
        Me.mnuFileSave = New DevComponents.DotNetBar.ButtonItem("mnuFileSave", "保存(&S)")
        Me.mnuFileSaveAs = New DevComponents.DotNetBar.ButtonItem("mnuFileSaveAs", "另存为(&A)...")
        Me.mnuFileSaveAll = New DevComponents.DotNetBar.ButtonItem("mnuFileSaveAll", "全部保存(&L)")
        Me.mnuFilePageSetup = New DevComponents.DotNetBar.ButtonItem("mnuFilePageSetup", "页面设置(&U)...")
        Me.mnuFilePrintView = New DevComponents.DotNetBar.ButtonItem("mnuFilePrintView", "打印预览(&V)")
        Me.mnuFilePrint = New DevComponents.DotNetBar.ButtonItem("mnuFilePrint", "打印(&P)...")
        Me.mnuFileNewFile = New DevComponents.DotNetBar.ButtonItem("mnuFileNewFile", "最近的文件(&F)")
        Me.mnuFileExit = New DevComponents.DotNetBar.ButtonItem("mnuFileExit", "退出(&X)")
        Me.mnuEdit = New DevComponents.DotNetBar.ButtonItem("mnuEdit", "编辑(&E)")
        Me.mnuEditUndo = New DevComponents.DotNetBar.ButtonItem("mnuEditUndo", "撤消(&U)")
        Me.mnuEditRedo = New DevComponents.DotNetBar.ButtonItem("mnuEditRedo", "重复(&R)")
        Me.mnuEditCut = New DevComponents.DotNetBar.ButtonItem("mnuEditCut", "剪切(&T)")
        Me.mnuEditCopy = New DevComponents.DotNetBar.ButtonItem("mnuEditCopy", "复制(&C)")
        Me.mnuEditPaste = New DevComponents.DotNetBar.ButtonItem("mnuEditPaste", "粘贴(&P)")
        Me.mnuEditFont = New DevComponents.DotNetBar.ButtonItem("mnuEditFont", "字体(&F)...")
        Me.mnuDe = New DevComponents.DotNetBar.ButtonItem("mnuDe", "定额(&D)")
        Me.mnuDeAdd = New DevComponents.DotNetBar.ButtonItem("mnuDeAdd", "添加定额(&A)...")
        Me.mnuDeTzxs = New DevComponents.DotNetBar.ButtonItem("mnuDeTzxs", "调整系数(&T)...")
        Me.mnuDeGcxx = New DevComponents.DotNetBar.ButtonItem("mnuDeGcxx", "工程信息(&I)...")
        Me.mnuDeSetH = New DevComponents.DotNetBar.ButtonItem("mnuDeSetH", "行高(&H)...")
        Me.mnuDeSetW = New DevComponents.DotNetBar.ButtonItem("mnuDeSetW", "列宽(&W)...")
        Me.mnuTool = New DevComponents.DotNetBar.ButtonItem("mnuTool", "工具(&T)")
        Me.mnuToolCalc = New DevComponents.DotNetBar.ButtonItem("mnuToolCalc", "计算器(&C)")
        Me.mnuToolOption = New DevComponents.DotNetBar.ButtonItem("mnuToolOption", "选项(&O)...")
        Me.mnuWindow = New DevComponents.DotNetBar.ButtonItem("mnuWindow", "窗口(&W)")
        Me.mnuWindowCascade = New DevComponents.DotNetBar.ButtonItem("mnuWindowCascade", "层叠(&C)")
        Me.mnuWindowTileHorizontal = New DevComponents.DotNetBar.ButtonItem("mnuWindowTileHorizontal", "水平平铺(&H)")
        Me.mnuWindowTileVertical = New DevComponents.DotNetBar.ButtonItem("mnuWindowTileVertical", "垂直平铺(&V)")
        Me.mnuWindowArrangeIcons = New DevComponents.DotNetBar.ButtonItem("mnuWindowArrangeIcons", "排列图标(&A)")
        Me.mnuHelp = New DevComponents.DotNetBar.ButtonItem("mnuHelp", "帮助(&H)")
        Me.mnuHelpTest = New DevComponents.DotNetBar.ButtonItem("mnuHelpTest", "测试(&T)")
        Me.mnuHelpAbout = New DevComponents.DotNetBar.ButtonItem("mnuHelpAbout", "关于(&A)...")
        Me.cboFont = New DevComponents.DotNetBar.ComboBoxItem("cboFont", "字体", 140)
        Me.cboSize = New DevComponents.DotNetBar.ComboBoxItem("cboSize", "字号", 50)
        Me.tbbPrintView = New DevComponents.DotNetBar.ButtonItem("tbbPrintView", "预览")
        Me.tbbPrint = New DevComponents.DotNetBar.ButtonItem("tbbPrint", "打印")
        Me.tbbH = New DevComponents.DotNetBar.ButtonItem("tbbH", "粗体")
        Me.tbbX = New DevComponents.DotNetBar.ButtonItem("tbbX", "斜体")
        Me.tbbXH = New DevComponents.DotNetBar.ButtonItem("tbbXH", "下划线")
        Me.tbbLeft = New DevComponents.DotNetBar.ButtonItem("tbbLeft", "左对齐")
        Me.tbbCent = New DevComponents.DotNetBar.ButtonItem("tbbCent", "居中")
        Me.tbbRight = New DevComponents.DotNetBar.ButtonItem("tbbRight", "右对齐")
        Me.tbbTop = New DevComponents.DotNetBar.ButtonItem("tbbTop", "顶端")
        Me.tbbCent1 = New DevComponents.DotNetBar.ButtonItem("tbbCent1", "垂直居中")
        Me.tbbBottom = New DevComponents.DotNetBar.ButtonItem("tbbBottom", "底端")
        Me.tbbColor = New DevComponents.DotNetBar.ButtonItem("tbbColor", "字色")
        Me.tbbBackColor = New DevComponents.DotNetBar.ButtonItem("tbbBackColor", "底色")
        Me.cboLocate = New DevComponents.DotNetBar.ComboBoxItem("cboLocate", "单元格位置", 80)
        Me.cboText = New DevComponents.DotNetBar.ComboBoxItem("cboText", "单元格内容", 360)
        Me.tbbDataAction = New DevComponents.DotNetBar.ButtonItem("tbbDataAction", "除以主单位")
        Me.contDe = New DevComponents.DotNetBar.ButtonItem("contDe", "定额")
        Me.tbbDelDe = New DevComponents.DotNetBar.ButtonItem("tbbDelDe", "删除定额")
        Me.tbbPasteDe = New DevComponents.DotNetBar.ButtonItem("tbbPasteDe", "粘贴定额")
        Me.tbbSetGJ = New DevComponents.DotNetBar.ButtonItem("tbbSetGJ", "钢筋砼预制构件")
        Me.tbbSetMM = New DevComponents.DotNetBar.ButtonItem("tbbSetMM", "木门窗")
        Me.tbbSetJS = New DevComponents.DotNetBar.ButtonItem("tbbSetJS", "金属构件")
        Me.tbbSetCanel = New DevComponents.DotNetBar.ButtonItem("tbbSetCanel", "取消增值税类别")
        Me.contCl = New DevComponents.DotNetBar.ButtonItem("contCl", "材料")
        Me.tbbAllHZ = New DevComponents.DotNetBar.ButtonItem("tbbAllHZ", "全部汇总")
        Me.tbbAllTC = New DevComponents.DotNetBar.ButtonItem("tbbAllTC", "全部调差")
        Me.tbbAllHZTC = New DevComponents.DotNetBar.ButtonItem("tbbAllHZTC", "全部汇总调差")
        Me.tbbAllCanel = New DevComponents.DotNetBar.ButtonItem("tbbAllCanel", "全部取消")
        Me.tbbSetGC = New DevComponents.DotNetBar.ButtonItem("tbbSetGC", "钢材")
        Me.tbbSetJC = New DevComponents.DotNetBar.ButtonItem("tbbSetJC", "木材")
        Me.tbbSetYM = New DevComponents.DotNetBar.ButtonItem("tbbSetYM", "圆木")
        Me.tbbSetSN = New DevComponents.DotNetBar.ButtonItem("tbbSetSN", "水泥")
        Me.tbbSetCanelFN = New DevComponents.DotNetBar.ButtonItem("tbbSetCanelFN", "取消分类")
        Me.tbbSetDw = New DevComponents.DotNetBar.ButtonItem("tbbSetDw", "单位换算...")
        Me.contDeCl = New DevComponents.DotNetBar.ButtonItem("contDeCl", "定额材料")
        Me.tbbAddCl = New DevComponents.DotNetBar.ButtonItem("tbbAddCl", "添加材料...")
        Me.tbbDelCl = New DevComponents.DotNetBar.ButtonItem("tbbDelCl", "删除材料")
        Me.tbbChangeCl = New DevComponents.DotNetBar.ButtonItem("tbbChangeCl", "修改材料...")
        Me.tbbClZH = New DevComponents.DotNetBar.ButtonItem("tbbClZH", "附录换算...")
        Me.contSheet = New DevComponents.DotNetBar.ButtonItem("contSheet", "表格")
        Me.tbbInsRow = New DevComponents.DotNetBar.ButtonItem("tbbInsRow", "插入行")
        Me.tbbDelRow = New DevComponents.DotNetBar.ButtonItem("tbbDelRow", "删除行")
        Me.tbbInsCol = New DevComponents.DotNetBar.ButtonItem("tbbInsCol", "插入列")
        Me.tbbDelCol = New DevComponents.DotNetBar.ButtonItem("tbbDelCol", "删除列")
        Me.tbbInsColInEnd = New DevComponents.DotNetBar.ButtonItem("tbbInsColInEnd", "在末尾插入列")
        Me.tbbDelColInEnd = New DevComponents.DotNetBar.ButtonItem("tbbDelColInEnd", "删除末列")
        Me.tbbSetH = New DevComponents.DotNetBar.ButtonItem("tbbSetH", "行高...")
        Me.tbbSetW = New DevComponents.DotNetBar.ButtonItem("tbbSetW", "列宽...")
        Me.tbbHB = New DevComponents.DotNetBar.ButtonItem("tbbHB", "合并单元格")
        Me.tbbNotHB = New DevComponents.DotNetBar.ButtonItem("tbbNotHB", "取消合并")
        Me.stBarMain = New System.Windows.Forms.StatusBar
        Me.StatusBarPanel1 = New System.Windows.Forms.StatusBarPanel
        Me.StatusBarPanel2 = New System.Windows.Forms.StatusBarPanel
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        CType(Me.StatusBarPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusBarPanel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'mnuFile
        '
        Me.mnuFileSave.BeginGroup = True
        Me.mnuFilePageSetup.BeginGroup = True
        Me.mnuFileNewFile.BeginGroup = True
        Me.mnuFileExit.BeginGroup = True
        Me.mnuFile.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.mnuFileNew, Me.mnuFileNewSheet, Me.mnuFileOpen, Me.mnuFileClose, Me.mnuFileSave, Me.mnuFileSaveAs, Me.mnuFileSaveAll, Me.mnuFilePageSetup, Me.mnuFilePrintView, Me.mnuFilePrint, Me.mnuFileNewFile, Me.mnuFileExit})
        '
        'mnuEdit
        '
        Me.mnuEditUndo.Enabled = False
        Me.mnuEditRedo.Enabled = False
        Me.mnuEditCut.BeginGroup = True
        Me.mnuEditFont.BeginGroup = True
        Me.mnuEdit.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.mnuEditUndo, Me.mnuEditRedo, Me.mnuEditCut, Me.mnuEditCopy, Me.mnuEditPaste, Me.mnuEditFont})
        '
        'mnuDe
        '
        Me.mnuDeSetH.BeginGroup = True
        Me.mnuDe.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.mnuDeAdd, Me.mnuDeTzxs, Me.mnuDeGcxx, Me.mnuDeSetH, Me.mnuDeSetW})
        '
        'mnuTool
        '
        Me.mnuToolCalc.Enabled = False
        Me.mnuTool.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.mnuToolCalc, Me.mnuToolOption})
        '
        'mnuWindow
        '
        Me.mnuWindow.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.mnuWindowCascade, Me.mnuWindowTileHorizontal, Me.mnuWindowTileVertical, Me.mnuWindowArrangeIcons})
        '
        'mnuHelp
        '
        Me.mnuHelpTest.Enabled = False
        Me.mnuHelp.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.mnuHelpTest, Me.mnuHelpAbout})
        '
        'mnuMain
        '
        Me.mnuMain.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.mnuFile, Me.mnuEdit, Me.mnuDe, Me.mnuTool, Me.mnuWindow, Me.mnuHelp})
        '
        'toolbarMain
        '
        Me.tbbPrintView.BeginGroup = True
        Me.tbbPrintView.Tooltip = "打印预览"
        Me.tbbPrint.Tooltip = "打印"
        Me.tbbH.BeginGroup = True
        Me.tbbH.Tooltip = "粗体"
        Me.tbbX.Tooltip = "斜体"
        Me.tbbXH.Tooltip = "下划线"
        Me.tbbLeft.BeginGroup = True
        Me.tbbLeft.Tooltip = "左对齐"
        Me.tbbCent.Tooltip = "水平居中"
        Me.tbbRight.Tooltip = "右对齐"
        Me.tbbTop.BeginGroup = True
        Me.tbbTop.Tooltip = "顶端对齐"
        Me.tbbCent1.Tooltip = "垂直居中"
        Me.tbbBottom.Tooltip = "底端对齐"
        Me.tbbColor.BeginGroup = True
        Me.tbbColor.Tooltip = "字体颜色"
        Me.tbbBackColor.Tooltip = "背景颜色"
        Me.toolbarMain.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.cboFont, Me.cboSize, Me.tbbPrintView, Me.tbbPrint, Me.tbbH, Me.tbbX, Me.tbbXH, Me.tbbLeft, Me.tbbCent, Me.tbbRight, Me.tbbTop, Me.tbbCent1, Me.tbbBottom, Me.tbbColor, Me.tbbBackColor})
        '
        'toolbarJs
        '
        Me.tbbDataAction.BeginGroup = True
        Me.toolbarJs.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.cboLocate, Me.cboText, Me.tbbDataAction})
        '
        'contDe
        '
        Me.tbbSetGJ.BeginGroup = True
        Me.contDe.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.tbbDelDe, Me.tbbPasteDe, Me.tbbSetGJ, Me.tbbSetMM, Me.tbbSetJS, Me.tbbSetCanel})
        '
        'contCl
        '
        Me.tbbSetGC.BeginGroup = True
        Me.tbbSetDw.BeginGroup = True
        Me.contCl.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.tbbAllHZ, Me.tbbAllTC, Me.tbbAllHZTC, Me.tbbAllCanel, Me.tbbSetGC, Me.tbbSetJC, Me.tbbSetYM, Me.tbbSetSN, Me.tbbSetCanelFN, Me.tbbSetDw})
        '
        'contDeCl
        '
        Me.tbbClZH.BeginGroup = True
        Me.contDeCl.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.tbbAddCl, Me.tbbDelCl, Me.tbbChangeCl, Me.tbbClZH})
        '
        'contSheet
        '
        Me.tbbInsCol.BeginGroup = True
        Me.tbbSetH.BeginGroup = True
        Me.tbbHB.BeginGroup = True
        Me.contSheet.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.tbbInsRow, Me.tbbDelRow, Me.tbbInsCol, Me.tbbDelCol, Me.tbbInsColInEnd, Me.tbbDelColInEnd, Me.tbbSetH, Me.tbbSetW, Me.tbbHB, Me.tbbNotHB})
        '
        'DotNetBar1
        '
        Me.DotNetBar1.ParentForm = Me
        Me.DotNetBar1.Bars.Add(Me.mnuMain)
        Me.DotNetBar1.Bars.Add(Me.toolbarMain)
        Me.DotNetBar1.Bars.Add(Me.toolbarJs)
        Me.DotNetBar1.ContextMenus.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.contDe, Me.contCl, Me.contDeCl, Me.contSheet})
        '
        'StatusBarPanel1
        '
        Me.StatusBarPanel1.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
        Me.StatusBarPanel1.Name = "StatusBarPanel1"
        Me.StatusBarPanel1.Width = 600
        '
        'StatusBarPanel2
        '
        Me.StatusBarPanel2.Name = "StatusBarPanel2"
        Me.StatusBarPanel2.Width = 200
        '
        'stBarMain
        '
        Me.stBarMain.Location = New System.Drawing.Point(0, 676)
        Me.stBarMain.Name = "stBarMain"
        Me.stBarMain.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.StatusBarPanel1, Me.StatusBarPanel2})
        Me.stBarMain.ShowPanels = True
        Me.stBarMain.Size = New System.Drawing.Size(1016, 22)
        Me.stBarMain.TabIndex = 1
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(800, 679)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(200, 16)
        Me.ProgressBar1.TabIndex = 2
        Me.ProgressBar1.Visible = False
        '
        'frmMain
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.ClientSize = New System.Drawing.Size(1016, 698)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.stBarMain)
        Me.IsMdiContainer = True
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Branelix 建筑工程预算"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.StatusBarPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusBarPanel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DotNetBar1 As DevComponents.DotNetBar.DotNetBarManager
    Friend mnuMain As DevComponents.DotNetBar.Bar
    Friend toolbarMain As DevComponents.DotNetBar.Bar
    Friend toolbarJs As DevComponents.DotNetBar.Bar
    Friend mnuFile As DevComponents.DotNetBar.ButtonItem
    Friend mnuFileNew As DevComponents.DotNetBar.ButtonItem
    Friend mnuFileNewSheet As DevComponents.DotNetBar.ButtonItem
    Friend mnuFileOpen As DevComponents.DotNetBar.ButtonItem
    Friend mnuFileClose As DevComponents.DotNetBar.ButtonItem
    Friend mnuFileSave As DevComponents.DotNetBar.ButtonItem
    Friend mnuFileSaveAs As DevComponents.DotNetBar.ButtonItem
    Friend mnuFileSaveAll As DevComponents.DotNetBar.ButtonItem
    Friend mnuFilePageSetup As DevComponents.DotNetBar.ButtonItem
    Friend mnuFilePrintView As DevComponents.DotNetBar.ButtonItem
    Friend mnuFilePrint As DevComponents.DotNetBar.ButtonItem
    Friend mnuFileNewFile As DevComponents.DotNetBar.ButtonItem
    Friend mnuFileExit As DevComponents.DotNetBar.ButtonItem
    Friend mnuEdit As DevComponents.DotNetBar.ButtonItem
    Friend mnuEditUndo As DevComponents.DotNetBar.ButtonItem
    Friend mnuEditRedo As DevComponents.DotNetBar.ButtonItem
    Friend mnuEditCut As DevComponents.DotNetBar.ButtonItem
    Friend mnuEditCopy As DevComponents.DotNetBar.ButtonItem
    Friend mnuEditPaste As DevComponents.DotNetBar.ButtonItem
    Friend mnuEditFont As DevComponents.DotNetBar.ButtonItem
    Friend mnuDe As DevComponents.DotNetBar.ButtonItem
    Friend mnuDeAdd As DevComponents.DotNetBar.ButtonItem
    Friend mnuDeTzxs As DevComponents.DotNetBar.ButtonItem
    Friend mnuDeGcxx As DevComponents.DotNetBar.ButtonItem
    Friend mnuDeSetH As DevComponents.DotNetBar.ButtonItem
    Friend mnuDeSetW As DevComponents.DotNetBar.ButtonItem
    Friend mnuTool As DevComponents.DotNetBar.ButtonItem
    Friend mnuToolCalc As DevComponents.DotNetBar.ButtonItem
    Friend mnuToolOption As DevComponents.DotNetBar.ButtonItem
    Friend mnuWindow As DevComponents.DotNetBar.ButtonItem
    Friend mnuWindowCascade As DevComponents.DotNetBar.ButtonItem
    Friend mnuWindowTileHorizontal As DevComponents.DotNetBar.ButtonItem
    Friend mnuWindowTileVertical As DevComponents.DotNetBar.ButtonItem
    Friend mnuWindowArrangeIcons As DevComponents.DotNetBar.ButtonItem
    Friend mnuHelp As DevComponents.DotNetBar.ButtonItem
    Friend mnuHelpTest As DevComponents.DotNetBar.ButtonItem
    Friend mnuHelpAbout As DevComponents.DotNetBar.ButtonItem
    Friend cboFont As DevComponents.DotNetBar.ComboBoxItem
    Friend cboSize As DevComponents.DotNetBar.ComboBoxItem
    Friend tbbPrintView As DevComponents.DotNetBar.ButtonItem
    Friend tbbPrint As DevComponents.DotNetBar.ButtonItem
    Friend tbbH As DevComponents.DotNetBar.ButtonItem
    Friend tbbX As DevComponents.DotNetBar.ButtonItem
    Friend tbbXH As DevComponents.DotNetBar.ButtonItem
    Friend tbbLeft As DevComponents.DotNetBar.ButtonItem
    Friend tbbCent As DevComponents.DotNetBar.ButtonItem
    Friend tbbRight As DevComponents.DotNetBar.ButtonItem
    Friend tbbTop As DevComponents.DotNetBar.ButtonItem
    Friend tbbCent1 As DevComponents.DotNetBar.ButtonItem
    Friend tbbBottom As DevComponents.DotNetBar.ButtonItem
    Friend tbbColor As DevComponents.DotNetBar.ButtonItem
    Friend tbbBackColor As DevComponents.DotNetBar.ButtonItem
    Friend cboLocate As DevComponents.DotNetBar.ComboBoxItem
    Friend cboText As DevComponents.DotNetBar.ComboBoxItem
    Friend tbbDataAction As DevComponents.DotNetBar.ButtonItem
    Friend contDe As DevComponents.DotNetBar.ButtonItem
    Friend tbbDelDe As DevComponents.DotNetBar.ButtonItem
    Friend tbbPasteDe As DevComponents.DotNetBar.ButtonItem
    Friend tbbSetGJ As DevComponents.DotNetBar.ButtonItem
    Friend tbbSetMM As DevComponents.DotNetBar.ButtonItem
    Friend tbbSetJS As DevComponents.DotNetBar.ButtonItem
    Friend tbbSetCanel As DevComponents.DotNetBar.ButtonItem
    Friend contCl As DevComponents.DotNetBar.ButtonItem
    Friend tbbAllHZ As DevComponents.DotNetBar.ButtonItem
    Friend tbbAllTC As DevComponents.DotNetBar.ButtonItem
    Friend tbbAllHZTC As DevComponents.DotNetBar.ButtonItem
    Friend tbbAllCanel As DevComponents.DotNetBar.ButtonItem
    Friend tbbSetGC As DevComponents.DotNetBar.ButtonItem
    Friend tbbSetJC As DevComponents.DotNetBar.ButtonItem
    Friend tbbSetYM As DevComponents.DotNetBar.ButtonItem
    Friend tbbSetSN As DevComponents.DotNetBar.ButtonItem
    Friend tbbSetCanelFN As DevComponents.DotNetBar.ButtonItem
    Friend tbbSetDw As DevComponents.DotNetBar.ButtonItem
    Friend contDeCl As DevComponents.DotNetBar.ButtonItem
    Friend tbbAddCl As DevComponents.DotNetBar.ButtonItem
    Friend tbbDelCl As DevComponents.DotNetBar.ButtonItem
    Friend tbbChangeCl As DevComponents.DotNetBar.ButtonItem
    Friend tbbClZH As DevComponents.DotNetBar.ButtonItem
    Friend contSheet As DevComponents.DotNetBar.ButtonItem
    Friend tbbInsRow As DevComponents.DotNetBar.ButtonItem
    Friend tbbDelRow As DevComponents.DotNetBar.ButtonItem
    Friend tbbInsCol As DevComponents.DotNetBar.ButtonItem
    Friend tbbDelCol As DevComponents.DotNetBar.ButtonItem
    Friend tbbInsColInEnd As DevComponents.DotNetBar.ButtonItem
    Friend tbbDelColInEnd As DevComponents.DotNetBar.ButtonItem
    Friend tbbSetH As DevComponents.DotNetBar.ButtonItem
    Friend tbbSetW As DevComponents.DotNetBar.ButtonItem
    Friend tbbHB As DevComponents.DotNetBar.ButtonItem
    Friend tbbNotHB As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents stBarMain As System.Windows.Forms.StatusBar
    Friend WithEvents StatusBarPanel1 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents StatusBarPanel2 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
#End Region
End Class
