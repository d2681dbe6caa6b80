Option Strict Off
Option Explicit On
''' <summary>
''' Asks which material sheet FrmJs.PrintOut prints on the materials tab. The answer goes to the
''' calculation window's msData: "1" for 材料调差表, "0" for 材料汇总表.
''' </summary>
Public Class frmSelectSheet
    Inherits System.Windows.Forms.Form

    Private Sub frmSelectSheet_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Cancel leaves "", which prints 材料汇总表 as the caller reads it.
        CType(MainModule.colForms(MainModule.giFormNum), FrmJs).msData = ""
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        If Option2.Checked Then
            CType(MainModule.colForms(MainModule.giFormNum), FrmJs).msData = "1"
        Else
            CType(MainModule.colForms(MainModule.giFormNum), FrmJs).msData = "0"
        End If
        Me.Close()
    End Sub
End Class
