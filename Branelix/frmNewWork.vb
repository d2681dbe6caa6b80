' Collects a project's properties in a dialog and copies them into the shared gWork object, either
' for a new project or for the one already loaded. Load fills the choice lists. It then presets
' defaults (miType 0) or copies gWork's current values into the controls through OpenProg, and it
' lists the files of the dek and sheet folders under gsPathName. cmdOK_Click checks the name and
' library, copies every control into gWork, fills blank sheet boxes from gsSheetNo and writes the
' project to Name plus ".JZP". mLoc ties the sheet list and browse button to the sheet box last
' left, and mbFYchange records choice changes made after loading.
Option Strict Off
Option Explicit On
Imports IO = System.IO

Public Class frmNewWork
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Folder of the chosen library; cmdOK_Click appends a trailing backslash if missing before
	''' joining it with msDEKName.
	''' </summary>
	Private msDEKPath As String
	''' <summary>
	''' Folder that cmdOK_Click joins with bare sheet names; Load sets it to gsPathName\sheet\ in
	''' both modes.
	''' </summary>
	Private msSheetPath As String
	''' <summary>
	''' File name of the chosen library. It is empty until picked from lstDE or browsed, and
	''' cmdOK_Click refuses to go on while it is empty, since a Nothing string compares equal to ""
	''' in VB.
	''' </summary>
	Private msDEKName As String
    ''' <summary>
    ''' Tag (0 to 4) of the sheet box last left, and SelectTxtSHT writes into that box. It starts at
    ''' 0, so a pick made before any box was left goes to txtSheetBranelix.
    ''' </summary>
    Private mLoc As Short
    ''' <summary>
    ''' Set by any combo or radio change after Load ends; in edit mode it triggers the fee reload in
    ''' cmdOK_Click.
    ''' </summary>
    Private mbFYchange As Boolean
    ''' <summary>
    ''' 0 means a new project and any other value edits the loaded gWork; it must be set before the
    ''' form loads, because Load branches on it.
    ''' </summary>
    Public miType As Short
	
	Private Sub txtSheet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSheetBzsm.Click, txtSheetFyqd.Click, txtSheetCltc.Click, txtSheetClhz.Click, txtSheetBranelix.Click
        txtAuto(sender, 2)
    End Sub
	
	Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
		' Only a new project is reset on cancel; in edit mode gWork keeps its loaded values.
		If miType = 0 Then
			gWork.Reset()
		End If
		Me.Close()
	End Sub
	
	Private Sub cmdListDEK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdListDEK.Click
        ' Cancelling keeps the earlier choice. A later click in lstDE sets msDEKPath back to the
        ' dek folder, overriding a browsed folder.
        With OpenFileDlg
            .InitialDirectory = gsPathName & "\dek"
            .Filter = "数据(定额)文件 (*.mdb)|*.mdb"
            .FilterIndex = 1
            .DefaultExt = "MDB"
            If .ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                msDEKPath = IO.Path.GetDirectoryName(.FileName)
                msDEKName = IO.Path.GetFileName(.FileName)
            Else
                Exit Sub
            End If
        End With
	End Sub
	
    ''' <summary>
    ''' The whole path goes into the box; cmdOK_Click puts msSheetPath only before a bare name, as
    ''' the sheet list gives.
    ''' </summary>
    Private Sub cmdListSheet_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdListSheet.Click
        With OpenFileDlg
            .InitialDirectory = gsPathName + "\sheet"
            .Filter = "表格文件 (*.sht)|*.sht"
            .FilterIndex = 1
            .DefaultExt = "SHT"

            If .ShowDialog() = DialogResult.OK Then
                SelectTxtSHT(.FileName)
            Else
                Exit Sub
            End If
        End With
	End Sub
	
	Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
		' Any error skips the remaining steps and is shown; the dialog stays open for a correction.
		On Error GoTo ErrorHandler
        Dim sFile, sFolder As String
        Dim frm As FrmJs

        If txtName.Text = "" Then
            MsgBox("您还没有输入工程名称！", MsgBoxStyle.Exclamation, "新建工程")
            Exit Sub
        End If

        If msDEKName = "" Then
            MsgBox("您还没有指定定额库！", MsgBoxStyle.Exclamation, "新建工程")
            Exit Sub
        End If

        ' A bare project name is placed under gsPathName\work, and the folder is created if it is
        ' missing. A name that FileNameHasPath accepts is used as given.
        If PublicFunc.FileNameHasPath(txtName.Text) = False Then
            sFolder = gsPathName + "\work"
            If Dir(sFolder, FileAttribute.Directory) = "" Then
                MkDir(sFolder)
            End If
            sFolder = sFolder + "\"
        Else
            sFolder = ""
        End If

        ' Makes msDEKPath & msDEKName a valid path, e.g. "C:\x\dek" and "a.mdb" give
        ' "C:\x\dek\a.mdb" rather than "C:\x\deka.mdb".
        If Strings.Right(msDEKPath, 1) <> "\" Then
            msDEKPath = msDEKPath + "\"
        End If
        If Strings.Right(msSheetPath, 1) <> "\" Then
            msSheetPath = msSheetPath + "\"
        End If

        With gWork
            .Name = sFolder & txtName.Text
            .DEKpathName = msDEKPath & msDEKName
            .Explain = txtExplain.Text
            .Address = txtDZ.Text
            .GCLB = cboGCLB.Text
            .JGLX = cboJGLX.Text
            .GCLX = cboGCLX.Text
            ' Indices 0 to 4 give 1 and index 5 onward gives 2, e.g. "装饰工程" at index 5 gives 6 >
            ' 5, so 2. With nothing selected, -1 + 1 = 0, which gives 1. GCLX2 later picks the
            ' default fee sheet.
            .GCLX2 = IIf(cboGCLX.SelectedIndex + 1 > 5, 2, 1)
            .DQLB = cboDQLB.Text
            ' Stored one-based (1 to 3); OpenProg subtracts 1 to restore the selection.
            .DZSV = cboDZ.SelectedIndex + 1
            .JSDW = txtJSDW.Text
            .JZMJ = Val(txtJZMJ.Text)

            ' "-1" stands in for a fee level when the box is checked; OpenProg recognises it and
            ' checks Check1 again.
            If Check1.CheckState = CheckState.Checked Then
                .QFJB = "-1"
            Else
                .QFJB = cboQFJB.Text
            End If
            .QFJB2 = cboQFJB2.SelectedIndex + 1

            If Option1.Checked = True Then
                .SGCD = True
            Else
                .SGCD = False
            End If

            .SGDW = txtSGDW.Text

            If txtDate.Text <> "" Then
                .CalcDate = txtDate.Text
            Else
                .CalcDate = Format(Today, "yyyy年M月d日")
            End If

            ' Path.Combine returns its second argument unchanged when that is an absolute path. So
            ' a full path from browsing or from OpenProg stays as it is, while a bare list name is
            ' placed in the sheet folder.
            If txtSheetBranelix.Text <> "" Then
                .shtBranelix = IO.Path.Combine(msSheetPath, txtSheetBranelix.Text)
            Else
                .shtBranelix = gsSheetNo(0)
            End If
            If txtSheetClhz.Text <> "" Then
                .shtClhz = IO.Path.Combine(msSheetPath, txtSheetClhz.Text)
            Else
                .shtClhz = gsSheetNo(1)
            End If
            If txtSheetCltc.Text <> "" Then
                .shtCltc = IO.Path.Combine(msSheetPath, txtSheetCltc.Text)
            Else
                .shtCltc = gsSheetNo(2)
            End If
            If txtSheetFyqd.Text <> "" Then
                .shtFyqd = IO.Path.Combine(msSheetPath, txtSheetFyqd.Text)
            Else
                ' Only the fee sheet default depends on the project type: gsSheetNo(3) when GCLX2
                ' is 1, otherwise gsSheetNo(4). The other blank boxes map to fixed indices, the
                ' last one to 5.
                If .GCLX2 = 1 Then
                    .shtFyqd = gsSheetNo(3)
                Else
                    .shtFyqd = gsSheetNo(4)
                End If
            End If
            If txtSheetBzsm.Text <> "" Then
                .shtBzsm = IO.Path.Combine(msSheetPath, txtSheetBzsm.Text)
            Else
                .shtBzsm = gsSheetNo(5)
            End If

            sFile = .Name & ".JZP"

            ' A new project is added to the recent-files list and then written.
            If miType = 0 Then
                frmM.AddMRU(sFile)
                .WriteWork(sFile)
            Else
                If mbFYchange Then
                    ' Answering No clears the flag, so the custom fees are kept and only the
                    ' properties are saved.
                    If MsgBox("该操作将导致您自定义的费率被修改，是否继续？", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                        mbFYchange = False
                    End If
                End If

                If mbFYchange Then
                    ' The project's calculation form rereads its fees under the new settings
                    ' before the file is written.
                    frm = colForms(.JsFormIndex)
                    frm.ReadFy(1)
                    frm.msgFy.AutoSizeRows()
                    XPFocus(frm.msgFy)
                End If

                .WriteWork(sFile)
            End If

        End With
L0:
        Me.Close()
        Exit Sub
ErrorHandler:
        ShowErrMsg()
    End Sub
	
	Private Sub frmNewWork_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim s As String

        PublicFunc.IsXP(Me)
        mbFYchange = True

        With cboJGLX
            .Items.Add("框架")
            .Items.Add("砖混")
        End With

        With cboGCLB
            .Items.Add("一类")
            .Items.Add("二类")
            .Items.Add("三类")
            .Items.Add("四类")
            .Items.Add("五类")
        End With

        With cboQFJB
            .Items.Add("一级取费")
            .Items.Add("二级取费")
            .Items.Add("三级取费")
            .Items.Add("四级取费")
            .Items.Add("五级取费")
        End With

        With cboQFJB2
            .Items.Add("Ⅰ")
            .Items.Add("Ⅱ")
            .Items.Add("Ⅲ")
        End With

        With cboGCLX
            .Items.Add("建筑工程")
            .Items.Add("筑炉工程")
            .Items.Add("市政工程")
            .Items.Add("仿古及园林工程")
            .Items.Add("机械土石方工程")
            .Items.Add("装饰工程")
            .Items.Add("人工土石方工程")
            .Items.Add("承包定额用工")
            .Items.Add("签证记工、零星借工")
            .Items.Add("安装工程")
            .Items.Add("给水、燃气管道安装工程")
            .Items.Add("维修工程")
        End With

        With cboDQLB
            .Items.Add("五类")
            .Items.Add("六类")
            .Items.Add("七类")
            .Items.Add("八类")
            .Items.Add("九类")
            .Items.Add("十类")
            .Items.Add("十一类")
        End With

        With cboDZ
            .Items.Add("市区内")
            .Items.Add("县城、镇内")
            .Items.Add("不在市、区、县城、镇")
        End With

        ' These tags match the Case values in SelectTxtSHT, and txtSheet_Leave copies them into
        ' mLoc.
        txtSheetBranelix.Tag = 0
        txtSheetClhz.Tag = 1
        txtSheetCltc.Tag = 2
        txtSheetFyqd.Tag = 3
        txtSheetBzsm.Tag = 4

        ' miType 0 creates a new project. Any other value edits the loaded gWork.
        If miType = 0 Then
            If gsUser IsNot Nothing Then
                ' gsUser(1) decides whether the default unit name gsUser(0) goes to the
                ' construction unit box (0) or the builder box; gsUser(2) to gsUser(4) preset the
                ' fee level, fee class index and check box.
                If (Val(gsUser(1)) = 0) Then
                    txtJSDW.Text = gsUser(0)
                Else
                    txtSGDW.Text = gsUser(0)
                End If
                cboQFJB.Text = gsUser(2)
                cboQFJB2.SelectedIndex = gsUser(3)
                If Val(gsUser(4)) <> 0 Then
                    Check1.CheckState = CheckState.Checked
                End If
            Else
                cboQFJB.SelectedIndex = 2
                cboQFJB2.SelectedIndex = 1
            End If
            cboJGLX.SelectedIndex = 1
            cboGCLB.SelectedIndex = 2
            cboGCLX.SelectedIndex = 0
            cboDQLB.SelectedIndex = 1
            cboDZ.SelectedIndex = 1

            txtDate.Text = Format(Today, "yyyy年M月d日")

            msDEKPath = gsPathName + "\dek\"

            ' Dir with a pattern starts the search, and each Dir() without an argument returns the
            ' next match until "" ends the loop.
            s = Dir(msDEKPath + "*.mdb")
            Do While s <> ""
                lstDE.Items.Add(s)
                s = Dir()
            Loop
        Else
            OpenProg()

            lstDE.Items.Add(IO.Path.GetFileName(gWork.DEKpathName))
            ' Selecting the single item fires lstDE_SelectedIndexChanged, which sets msDEKName but
            ' also points msDEKPath at the dek folder. The next line must come after it to restore
            ' the project's own library folder.
            lstDE.SelectedIndex = 0

            msDEKPath = IO.Path.GetDirectoryName(gWork.DEKpathName)
        End If
        '记录表格文件路径
        msSheetPath = gsPathName + "\sheet\"
        s = Dir(msSheetPath + "*.sht")
        Do While s <> ""
            lstSHT.Items.Add(s)
            s = Dir()
        Loop

        ' Setting the combos above fired their change handlers; clearing the flag here means only
        ' the user's later edits count.
        mbFYchange = False
	End Sub

    ''' <summary>
    ''' Fills the controls from gWork for edit mode, reversing the conversions in cmdOK_Click, and
    ''' locks the library choice.
    ''' </summary>
    Private Sub OpenProg()
        Text = "工程属性"

        With gWork
            lblDE.Enabled = False
            cmdListDEK.Enabled = False

            txtName.Text = .NoPathName
            txtExplain.Text = .Explain
            txtDZ.Text = .Address
            cboGCLB.Text = .GCLB
            cboJGLX.Text = .JGLX
            cboGCLX.Text = .GCLX
            cboDQLB.Text = .DQLB
            cboDZ.SelectedIndex = .DZSV - 1
            txtJSDW.Text = .JSDW
            txtJZMJ.Text = .JZMJ
            If .QFJB = "-1" Then
                Check1.CheckState = CheckState.Checked
            Else
                cboQFJB.Text = .QFJB
            End If
            cboQFJB2.SelectedIndex = .QFJB2 - 1

            If .SGCD = True Then
                Option1.Checked = True
            Else
                Option2.Checked = True
            End If

            txtSGDW.Text = .SGDW
            txtDate.Text = .CalcDate
            txtSheetBranelix.Text = .shtBranelix
            txtSheetClhz.Text = .shtClhz
            txtSheetCltc.Text = .shtCltc
            txtSheetFyqd.Text = .shtFyqd
            txtSheetBzsm.Text = .shtBzsm
        End With
    End Sub
	
    Private Sub lstSHT_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstSHT.SelectedIndexChanged
        ' Puts the bare file name into the box chosen by mLoc; cmdOK_Click later joins it with
        ' msSheetPath.
        SelectTxtSHT(CType(sender, ListBox).Text)
    End Sub
	
	Private Sub lstDE_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstDE.SelectedIndexChanged
		msDEKName = lstDE.Text
        ' The list holds the libraries of the dek folder, whatever folder was browsed to before.
        msDEKPath = gsPathName + "\dek\"
	End Sub
	
    Private Sub txtSheet_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSheetBzsm.Leave, txtSheetFyqd.Leave, txtSheetCltc.Leave, txtSheetClhz.Leave, txtSheetBranelix.Leave
        ' Clicking the list or the browse button takes focus from the box, so this records which
        ' box a later pick should fill.
        mLoc = CType(sender, TextBox).Tag
    End Sub

    Private Sub SelectTxtSHT(ByVal sSheet As String)
        ' An mLoc outside 0 to 4 leaves every box unchanged.
        With Me
            Select Case mLoc
                Case 0
                    .txtSheetBranelix.Text = sSheet
                Case 1
                    .txtSheetClhz.Text = sSheet
                Case 2
                    .txtSheetCltc.Text = sSheet
                Case 3
                    .txtSheetFyqd.Text = sSheet
                Case 4
                    .txtSheetBzsm.Text = sSheet
            End Select
        End With
    End Sub

    Private Sub cbo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboJGLX.SelectedIndexChanged, cboGCLB.SelectedIndexChanged, cboQFJB.SelectedIndexChanged, cboGCLX.SelectedIndexChanged, cboDQLB.SelectedIndexChanged, cboQFJB2.SelectedIndexChanged, cboDZ.SelectedIndexChanged
        If mbFYchange = False Then mbFYchange = True
    End Sub

    Private Sub Option1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Option2.CheckedChanged, Option1.CheckedChanged
        ' Switching the radio choice fires this for both buttons; either call sets the flag.
        If mbFYchange = False Then mbFYchange = True
    End Sub
End Class
