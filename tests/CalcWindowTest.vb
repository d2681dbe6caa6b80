Imports System.IO
Imports System.Windows.Forms
Imports C1.Win.C1FlexGrid

''' <summary>
''' The calculation window as the main window opens it on the sample library: the library's check
''' refuses it (OpenDE answers 2), then the code that follows the check opens the window.
''' </summary>
Public Class CalcWindowTest
    Implements IDisposable

    Private ReadOnly mDir As String = CopySample("js")
    Private mJs As FrmJs

    Public Sub New()
        gsPathName = mDir
        gsUser = Nothing
        gbMsgDataAction = False
        StartMain()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        CloseJs(mJs)
        CloseMain()
        Directory.Delete(mDir, True)
    End Sub

    ''' <summary>添加材料 on the quota of row 3, FrmAddCl filled as the user does.</summary>
    Private Sub AddMaterial(ByVal sName As String, ByVal sDw As String, ByVal sDj As String, ByVal sSl As String)
        mJs.msgDe.Select(3, 1)
        Answer(Of FrmAddCl)(Sub(f)
                                f.txtName.Text = sName
                                f.txtDw.Text = sDw
                                f.txtDj.Text = sDj
                                f.txtSl.Text = sSl
                                f.cmdOK.PerformClick()
                            End Sub)
        mJs.ExecuteCommand("tbbAddCl", Nothing)
    End Sub

    ''' <summary>A new project opened on the sample library with quota 1D0001 (unit 10m3) typed in.</summary>
    Private Sub OpenWithQuota(ByVal sQuantity As String)
        mJs = OpenNewProject()
        TypeIn(mJs.msgDe, 2, 1, "1d1")
        TypeIn(mJs.msgDe, 3, 4, sQuantity)
    End Sub

    <Fact>
    Public Sub ANewProjectOpensOnItsLibrarysTableSet()
        NewProject("p1")
        Assert.True(File.Exists(Path.Combine(mDir, "work", "p1.JZP")))
        mJs = OpenProject(Path.Combine(mDir, "work", "p1.JZP"))
        Assert.Equal("JZ (计算) - p1", mJs.Text)
        Assert.Equal("JZ", gWork.TableName)
        Assert.True(frmM.DotNetBar1.Bars("toolbarJs").Visible)
        Assert.False(frmM.DotNetBar1.Items("mnuFileNew").Enabled)
        Assert.True(frmM.DotNetBar1.ContextMenus("contDeCl").SubItems("tbbClZH").Enabled)
    End Sub

    <Fact>
    Public Sub AQuotaCodeAndItsQuantityGiveTheTotals()
        OpenWithQuota("25")
        With mJs.msgDe
            ' 1d1 is 1D0001 in section D; 25 m3 is 2.5 of its unit 10m3.
            Assert.Equal({"1D0001", "M5水泥砂浆砌砖基础", "10m3"}, {.Item(3, 1), .Item(3, 2), .Item(3, 3)})
            Assert.Equal(2.5, .Item(3, 4))
            Dim iLast As Integer = .Rows.Count - 1
            Assert.Equal({4282.0, 900.0, 3333.25, 48.75}, {.Item(iLast, 9), .Item(iLast, 10), .Item(iLast, 11), .Item(iLast, 12)})
        End With
        ' Its materials, by the quantity.
        Assert.Equal("标准砖", mJs.msgCl(3, 2))
        Assert.Equal(13.1, mJs.msgCl(3, 5), 6)
    End Sub

    <Fact>
    Public Sub AMaterialSumsEachQuotaRowItComesFromOnce()
        ' Eleven 1A0001 rows (3 to 13, 综合工日 20 工日 per 100m3): row 3 is not row 13.
        mJs = OpenNewProject()
        For r As Integer = 2 To 13
            If r <> 3 Then TypeIn(mJs.msgDe, r, 1, "1a1")
        Next
        TypeIn(mJs.msgDe, 13, 4, "100")
        TypeIn(mJs.msgDe, 3, 4, "200")
        Assert.Equal(1800.0, mJs.msgDe(mJs.msgDe.Rows.Count - 1, 9))
        Assert.Equal("综合工日", mJs.msgCl(2, 2))
        Assert.Equal(60.0, mJs.msgCl(2, 5), 6)
    End Sub

    <Fact>
    Public Sub QuotasArePastedFromTheClipboard()
        mJs = OpenNewProject()
        mJs.ActiveControl = mJs.msgDe
        ' Edit > Paste of two codes on the entry row: two quotas, one below the other.
        Clipboard.SetText("1a1" & vbCrLf & "1a2")
        mJs.msgDe.Select(2, 1)
        ClickMenu("mnuEditPaste")
        Assert.Equal({"1A0001", "1A0002"}, {mJs.msgDe(3, 1), mJs.msgDe(4, 1)})
        ' 粘贴定额 of a row with its quantity (25 m3): the quota's total.
        Clipboard.SetText("1D0001" & vbTab & "M5水泥砂浆砌砖基础" & vbTab & "10m3" & vbTab & "25")
        mJs.ExecuteCommand("tbbPasteDe", mJs.msgDe)
        Assert.Equal(4282.0, mJs.msgDe(mJs.msgDe.Rows.Count - 1, 9))
    End Sub

    <Fact>
    Public Sub AFormulaQuantityIsComputed()
        OpenWithQuota("25")
        TypeIn(mJs.msgDe, 3, 4, "=2*3.5")
        Assert.Equal(0.7, mJs.msgDe(3, 4), 6)
        Assert.Equal(1198.96, mJs.msgDe(mJs.msgDe.Rows.Count - 1, 9), 6)
    End Sub

    <Fact>
    Public Sub AMaterialAddedToAQuotaJoinsTheMaterials()
        OpenWithQuota("25")
        AddMaterial("防水粉", "kg", "4", "10")
        Dim r As Integer
        For r = 2 To mJs.msgCl.Rows.Count - 1
            If mJs.msgCl(r, 2) = "防水粉" Then Exit For
        Next
        Assert.Equal("kg", mJs.msgCl(r, 3))
        ' The quantity is the row's; its cost, 4 × 10, joins the quota's materials.
        Assert.Equal(10.0, mJs.msgCl(r, 5), 6)
        Assert.Equal(3333.25 + 40, mJs.msgDe(mJs.msgDe.Rows.Count - 1, 11), 6)
        ' 附录换算 finds no mix for it in the library and leaves it as it is.
        For r = 1 To mJs.fgCl.Rows.Count - 1
            If CStr(mJs.fgCl(r, 1)) = "防水粉" Then mJs.fgCl.Select(r, 1)
        Next
        mJs.ExecuteCommand("tbbClZH", Nothing)
        Assert.Equal(3333.25 + 40, mJs.msgDe(mJs.msgDe.Rows.Count - 1, 11), 6)
    End Sub

    <Fact>
    Public Sub AnAdjustmentFactorReachesTheTotalsFeesAndMaterials()
        OpenWithQuota("25")
        mJs.msgDe.Select(3, 1)
        Answer(Of frmTzxs)(Sub(f)
                               f.txtFrg.Text = "1.1"
                               f.cmdOK.PerformClick()
                           End Sub)
        ClickMenu("mnuDeTzxs")
        ' 人工 × 1.1 adds 90 to the row, its 小计 and the 总计, so to the fees; of the materials only
        ' 综合工日 takes it (30 工日 become 33), 标准砖 stays counted once.
        With mJs.msgDe
            Assert.Equal({4372.0, 4372.0, 4372.0}, {.Item(3, 9), .Item(4, 9), .Item(.Rows.Count - 1, 9)})
        End With
        Assert.Equal(4372.0, mJs.msgFy(2, 5), 6)
        Assert.Equal(33.0, mJs.msgCl(2, 5), 6)
        Assert.Equal(13.1, mJs.msgCl(3, 5), 6)
        ' Applied again, the factor is not compounded; a new quantity (30 m3) empties it, and the
        ' materials follow the row: 3 × 12 工日.
        Answer(Of frmTzxs)(Sub(f)
                               f.txtFrg.Text = "1.1"
                               f.cmdOK.PerformClick()
                           End Sub)
        ClickMenu("mnuDeTzxs")
        Assert.Equal(4372.0, mJs.msgDe(3, 9))
        Assert.Equal(33.0, mJs.msgCl(2, 5), 6)
        TypeIn(mJs.msgDe, 3, 4, "30")
        Assert.Equal(4282.0 / 2.5 * 3, mJs.msgDe(3, 9), 6)
        Assert.Equal(36.0, mJs.msgCl(2, 5), 6)
    End Sub

    <Fact>
    Public Sub TheFeeSheetFollowsTheRates()
        OpenWithQuota("25")
        With mJs.msgFy
            ' 建筑工程 三类 三级取费: 直接费 4282, 其它直接费 3 %, 临时设施费 2 %, 利润 4 % of rows 1-3.
            Assert.Equal({4282.0, 128.46, 85.64}, {.Item(2, 5), .Item(3, 5), .Item(4, 5)})
            Assert.Equal(4675.944, .Item(6, 5), 6)
            mJs.TabJs.SelectedIndex = 2
            TypeIn(mJs.msgFy, 3, 4, "5")
            Assert.Equal(214.1, .Item(3, 5), 6)
            Assert.Equal((4282 + 214.1 + 85.64) * 1.04, .Item(6, 5), 6)
            TypeIn(mJs.msgFy, 3, 4, "")
            Assert.Equal(0.0, .Item(3, 5), 6)
        End With
    End Sub

    <Fact>
    Public Sub ASavedCalculationReopensWithItsGrids()
        OpenWithQuota("25")
        Dim sBefore() As String = GridTexts()
        Assert.Equal(0S, mJs.WriteData(1))
        mJs.Close()
        Application.DoEvents()
        Assert.Equal(0, colForms.Count)
        mJs = OpenProject(gWork.Name & ".JZP")
        Assert.Equal(sBefore, GridTexts())
    End Sub

    <Fact>
    Public Sub AutosaveGoesOnWhenItsIntervalIsLowered()
        OpenWithQuota("25")
        ' Every 3 minutes, 2 passed, then every 2 (Options): the next minute saves.
        giAutoSaveTimer = 3
        For i As Integer = 1 To 3
            If i = 3 Then giAutoSaveTimer = 2
            GetType(Timer).GetMethod("OnTick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(mJs.timerAutoSave, {EventArgs.Empty})
        Next
        giAutoSaveTimer = 0
        Assert.True(File.Exists(gWork.Name & ".dat.Auto"))
    End Sub

    <Fact>
    Public Sub FormworkFollowsItsAmortizationFee()
        ' 模板摊销费 20000 added to a quota brings 1.8 t of 模板摊销钢模板 (0.9 per 10000), bought
        ' at 4100 over 3960: a price difference of 252.
        OpenWithQuota("25")
        AddMaterial("模板摊销费", "元", "1", "20000")
        Assert.Equal({"模板摊销钢模板", "模板摊销卡具和支撑钢材", "模板摊销园木"}, {mJs.msgCl(11, 2), mJs.msgCl(12, 2), mJs.msgCl(13, 2)})
        mJs.TabJs.SelectedIndex = 1
        TypeIn(mJs.msgCl, 11, 6, "4100")
        Assert.Equal(252.0, mJs.msgCl(15, 8), 3)
        ' Quantity 0 takes the quota's materials out, the fee and so the formwork with them, and
        ' their price difference from the total, with no error message.
        mJs.TabJs.SelectedIndex = 0
        Assert.Equal("", BoxesDuring(Sub() TypeIn(mJs.msgDe, 3, 4, "0")))
        Assert.Equal(4, mJs.msgCl.Rows.Count)
        Assert.Equal(0.0, mJs.msgCl(3, 8))
    End Sub

    <Fact>
    Public Sub ClosingTheWindowClosesTheDisplayWindowsAndLeavesTheOthers()
        ' Beside it a display window, which leaves the windows as the program's do, and a sheet.
        mJs = OpenNewProject()
        Dim fDisp As New Form, fOther As New Form
        AddHandler fDisp.Closed, Sub() UNForm(CStr(fDisp.Tag))
        LoadNewD(fDisp, "", FormType.Display)
        LoadNewD(fOther, "", FormType.Sheet)
        CloseJs(mJs)
        Dim iLeft As Integer = colForms.Count
        ' The sheet let go; nothing in the program counts display windows down.
        UNForm(CStr(fOther.Tag))
        fOther.Dispose()
        giSheetNum -= 1
        giDisplayNum = 0
        Assert.True(fDisp.IsDisposed)
        Assert.Equal(1, iLeft)
    End Sub

    <Fact>
    Public Sub AFailedSaveSaysSoAndKeepsTheAutosaveCopy()
        OpenWithQuota("25")
        Assert.Equal(0S, mJs.WriteData(2))
        ' A folder holds the calculation's file name, so it can't be written.
        Directory.CreateDirectory(gWork.Name & ".dat")
        Answer(Function(f) f.Modal, Sub(f) f.Close())
        Assert.Equal(-1S, mJs.WriteData(1))
        Assert.True(File.Exists(gWork.Name & ".dat.Auto"))
        Assert.Equal(1S, mJs.miWorkChange)
    End Sub

    <Fact>
    Public Sub TheSummaryShowsTheSteelOfTheMaterials()
        ' A saved calculation reopened: 说明 of the 指标 tab names the steel total, which its materials
        ' (1D0001's, without 分类) are added up for.
        gsSheetNo(5) = Path.Combine(mDir, "编制说明.sht")
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sheet", "编制说明.sht"), gsSheetNo(5))
        OpenWithQuota("25")
        mJs.WriteData(1)
        mJs.Close()
        mJs = OpenProject(gWork.Name & ".JZP")
        mJs.TabJs.SelectedIndex = 3
        TypeIn(mJs.msgZb, 6, 1, "钢材`c_gc`t", False)
        Dim sPreview As String = ""
        ' The preview, or a message instead of it.
        Answer(Function(f) f.Modal, Sub(f)
                                        If TypeOf f Is PrintPreviewDialog Then
                                            For r As Integer = 0 To mJs.msgPrint.Rows.Count - 1
                                                For c As Integer = 0 To mJs.msgPrint.Cols.Count - 1
                                                    sPreview &= CStr(mJs.msgPrint(r, c)) & "|"
                                                Next
                                            Next
                                        End If
                                        f.Close()
                                    End Sub)
        ClickMenu("mnuFilePrintView")
        Assert.Contains("钢材0t", sPreview)
    End Sub

    <Fact>
    Public Sub ALiteralRateAFindPastEmptyCellsAndAOneLetterCodeShowNoError()
        ' The library's fee sheet shows the rate of 其它直接费 as the text 按实, which gives no amount.
        Dim cn As New OleDb.OleDbConnection("Data Source=" & Path.Combine(mDir, "dek", "sample.mdb"))
        cn.Open()
        Dim cmd As New OleDb.OleDbCommand("UPDATE FL_Table_ZJ SET fl = ? WHERE xh = 2", cn)
        cmd.Parameters.AddWithValue("fl", "`按实`")
        cmd.ExecuteNonQuery()
        cn.Close()
        ' Message boxes are counted and closed: only the last step's not-found one is to show.
        Dim iBoxes As Integer = 0
        Answer(Function(f) f.Modal, Sub(f)
                                       iBoxes += 1
                                       f.Close()
                                   End Sub)
        ' Saved and reopened, the fees follow a new quantity (30 m3).
        OpenWithQuota("25")
        Assert.Equal(0S, mJs.WriteData(1))
        mJs.Close()
        Application.DoEvents()
        mJs = OpenProject(gWork.Name & ".JZP")
        Assert.Equal(0, iBoxes)
        TypeIn(mJs.msgDe, 3, 4, "30")
        Assert.Equal(0.0, mJs.msgFy(3, 5), 6)
        Assert.Equal((5138.4 + 102.768) * 1.04, mJs.msgFy(6, 5), 6)
        ' 1A0001 comes in above, in its own section; 1D0001's quantity is taken from 1A0001's row,
        ' which FIND looks for past the empty code cell of the section row: 1 × 25 m3.
        TypeIn(mJs.msgDe, 5, 1, "1a1")
        TypeIn(mJs.msgDe, 3, 4, "100")
        TypeIn(mJs.msgDe, 6, 4, "=CELL(FIND(""1A0001"",1,""DE""),4,""DE"")*25")
        Assert.Equal(2.5, mJs.msgDe(6, 4), 6)
        ' A one-letter code is looked up as 100000, which the library has not: the grid stays.
        Dim iRows As Integer = mJs.msgDe.Rows.Count
        TypeIn(mJs.msgDe, iRows - 2, 1, "1")
        Assert.Equal(1, iBoxes)
        Assert.Equal(iRows, mJs.msgDe.Rows.Count)
        Assert.Equal(600.0 + 4282.0, mJs.msgDe(iRows - 1, 9), 6)
    End Sub

    ''' <summary>Every cell of the four grids as text.</summary>
    Private Function GridTexts() As String()
        Dim s As New List(Of String)
        For Each g As C1FlexGrid In mJs.msgDisp
            For r As Integer = 0 To g.Rows.Count - 1
                For c As Integer = 0 To g.Cols.Count - 1
                    s.Add(r & "," & c & "=" & CStr(g(r, c)))
                Next
            Next
        Next
        Return s.ToArray()
    End Function

    <Fact>
    Public Sub FilesBrowsedToForANewProjectKeepTheirFolders()
        ' A sheet and a library in another folder are browsed to; then the list's library is clicked.
        Dim sOther As String = Path.Combine(mDir, "other")
        Directory.CreateDirectory(sOther)
        ' The sheet folder, where the sheet's file dialog starts (Mono's turns to a desktop that may not be there).
        Directory.CreateDirectory(Path.Combine(mDir, "sheet"))
        File.Copy(Path.Combine(mDir, "dek", "sample.mdb"), Path.Combine(sOther, "other.mdb"))
        File.WriteAllText(Path.Combine(sOther, "表.sht"), "")
        Dim frm As New frmNewWork
        frm.Show()
        frm.txtName.Text = "p1"
        ChooseFile(Path.Combine(sOther, "表.sht"))
        frm.cmdListSheet.PerformClick()
        ChooseFile(Path.Combine(sOther, "other.mdb"))
        frm.cmdListDEK.PerformClick()
        frm.lstDE.SelectedIndex = 0
        frm.cmdOK.PerformClick()
        Assert.Equal(0, gWork.LoadWork(Path.Combine(mDir, "work", "p1.JZP")))
        Assert.Equal(Path.Combine(sOther, "表.sht"), gWork.shtBranelix)
        Assert.Equal(mDir & "\dek\sample.mdb", gWork.DEKpathName)
        ' The project's properties taken as they are keep the sheet's folder too.
        mJs = OpenProject(Path.Combine(mDir, "work", "p1.JZP"))
        Answer(Of frmNewWork)(Sub(f) f.cmdOK.PerformClick())
        ClickMenu("mnuDeGcxx")
        Assert.Equal(Path.Combine(sOther, "表.sht"), gWork.shtBranelix)
    End Sub

    <Fact>
    Public Sub ANewProjectThatCannotBeSavedIsToldAndTheDialogStays()
        ' A program folder that takes no work folder (/sys, even from root); the library is browsed to
        ' (from the desktop, where Mono's file dialog goes for the missing sys\dek).
        Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory))
        gsPathName = "/sys"
        Dim frm As New frmNewWork
        frm.Show()
        frm.txtName.Text = "p1"
        ChooseFile(Path.Combine(mDir, "dek", "sample.mdb"))
        frm.cmdListDEK.PerformClick()
        Dim sCaption As String = Nothing
        Answer(Function(f) f.Modal AndAlso f.Visible,
               Sub(f)
                   sCaption = f.Text
                   f.Close()
               End Sub)
        frm.cmdOK.PerformClick()
        gsPathName = mDir
        Assert.Equal("Branelix", sCaption)
        Assert.False(frm.IsDisposed)
        frm.Close()
    End Sub

    ''' <summary>Answers the next file dialog with this file, as the user types its path and clicks Open.</summary>
    Private Shared Sub ChooseFile(ByVal sFile As String)
        Answer(Function(f) f.Modal AndAlso f.Visible AndAlso TypeOf f.AcceptButton Is Button,
               Sub(f)
                   For Each c As Control In f.Controls
                       If TypeOf c Is ComboBox AndAlso CType(c, ComboBox).DropDownStyle = ComboBoxStyle.DropDown Then c.Text = sFile
                   Next
                   f.AcceptButton.PerformClick()
               End Sub)
    End Sub
End Class
