Imports System.IO
Imports System.Windows.Forms
Imports C1.Win.C1FlexGrid

''' <summary>
''' The add-quota window as the main window opens it on the sample library: the library's check
''' refuses it (OpenDE answers 2), then the code that follows the check (OpenAdd) opens the window.
''' </summary>
Public Class QuotaEditorTest
    Implements IDisposable

    Private ReadOnly mDir As String = CopySample("add")
    Private mAdd As frmAdd
    Private mJs As FrmJs
    ''' <summary>The captions of the message boxes closed by CloseMessageBoxes.</summary>
    Private ReadOnly mMessages As New List(Of String)
    ''' <summary>CloseMessageBoxes' timer, stopped with the test.</summary>
    Private ReadOnly mTimer As New Timer With {.Interval = 50}

    Public Sub New()
        gsPathName = mDir
        gsUser = Nothing
        gbMsgDataAction = False
        StartMain()
        ' The adding options at their defaults (the settings other tests saved aside): the boxes
        ' cleared after each quota, no price checks.
        giAddMode = 0 : giAddRow = 0 : giAddCljj = 0
        gbAddJc = False : gbAddAutoDebh = False : gbAddClDj0 = False : gbAddDy = False
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        mTimer.Dispose()
        If mAdd IsNot Nothing AndAlso Not mAdd.IsDisposed Then mAdd.Close()
        CloseJs(mJs)
        gbAddJc = False     ' the main window saves the settings as it closes
        CloseMain()
        Directory.Delete(mDir, True)
    End Sub

    ''' <summary>Opens the sample library as File > Open on a .mdb does, from behind the library's check, after sChange if given.</summary>
    Private Sub OpenLibrary(Optional ByVal sChange As String = Nothing)
        gData = New DataADO
        gData.DataBaseName = Path.Combine(mDir, "dek", "sample.mdb")
        Assert.Equal(2, gData.OpenDE(gData.DataBaseName))
        If sChange IsNot Nothing Then gData.OpenQuery(sChange)
        frmM.OpenAdd()
        mAdd = CType(colForms(colForms.Count), frmAdd)
        Application.DoEvents()
    End Sub

    ''' <summary>Enter in a box: its KeyDown, as a key press raises it (SendKeys reaches no window on Xvfb here).</summary>
    Private Shared Sub PressEnter(ByVal box As TextBox)
        box.Focus()
        Raise(box, "OnKeyDown", New KeyEventArgs(Keys.Enter))
    End Sub

    ''' <summary>A quota typed into the boxes; Enter on the unit, the last box, ends it.</summary>
    Private Sub TypeQuota(ByVal sDebh As String, ByVal sName As String, ByVal sJj As String, ByVal sFrg As String, ByVal sFcl As String, ByVal sFjx As String, ByVal sDw As String)
        With mAdd
            .txtDebh.Text = sDebh
            .txtXmmc.Text = sName
            .txtJJ.Text = sJj
            .txtFrg.Text = sFrg
            .txtFcl.Text = sFcl
            .txtFjx.Text = sFjx
            .txtDw.Text = sDw
            PressEnter(.txtDw)
        End With
    End Sub

    ''' <summary>A material of the quota: its type button, its boxes, Enter on the quantity.</summary>
    Private Sub TypeMaterial(ByVal cmdType As Button, ByVal sName As String, ByVal sDw As String, ByVal sDj As String, ByVal sData As String, Optional ByVal iClass As Integer = 0)
        With mAdd
            cmdType.PerformClick()
            If iClass > 0 Then .cboClLx.SelectedIndex = iClass
            .txtClName.Text = sName
            .txtClDw.Text = sDw
            .txtClDj.Text = sDj
            .txtClData.Text = sData
            PressEnter(.txtClData)
        End With
    End Sub

    ''' <summary>Closes each message box once it is shown, as the user's OK does, and keeps its caption.</summary>
    Private Sub CloseMessageBoxes()
        AddHandler mTimer.Tick, Sub()
                                For Each f As Form In Application.OpenForms
                                    If f.Modal Then
                                        mMessages.Add(f.Text)
                                        f.Close()
                                        Exit Sub
                                    End If
                                Next
                            End Sub
        mTimer.Start()
    End Sub

    Private Function Count(ByVal sTable As String) As Integer
        Return CInt(gData.OpenQuery("select count(*) from " & sTable)(0))
    End Function

    <Fact>
    Public Sub TheLibraryIsListedAndMovingInTheQuotasShowsTheirMaterials()
        OpenLibrary()
        Assert.Equal("JZ (添加定额)", mAdd.Text)
        Assert.False(frmM.DotNetBar1.Bars("toolbarJs").Visible)
        Assert.Equal(3, CType(mAdd.dgDe.DataSource, DataTable).Rows.Count)
        Assert.Equal(6, CType(mAdd.dgCl.DataSource, DataTable).Rows.Count)
        ' It starts on the last quota, with its five materials and their quantities.
        Assert.Equal("定额 1D0001 的材料及用量", mAdd.dgTheCl.CaptionText)
        Assert.Equal(5, CType(mAdd.dgTheCl.DataSource, DataTable).Rows.Count)

        mAdd.dgDe.CurrentCell = New DataGridCell(1, 0)
        Application.DoEvents()
        Assert.Equal({"1A0002", "人工回填土 夯填", "350", "100m3"}, {mAdd.txtDebh.Text, mAdd.txtXmmc.Text, mAdd.txtJJ.Text, mAdd.txtDw.Text})
        Assert.Equal("定额 1A0002 的材料及用量", mAdd.dgTheCl.CaptionText)
        Dim theCl As DataTable = mAdd.dgTheCl.DataSource
        Assert.Equal({"综合工日", "电动打夯机"}, {theCl.Rows(0)("xmname"), theCl.Rows(1)("xmname")})
        Assert.Equal({10.0, 2.0}, {theCl.Rows(0)("data"), theCl.Rows(1)("data")})
    End Sub

    <Fact>
    Public Sub AQuotaAddedWithTwoMaterialsIsPricedInACalculation()
        ' A calculation on the sample library is open; De > Add works on its library.
        mJs = OpenNewProject()
        Dim library As DataADO = gData
        ClickMenu("mnuDeAdd")
        mAdd = CType(colForms(colForms.Count), frmAdd)
        Assert.Same(library, gData)

        ' Its base price is the sum of its parts; an existing material, then a new one.
        TypeQuota("1d0002", "砖墙 防水", "1000", "300", "650", "50", "10m3")
        Assert.True(mAdd.CmdClEnd.Enabled)
        TypeMaterial(mAdd.cmdCl, "标准砖", "千块", "200", "3")
        TypeMaterial(mAdd.cmdCl, "防水粉", "kg", "1", "50", 2)
        mAdd.CmdClEnd.PerformClick()
        Application.DoEvents()
        Assert.False(mAdd.CmdClEnd.Enabled)
        Assert.Equal(7, Count("CLJZ"))
        ' The class box's third class is kept as 木材 (2).
        Assert.Equal(1, Count("CLJZ where xmname='防水粉' and lx=2"))

        ' The calculation finds it by its code: the quota's prices, and both materials by the quantity.
        Dim de As C1FlexGrid = mJs.msgDe
        TypeIn(de, 2, 1, "1d2")
        TypeIn(de, 3, 4, "20")
        Assert.Equal({"1D0002", "砖墙 防水", "10m3"}, {de(3, 1), de(3, 2), de(3, 3)})
        Assert.Equal({2.0, 1000.0, 2000.0}, {de(3, 4), de(3, 5), de(3, 9)})
        Dim found As New Dictionary(Of String, Double)
        For r As Integer = 2 To mJs.msgCl.Rows.Count - 1
            If CStr(mJs.msgCl(r, 2)) <> "" Then found(mJs.msgCl(r, 2)) = mJs.msgCl(r, 5)
        Next
        Assert.Equal(6.0, found("标准砖"), 6)
        Assert.Equal(100.0, found("防水粉"), 6)
    End Sub

    <Fact>
    Public Sub ClosingTheWindowFreesItsPlace()
        OpenLibrary()
        mAdd.Close()
        Application.DoEvents()
        Assert.Equal(0, giAddNum)
        Assert.Equal(0, colForms.Count)
        Assert.False(frmM.DotNetBar1.Items("mnuFileClose").Enabled)
    End Sub

    <Fact>
    Public Sub ABasePriceThatIsNotTheSumOfItsPartsIsRefused()
        gbAddJc = True
        OpenLibrary()
        CloseMessageBoxes()
        TypeQuota("1a0001", "砖墙 防水", "999", "300", "650", "40", "10m3")
        Assert.Equal({"输入数据错误"}, mMessages)
        ' Back to the base price; no material entry, nothing saved.
        Assert.Same(mAdd.txtJJ, mAdd.ActiveControl)
        Assert.False(mAdd.CmdClEnd.Enabled)
        Assert.Equal(3, Count("DEJZ"))

        ' Materials short of the 材料费 650 are refused and nothing is saved; then a code the
        ' library has: the materials stay and the code box is free for a correction.
        mAdd.txtJJ.Text = "990"
        PressEnter(mAdd.txtDw)
        TypeMaterial(mAdd.cmdCl, "标准砖", "千块", "200", "3")
        mAdd.CmdClEnd.PerformClick()
        TypeMaterial(mAdd.cmdCl, "防水粉", "kg", "5", "10")
        mAdd.CmdClEnd.PerformClick()
        Assert.Equal({"输入数据错误", "输入数据错误", "Branelix", "错误"}, mMessages)
        Assert.Equal(3, Count("DEJZ"))
        Assert.True(mAdd.txtDebh.Enabled)
        mAdd.txtDebh.Text = "1D0002"
        mAdd.CmdClEnd.PerformClick()
        Assert.Equal(2, Count("DATAJZ where debh='1D0002'"))
    End Sub

    <Fact>
    Public Sub AQuotaCodeTheLibraryHasIsRefused()
        OpenLibrary()
        CloseMessageBoxes()
        With mAdd
            .txtDebh.Text = "1A0001"
            .txtXmmc.Text = "人工挖一般土方 二类土"
            .txtDw.Text = "100m3"
            .CmdNextDe.PerformClick()
        End With
        Application.DoEvents()
        ' The library's error, then the window's own; the boxes stay for a correction.
        Assert.Equal({"Branelix", "错误"}, mMessages)
        Assert.Equal(3, Count("DEJZ"))
        Assert.Equal(3, CType(mAdd.dgDe.DataSource, DataTable).Rows.Count)
        Assert.Equal("1A0001", mAdd.txtDebh.Text)
    End Sub

    <Fact>
    Public Sub OpeningALibraryFromTheFileMenuStopsAtItsCheck()
        CloseMessageBoxes()
        frmM.OpenFile(Path.Combine(mDir, "dek", "sample.mdb"))
        Assert.Equal(1, mMessages.Count)
        Assert.Equal(0, colForms.Count)
        Assert.Equal(0, giAddNum)
    End Sub

    <Fact>
    Public Sub AnotherLibraryIsNotOpenedWhileWindowsUseOne()
        OpenLibrary()
        Dim library As DataADO = gData
        File.Copy(gData.DataBaseName, Path.Combine(mDir, "dek", "other.mdb"))
        CloseMessageBoxes()
        frmM.OpenFile(Path.Combine(mDir, "dek", "other.mdb"))
        Assert.Equal(1, mMessages.Count)
        Assert.Same(library, gData)
        Assert.Equal(1, colForms.Count)
    End Sub

    <Fact>
    Public Sub ALibraryWithNoQuotaOpensAndTakesItsFirst()
        CloseMessageBoxes()
        OpenLibrary("delete from DEJZ")
        Assert.False(mAdd.IsDisposed)
        Assert.Equal(0, CType(mAdd.dgTheCl.DataSource, DataTable).Rows.Count)
        TypeQuota("1d0002", "砖墙 防水", "1000", "300", "650", "50", "10m3")
        TypeMaterial(mAdd.cmdCl, "标准砖", "千块", "200", "3")
        mAdd.CmdClEnd.PerformClick()
        Assert.Empty(mMessages)
        Assert.Equal(1, Count("DATAJZ where debh='1D0002'"))
    End Sub

    <Fact>
    Public Sub RepeatModeOffersEachMaterialWithItsClass()
        giAddMode = 1
        OpenLibrary("update CLJZ set lx=4 where clid=3")
        TypeQuota("1D0002", "M5水泥砂浆砌砖基础 二", "1712.8", "360", "1333.3", "19.5", "10m3")
        ' 1D0001's materials in turn: Enter takes the one offered, the third has a reference and a class.
        PressEnter(mAdd.txtClData)
        PressEnter(mAdd.txtClData)
        Assert.Equal({"M5水泥砂浆", "FL0001", "水泥"}, {mAdd.txtClName.Text, mAdd.txtClYY.Text, mAdd.cboClLx.Text})
    End Sub
End Class
