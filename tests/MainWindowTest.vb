Imports System.IO
Imports System.Windows.Forms

''' <summary>The main window started as Sub Main starts it, and worked from its menus.</summary>
Public Class MainWindowTest
    Implements IDisposable

    ''' <summary>
    ''' A fresh temporary folder for each test instance, so that gsPathName and everything written
    ''' under it belong to this test alone.
    ''' </summary>
    Private ReadOnly mDir As String = Path.Combine(Path.GetTempPath(), "main" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(mDir)
        ' Set before any StartMain, so the main window reads user.ini and its other files from
        ' this folder.
        gsPathName = mDir
        ' Other tests' windows may have kept recent files (the run's registry is shared).
        ForgetKept(ThisRecentFile)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The plain forms opened here have no Closed handler calling UNForm, as the program's have.
        Do While colForms.Count > 0
            ' The loop ends only once UNForm has taken each window out of colForms.
            UNForm(CStr(colForms(1).Tag))
        Loop
        giSheetNum = 0
        CloseMain()
        ' Removed after CloseMain, together with anything written into it.
        Directory.Delete(mDir, True)
    End Sub

    <Fact>
    Public Sub StartsAndTilesTheWindowsFromTheWindowMenu()
        ' user.ini as frmOptions writes it.
        File.WriteAllText(Path.Combine(mDir, "user.ini"), "张三,1,三级取费,1,0,0,0,0,0,0,0" & vbCrLf)
        StartMain(True)
        Assert.Null(frmSp)
        Assert.Equal("就绪", frmM.stBarMain.Panels(0).Text)
        Assert.Equal(11, gsUser.Length)
        Assert.Equal("三级取费", gsUser(2))
        Assert.False(frmM.DotNetBar1.Bars("toolbarJs").Visible)

        Dim a As New Form, b As New Form
        ' LoadNewD's results follow the order of loading: 1 for the first window, 2 for the
        ' second.
        Assert.Equal(1, LoadNewD(a, "", FormType.Sheet))
        Assert.Equal(2, LoadNewD(b, "", FormType.Sheet))
        ClickMenu("mnuWindowTileVertical")
        Assert.Equal(a.Top, b.Top)
        ' Vertical tiling puts the windows side by side: the same Top and different Left
        ' positions.
        Assert.NotEqual(a.Left, b.Left)
    End Sub

    <Fact>
    Public Sub SettingsAndRecentFilesAreKeptFromExitToTheNextStart()
        StartMain(True)
        giAutoSaveTimer = 7
        frmM.AddMRU(mDir & "\work\a.JZP")
        frmM.AddMRU(mDir & "\work\b.JZP")
        ' a.JZP is added again, so after the restart there are two entries, with a.JZP first.
        frmM.AddMRU(mDir & "\work\a.JZP")
        ClickMenu("mnuFileExit")
        Assert.True(frmM.IsDisposed)

        ' Cleared so that the 7 seen after the restart can only come from the kept settings.
        giAutoSaveTimer = 0
        StartMain(True)
        Assert.Equal(7, giAutoSaveTimer)
        Dim recent = frmM.DotNetBar1.GetItem("mnuFileNewFile").SubItems
        Assert.Equal(2, recent.Count)
        Assert.EndsWith("a.JZP", recent(0).Text)
    End Sub

    <Fact>
    Public Sub BoldFromTheToolbarGoesToTheFocusedGrid()
        StartMain(True)
        Dim f As New Form, g As New C1.Win.C1FlexGrid.C1FlexGrid
        f.Controls.Add(g)
        LoadNewD(f, "", FormType.Sheet)
        f.ActiveControl = g
        ClickToolbar("tbbH")
        ' Only the grid's current cell, (1, 1), is made bold; row 2 keeps its plain font.
        Assert.True(g.GetCellStyleDisplay(1, 1).Font.Bold)
        Assert.False(g.GetCellStyleDisplay(2, 1).Font.Bold)
    End Sub

    <Fact>
    Public Sub FormsAddedWithoutAKeyAreKeptByPosition()
        Dim c As New CollForms, a As New Form, b As New Form
        c.Add(a)
        c.Add(b)
        ' Forms added without a key are found by their 1-based position.
        Assert.Same(b, c(2))
    End Sub
End Class
