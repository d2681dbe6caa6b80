Imports System.IO
Imports System.Windows.Forms
Imports C1.Win.C1FlexGrid

''' <summary>The user's steps the window tests share: starting, menus, projects, cells and dialogs.</summary>
Module UserSteps
    ''' <summary>A new folder in the temp folder holding a fresh copy of the sample library as dek\sample.mdb.</summary>
    Function CopySample(ByVal sPrefix As String) As String
        Dim sDir As String = Path.Combine(Path.GetTempPath(), sPrefix & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Path.Combine(sDir, "dek"))
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "dek", "sample.mdb"), Path.Combine(sDir, "dek", "sample.mdb"))
        Return sDir
    End Function

    ''' <summary>Sub Main without Application.Run, and without the splash unless asked for.</summary>
    Sub StartMain(Optional ByVal bSplash As Boolean = False)
        If bSplash Then
            frmSp = New frmSplash
            frmSp.Show()
        Else
            frmSp = Nothing
        End If
        frmM = New frmMain()
        MsgBar("")
        frmM.Show()
        Application.DoEvents()
    End Sub

    ''' <summary>File > Exit's closing of the main window, if it is still open.</summary>
    Sub CloseMain()
        If frmM IsNot Nothing AndAlso Not frmM.IsDisposed Then frmM.Close()
        frmM = Nothing
    End Sub

    ''' <summary>Drops what the main window kept under these keys of ThisApp (the run's registry is shared).</summary>
    Sub ForgetKept(ByVal ParamArray sKeys() As String)
        For Each sKey As String In sKeys
            Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree(ThisApp & "\" & sKey, False)
        Next
    End Sub

    ''' <summary>Closes a calculation window without its question whether to save.</summary>
    Sub CloseJs(ByVal js As FrmJs)
        If js IsNot Nothing AndAlso Not js.IsDisposed Then
            js.miWorkChange = 0
            js.Close()
        End If
    End Sub

    ''' <summary>Clicks a command of the menu bar as the user does.</summary>
    Sub ClickMenu(ByVal sName As String)
        FindMenuItem(frmM.MainMenuStrip.Items, sName).PerformClick()
        Application.DoEvents()
    End Sub

    ''' <remarks>Mono's ToolStripItemCollection.Find does not look into the menus.</remarks>
    Function FindMenuItem(ByVal items As ToolStripItemCollection, ByVal sName As String) As ToolStripItem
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

    ''' <summary>Clicks a button of the main toolbar as the user does.</summary>
    Sub ClickToolbar(ByVal sName As String)
        CType(frmM.Controls.Find("toolbarMain", False)(0), ToolStrip).Items(sName).PerformClick()
        Application.DoEvents()
    End Sub

    ''' <summary>A control's On... method (OnKeyDown, OnMouseDown, ...) as the input raises it.</summary>
    Sub Raise(ByVal c As Control, ByVal sEvent As String, ByVal e As EventArgs)
        GetType(Control).GetMethod(sEvent, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, New Object() {e})
        Application.DoEvents()
    End Sub

    ''' <summary>File > New as the user fills frmNewWork: a name and the sample library, the project type if given, the rest as offered.</summary>
    Sub NewProject(ByVal sName As String, Optional ByVal iGCLX As Integer = -1)
        Dim frm As New frmNewWork
        frm.miType = 0
        frm.Show()
        frm.txtName.Text = sName
        frm.lstDE.SelectedIndex = 0
        If iGCLX >= 0 Then frm.cboGCLX.SelectedIndex = iGCLX
        frm.cmdOK.PerformClick()
    End Sub

    ''' <summary>Opens the project as File > Open does, from behind the library's check; gives its calculation window.</summary>
    Function OpenProject(ByVal sJzp As String) As FrmJs
        Assert.Equal(0, gWork.LoadWork(sJzp))
        gData = New DataADO
        Assert.Equal(2, gData.OpenDE(gWork.DEKpathName))
        frmM.OpenJs()
        OpenProject = CType(colForms(gWork.JsFormIndex), FrmJs)
        Application.DoEvents()
    End Function

    ''' <summary>A new project p1 on the sample library, opened.</summary>
    Function OpenNewProject() As FrmJs
        NewProject("p1")
        Return OpenProject(gWork.Name & ".JZP")
    End Function

    ''' <summary>Types into a cell as the user does: the editor, then Enter, which in a calculation commits and moves down.</summary>
    Sub TypeIn(ByVal g As C1FlexGrid, ByVal r As Integer, ByVal c As Integer, ByVal sText As String, Optional ByVal bMoveDown As Boolean = True)
        g.Select(r, c)
        g.StartEditing()
        g.Editor.Text = sText
        g.FinishEditing()
        If bMoveDown Then g.Select(r + 1, c)
        Application.DoEvents()
    End Sub

    ''' <summary>Answers the next modal dialog that matches, as the user would, once it is shown.</summary>
    Sub Answer(ByVal match As Func(Of Form, Boolean), ByVal act As Action(Of Form))
        Dim tm As New Timer With {.Interval = 50}
        AddHandler tm.Tick, Sub()
                                For Each f As Form In Application.OpenForms
                                    If match(f) Then
                                        tm.Stop()
                                        act(f)
                                        Exit Sub
                                    End If
                                Next
                            End Sub
        tm.Start()
    End Sub

    ''' <summary>Runs a step, closing each modal box it shows; gives their titles, "" when none showed.</summary>
    Function BoxesDuring(ByVal act As Action) As String
        Dim sBoxes As String = ""
        Dim tm As New Timer With {.Interval = 50}
        AddHandler tm.Tick, Sub()
                                For Each f As Form In Application.OpenForms
                                    If f.Modal Then sBoxes &= f.Text : f.Close() : Exit Sub
                                Next
                            End Sub
        tm.Start()
        act()
        tm.Stop()
        Return sBoxes
    End Function

    ''' <summary>Answers the next modal dialog of type T.</summary>
    Sub Answer(Of T As Form)(ByVal act As Action(Of T))
        Answer(Function(f) TypeOf f Is T, Sub(f) act(CType(f, T)))
    End Sub
End Module
