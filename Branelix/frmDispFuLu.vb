Option Strict Off
Option Explicit On
''' <summary>
''' Picks an appendix mix (附录) for FrmJs.CLZH. On entry the calculation window's msData holds
''' the mix code the material refers to, which is preselected. The answer goes back to msData as
''' "code⇥name⇥unit⇥price"; "" on cancel.
''' </summary>
Public Class frmDispFuLu
    Inherits System.Windows.Forms.Form
    Private msDeTable As String
    Private mdtDe As DataTable
    Private mbOK As Boolean

    Public Sub New(ByVal sDeTable As String)
        MyBase.New()
        InitializeComponent()
        msDeTable = sDeTable
    End Sub

    Private Sub frmDispFuLu_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer, sDebh As String
        IsXP(Me)
        sDebh = CType(MainModule.colForms(MainModule.giFormNum), FrmJs).msData
        mdtDe = gData.OpenQueryT("SELECT debh, xmmc, dy, jj FROM " & msDeTable & " ORDER BY debh ASC")
        If mdtDe Is Nothing Then Exit Sub
        For i = 0 To mdtDe.Rows.Count - 1
            With mdtDe.Rows(i)
                lstFuLu.Items.Add(.Item(0) & "  " & .Item(1) & "  " & .Item(2) & "  " & Format(.Item(3), "0.00"))
                If UCase(.Item(0)) = UCase(sDebh) Then lstFuLu.SelectedIndex = i
            End With
        Next
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        If lstFuLu.SelectedIndex < 0 Then Exit Sub
        With mdtDe.Rows(lstFuLu.SelectedIndex)
            CType(MainModule.colForms(MainModule.giFormNum), FrmJs).msData = .Item(0) & vbTab & .Item(1) & vbTab & .Item(2) & vbTab & .Item(3)
        End With
        mbOK = True
        Me.Close()
    End Sub

    Private Sub frmDispFuLu_Closed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        If Not mbOK Then CType(MainModule.colForms(MainModule.giFormNum), FrmJs).msData = ""
    End Sub
End Class
