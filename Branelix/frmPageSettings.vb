' A dialog that edits a printer's settings and a page's settings handed in by the caller, writing
' into those same objects. Picking a printer sets its name at once and calls ChangePaper. Picking
' a paper shows its size in centimetres. The orientation buttons swap the margin and size boxes.
' OK converts every box from centimetres back to hundredths of an inch and stores it in the page
' settings.
Imports System.Drawing.Printing
Public Class frmPageSettings
    Inherits System.Windows.Forms.Form

    Public Sub New(ByRef Pr As PrinterSettings, ByRef Ps As PageSettings)
        MyBase.New()

        '该调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

        mPrinterSettings = Pr
        mPagesettings = Ps
        AddHandler Me.Load, AddressOf frmPageSettings_Load
    End Sub

    Private mPrinterSettings As PrinterSettings
    Private mPagesettings As PageSettings

    Private Sub bttC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttC.Click
        Me.Close()
    End Sub

    Private Sub cboPrint_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPrint.SelectedIndexChanged
        ' Static keeps the last index between calls and starts at 0. Only a move to a different
        ' index renames the printer and calls ChangePaper.
        Static iLastIndex As Integer = Nothing
        If cboPrint.SelectedIndex <> iLastIndex Then
            Me.mPrinterSettings.PrinterName = cboPrint.Text
            iLastIndex = cboPrint.SelectedIndex
            ChangePaper()
        End If
    End Sub


    Private Sub cboPaper_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPaper.SelectedIndexChanged
        ' Paper sizes are in hundredths of an inch. For example, a width of 827 gives 827/100*2.54
        ' = 21.0058, shown as "21.0".
        txtHeight.Text = Format(mPrinterSettings.PaperSizes(cboPaper.SelectedIndex).Height / 100 * 2.54F, "0.0")
        txtWidth.Text = Format(mPrinterSettings.PaperSizes(cboPaper.SelectedIndex).Width / 100 * 2.54F, "0.0")
        ' Only a custom paper lets the size boxes be edited; every other size is fixed by the
        ' printer's list.
        If mPrinterSettings.PaperSizes(cboPaper.SelectedIndex).Kind = PaperKind.Custom Then
            txtHeight.Enabled = True
            txtWidth.Enabled = True
        Else
            txtHeight.Enabled = False
            txtWidth.Enabled = False
        End If
    End Sub

    Private Sub rbH_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbH.CheckedChanged
        ' This runs when portrait is unchecked, that is, when switching to landscape. Left and
        ' right margins become top and bottom, and the paper's height goes in the width box.
        If rbH.Checked = False Then
            Dim sUp, sDown, sLeft, sRight As String
            sUp = txtUp.Text
            sDown = txtDown.Text
            sLeft = txtLeft.Text
            sRight = txtRight.Text
            txtUp.Text = sLeft
            txtDown.Text = sRight
            txtLeft.Text = sUp
            txtRight.Text = sDown
            txtWidth.Text = Format(mPrinterSettings.PaperSizes(cboPaper.SelectedIndex).Height / 100 * 2.54F, "0.0")
            txtHeight.Text = Format(mPrinterSettings.PaperSizes(cboPaper.SelectedIndex).Width / 100 * 2.54F, "0.0")
        End If
    End Sub

    Private Sub rbW_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbW.CheckedChanged
        ' This runs when landscape is unchecked, turning the margins back a quarter turn and
        ' showing the paper upright again.
        If rbW.Checked = False Then
            Dim sLeft, sRight, sUp, sDown As String
            sLeft = txtLeft.Text
            sRight = txtRight.Text
            sUp = txtUp.Text
            sDown = txtDown.Text
            txtUp.Text = sLeft
            txtDown.Text = sRight
            txtLeft.Text = sUp
            txtRight.Text = sDown
            txtHeight.Text = Format(mPrinterSettings.PaperSizes(cboPaper.SelectedIndex).Height / 100 * 2.54F, "0.0")
            txtWidth.Text = Format(mPrinterSettings.PaperSizes(cboPaper.SelectedIndex).Width / 100 * 2.54F, "0.0")
        End If
    End Sub

    Private Sub bttOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttOK.Click
        If cboPaperSource.SelectedIndex <> -1 Then mPagesettings.PaperSource = mPrinterSettings.PaperSources(cboPaperSource.SelectedIndex)
        If cboPaper.SelectedIndex <> -1 Then
            mPagesettings.PaperSize = mPrinterSettings.PaperSizes(cboPaper.SelectedIndex)
            ' A custom paper takes the width and height in the boxes, in centimetres. Landscape shows
            ' them as the page lies, wider than high, so they are turned back to the paper.
            If mPagesettings.PaperSize.Kind = PaperKind.Custom Then
                ' This reverses the display formula; for example, 21.0 cm gives 21.0/2.54*100 =
                ' 826.77, rounded to 827. Val yields 0 for text that does not start with a number.
                Dim w As Integer = CInt(Val(txtWidth.Text) / 2.54F * 100), h As Integer = CInt(Val(txtHeight.Text) / 2.54F * 100)
                If rbW.Checked And w > h Then mPagesettings.PaperSize = New PaperSize(mPagesettings.PaperSize.PaperName, h, w) Else mPagesettings.PaperSize = New PaperSize(mPagesettings.PaperSize.PaperName, w, h)
            End If
        End If
        mPagesettings.Landscape = rbW.Checked
        ' Margins are also in hundredths of an inch; for example, 2.5 cm gives 98.4, stored as 98.
        mPagesettings.Margins.Left = CInt(Val(txtLeft.Text) / 2.54F * 100)
        mPagesettings.Margins.Right = CInt(Val(txtRight.Text) / 2.54F * 100)
        mPagesettings.Margins.Top = CInt(Val(txtUp.Text) / 2.54F * 100)
        mPagesettings.Margins.Bottom = CInt(Val(txtDown.Text) / 2.54F * 100)
        Me.Close()
    End Sub
End Class
