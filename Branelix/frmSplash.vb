Option Strict Off
Option Explicit On
''' <summary>
''' The start-up screen. Sub Main shows it while the main window is built; frmMain closes it when
''' it has loaded. Its lines are drawn by the form itself, so that the one Refresh in Sub Main
''' shows them before the main window is built.
''' </summary>
Public Class frmSplash
    Inherits System.Windows.Forms.Form

    Private Sub frmSplash_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        Dim sf As New StringFormat
        Dim w As Integer = ClientSize.Width
        sf.Alignment = StringAlignment.Center
        Using fTitle As New Font(Font.FontFamily, 26, FontStyle.Bold), fName As New Font(Font.FontFamily, 16)
            e.Graphics.DrawString("Branelix", fTitle, Brushes.Navy, New RectangleF(0, 30, w, 50), sf)
            e.Graphics.DrawString("建筑工程预算", fName, Brushes.Black, New RectangleF(0, 90, w, 36), sf)
        End Using
        e.Graphics.DrawString("版本 " & gsVer, Font, Brushes.Black, New RectangleF(0, 140, w, 20), sf)
        e.Graphics.DrawString("正在启动，请稍候...", Font, Brushes.Black, New RectangleF(0, 190, w, 20), sf)
    End Sub
End Class
