Option Strict Off
Option Explicit On
''' <summary>
''' Asks for a row height or column width in centimetres (mFlexGrid.SetRowHeight/SetColWidth).
''' OK leaves the text in gsCellWorH; Cancel or closing the window leaves "".
''' </summary>
Public Class frmSetWorH
    Inherits System.Windows.Forms.Form
    Private mbOK As Boolean

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        gsCellWorH = Text1.Text
        mbOK = True
        Me.Close()
    End Sub

    Private Sub frmSetWorH_Closed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        If Not mbOK Then gsCellWorH = ""
    End Sub
End Class
