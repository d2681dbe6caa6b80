Option Strict Off
Option Explicit On
Imports C1.Win.C1FlexGrid
Imports DevComponents.DotNetBar
Imports Microsoft.Win32

''' <summary>
''' The main window: the MDI parent of all windows. DotNetBar1 holds the menu bar mnuMain, the
''' toolbars toolbarMain and toolbarJs and the context menus contDe, contCl, contDeCl and contSheet
''' that the windows pop up; every click comes to DotNetBar1_ItemClick, which calls the code for
''' it. stBarMain (panel 0 the message) and ProgressBar1 are written by MainModule.MsgBar and
''' ShowProgressBar. The settings globals of MainModule are read at load and saved at close.
''' </summary>
Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>The recent files, newest first, at most giRecentFile.</summary>
    Private mRecent As New System.Collections.Generic.List(Of String)

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadSettings()
        FillFormatItems()
        LoadMRU()
        EnableWindowCommands(False)
        toolbarJs.Visible = False
        mnuDeTzxs.Enabled = False
        mnuDeGcxx.Enabled = False
        ShowDataAction()
        If Not frmSp Is Nothing Then
            frmSp.Close()
            frmSp = Nothing
        End If
    End Sub

    Private Sub frmMain_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        SaveSettings()
    End Sub

    ''' <summary>
    ''' Shows toolbarJs only while a calculation window is active, and keeps giFormNum at the
    ''' active window's position in colForms, as frmTzxs reads it.
    ''' </summary>
    Private Sub frmMain_MdiChildActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.MdiChildActivate
        Dim i As Integer
        Dim bJs As Boolean
        If Not ActiveMdiChild Is Nothing Then
            For i = 1 To colForms.Count
                If colForms(i) Is ActiveMdiChild Then giFormNum = i
            Next
        End If
        bJs = (ActiveKind() = FormType.Js)
        toolbarJs.Visible = bJs
        ' The calculation window turns mnuDeTzxs off on its other tabs.
        mnuDeTzxs.Enabled = bJs
        mnuDeGcxx.Enabled = bJs
    End Sub

    ''' <summary>
    ''' SetWindowCommands: True while at least one window is open, False when none is. Switches the commands
    ''' that act on a window.
    ''' </summary>
    Public Sub EnableWindowCommands(ByVal bFlag As Boolean)
        Dim item As BaseItem
        For Each item In New BaseItem() {mnuFileClose, mnuFileSave, mnuFileSaveAs, mnuFileSaveAll, _
                mnuFilePageSetup, mnuFilePrintView, mnuFilePrint, mnuEditCut, mnuEditCopy, mnuEditPaste, _
                mnuEditFont, mnuDeSetH, mnuDeSetW, mnuWindowCascade, mnuWindowTileHorizontal, _
                mnuWindowTileVertical, mnuWindowArrangeIcons}
            item.Enabled = bFlag
        Next
        For Each item In toolbarMain.Items
            item.Enabled = bFlag
        Next
    End Sub

    Private Sub DotNetBar1_ItemClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DotNetBar1.ItemClick
        Dim item As BaseItem = sender
        If item.Parent Is mnuFileNewFile Then
            ' The recent files are named mnuFileNewFile1, 2, ... in mRecent's order.
            OpenFile(mRecent(CInt(Mid(item.Name, Len(S_mnuFileNewFile) + 1)) - 1))
            Exit Sub
        End If
        If item.Parent Is contDe Or item.Parent Is contCl Or item.Parent Is contDeCl Or item.Parent Is contSheet Then
            ChildCommand(item.Name)
            Exit Sub
        End If
        Select Case item.Name
            Case S_mnuFileNew
                ' frmNewWork writes the project file; Cancel leaves gWork without a name.
                Dim frmNew As New frmNewWork
                frmNew.miType = 0
                frmNew.ShowDialog()
                If gWork.Name <> "" Then OpenFile(gWork.Name & ".JZP")
            Case S_mnuFileNewSheet
                ' An untitled sheet ("表" & slot): its first save asks for a path.
                LoadNewD(New frmSheet, "", FormType.Sheet)
            Case S_mnuFileOpen
                OpenDialog()
            Case S_mnuFileClose
                If Not ActiveMdiChild Is Nothing Then ActiveMdiChild.Close()
            Case S_mnuFileSave
                If TypeOf ActiveMdiChild Is FrmJs Then CType(ActiveMdiChild, FrmJs).WriteData(1)
                If TypeOf ActiveMdiChild Is frmSheet Then CType(ActiveMdiChild, frmSheet).SaveSheet(1)
            Case S_mnuFileSaveAs
                ' A sheet only: SaveSheet(2) always asks for the path.
                If TypeOf ActiveMdiChild Is frmSheet Then CType(ActiveMdiChild, frmSheet).SaveSheet(2)
            Case S_mnuFileSaveAll
                Dim i As Integer
                For i = 1 To colForms.Count
                    If TypeOf colForms(i) Is FrmJs Then CType(colForms(i), FrmJs).WriteData(1)
                    If TypeOf colForms(i) Is frmSheet Then CType(colForms(i), frmSheet).SaveSheet(1)
                Next
            Case S_mnuFilePageSetup
                If TypeOf ActiveMdiChild Is FrmJs Then
                    With CType(ActiveMdiChild, FrmJs)
                        Dim frmPage As New frmPageSettings(.msgPrintersetting, .msgPageSetting)
                        frmPage.ShowDialog()
                    End With
                End If
            Case S_mnuFilePrintView, S_tbbPrintView
                If TypeOf ActiveMdiChild Is FrmJs Then CType(ActiveMdiChild, FrmJs).PrintOut("", 1)
            Case S_mnuFilePrint, S_tbbPrint
                If TypeOf ActiveMdiChild Is FrmJs Then CType(ActiveMdiChild, FrmJs).PrintOut("", 0)
            Case S_mnuFileExit
                Me.Close()
            Case S_mnuEditCut, S_mnuEditCopy, S_mnuEditPaste
                EditCommand(item.Name)
            Case S_mnuEditFont
                EditFont()
            Case S_mnuDeAdd
                ' On the library the open windows use, else on one chosen in dek\ as File > Open does.
                If giJsNum + giAddNum + giDisplayNum > 0 Then
                    OpenAdd()
                Else
                    Dim dlg As New OpenFileDialog
                    dlg.Filter = "定额库 (*.mdb)|*.mdb"
                    dlg.InitialDirectory = gsPathName & "\dek"
                    If dlg.ShowDialog(Me) = DialogResult.OK Then OpenFile(dlg.FileName)
                End If
            Case S_mnuDeTzxs
                If TypeOf ActiveMdiChild Is FrmJs Then CType(ActiveMdiChild, FrmJs).Tzxs(-1)
            Case S_mnuDeGcxx
                ' Project properties of the open project.
                Dim frmGc As New frmNewWork
                frmGc.miType = 1
                frmGc.ShowDialog()
            Case S_mnuDeSetH, S_mnuDeSetW
                Dim g As C1FlexGrid = ActiveGrid()
                If g Is Nothing Then Exit Sub
                If item.Name = S_mnuDeSetH Then SetRowHeight(g) Else SetColWidth(g)
            Case S_mnuToolOption
                Dim frmOpt As New frmOptions
                frmOpt.ShowDialog()
            Case S_mnuWindowCascade
                Me.LayoutMdi(MdiLayout.Cascade)
            Case S_mnuWindowTileHorizontal
                Me.LayoutMdi(MdiLayout.TileHorizontal)
            Case S_mnuWindowTileVertical
                Me.LayoutMdi(MdiLayout.TileVertical)
            Case S_mnuWindowArrangeIcons
                Me.LayoutMdi(MdiLayout.ArrangeIcons)
            Case S_mnuHelpAbout
                MsgBox("Branelix 建筑工程预算" & vbCrLf & "版本 " & gsVer, MsgBoxStyle.Information, "关于")
            Case S_cboFont, S_cboSize, S_tbbH, S_tbbX, S_tbbXH, S_tbbLeft, S_tbbCent, S_tbbRight, _
                    S_tbbTop, S_tbbCent1, S_tbbBottom, S_tbbColor, S_tbbBackColor
                FormatCommand(item.Name)
            Case S_cboLocate
                If TypeOf ActiveMdiChild Is FrmJs Then CType(ActiveMdiChild, FrmJs).FindLocate(cboLocate.ControlText)
            Case S_cboText
                Dim g As C1FlexGrid = ActiveGrid()
                If g IsNot Nothing AndAlso ActiveKind() = FormType.Js Then SetCell(g, g.Row, g.Col, cboText.ControlText)
            Case S_tbbDataAction
                gbMsgDataAction = Not gbMsgDataAction
                ShowDataAction()
        End Select
    End Sub

    ''' <summary>
    ''' Shows gbMsgDataAction on tbbDataAction, as frmOptions does.
    ''' </summary>
    Private Sub ShowDataAction()
        tbbDataAction.Checked = gbMsgDataAction
        tbbDataAction.Tooltip = CStr(IIf(gbMsgDataAction, tBB_DataAction_ON, tBB_DataAction_OFF))
    End Sub

    ''' <summary>
    ''' A context-menu command goes to the active window's ExecuteCommand (FrmJs, frmSheet) with the
    ''' control that has the focus there: for a sheet, the grid the menu was opened on.
    ''' </summary>
    Private Sub ChildCommand(ByVal sCmd As String)
        Dim frm As Object = ActiveMdiChild
        If frm Is Nothing Then Exit Sub
        frm.ExecuteCommand(sCmd, frm.ActiveControl)
    End Sub

    Private Sub OpenDialog()
        Dim dlg As New OpenFileDialog
        dlg.Filter = "工程文件 (*.jzp)|*.jzp|表格文件 (*.sht)|*.sht|定额库 (*.mdb)|*.mdb"
        dlg.InitialDirectory = gsPathName & "\" & gsObjPath
        If dlg.ShowDialog(Me) = DialogResult.OK Then OpenFile(dlg.FileName)
    End Sub

    ''' <summary>
    ''' Opens a file by its kind (MainModule.GetFileType). Each kind, once opened, goes first among the
    ''' recent files (AddMRU).
    ''' </summary>
    Public Sub OpenFile(ByVal sPath As String)
        Select Case GetFileType(sPath)
            Case 3
                ' One project at a time: gWork is a single global.
                If giJsNum > 0 Then
                    MsgBox("请先关闭当前工程！", MsgBoxStyle.Exclamation)
                    Exit Sub
                End If
                If gWork.LoadWork(sPath) <> 0 Then Exit Sub
                If Not OpenLibrary(gWork.DEKpathName) Then Exit Sub
                OpenJs()
            Case 4
                ' The sheet's path is its caption, which SaveSheet writes back to. OpenSheet comes
                ' after LoadNewD, whose Show runs frmSheet_Load (the sheet types).
                Dim frmS As New frmSheet
                If LoadNewD(frmS, sPath, FormType.Sheet) = 0 Then Exit Sub
                frmS.OpenSheet(sPath)
                AddMRU(sPath)
            Case 2
                If Not OpenLibrary(sPath) Then Exit Sub
                OpenAdd()
                AddMRU(sPath)
        End Select
    End Sub

    ''' <summary>
    ''' Opens the quota library in gData. Any answer of DataADO.OpenDE but 0 gives a message and
    ''' stops; 2 is the library's own check refusing it. gData is single: while windows use a
    ''' library, that one is used again and no other is opened.
    ''' </summary>
    Private Function OpenLibrary(ByVal sPath As String) As Boolean
        Dim iRet As Integer
        If giJsNum + giAddNum + giDisplayNum > 0 Then
            If StrComp(Replace(sPath, "\", "/"), Replace(gData.DataBaseName, "\", "/"), CompareMethod.Text) = 0 Then Return True
            MsgBox("请先关闭使用定额库 " & gData.DataBaseName & " 的窗口！", MsgBoxStyle.Exclamation)
            Return False
        End If
        gData = New DataADO
        gData.DataBaseName = sPath
        iRet = gData.OpenDE(sPath)
        If iRet = 2 Then MsgBox("定额库 " & sPath & " 未通过检查，不能打开！", MsgBoxStyle.Exclamation)
        OpenLibrary = (iRet = 0)
    End Function

    ''' <summary>
    ''' What follows the library's check for a project: the library's table sets, then the
    ''' calculation window on the project's set (gWork.TableName, else the first set, kept in the
    ''' project), which takes the set's key from its caption.
    ''' </summary>
    Public Sub OpenJs()
        Dim sKey As String = gWork.TableName
        Dim tn As DeTableName = Nothing
        gData.LoadTables()
        Try
            If sKey <> "" Then tn = gData.Tables(sKey)
        Catch
        End Try
        If tn Is Nothing Then
            sKey = Mid(gData.Tables(1).DeTable, 3)
            gWork.TableName = sKey
        End If
        If LoadNewD(New FrmJs, sKey, FormType.Js) = 0 Then Exit Sub
        gWork.JsFormIndex = colForms.Count
        toolbarJs.Visible = True
        mnuFileNew.Enabled = False
        contDeCl.SubItems(S_tbbClZH).Enabled = gData.FuLuTableFlag
        AddMRU(gWork.Name & ".JZP")
    End Sub

    ''' <summary>
    ''' What follows the library's check for adding quota: the library's table sets, then the
    ''' add-quota window on the project's set while a calculation is open, else on the first set.
    ''' The window takes the set's key from its caption and hides toolbarJs itself.
    ''' </summary>
    Public Sub OpenAdd()
        Dim sKey As String = ""
        gData.LoadTables()
        If giJsNum > 0 Then sKey = gWork.TableName
        If sKey = "" Then sKey = Mid(gData.Tables(1).DeTable, 3)
        LoadNewD(New frmAdd, sKey, FormType.Add)
    End Sub

    ''' <summary>
    ''' The grid of the active window: the calculation window's grid of its tab, or the focused grid.
    ''' </summary>
    Private Function ActiveGrid() As C1FlexGrid
        If TypeOf ActiveMdiChild Is FrmJs Then
            With CType(ActiveMdiChild, FrmJs)
                ActiveGrid = .msgDisp(.miSSTab)
            End With
        Else
            ActiveGrid = TryCast(FocusedControl(), C1FlexGrid)
        End If
    End Function

    ''' <summary>
    ''' The control with the focus in the active window, inside nested containers.
    ''' </summary>
    Private Function FocusedControl() As Control
        Dim c As Control = ActiveMdiChild
        Do While TypeOf c Is ContainerControl
            c = CType(c, ContainerControl).ActiveControl
        Loop
        FocusedControl = c
    End Function

    ''' <summary>
    ''' Cut, Copy and Paste on the focused text box or grid. On a grid Copy puts its Clip (the
    ''' selection, tabs between columns) on the clipboard, as Ctrl+C does; Paste writes the
    ''' clipboard's text into the editable cells from the cursor on, Cut copies and empties the
    ''' editable cells of the selection. In a calculation window they go through its editing (SetCell).
    ''' </summary>
    Friend Sub EditCommand(ByVal sCmd As String)
        Dim c As Control = FocusedControl()
        If TypeOf c Is TextBoxBase Then
            Select Case sCmd
                Case S_mnuEditCut
                    CType(c, TextBoxBase).Cut()
                Case S_mnuEditCopy
                    CType(c, TextBoxBase).Copy()
                Case S_mnuEditPaste
                    CType(c, TextBoxBase).Paste()
            End Select
        ElseIf TypeOf c Is C1FlexGrid Then
            Dim g As C1FlexGrid = c
            Dim r, k As Integer
            If sCmd <> S_mnuEditPaste Then Clipboard.SetDataObject(g.Clip)
            If sCmd = S_mnuEditCopy Then Exit Sub
            If sCmd = S_mnuEditCut Then
                For r = Math.Min(g.Row, g.RowSel) To Math.Max(g.Row, g.RowSel)
                    For k = Math.Min(g.Col, g.ColSel) To Math.Max(g.Col, g.ColSel)
                        If CellEditable(g, r, k) Then SetCell(g, r, k, "")
                    Next
                Next
            Else
                Dim sRows() As String = Split(Clipboard.GetText(), vbCrLf)
                Dim sCells() As String
                ' From the top-left cell. A calculation window takes a cell when it is left: a
                ' looked-up quota moves into its section (the rest of its row follows it) and the
                ' rows it adds push the next row down.
                Dim bJs As Boolean = ActiveKind() = FormType.Js
                Dim r0 As Integer = g.Row, k0 As Integer = g.Col, n, rr As Integer
                For r = 0 To UBound(sRows)
                    sCells = Split(sRows(r), vbTab)
                    n = g.Rows.Count
                    rr = r0
                    For k = 0 To UBound(sCells)
                        If bJs And CellEditable(g, rr, k0 + k) Then g.Select(rr, k0 + k) : rr = g.Row
                        If CellEditable(g, rr, k0 + k) Then SetCell(g, rr, k0 + k, sCells(k))
                    Next
                    If bJs Then g.Select(Math.Min(g.Row + 1, g.Rows.Count - 1), g.Col)
                    r0 = r0 + Math.Max(g.Rows.Count - n, 1)
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Writes a cell. In a calculation window it goes through the grid's editing, so the window
    ''' checks and recalculates as for typing.
    ''' </summary>
    Private Sub SetCell(ByVal g As C1FlexGrid, ByVal r As Integer, ByVal k As Integer, ByVal sText As String)
        If ActiveKind() <> FormType.Js Then
            If sText = "" Then g(r, k) = Nothing Else g(r, k) = sText
            Exit Sub
        End If
        g.Select(r, k)
        g.StartEditing()
        If g.Editor Is Nothing Then Exit Sub
        g.Editor.Text = sText
        g.FinishEditing()
    End Sub

    Private Function CellEditable(ByVal g As C1FlexGrid, ByVal r As Integer, ByVal k As Integer) As Boolean
        CellEditable = g.AllowEditing And r >= g.Rows.Fixed And r < g.Rows.Count _
            And k >= g.Cols.Fixed And k < g.Cols.Count
        If CellEditable Then CellEditable = g.Cols(k).AllowEditing
    End Function

    ''' <summary>
    ''' The font of the focused text box, or of the focused grid (the calculation window keeps its
    ''' grids' fonts).
    ''' </summary>
    Private Sub EditFont()
        Dim c As Control = FocusedControl()
        If TypeOf c Is TextBoxBase Or TypeOf c Is C1FlexGrid Then
            Dim dlg As New FontDialog
            dlg.Font = c.Font
            If dlg.ShowDialog(Me) = DialogResult.OK Then c.Font = dlg.Font
        End If
    End Sub

    ''' <summary>
    ''' A formatting item of toolbarMain: font, size, bold, italic, underline, alignment and colours
    ''' of the focused grid's selection (measured from the cursor cell), or of the focused text box
    ''' (the sheet's caption and heading boxes, which align horizontally only). The toggles and
    ''' alignments then show the new state.
    ''' </summary>
    Private Sub FormatCommand(ByVal sCmd As String)
        Dim c As Control = FocusedControl()
        Dim f As Font
        Dim clr As Color
        If TypeOf c Is C1FlexGrid Then
            Dim g As C1FlexGrid = c
            If g.Row < 0 Or g.Col < 0 Then Exit Sub
            Dim cur As CellStyle = g.GetCellStyleDisplay(g.Row, g.Col)
            Dim rg As CellRange = g.GetCellRange(g.Row, g.Col, g.RowSel, g.ColSel)
            ' TextAlignEnum runs Left, Center, Right, General, each Top, Center, Bottom.
            Dim h As Integer = cur.TextAlign \ 3
            Dim v As Integer = cur.TextAlign Mod 3
            Select Case sCmd
                Case S_tbbLeft, S_tbbCent, S_tbbRight
                    h = Array.IndexOf(New String() {S_tbbLeft, S_tbbCent, S_tbbRight}, sCmd)
                    rg.StyleNew.TextAlign = h * 3 + v
                    ShowAlign(h, v)
                Case S_tbbTop, S_tbbCent1, S_tbbBottom
                    v = Array.IndexOf(New String() {S_tbbTop, S_tbbCent1, S_tbbBottom}, sCmd)
                    rg.StyleNew.TextAlign = h * 3 + v
                    ShowAlign(h, v)
                Case S_tbbColor
                    clr = PickColor(cur.ForeColor)
                    If Not clr.IsEmpty Then rg.StyleNew.ForeColor = clr
                Case S_tbbBackColor
                    clr = PickColor(cur.BackColor)
                    If Not clr.IsEmpty Then rg.StyleNew.BackColor = clr
                Case Else
                    f = NewFont(cur.Font, sCmd)
                    If Not f Is Nothing Then
                        rg.StyleNew.Font = f
                        ShowFont(f)
                    End If
            End Select
            g.Invalidate()
        ElseIf TypeOf c Is TextBox Then
            Dim txt As TextBox = c
            Select Case sCmd
                Case S_tbbLeft
                    txt.TextAlign = HorizontalAlignment.Left
                    ShowAlign(0, -1)
                Case S_tbbCent
                    txt.TextAlign = HorizontalAlignment.Center
                    ShowAlign(1, -1)
                Case S_tbbRight
                    txt.TextAlign = HorizontalAlignment.Right
                    ShowAlign(2, -1)
                Case S_tbbColor
                    clr = PickColor(txt.ForeColor)
                    If Not clr.IsEmpty Then txt.ForeColor = clr
                Case S_tbbBackColor
                    clr = PickColor(txt.BackColor)
                    If Not clr.IsEmpty Then txt.BackColor = clr
                Case S_tbbTop, S_tbbCent1, S_tbbBottom
                Case Else
                    f = NewFont(txt.Font, sCmd)
                    If Not f Is Nothing Then
                        txt.Font = f
                        ShowFont(f)
                    End If
            End Select
        End If
    End Sub

    ''' <summary>The font that cboFont, cboSize, tbbH, tbbX or tbbXH makes of f; Nothing if none.</summary>
    Private Function NewFont(ByVal f As Font, ByVal sCmd As String) As Font
        Select Case sCmd
            Case S_cboFont
                If cboFont.ControlText <> "" Then NewFont = New Font(cboFont.ControlText, f.Size, f.Style)
            Case S_cboSize
                If Val(cboSize.ControlText) > 0 Then NewFont = New Font(f.FontFamily, CSng(Val(cboSize.ControlText)), f.Style)
            Case S_tbbH
                NewFont = New Font(f, f.Style Xor FontStyle.Bold)
            Case S_tbbX
                NewFont = New Font(f, f.Style Xor FontStyle.Italic)
            Case S_tbbXH
                NewFont = New Font(f, f.Style Xor FontStyle.Underline)
        End Select
    End Function

    ''' <summary>The colour chosen in a ColorDialog that starts at clr; Color.Empty on Cancel.</summary>
    Private Function PickColor(ByVal clr As Color) As Color
        Dim dlg As New ColorDialog
        dlg.Color = clr
        If dlg.ShowDialog(Me) = DialogResult.OK Then PickColor = dlg.Color Else PickColor = Color.Empty
    End Function

    Private Sub ShowFont(ByVal f As Font)
        tbbH.Checked = f.Bold
        tbbX.Checked = f.Italic
        tbbXH.Checked = f.Underline
    End Sub

    ''' <summary>h: 0 left, 1 centre, 2 right; v: 0 top, 1 centre, 2 bottom, -1 none.</summary>
    Private Sub ShowAlign(ByVal h As Integer, ByVal v As Integer)
        tbbLeft.Checked = (h = 0)
        tbbCent.Checked = (h = 1)
        tbbRight.Checked = (h = 2)
        tbbTop.Checked = (v = 0)
        tbbCent1.Checked = (v = 1)
        tbbBottom.Checked = (v = 2)
    End Sub

    ''' <summary>The kind (FormType) of the active window, 0 if there is none.</summary>
    Private Function ActiveKind() As Short
        If Not ActiveMdiChild Is Nothing AndAlso Not ActiveMdiChild.Tag Is Nothing Then ActiveKind = FState(CInt(ActiveMdiChild.Tag)).Type
    End Function

    ''' <summary>The installed fonts in cboFont, the usual point sizes in cboSize.</summary>
    Private Sub FillFormatItems()
        Dim ff As FontFamily
        For Each ff In FontFamily.Families
            cboFont.Items.Add(ff.Name)
        Next
        cboSize.Items.AddRange(New Object() {"8", "9", "10", "10.5", "11", "12", "14", "16", "18", "20", "22", "24", "26", "28", "36", "48", "72"})
    End Sub

    ''' <summary>
    ''' Puts sPath first in the recent files (no twice, at most giRecentFile), shows them under
    ''' mnuFileNewFile and saves them under HKCU\Software\Branelix\RecentFile.
    ''' </summary>
    Public Sub AddMRU(ByVal sPath As String)
        Dim i As Integer
        For i = mRecent.Count - 1 To 0 Step -1
            If String.Compare(mRecent(i), sPath, True) = 0 Then mRecent.RemoveAt(i)
        Next
        mRecent.Insert(0, sPath)
        Do While mRecent.Count > giRecentFile
            mRecent.RemoveAt(mRecent.Count - 1)
        Loop
        ShowMRU()
        SaveMRU()
    End Sub

    Private Sub ShowMRU()
        Dim i As Integer
        mnuFileNewFile.SubItems.Clear()
        For i = 0 To mRecent.Count - 1
            mnuFileNewFile.SubItems.Add(New ButtonItem(S_mnuFileNewFile & (i + 1), "&" & (i + 1) & " " & mRecent(i)))
        Next
        mnuFileNewFile.Enabled = (mRecent.Count > 0)
    End Sub

    Private Sub LoadMRU()
        Dim i As Integer
        Dim s As String
        Dim k As RegistryKey = Registry.CurrentUser.OpenSubKey(ThisApp & "\" & ThisRecentFile)
        mRecent.Clear()
        If Not k Is Nothing Then
            For i = 1 To giRecentFile
                s = k.GetValue("File" & i, "")
                If s <> "" Then mRecent.Add(s)
            Next
            k.Close()
        End If
        ShowMRU()
    End Sub

    Private Sub SaveMRU()
        Dim i As Integer
        Dim k As RegistryKey = Registry.CurrentUser.CreateSubKey(ThisApp & "\" & ThisRecentFile)
        For i = 1 To giRecentFile
            If i <= mRecent.Count Then
                k.SetValue("File" & i, mRecent(i - 1))
            Else
                k.DeleteValue("File" & i, False)
            End If
        Next
        k.Close()
    End Sub

    ''' <summary>
    ''' Reads the settings globals of MainModule from HKCU\Software\Branelix\Settings, each under its
    ''' own name; a value not there keeps its default. The sheets default to the gsSheet* files in
    ''' the program's sheet folder, and gsUser is the line of user.ini as frmOptions writes it
    ''' (Nothing without the file).
    ''' </summary>
    Private Sub LoadSettings()
        Dim i As Integer
        Dim sDir As String = gsPathName & "\" & gsSheetPath & "\"
        Dim k As RegistryKey
        gsSheetNo(0) = sDir & gsSheetBranelix
        gsSheetNo(1) = sDir & gsSheetClhz
        gsSheetNo(2) = sDir & gsSheetCltc
        gsSheetNo(3) = sDir & gsSheetFycd
        gsSheetNo(4) = sDir & gsSheetFycd
        gsSheetNo(5) = sDir & gsSheetBzsm
        k = Registry.CurrentUser.OpenSubKey(ThisApp & "\" & ThisSet)
        If Not k Is Nothing Then
            For i = 0 To 5
                gsSheetNo(i) = k.GetValue("gsSheetNo" & i, gsSheetNo(i))
            Next
            gsClScj = k.GetValue("gsClScj", gsClScj)
            gsNewClScj = k.GetValue("gsNewClScj", gsNewClScj)
            gTextMode = k.GetValue("gTextMode", gTextMode)
            giMSGFind = k.GetValue("giMSGFind", giMSGFind)
            gbMsgDataAction = k.GetValue("gbMsgDataAction", gbMsgDataAction)
            gbMsgAutoCR = k.GetValue("gbMsgAutoCR", gbMsgAutoCR)
            ' No value stands for no colour chosen yet (Color.Empty).
            If Not k.GetValue("gMsgCellBKColor") Is Nothing Then gMsgCellBKColor = Color.FromArgb(k.GetValue("gMsgCellBKColor"))
            giMsgCellBKWidth = k.GetValue("giMsgCellBKWidth", giMsgCellBKWidth)
            giPrintWordWrap = k.GetValue("giPrintWordWrap", giPrintWordWrap)
            gbPrintCellZoomPage = k.GetValue("gbPrintCellZoomPage", gbPrintCellZoomPage)
            gbPrintCellCM = k.GetValue("gbPrintCellCM", gbPrintCellCM)
            giAddMode = k.GetValue("giAddMode", giAddMode)
            giAddRow = k.GetValue("giAddRow", giAddRow)
            gbAddJc = k.GetValue("gbAddJc", gbAddJc)
            gbAddAutoDebh = k.GetValue("gbAddAutoDebh", gbAddAutoDebh)
            gbAddClDj0 = k.GetValue("gbAddClDj0", gbAddClDj0)
            gbAddDy = k.GetValue("gbAddDy", gbAddDy)
            giAddCljj = k.GetValue("giAddCljj", giAddCljj)
            giAutoSaveTimer = k.GetValue("giAutoSaveTimer", giAutoSaveTimer)
            k.Close()
        End If

        Dim sUser As String = gsPathName & "\user.ini"
        gsUser = Nothing
        If System.IO.File.Exists(sUser) Then
            i = FreeFile()
            FileOpen(i, sUser, OpenMode.Input)
            If Not EOF(i) Then gsUser = Split(LineInput(i), ",")
            FileClose(i)
        End If
    End Sub

    ''' <summary>The reverse of LoadSettings (user.ini is frmOptions' to write).</summary>
    Private Sub SaveSettings()
        Dim i As Integer
        Dim k As RegistryKey = Registry.CurrentUser.CreateSubKey(ThisApp & "\" & ThisSet)
        For i = 0 To 5
            k.SetValue("gsSheetNo" & i, gsSheetNo(i) & "")
        Next
        k.SetValue("gsClScj", gsClScj & "")
        k.SetValue("gsNewClScj", gsNewClScj & "")
        k.SetValue("gTextMode", gTextMode)
        k.SetValue("giMSGFind", giMSGFind)
        k.SetValue("gbMsgDataAction", gbMsgDataAction)
        k.SetValue("gbMsgAutoCR", gbMsgAutoCR)
        If gMsgCellBKColor.IsEmpty Then
            k.DeleteValue("gMsgCellBKColor", False)
        Else
            k.SetValue("gMsgCellBKColor", gMsgCellBKColor.ToArgb())
        End If
        k.SetValue("giMsgCellBKWidth", giMsgCellBKWidth)
        k.SetValue("giPrintWordWrap", giPrintWordWrap)
        k.SetValue("gbPrintCellZoomPage", gbPrintCellZoomPage)
        k.SetValue("gbPrintCellCM", gbPrintCellCM)
        k.SetValue("giAddMode", giAddMode)
        k.SetValue("giAddRow", giAddRow)
        k.SetValue("gbAddJc", gbAddJc)
        k.SetValue("gbAddAutoDebh", gbAddAutoDebh)
        k.SetValue("gbAddClDj0", gbAddClDj0)
        k.SetValue("gbAddDy", gbAddDy)
        k.SetValue("giAddCljj", giAddCljj)
        k.SetValue("giAutoSaveTimer", giAutoSaveTimer)
        k.Close()
    End Sub
End Class
