Imports System.IO
Imports System.Windows.Forms

''' <summary>The main window started as Sub Main starts it, and worked from its menus.</summary>
Public Class MainWindowTest
    Implements IDisposable

    Private ReadOnly mDir As String = Path.Combine(Path.GetTempPath(), "main" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(mDir)
        gsPathName = mDir
        ' Other tests' windows may have kept recent files (the run's registry is shared).
        Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree(ThisApp & "\" & ThisRecentFile, False)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The plain forms opened here have no Closed handler calling UNForm, as the program's have.
        Do While colForms.Count > 0
            UNForm(CStr(colForms(1).Tag))
        Loop
        giSheetNum = 0
        If Not frmM Is Nothing AndAlso Not frmM.IsDisposed Then frmM.Close()
        frmM = Nothing
        Directory.Delete(mDir, True)
    End Sub

    ''' <summary>Sub Main without Application.Run.</summary>
    Private Sub Start()
        frmSp = New frmSplash
        frmSp.Show()
        frmM = New frmMain()
        MsgBar("")
        frmM.Show()
        Application.DoEvents()
    End Sub

    ''' <summary>Clicks a command of the menu bar as the user does.</summary>
    Private Sub ClickMenu(ByVal sName As String)
        FindMenuItem(frmM.MainMenuStrip.Items, sName).PerformClick()
        Application.DoEvents()
    End Sub

    ''' <remarks>Mono's ToolStripItemCollection.Find does not look into the menus.</remarks>
    Private Function FindMenuItem(ByVal items As ToolStripItemCollection, ByVal sName As String) As ToolStripItem
        Dim found As ToolStripItem
        For Each it As ToolStripItem In items
            If it.Name = sName Then Return it
            If TypeOf it Is ToolStripMenuItem Then
                found = FindMenuItem(CType(it, ToolStripMenuItem).DropDownItems, sName)
                If found IsNot Nothing Then Return found
            End If
        Next
        Return Nothing
    End Function

    <Fact>
    Public Sub StartsAndTilesTheWindowsFromTheWindowMenu()
        ' user.ini as frmOptions writes it.
        File.WriteAllText(Path.Combine(mDir, "user.ini"), "张三,1,三级取费,1,0,0,0,0,0,0,0" & vbCrLf)
        Start()
        Assert.Null(frmSp)
        Assert.Equal("就绪", frmM.stBarMain.Panels(0).Text)
        Assert.Equal(11, gsUser.Length)
        Assert.Equal("三级取费", gsUser(2))
        Assert.False(frmM.DotNetBar1.Bars("toolbarJs").Visible)

        Dim a As New Form, b As New Form
        Assert.Equal(1, LoadNewD(a, "", 4))
        Assert.Equal(2, LoadNewD(b, "", 4))
        ClickMenu("mnuWindowTileVertical")
        Assert.Equal(a.Top, b.Top)
        Assert.NotEqual(a.Left, b.Left)
    End Sub

    <Fact>
    Public Sub SettingsAndRecentFilesAreKeptFromExitToTheNextStart()
        Start()
        giAutoSaveTimer = 7
        frmM.AddMRU(mDir & "\work\a.JZP")
        frmM.AddMRU(mDir & "\work\b.JZP")
        frmM.AddMRU(mDir & "\work\a.JZP")
        ClickMenu("mnuFileExit")
        Assert.True(frmM.IsDisposed)

        giAutoSaveTimer = 0
        Start()
        Assert.Equal(7, giAutoSaveTimer)
        Dim recent = frmM.DotNetBar1.GetItem("mnuFileNewFile").SubItems
        Assert.Equal(2, recent.Count)
        Assert.EndsWith("a.JZP", recent(0).Text)
    End Sub

    <Fact>
    Public Sub BoldFromTheToolbarGoesToTheFocusedGrid()
        Start()
        Dim f As New Form, g As New C1.Win.C1FlexGrid.C1FlexGrid
        f.Controls.Add(g)
        LoadNewD(f, "", 4)
        f.ActiveControl = g
        CType(frmM.Controls.Find("toolbarMain", False)(0), ToolStrip).Items("tbbH").PerformClick()
        Assert.True(g.GetCellStyleDisplay(1, 1).Font.Bold)
        Assert.False(g.GetCellStyleDisplay(2, 1).Font.Bold)
    End Sub
End Class
