' Sets up and tears down the calculation form's grids. On load it splits the caption to find the
' work's table set, builds the quota grid headers and the material grid, and loads a directory
' list. On close it saves the window placement and each grid's font, header row height and column
' widths under a separate registry key. It then releases the form's bookkeeping. Load must fill
' msgDisp and set mTableName before the steps that read them. Close lowers giJsNum, closes every
' display form, and closes the shared database only when the add, calculation and display counters
' are all zero.
Imports System.Math
Imports System.Data.OleDb
Imports C1.Win.C1FlexGrid
Imports Calc
Imports Microsoft.Win32
Partial Public Class FrmJs
    Inherits System.Windows.Forms.Form

#Region "窗体数据定义信息"

    ''当前数据表名称

#End Region

#Region "窗体操作"
    '窗体被卸载时
    Private Sub frmjs_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
        ' Loop counter shared by the column-width loops and the display-form scan in the Finally
        ' block.
        Dim iLoop As Integer
        ' Set when a scan pass closes a form, so the Do loop runs another pass.
        Dim bClosed As Boolean
        Try
            If Err.Number = 0 Then   '如果没有发生错误
                ' CreateSubKey opens the key if it exists and creates it otherwise; each grid gets
                ' its own subkey, closed before the next is opened.
                Dim key As RegistryKey = _
                    Registry.CurrentUser.CreateSubKey("Software\Branelix\De")
                Dim iWinState As Integer
                iWinState = Me.WindowState
                ' Position and size are written only in the Normal state, so a maximized or
                ' minimized close keeps the last normal bounds already stored.
                Select Case iWinState
                    Case FormWindowState.Maximized
                    Case FormWindowState.Normal
                        key.SetValue("MainLeft", Me.Left)
                        key.SetValue("MainTop", Me.Top)
                        key.SetValue("MainWidth", Me.Width)
                        key.SetValue("MainHeight", Me.Height)
                End Select
                ' The state itself is saved for every state, including Maximized.
                key.SetValue("WindowState", iWinState)
                '定额框
                With msgDe
                    key.SetValue("MSGFontName", msgDe.Font.Name)
                    key.SetValue("MSGFontSize", msgDe.Font.Size)
                    ' Row 1 is the second fixed row of msgDe, which holds the column captions set
                    ' in OpenMsgBranelix.
                    key.SetValue("MSGHHeight", msgDe.Rows(1).Height)
                    ' Widths of columns 0 to 14 are saved. Columns 15 and 16 are created hidden in
                    ' OpenMsgBranelix and are not stored.
                    For iLoop = 0 To 14
                        key.SetValue("MSGColWidth" & CStr(iLoop), msgDe.Cols(iLoop).Width)
                    Next iLoop
                End With
                key.Close()
                '材料框
                key = Registry.CurrentUser.CreateSubKey("Software\Branelix\Cltc")
                With msgCl
                    key.SetValue("MSGFontName", msgCl.Font.Name)
                    key.SetValue("MSGFontSize", msgCl.Font.Size)
                    key.SetValue("MSGHHeight", msgCl.Rows(1).Height)
                    ' If a grid has fewer columns than the loop bound, Cols(iLoop) throws, the
                    ' remaining keys are not written, and the Finally block still runs because
                    ' there is no Catch.
                    For iLoop = 0 To 10
                        key.SetValue("MSGColWidth" & CStr(iLoop), msgCl.Cols(iLoop).Width)
                    Next iLoop
                End With
                key.Close()
                '费用框
                key = Registry.CurrentUser.CreateSubKey("Software\Branelix\Fyqd")
                With msgFy
                    key.SetValue("MSGFontName", msgFy.Font.Name)
                    key.SetValue("MSGFontSize", msgFy.Font.Size)
                    key.SetValue("MSGHHeight", msgFy.Rows(1).Height)
                    For iLoop = 0 To 4
                        key.SetValue("MSGColWidth" & CStr(iLoop), msgFy.Cols(iLoop).Width)
                    Next iLoop
                End With
                key.Close()
                '指标
                key = Registry.CurrentUser.CreateSubKey("Software\Branelix\Zb")
                With msgZb
                    key.SetValue("MSGFontName", msgZb.Font.Name)
                    key.SetValue("MSGFontSize", msgZb.Font.Size)
                    key.SetValue("MSGHHeight", msgZb.Rows(1).Height)
                    For iLoop = 0 To 1
                        key.SetValue("MSGColWidth" & CStr(iLoop), msgZb.Cols(iLoop).Width)
                    Next iLoop
                End With
                key.Close()
            End If
        Finally
            ' Runs even when saving settings failed: it hides the calculation toolbar and
            ' re-enables File New.
            frmM.DotNetBar1.Bars.Item("toolbarJs").Visible = False
            frmM.DotNetBar1.Items.Item("mnuFileNew").Enabled = True
            ' Writes the work file under the same name that Load builds in sName.
            gWork.WriteWork(gWork.Name & ".JZP")
            ' Passes the form's Tag, the same value used as the FState index for listed forms.
            UNForm(Me.Tag)
            ' The guard keeps the counter from going below zero.
            If giJsNum > 0 Then giJsNum -= 1
            '.form中是否有冻结窗体
            If giDisplayNum <> 0 Then
                ' Each pass closes the first display form found and then restarts the scan,
                ' because closing a form changes colForms. The loop repeats until a pass finds
                ' no display form.
                Do
                    bClosed = False
                    For iLoop = 1 To colForms.Count
                        ' colForms is walked from 1 to Count, and each form's Tag is converted to
                        ' the integer index into FState.
                        If FState(CInt(colForms.Item(iLoop).Tag)).Type = FormType.Display Then
                            ' A hidden display form is made visible before Close is called on it.
                            If Not colForms.Item(iLoop).Visible Then
                                colForms.Item(iLoop).Visible = True
                            End If
                            colForms.Item(iLoop).Close()
                            bClosed = True
                            Exit For
                        End If

                    Next
                Loop While bClosed
            End If
            ' Example: closing the last calculation form takes giJsNum from 1 to 0, and with no
            ' add or display forms left the database is closed.
            If (giAddNum = 0) And (giJsNum = 0) And (giDisplayNum = 0) Then
                If Not IsNothing(gData) Then
                    If gData.DataOpenFlag Then
                        gData.CloseDataBase()
                    End If
                End If
            End If
        End Try
    End Sub
#End Region

#Region "窗体初始化"
    ''' <summary>
    ''' 窗体初始化
    ''' </summary>
    Private Sub frmjs_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim iCol As Short
        Dim ioCol As Integer
        Dim sGCLB As String
        Dim sName As String
        Dim bHaveJSC As Boolean

        Dim sCaption As String
        ' The caption is read before the Try; its leading part names the table set used below.
        sCaption = Me.Text
        Try
            IsXP(Me)
            ' miChange stays 1 and three grids skip redraw while loading; both are reset after End
            ' Try, whether or not an error occurred.
            miChange = 1
            msgDe.Redraw = False
            msgCl.Redraw = False
            msgFy.Redraw = False
            miSSTab = 0
            ' Strips 8 characters plus the work name's length from the end. Example: a
            ' 13-character caption with a 2-character name keeps the first 3 characters. A shorter
            ' caption makes the length negative, so Left$ throws and the Catch runs.
            sGCLB = Microsoft.VisualBasic.Left$(sCaption, Len(sCaption) - 8 - Len(gWork.NoPathName))
            ' OpenMsgBranelix reads DeTable and DirTable from this entry.
            mTableName = gData.Tables(sGCLB)
            msScjName = gsPathName & "\dek\New.scj"
            ' mdFy must already hold at least 8 elements, and msClDws, msTzxs and msgDisp at least
            ' 4.
            For iCol = 0 To 7
                mdFy(iCol) = 0
            Next iCol
            msClDws(0) = "T"
            msClDws(1) = "M3"
            msClDws(2) = "M3"
            msClDws(3) = "T"
            mbAddOrDelCl = False
            sName = gWork.Name & ".JZP"
            '重新赋值汉字符号
            msTzxs(0) = "基*"
            msTzxs(1) = "人*"
            msTzxs(2) = "材*"
            msTzxs(3) = "机*"

            ' The later loops over 0 to 3 assume these four index constants cover exactly 0 to 3.
            msgDisp(i_De) = msgDe
            msgDisp(i_Cl) = msgCl
            msgDisp(i_Fy) = msgFy
            msgDisp(i_Zb) = msgZb
            iCol = 0
            ' The value from ReadData becomes the flag for the open routines; OpenMsgBranelix
            ' builds the quota grid and directory list only when its lowest bit is set.
            iCol = ReadData(1)
            bHaveJSC = OpenMsgBranelix(iCol)
            OpenMsgCltc(iCol)
            OpenMsgZB(iCol)
            ReadLSTX()
            LoadINIDisp(iCol)
            ' The tbbClZH menu entry is disabled when FuLuTableFlag is False.
            If gData.FuLuTableFlag = False Then
                frmM.DotNetBar1.ContextMenus.Item("contDeCl").SubItems("tbbClZH").Enabled = False
            End If
            ' Word wrap and a top margin of 2 are applied to the four display grids plus msgPrint,
            ' fgCl and fgLy only when gbMsgAutoCR is on; otherwise their styles are left as they
            ' are.
            If gbMsgAutoCR Then
                For iCol = 0 To 3
                    With msgDisp(iCol)
                        .Styles.Normal.WordWrap = gbMsgAutoCR
                        .Styles.Normal.Margins.Top = 2
                    End With
                Next iCol
                With msgPrint
                    .Styles.Normal.WordWrap = gbMsgAutoCR
                    .Styles.Normal.Margins.Top = 2
                End With
                With fgCl
                    .Styles.Normal.WordWrap = gbMsgAutoCR
                    .Styles.Normal.Margins.Top = 2
                End With
                With fgLy
                    .Styles.Normal.WordWrap = gbMsgAutoCR
                    .Styles.Normal.Margins.Top = 2
                End With
            End If
            ' Cell borders for normal and fixed cells are overridden only for a positive width.
            If giMsgCellBKWidth > 0 Then
                For iCol = 0 To 3
                    msgDisp(iCol).Styles.Normal.Border.Width = giMsgCellBKWidth
                    msgDisp(iCol).Styles.Normal.Border.Color = gMsgCellBKColor
                    msgDisp(iCol).Styles.Fixed.Border.Width = giMsgCellBKWidth
                    msgDisp(iCol).Styles.Fixed.Border.Color = gMsgCellBKColor
                Next iCol
            End If
            ' Each non-fixed column is named by consecutive letter codes starting at giASC_A,
            ' restarting for each grid. Example: with one fixed column, column 1 gets Chr(giASC_A)
            ' and column 2 the next code.
            For iCol = 0 To 3
                Dim iLetterCode As Integer
                iLetterCode = giASC_A
                With msgDisp(iCol)

                    For ioCol = .Cols.Fixed To .Cols.Count - 1

                        .Cols(ioCol).Name = Chr(iLetterCode)
                        iLetterCode = iLetterCode + 1

                    Next ioCol
                End With
            Next iCol
            Me.msgPrint.AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.FixedOnly
            ' Example: a tab height of 301 gives 200.67, which is rounded to 201 when assigned to
            ' the integer Height.
            msgDe.Height = TabJs.Height / 3 * 2
            msgCl.Height = TabJs.Height / 3 * 2

            '材料加载定额表函数
            oJsc.AddCustomFunction("CELL", 3)
            oJsc.AddCustomFunction("FIND", 3)
        Catch
            ShowErrMsg()
        End Try
        miChange = 0
        msgDe.Redraw = True
        msgCl.Redraw = True
        msgFy.Redraw = True
        timerAutoSave.Start()
    End Sub
#End Region

#Region "打开定额计算工作"
    '-------------------------------------------------------------
    '打开定额计算工作开始
    '-------------------------------------------------------------
    Private Function OpenMsgBranelix(Optional ByRef iFlag As Short = 0) As Boolean
        Dim dRow As DataRow()
        Dim iFzCol As Integer
        Dim ioRow As Integer
        Dim dtzc As DataTable
        Dim dtDir As DataTable
        Dim fg As C1FlexGrid

        Dim sqlText As String = "select * from FL_GZLB"
        MsgBar("正在打开", True)
        Dim iNum As Integer
        Dim oData As Object
        ' Loads FL_GZLB; its row whose xmmc is 'Dir' supplies miDirLoc in its Data field.
        dtzc = gData.OpenQueryT(sqlText)
        dRow = dtzc.Select("xmmc='Dir'")
        ' DataTable.Select returns an empty array when nothing matches, so the length check sends
        ' that case to the default of 2.
        If Not dRow Is Nothing AndAlso dRow.Length > 0 Then
            miDirLoc = dRow(0).Item("Data")
        Else
            miDirLoc = 2
        End If
        ' mbZZS is set when the quota table name starts with desgd1, ignoring case.
        If Microsoft.VisualBasic.Left$(LCase(mTableName.DeTable), 6) = "desgd1" Then
            mbZZS = True
        Else
            mbZZS = False
        End If
        ' Tests the lowest bit only. Example: a flag of 3 builds the quota grid and directory
        ' list, while 2 skips to the material grid.
        If iFlag And &H1 Then
            With msgDe
                ' 17 columns with 16 hidden. Four rows: two fixed header rows (letters in row 0,
                ' captions in row 1) and rows 2 and 3, the last being the total row.
                .Cols.Count = 17
                .Cols(iDE_Cl).Visible = False
                .Cols(16).Visible = False
                .Rows.Count = 4
                .Rows.Fixed = 2
                Dim iLetterCode As Integer = giASC_A
                For iFzCol = 1 To .Cols.Count - 1
                    msgDe.Item(0, iFzCol) = Chr(iLetterCode)
                    iLetterCode += 1
                Next iFzCol
                ' Centers the header text over rows 0 to Fixed-1 and columns 1 to 14.
                With .GetCellRange(0, 1, .Rows.Fixed - 1, 14)
                    .StyleNew.TextAlign = TextAlignEnum.CenterCenter
                End With
                msgDe.Item(1, iDE_Debh) = "定额编号"
                .Cols(iDE_Debh).DataType = GetType(System.String)
                msgDe.Item(1, iDE_Xmmc) = "项目名称"
                .Cols(iDE_Xmmc).DataType = GetType(System.String)
                msgDe.Item(1, iDE_Dw) = "主单位"
                .Cols(iDE_Dw).DataType = GetType(System.String)
                ' Column 4 is addressed by a literal index, not by a named constant.
                msgDe.Item(1, 4) = "工程量"
                .Cols(4).DataType = GetType(System.Double)
                .Cols(4).Format = "0.000"
                msgDe.Item(1, iDE_Jj) = "基价"
                .Cols(iDE_Jj).DataType = GetType(System.Double)
                .Cols(iDE_Jj).Format = "0.00"
                msgDe.Item(1, iDE_Frg) = "人工费"
                .Cols(iDE_Frg).DataType = GetType(System.Double)
                .Cols(iDE_Frg).Format = "0.00"
                msgDe.Item(1, iDE_Fcl) = "材料费"
                .Cols(iDE_Fcl).DataType = GetType(System.Double)
                .Cols(iDE_Fcl).Format = "0.00"
                msgDe.Item(1, iDE_Fjx) = "机械费"
                .Cols(iDE_Fjx).DataType = GetType(System.Double)
                .Cols(iDE_Fjx).Format = "0.00"
                msgDe.Item(1, iDE_Zjj) = "总基价"
                .Cols(iDE_Zjj).DataType = GetType(System.Double)
                .Cols(iDE_Zjj).Format = "0.00"
                msgDe.Item(1, iDE_Zrg) = "总人工费"
                .Cols(iDE_Zrg).DataType = GetType(System.Double)
                .Cols(iDE_Zrg).Format = "0.00"
                msgDe.Item(1, iDE_Zcl) = "总材料费"
                .Cols(iDE_Zcl).DataType = GetType(System.Double)
                .Cols(iDE_Zcl).Format = "0.00"
                msgDe.Item(1, iDE_Zjx) = "总机械费"
                .Cols(iDE_Zjx).DataType = GetType(System.Double)
                .Cols(iDE_Zjx).Format = "0.00"
                msgDe.Item(1, iDE_Tzxs) = "调整系数"
                .Cols(iDE_Tzxs).DataType = GetType(System.String)
                msgDe.Item(1, iDE_Demo) = "备注"
                .Cols(iDE_Demo).DataType = GetType(System.String)
                ' Unit, price and total columns are made read-only; quantity, code, name,
                ' coefficient and remark stay editable.
                .Cols(iDE_Jj).AllowEditing = False
                .Cols(iDE_Frg).AllowEditing = False
                .Cols(iDE_Fcl).AllowEditing = False
                .Cols(iDE_Fjx).AllowEditing = False
                .Cols(iDE_Dw).AllowEditing = False
                .Cols(iDE_Zjj).AllowEditing = False
                .Cols(iDE_Zrg).AllowEditing = False
                .Cols(iDE_Zcl).AllowEditing = False
                .Cols(iDE_Zjx).AllowEditing = False
                Dim iTotalRow As Integer
                ' The total row is the last row, index 3; it gets the label, a bold yellow style
                ' and UserData 4.
                iTotalRow = .Rows.Count - 1
                msgDe.Item(iTotalRow, iDE_Xmmc) = "总  计"
                Dim Rng As CellRange
                Rng = .GetCellRange(iTotalRow, 0)
                Rng.StyleNew.ForeColor = Color.Yellow
                Rng.StyleNew.Font = New System.Drawing.Font(Me.Font, FontStyle.Bold)
                .Rows(iTotalRow).UserData = 4
            End With

            CreateNum(msgDe, 1)

            '转目录
            iNum = 0
            ' Keeps only rows whose Dir code is one character long, in a 1-based array with
            ' element 0 unused. Example: codes A, A1 and B give mDirRow(1)=A and mDirRow(2)=B.
            sqlText = "select * from " & mTableName.DirTable
            dtDir = gData.OpenQueryT(sqlText)
            With dtDir
                For ioRow = 0 To .Rows.Count - 1
                    If Len(.Rows(ioRow).Item("Dir")) = 1 Then
                        iNum += 1
                        ReDim Preserve mDirRow(iNum)
                        oData = .Rows(ioRow).Item("Dir")
                        ' Codes are upper-cased; DBNull fields leave the element's defaults.
                        If Not IsDBNull(oData) Then mDirRow(iNum).sDir = UCase(CStr(oData))
                        oData = .Rows(ioRow).Item("Name")
                        If Not IsDBNull(oData) Then mDirRow(iNum).sName = CStr(oData)
                        oData = .Rows(ioRow).Item("Start")
                        If Not IsDBNull(oData) Then mDirRow(iNum).sStart = CStr(oData)
                    End If
                Next ioRow
            End With
            ' One more entry is appended after the loaded ones, with code Chr(255) and a catch-all
            ' name. Example: 2 loaded rows give miDirNum 3, and with none it is 1.
            miDirNum = iNum + 1
            ReDim Preserve mDirRow(miDirNum)
            mDirRow(miDirNum).sDir = Chr(255)
            mDirRow(miDirNum).sName = "其它自定义工程"
        End If
        ' fgCl is rebuilt on every call, whatever the flag: a header row plus one data row, with
        ' column 0 left unlabeled.
        fg = Me.fgCl
        With fg
            .Rows.Count = 2
            .Cols.Count = 8
            fg.Item(0, 1) = "材料名称"
            .Cols(1).DataType = GetType(System.String)
            fg.Item(0, 2) = "单位"
            .Cols(2).DataType = GetType(System.String)
            fg.Item(0, 3) = "单价"
            .Cols(3).DataType = GetType(System.Double)
            .Cols(3).Format = "0.00"
            fg.Item(0, 4) = "数量"
            .Cols(4).DataType = GetType(System.Double)
            .Cols(4).Format = "0.000"
            fg.Item(0, 5) = "类型"
            .Cols(5).DataType = GetType(System.String)
            fg.Item(0, 6) = "计价方式"
            .Cols(6).DataType = GetType(System.String)
            fg.Item(0, 7) = "分类"
            .Cols(7).DataType = GetType(System.String)
            With fg.GetCellRange(0, 1, 0, 7)
                .StyleNew.TextAlign = TextAlignEnum.CenterCenter
            End With
            ' Drop-down lists limit the type and pricing-method columns to these values.
            .Cols(5).ComboList = "人工|材料|机械"
            .Cols(6).ComboList = "计价|未计价"
            .Cols(7).UserData = 1
        End With
        MsgBar("", False)
        ' Always returns True once it gets here; an exception raised earlier goes to the Catch in
        ' frmjs_Load instead.
        Return True
    End Function

    '-------------------------------------------------------------
    '打开定额计算工作结束
    '-------------------------------------------------------------
#End Region

End Class
