' Shared state and helpers for the main MDI window. LoadNewD opens a child window: it claims a
' slot index, records the type in FState, adds the form to colForms under that index and stores
' the index in the form's Tag; UNForm later uses the Tag text to release the slot. Main shows a
' splash, sets the working directory and creates frmMain before any status-bar call, because
' MsgBar and ShowProgressBar write straight to frmM. The remaining public fields are settings that
' other forms read and change.
Option Strict Off
Option Explicit On
Imports C1.Win.C1FlexGrid
Imports System.Windows.Forms
Partial Module MainModule
    
    Public frmM As frmMain
    Public frmSp As Form
    '记录窗体状态：是否卸载,是工程还是其它
    Public Structure FormState
        Dim Deleted As Boolean
        Dim Type As Short '0表示 Rtf ,1表示 Doc ,2表示定额 ,3计算
    End Structure
    ''' <summary>
    ''' Indexed by slot index, so it must already cover any index LoadNewD stores into.
    ''' </summary>
    Public FState() As FormState
    Public colForms As New CollForms '记窗体编号及Forms(Branelix.colForms)
    Public giJsNum As Integer '计算
    Public giDocumentNum As Integer '文档
    Public giAddNum As Integer '添加定额
    Public giSheetNum As Integer '表格
    Public giDisplayNum As Integer '显示数据
    ''' <summary>
    ''' Set to the first window's index when a window opens while colForms is empty.
    ''' </summary>
    Public giFormNum As Integer ' 当前窗体编号
    Public gData As DataADO
    Public gsPathName As String
    Public gsUser() As String
    Public gsSheetNo(5) As String
    Public gsClScj As String    'Sheet2变量
    Public gsNewClScj As String
    Public gTextMode As Integer
    Public gsDataPass As String
    Public giMSGFind As Integer '设置
    Public gbMsgDataAction As Boolean
    Public gbMsgAutoCR As Boolean
    Public gMsgCellBKColor As System.Drawing.Color
    Public giMsgCellBKWidth As Integer
    Public giPrintWordWrap As Integer
    Public gbPrintCellZoomPage As Boolean
    Public gbPrintCellCM As Boolean
    Public giAddMode As Integer '添加定额
    Public giAddRow As Integer
    Public gbAddJc As Boolean
    Public gbAddAutoDebh As Boolean
    Public gbAddClDj0 As Boolean
    Public gbAddDy As Boolean
    Public giAddCljj As Integer
    Public giAutoSaveTimer As Integer
    Public gsCellWorH As String ' MSF的行高,列宽
    Public bClosing As Boolean
    Public giRecentFile As Integer = 8
    Private Const MSG_WAIT As String = "，请等待..."
    ''' <summary>
    ''' The one shared project; LoadNewD reads its NoPathName for calculation window captions.
    ''' </summary>
    Public gWork As New JWork
    ''' <summary>
    ''' Returns the new slot index, or 0 after an exception that ShowErrMsg reports; Finally
    ''' restores the cursor either way.
    ''' </summary>
    Public Function LoadNewD(ByVal frmD As Form, ByVal sStr As String, ByVal iType As Short) As Integer
        Try
            Cursor.Current = Cursors.WaitCursor
            Dim iA As Integer, sA As String
            iA = FindFreeIndex()
            If iType = FormType.Js Then
                giJsNum = giJsNum + 1
                ' For example, sStr "A" with NoPathName "a.jzp" gives "A (计算) - a.jzp".
                sA = sStr & " (计算) - " & gWork.NoPathName
            ElseIf iType = FormType.Add Then
                giAddNum = giAddNum + 1
                sA = sStr & " (添加定额)"
            ElseIf iType = FormType.Sheet Then
                giSheetNum = giSheetNum + 1
                If sStr <> "" Then
                    sA = sStr
                Else
                    ' With no sStr, slot 3 gives the caption "表3".
                    sA = "表" & iA
                End If
            Else
                giDisplayNum = giDisplayNum + 1
                sA = sStr & " (显示)"
            End If
            ' Checked before the Add, so only the first open window enables the window commands.
            If colForms.Count = 0 Then
                SetWindowCommands(True)
                giFormNum = iA
            End If
            colForms.Add(frmD, iA)
            MainModule.FState(iA).Type = iType
            frmD.MdiParent = frmM
            frmD.Text = sA
            ' UNForm reads this index back as text to remove the form.
            frmD.Tag = iA
            frmM.Refresh()
            frmD.Show()
            LoadNewD = iA
        Catch
            ShowErrMsg()
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Function
    'SelectionMode: 0-- 起点  1---尾点 2----全部选中
    Public Sub txtAuto(ByVal txtA As System.Windows.Forms.TextBox, Optional ByVal iType As Integer = -1)
        On Error GoTo L0
        ' -1 means no mode was passed, so the shared gTextMode applies.
        If iType = -1 Then iType = gTextMode
        If iType = 0 Then
            txtA.SelectionStart = 0
        ElseIf iType = 1 Then
            txtA.SelectionStart = txtA.TextLength
        Else
            ' Any mode other than 0 or 1 selects the whole text.
            txtA.SelectAll()
        End If
        Exit Sub
L0:     ShowErrMsg()
    End Sub
    '函数功能：判断文件类型
    '0---rtf，1--其它,2--定额,3--工程,4--表格
    Public Function GetFileType(ByVal FileName As String) As Short
        Dim sExte As String
        ' Only the last three characters count, upper-cased: "a.Sht" gives 4, while ".docx" gives
        ' "OCX" and so 1; a name shorter than three characters is used whole.
        sExte = UCase(Microsoft.VisualBasic.Right(FileName, 3))
        If sExte = "SHT" Then '表格
            GetFileType = 4
        ElseIf sExte = "JZP" Then '工程
            GetFileType = 3
        ElseIf sExte = "MDB" Then '定额
            GetFileType = 2
        ElseIf sExte = "RTF" Then 'rtf文件
            GetFileType = 0
        Else ''其它文件
            GetFileType = 1
        End If
    End Function
    Public Sub ShowErrMsg()
        ' Reads the Err object, which Visual Basic fills inside a Catch block or an On Error
        ' handler.
        MsgBox("错误：" & Err.Number & ",  " & Err.Description)
    End Sub
    <STAThread()> _
    Sub Main()
        frmSp = New frmSplash
        frmSp.Cursor = Cursors.WaitCursor
        frmSp.Show()
        frmSp.Refresh()
        If Len(MainModule.gsDataPass) < 13 Then MainModule.gsDataPass = "Pd"
        MainModule.gsPathName = Application.StartupPath
        ' Makes relative paths resolve against the program's folder.
        ChDir(gsPathName)
        frmM = New frmMain()
        ' Must come after frmM is created, since MsgBar writes to frmM's status bar.
        Call MainModule.MsgBar("")
        System.Windows.Forms.Application.Run(frmM)
    End Sub
    Public Sub MsgBar(ByVal rsMsg As String, Optional ByVal rPauseFlag As Boolean = False)
        ' An empty message resets the cursor and shows the ready text.
        If rsMsg = "" Then
            Cursor.Current = Cursors.Default
            frmM.stBarMain.Panels(0).Text = "就绪"
        Else
            If rPauseFlag Then
                frmM.stBarMain.Panels(0).Text = rsMsg & MSG_WAIT
            Else
                frmM.stBarMain.Panels(0).Text = rsMsg
            End If
        End If
        frmM.stBarMain.Refresh()
    End Sub
    Public Sub ShowProgressBar(ByVal bShow As Boolean, Optional ByVal iMax As Integer = 100)
        With frmM
            If bShow Then
                .stBarMain.Panels(1).BorderStyle = StatusBarPanelBorderStyle.None
                ' Processes pending messages before the panel widths are read to size the bar.
                Application.DoEvents()
                .ProgressBar1.Width = .stBarMain.Panels(1).Width
                ' Starts just past panel 0 so that the bar covers panel 1.
                .ProgressBar1.Left = .stBarMain.Panels(0).Width + 1
                .ProgressBar1.Top = .stBarMain.Top + 3
                .ProgressBar1.Visible = True
                .ProgressBar1.Maximum = iMax
            Else
                .ProgressBar1.Visible = False
                .stBarMain.Panels(1).BorderStyle = StatusBarPanelBorderStyle.Sunken
            End If
        End With
    End Sub
    ''' <summary>
    ''' sA is the slot index as text, as held in a form's Tag; an empty string does nothing.
    ''' Removing the last window calls SetWindowCommands(False), the reverse of the call in LoadNewD.
    ''' </summary>
    Public Sub UNForm(ByVal sA As String)
        If sA = "" Then Exit Sub
        ' CInt throws if the Tag text is not a number.
        MainModule.FState(CInt(sA)).Deleted = True
        MainModule.FState(CInt(sA)).Type = 0
        colForms.Remove(sA)
        If colForms.Count = 0 Then SetWindowCommands(False)
    End Sub
End Module
