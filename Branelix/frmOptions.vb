' A modal options dialog that mirrors the program's global settings. On load it copies each global
' into its control. On OK it copies the controls back, restyles the grids of the open calculation
' form, and saves the user line to user.ini. Cancel only closes, so edits made in the dialog are
' dropped. ObjSheet links the sheet text boxes to the shared browse button: entering a box records
' it, and the browse result is written into that box.
Option Strict Off
Option Explicit On

Friend Class frmOptions
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Set by txtSheet_Enter to the sheet text box that last got focus; it stays Nothing until one
    ''' of them is entered.
    ''' </summary>
    Dim ObjSheet As Object

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Enables or disables the controls paired with this check box. When it is checked, focus moves
    ''' to calcText1. Load triggers this handler when it restores a saved gsClScj.
    ''' </summary>
    Private Sub chkNewScjforfile_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkNewSCJforFile.CheckStateChanged
        If chkNewSCJforFile.CheckState = CheckState.Checked Then
            calcText1.Enabled = True
            calcCmd1.Enabled = True
            calcText1.Focus()
        Else
            calcText1.Enabled = False
            calcCmd1.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Lets the user pick a .scj file from the dek folder under gsPathName. Only lblFileName is
    ''' updated here; cmdOK_Click copies that label into gsClScj.
    ''' </summary>
    Private Sub Calcbtn1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Calcbtn1.Click
        With OpenFileDlg
            .InitialDirectory = gsPathName & "\dek"
            .Filter = "市场价文件(*.scj)|*.scj"
            .FilterIndex = 1
            .DefaultExt = "scj"
            If .ShowDialog() = DialogResult.OK Then
                lblFileName.Text = .FileName
            Else
                Exit Sub
            End If
        End With
    End Sub

    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Writes every control back into its global, applies the display settings to the open
    ''' calculation form, then closes. The value mappings here must stay the exact inverse of those
    ''' in frmOptions_Load, or reopening the dialog will show different choices.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOk.Click
        Dim I As Integer
        giMSGFind = cboDeFind.SelectedIndex
        gbMsgDataAction = calcCheck3.Checked
        gbMsgAutoCR = calcAutoCR.Checked
        gMsgCellBKColor = calcPicColor.BackColor
        ' Val returns 0 for empty or non-numeric text, which selects the default border branch
        ' below.
        giMsgCellBKWidth = Val(calcTxtWidth.Text)
        ' Keeps the toolbar toggle and its tooltip in step with the option just chosen.
        With CType(frmM.DotNetBar1.GetItem("tbbDataAction"), DevComponents.DotNetBar.ButtonItem)
            .Checked = gbMsgDataAction
            .Tooltip = CStr(IIf(gbMsgDataAction, "工程量的输入除以了主单位", "工程量的输入未除以主单位"))
        End With

        ' Grid styling is applied only when giJsNum is nonzero, i.e. when colForms holds a
        ' calculation form at gWork.JsFormIndex.
        If giJsNum <> 0 Then
            With CType(colForms(gWork.JsFormIndex), FrmJs)
                For I = 0 To 3
                    .msgDisp(I).Styles.Normal.WordWrap = gbMsgAutoCR
                    ' Rows are re-measured after changing WordWrap, so wrapped cells get their new
                    ' height right away.
                    .msgDisp(I).AutoSizeRows()
                    ' A positive width applies the chosen width and colour to both normal and
                    ' fixed cells. Zero or less restores width 1 with the system Control and
                    ' ControlDark colours.
                    If giMsgCellBKWidth > 0 Then
                        .msgDisp(I).Styles.Normal.Border.Width = giMsgCellBKWidth
                        .msgDisp(I).Styles.Normal.Border.Color = gMsgCellBKColor
                        .msgDisp(I).Styles.Fixed.Border.Width = giMsgCellBKWidth
                        .msgDisp(I).Styles.Fixed.Border.Color = gMsgCellBKColor
                    Else
                        .msgDisp(I).Styles.Normal.Border.Width = 1
                        .msgDisp(I).Styles.Normal.Border.Color = Color.FromKnownColor(KnownColor.Control)
                        .msgDisp(I).Styles.Fixed.Border.Width = 1
                        .msgDisp(I).Styles.Fixed.Border.Color = Color.FromKnownColor(KnownColor.ControlDark)
                    End If
                Next
                ' msgPrint, fgCl and fgLy get the same wrap setting, but only msgPrint gets the
                ' border settings.
                .msgPrint.Styles.Normal.WordWrap = gbMsgAutoCR
                .fgCl.Styles.Normal.WordWrap = gbMsgAutoCR
                .fgLy.Styles.Normal.WordWrap = gbMsgAutoCR
                If giMsgCellBKWidth > 0 Then
                    .msgPrint.Styles.Normal.Border.Width = giMsgCellBKWidth
                    .msgPrint.Styles.Normal.Border.Color = gMsgCellBKColor
                    .msgPrint.Styles.Fixed.Border.Width = giMsgCellBKWidth
                    .msgPrint.Styles.Fixed.Border.Color = gMsgCellBKColor
                Else
                    .msgPrint.Styles.Normal.Border.Width = 1
                    .msgPrint.Styles.Normal.Border.Color = Color.FromKnownColor(KnownColor.Control)
                    .msgPrint.Styles.Fixed.Border.Width = 1
                    .msgPrint.Styles.Fixed.Border.Color = Color.FromKnownColor(KnownColor.ControlDark)
                End If
            End With
        End If

        ' An empty string means the option is off; frmOptions_Load tests for "" to restore the
        ' check box.
        If chkNewSCJ.CheckState = CheckState.Checked Then
            gsNewClScj = gsPathName & "\dek\New.scj"
        Else
            gsNewClScj = ""
        End If
        If chkNewSCJforFile.CheckState = CheckState.Checked Then
            gsClScj = lblFileName.Text
        Else
            gsClScj = ""
        End If

        ' 0 means auto-save is off. If the box is checked but its text is empty or non-numeric,
        ' Val gives 0, so the next load shows the option unchecked.
        If calcAutoSaveTimer.CheckState = CheckState.Unchecked Then
            giAutoSaveTimer = 0
        Else
            giAutoSaveTimer = Val(calcTxtAutoSaveTimer.Text)
        End If

        gsSheetNo(0) = txtSheetBranelix.Text
        gsSheetNo(1) = txtSheetClhz.Text
        gsSheetNo(2) = txtSheetCltc.Text
        gsSheetNo(3) = txtSheetFyqdJ.Text
        gsSheetNo(4) = txtSheetFyqdR.Text
        gsSheetNo(5) = txtSheetBzsm.Text

        gbAddJc = Check2.Checked
        gbAddAutoDebh = Check3.Checked
        gbAddClDj0 = Check4.Checked
        gbAddDy = Check5.Checked
        ' Option1 maps to 0 and any other choice maps to 2; Load treats every nonzero value as
        ' Option2.
        If Option1.Checked Then
            giAddMode = 0
        Else
            giAddMode = 2
        End If
        If optAddCljj1.Checked Then
            giAddCljj = 0
        Else
            giAddCljj = 1
        End If
        giAddRow = Combo1.SelectedIndex

        ' The order is reversed: cOption1 gives 2, cOption2 gives 1, and the remaining option
        ' gives 0.
        If cOption1.Checked Then
            gTextMode = 2
        ElseIf cOption2.Checked Then
            gTextMode = 1
        Else
            gTextMode = 0
        End If

        If Option3.Checked Then
            giPrintWordWrap = 1
        Else
            giPrintWordWrap = 2
        End If
        gbPrintCellZoomPage = Check6.Checked
        gbPrintCellCM = PrnCheck1.Checked

        Dim sLine As String
        ' The user line is written only when a name is given. It has 11 comma-separated fields:
        ' name, oLX flag, cboQFJB text, cboQFJB2 index, oFy flag and six txtFy values. Example:
        ' name A, oLX2, cboQFJB2 index 1, oFy1 and empty fee boxes give "A,1,<cboQFJB
        ' text>,1,0,0,0,0,0,0,0".
        If txtName.Text <> "" Then
            sLine = txtName.Text & ","
            sLine = sLine & CStr(IIf(oLX1.Checked, 0, 1)) & ","
            sLine = sLine & cboQFJB.Text & "," & cboQFJB2.SelectedIndex & ","
            sLine = sLine & CStr(IIf(oFy1.Checked, 0, 1)) & ","
            ' Empty fee boxes are set to "0" so every field position stays filled and the line
            ' always splits into 11 parts.
            If txtFy_0.Text = "" Then txtFy_0.Text = "0"
            sLine = sLine & txtFy_0.Text & ","
            If txtFy_1.Text = "" Then txtFy_1.Text = "0"
            sLine = sLine & txtFy_1.Text & ","
            If txtFy_2.Text = "" Then txtFy_2.Text = "0"
            sLine = sLine & txtFy_2.Text & ","
            If txtFy_3.Text = "" Then txtFy_3.Text = "0"
            sLine = sLine & txtFy_3.Text & ","
            If txtFy_4.Text = "" Then txtFy_4.Text = "0"
            sLine = sLine & txtFy_4.Text & ","
            If txtFy_5.Text = "" Then txtFy_5.Text = "0"
            sLine = sLine & txtFy_5.Text
            'write
            I = FreeFile()
            FileOpen(I, gsPathName & "\user.ini", OpenMode.Output)
            PrintLine(I, sLine)
            FileClose(I)
            ' gsUser is refreshed from the same line, so the field indices read in frmOptions_Load
            ' match what was written.
            gsUser = Split(sLine, ",")
        End If

        Me.Close()
    End Sub

    ''' <summary>
    ''' Browses the sheet folder for a .sht file and puts the path into the sheet text box recorded
    ''' in ObjSheet. If no sheet box has been entered yet, the chosen path is discarded.
    ''' </summary>
    Private Sub cmdSheet_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSheet.Click
        With OpenFileDlg
            .InitialDirectory = gsPathName & "\sheet"
            .Filter = "表格文件 (*.sht)|*.sht"
            .FilterIndex = 1
            .DefaultExt = "sht"
            If .ShowDialog() = DialogResult.OK Then
                If Not ObjSheet Is Nothing Then CType(ObjSheet, TextBox).Text = .FileName
            Else
                Exit Sub
            End If
        End With
    End Sub

    ''' <summary>
    ''' Copies the globals into the controls. Setting a check state or text here fires the matching
    ''' change handlers, which enable or disable the dependent controls.
    ''' </summary>
    Private Sub frmOptions_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        PublicFunc.IsXP(Me)

        ' These two controls are shown but cannot be changed; their stored values are still loaded
        ' below and saved on OK.
        Option3.Enabled = False
        PrnCheck1.Enabled = False

        cboDeFind.SelectedIndex = giMSGFind
        calcCheck3.Checked = gbMsgDataAction
        calcAutoCR.Checked = gbMsgAutoCR
        calcPicColor.BackColor = gMsgCellBKColor
        ' With Option Strict Off the integer is converted to text implicitly. The TextChanged
        ' handler then enables the colour controls only for a positive width.
        calcTxtWidth.Text = giMsgCellBKWidth

        '计算
        If gsNewClScj <> "" Then chkNewSCJ.CheckState = CheckState.Checked
        If gsClScj <> "" Then
            chkNewSCJforFile.CheckState = CheckState.Checked
            lblFileName.Text = gsClScj
        Else
            calcText1.Enabled = False
            calcCmd1.Enabled = False
        End If

        If giAutoSaveTimer = 0 Then
            calcAutoSaveTimer.CheckState = CheckState.Unchecked
            calcTxtAutoSaveTimer.Enabled = False
        Else
            calcAutoSaveTimer.CheckState = CheckState.Checked
        End If
        calcTxtAutoSaveTimer.Text = giAutoSaveTimer

        txtSheetBranelix.Text = gsSheetNo(0)
        txtSheetClhz.Text = gsSheetNo(1)
        txtSheetCltc.Text = gsSheetNo(2)
        txtSheetFyqdJ.Text = gsSheetNo(3)
        txtSheetFyqdR.Text = gsSheetNo(4)
        txtSheetBzsm.Text = gsSheetNo(5)
        '添加定额
        Check2.Checked = gbAddJc
        Check3.Checked = gbAddAutoDebh
        Check4.Checked = gbAddClDj0
        Check5.Checked = gbAddDy

        If giAddMode = 0 Then
            Option1.Checked = True
        Else
            Option2.Checked = True
        End If

        If giAddCljj = 0 Then
            optAddCljj1.Checked = True
        Else
            optAddCljj2.Checked = True
        End If

        Combo1.SelectedIndex = giAddRow

        If gTextMode = 0 Then
            cOption3.Checked = True
        ElseIf gTextMode = 1 Then
            cOption2.Checked = True
        Else
            cOption1.Checked = True
        End If
        '其它
        If giPrintWordWrap = 1 Then
            Option3.Checked = True
        Else
            Option4.Checked = True
        End If
        Check6.Checked = gbPrintCellZoomPage
        PrnCheck1.Checked = gbPrintCellCM

        ' The combo lists are filled before the user fields are restored, because
        ' cboQFJB2.SelectedIndex needs its items to exist.
        cboQFJB.Items.Add("一级取费")
        cboQFJB.Items.Add("二级取费")
        cboQFJB.Items.Add("三级取费")
        cboQFJB.Items.Add("四级取费")
        cboQFJB.Items.Add("五级取费")
        cboQFJB2.Items.Add("Ⅰ")
        cboQFJB2.Items.Add("Ⅱ")
        cboQFJB2.Items.Add("Ⅲ")
        '用户信息
        If gsUser Is Nothing Then
            cboQFJB.SelectedIndex = 2
            cboQFJB2.SelectedIndex = 1
            oLX2.Checked = True
            oFy1.Checked = True
            Err.Clear()
        Else
            txtName.Text = gsUser(0)
            If Val(gsUser(1)) = 0 Then
                oLX1.Checked = True
            Else
                oLX2.Checked = True
            End If
            ' Fields are read by the positions cmdOK_Click writes: 1 is the oLX flag, 2 the
            ' cboQFJB text, 3 the cboQFJB2 index, 4 the oFy flag, and 5 to 10 the fee values.
            cboQFJB.Text = gsUser(2)
            cboQFJB2.SelectedIndex = CInt(gsUser(3))
            If Val(gsUser(4)) = 0 Then
                oFy1.Checked = True
            Else
                oFy2.Checked = True
                ' The fee boxes are filled only when the oFy flag is nonzero. Otherwise they stay
                ' empty, and OK writes them as "0".
                txtFy_0.Text = gsUser(5)
                txtFy_1.Text = gsUser(6)
                txtFy_2.Text = gsUser(7)
                txtFy_3.Text = gsUser(8)
                txtFy_4.Text = gsUser(9)
                txtFy_5.Text = gsUser(10)
            End If
        End If
    End Sub

    ''' <summary>
    ''' CheckedChanged fires on both radio buttons when the selection moves, so only the newly
    ''' checked button acts.
    ''' </summary>
    Private Sub ofy1_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles oFy1.CheckedChanged
        If CType(eventSender, RadioButton).Checked Then
            EnableFy(False)
        End If
    End Sub

    ''' <summary>
    ''' Enables or disables the fee labels and text boxes as a group; it is called from the oFy1 and
    ''' oFy2 handlers.
    ''' </summary>
    Private Sub EnableFy(ByVal bEnable As Boolean)
        Label1_0.Enabled = bEnable
        Label1_1.Enabled = bEnable
        Label1_2.Enabled = bEnable
        Label1_3.Enabled = bEnable
        Label1_4.Enabled = bEnable
        txtFy_0.Enabled = bEnable
        txtFy_1.Enabled = bEnable
        txtFy_2.Enabled = bEnable
        txtFy_3.Enabled = bEnable
        txtFy_4.Enabled = bEnable
        txtFy_5.Enabled = bEnable
    End Sub

    Private Sub oFy2_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles oFy2.CheckedChanged
        If CType(eventSender, RadioButton).Checked Then
            EnableFy(True)
        End If
    End Sub

    ''' <summary>
    ''' All six sheet boxes share this handler, so the browse button always targets the last box
    ''' entered.
    ''' </summary>
    Private Sub txtSheet_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtSheetBzsm.Enter, txtSheetBranelix.Enter, txtSheetClhz.Enter, txtSheetCltc.Enter, txtSheetFyqdJ.Enter, txtSheetFyqdR.Enter
        ObjSheet = eventSender
    End Sub
    Private Sub calcButtonColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles calcButtonColor.Click
        Dim dlgColor As New ColorDialog
        If dlgColor.ShowDialog() = DialogResult.OK Then
            calcPicColor.BackColor = dlgColor.Color
        End If
    End Sub
    Private Sub calcTxtWidth_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles calcTxtWidth.TextChanged
        If Val(calcTxtWidth.Text) > 0 Then
            calcPicColor.Enabled = True
            calcButtonColor.Enabled = True
        Else
            calcPicColor.Enabled = False
            calcButtonColor.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Shows the box's full text as a tooltip, so a path wider than the box can still be read.
    ''' </summary>
    Private Sub txtSheetBranelix_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSheetBzsm.MouseHover, txtSheetCltc.MouseHover, txtSheetClhz.MouseHover, txtSheetFyqdJ.MouseHover, txtSheetFyqdR.MouseHover, txtSheetBranelix.MouseHover
        Me.ToolTip1.SetToolTip(CType(sender, TextBox), CType(sender, TextBox).Text)
    End Sub

    ''' <summary>
    ''' The interval box is editable only while auto-save is checked; Load disables it directly when
    ''' the stored value is 0.
    ''' </summary>
    Private Sub calcAutoSaveTimer_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles calcAutoSaveTimer.CheckedChanged
        If calcAutoSaveTimer.Checked Then
            calcTxtAutoSaveTimer.Enabled = True
        Else
            calcTxtAutoSaveTimer.Enabled = False
        End If
    End Sub
End Class
