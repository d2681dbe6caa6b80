Partial Public Class frmPageSettings
    ' Hooked with AddHandler in New, so it has no Handles clause.
    Private Sub frmPageSettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim sPrinter As String
        For Each sPrinter In System.Drawing.Printing.PrinterSettings.InstalledPrinters
            cboPrint.Items.Add(sPrinter)
        Next
        cboPrint.SelectedIndex = cboPrint.Items.IndexOf(mPrinterSettings.PrinterName)
        ' cboPrint_SelectedIndexChanged does not fill the papers for the first printer.
        ChangePaper()
        If mPagesettings.Landscape Then rbW.Checked = True Else rbH.Checked = True
        ' Hundredths of an inch shown in centimetres.
        txtUp.Value = CDec(Math.Round(mPagesettings.Margins.Top / 100 * 2.54, 1))
        txtDown.Value = CDec(Math.Round(mPagesettings.Margins.Bottom / 100 * 2.54, 1))
        txtLeft.Value = CDec(Math.Round(mPagesettings.Margins.Left / 100 * 2.54, 1))
        txtRight.Value = CDec(Math.Round(mPagesettings.Margins.Right / 100 * 2.54, 1))
    End Sub

    ' Fills the papers and paper sources of the chosen printer and selects the current ones.
    Private Sub ChangePaper()
        Dim i As Integer
        cboPaper.Items.Clear()
        cboPaperSource.Items.Clear()
        With mPrinterSettings
            For i = 0 To .PaperSizes.Count - 1
                cboPaper.Items.Add(.PaperSizes(i).PaperName)
            Next
            For i = 0 To .PaperSources.Count - 1
                cboPaperSource.Items.Add(.PaperSources(i).SourceName)
            Next
        End With
        cboPaper.SelectedIndex = Math.Max(cboPaper.Items.IndexOf(mPagesettings.PaperSize.PaperName), Math.Min(0, cboPaper.Items.Count - 1))
        cboPaperSource.SelectedIndex = Math.Max(cboPaperSource.Items.IndexOf(mPagesettings.PaperSource.SourceName), Math.Min(0, cboPaperSource.Items.Count - 1))
    End Sub
End Class
