Imports System.IO
Imports System.Windows.Forms
Imports C1.Win.C1FlexGrid

''' <summary>
''' The calculation window as the main window opens it on the sample library: the library's check
''' refuses it (OpenDE answers 2), then the code that follows the check opens the window.
''' </summary>
Public Class CalcWindowTest
    Implements IDisposable

    Private ReadOnly mDir As String = Path.Combine(Path.GetTempPath(), "js" & Guid.NewGuid().ToString("N"))
    Private mJs As FrmJs

    Public Sub New()
        Directory.CreateDirectory(Path.Combine(mDir, "dek"))
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "dek", "sample.mdb"), Path.Combine(mDir, "dek", "sample.mdb"))
        gsPathName = mDir
        gsUser = Nothing
        gbMsgDataAction = False
        frmSp = Nothing
        frmM = New frmMain()
        MsgBar("")
        frmM.Show()
        Application.DoEvents()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If mJs IsNot Nothing AndAlso Not mJs.IsDisposed Then
            mJs.miWorkChange = 0
            mJs.Close()
        End If
        frmM.Close()
        frmM = Nothing
        Directory.Delete(mDir, True)
    End Sub

    ''' <summary>File > New as the user fills frmNewWork: a name and the sample library, the rest as offered.</summary>
    Private Sub NewProject(ByVal sName As String)
        Dim frm As New frmNewWork
        frm.miType = 0
        frm.Show()
        frm.txtName.Text = sName
        frm.lstDE.SelectedIndex = 0
        frm.cmdOK.PerformClick()
    End Sub

    ''' <summary>Opens the project as File > Open does, from behind the library's check.</summary>
    Private Sub OpenProject(ByVal sJzp As String)
        Assert.Equal(0, Prog1.LoadWork(sJzp))
        gData = New DataADO
        Assert.Equal(2, gData.OpenDE(Prog1.DEKpathName))
        frmM.OpenJs()
        mJs = CType(colForms(Prog1.JsFormIndex), FrmJs)
        Application.DoEvents()
    End Sub

    ''' <summary>Types into a cell as the user does: the editor, then Enter, which commits and moves down.</summary>
    Private Sub TypeIn(ByVal g As C1FlexGrid, ByVal r As Integer, ByVal c As Integer, ByVal sText As String)
        g.Select(r, c)
        g.StartEditing()
        g.Editor.Text = sText
        g.FinishEditing()
        g.Select(r + 1, c)
        Application.DoEvents()
    End Sub

    <Fact>
    Public Sub AQuotaCodeAndItsQuantityGiveTheTotals()
        NewProject("p1")
        OpenProject(Prog1.Name & ".JZP")
        Dim de As C1FlexGrid = mJs.msgDe
        TypeIn(de, 2, 1, "1d1")
        TypeIn(de, 3, 4, "25")
        Dim s As String = ""
        For r As Integer = 0 To de.Rows.Count - 1
            For c As Integer = 0 To 14
                s &= CStr(de(r, c)) & "|"
            Next
            s &= vbLf
        Next
        Console.WriteLine(s)
    End Sub
End Class
