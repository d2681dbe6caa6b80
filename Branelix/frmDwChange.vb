Option Strict Off
Option Explicit On
''' <summary>
''' Asks how a unit converts to another (FrmJs.CalcClDatas, tbbSetDw). The answer goes to the
''' calculation window's msData as "factor*unit" (the quantity is divided by the factor) or
''' "factor/unit" (multiplied by it), the form CalcClDatas reads; "" on cancel.
''' </summary>
Public Class frmDwChange
    Inherits System.Windows.Forms.Form

    Public Sub New(ByVal sStdDw As String, ByVal sScDw As String)
        MyBase.New()
        InitializeComponent()
        labStd.Text = "1 " & sStdDw & " ＝"
        txtDw.Text = sScDw
        If sScDw <> "" Then txtDw.ReadOnly = True
    End Sub

    Private Sub frmDwChange_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        IsXP(Me)
        CType(MainModule.colForms(MainModule.giFormNum), FrmJs).msData = ""
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        If Option1.Checked Then
            CType(MainModule.colForms(MainModule.giFormNum), FrmJs).msData = txtNum.Text & "*" & txtDw.Text
        Else
            CType(MainModule.colForms(MainModule.giFormNum), FrmJs).msData = txtNum.Text & "/" & txtDw.Text
        End If
        Me.Close()
    End Sub
End Class
