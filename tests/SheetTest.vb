Imports System.IO
Imports System.Windows.Forms
Imports C1.Win.C1FlexGrid

''' <summary>
''' Report templates (.sht): the sheet editor as the main window opens and saves it, the templates
''' that ship beside the program, and a calculation's page setup, preview and print through them.
''' </summary>
Public Class SheetTest
    Implements IDisposable

    Private ReadOnly mDir As String = CopySample("sht")
    Private ReadOnly mSheetDir As String = Path.Combine(mDir, "sheet")
    Private mJs As FrmJs

    Public Sub New()
        ' The program's folder: the sample library and the shipped sheets beside it.
        Directory.CreateDirectory(mSheetDir)
        For Each f As String In Directory.GetFiles(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sheet"), "*.sht")
            File.Copy(f, Path.Combine(mSheetDir, Path.GetFileName(f)))
        Next
        gsPathName = mDir
        gsUser = Nothing
        ' The settings another test's main window kept name that test's folder.
        ForgetKept(ThisSet)
        StartMain()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Do While colForms.Count > 0
            Dim f As Form = colForms(1)
            If TypeOf f Is FrmJs Then
                CType(f, FrmJs).miWorkChange = 0
                f.Close()
            Else
                ' A sheet asks whether to save it as it closes (MsgBox): it is let go without
                ' closing, as its Closed handler would.
                UNForm(CStr(f.Tag))
                giSheetNum -= 1
                f.Dispose()
            End If
            Application.DoEvents()
        Loop
        CloseMain()
        gbPrintCellZoomPage = False ' Options turned it on; the next main window would keep it
        ' The settings and recent files it kept name this test's folder: other tests start without them.
        ForgetKept(ThisSet, ThisRecentFile)
        Directory.Delete(mDir, True)
    End Sub

    ''' <summary>A drag with the left mouse button from one cell to another, as the user selects a range.</summary>
    Private Sub Drag(ByVal g As C1FlexGrid, ByVal r1 As Integer, ByVal c1 As Integer, ByVal r2 As Integer, ByVal c2 As Integer)
        Dim a As Drawing.Rectangle = g.GetCellRect(r1, c1, False), b As Drawing.Rectangle = g.GetCellRect(r2, c2, False)
        Mouse(g, "OnMouseDown", a)
        Mouse(g, "OnMouseMove", b)
        Mouse(g, "OnMouseUp", b)
    End Sub

    Private Sub Mouse(ByVal c As Control, ByVal sEvent As String, ByVal rc As Drawing.Rectangle)
        Raise(c, sEvent, New MouseEventArgs(MouseButtons.Left, 1, rc.X + rc.Width \ 2, rc.Y + rc.Height \ 2, 0))
    End Sub

    <Fact>
    Public Sub ANewSheetSavedAndReopenedKeepsItsCellsMergesAndSizes()
        ClickMenu("mnuFileNewSheet")
        Dim s As frmSheet = CType(frmM.ActiveMdiChild, frmSheet)
        Assert.Equal("表1", s.Text)
        ' A fee sheet: headings over 5 columns, one body row of fee columns.
        s.cboType.SelectedIndex = 2
        s.txtCaption.Text = "`name` 取费表"
        s.ActiveControl = s.txtCaption
        ClickToolbar("tbbH")
        Dim g As C1FlexGrid = s.msgSheet
        s.ActiveControl = g
        ' A column inserted before column 2, the last one deleted, one added at the end: both grids.
        g.Select(1, 2)
        s.ExecuteCommand("tbbInsCol", g)
        g.Select(1, 6)
        s.ExecuteCommand("tbbDelCol", g)
        s.ExecuteCommand("tbbInsColInEnd", g)
        Assert.Equal({7, 7}, {g.Cols.Count, s.msgText.Cols.Count})
        ' A row inserted above row 2 and deleted again.
        TypeIn(g, 2, 2, "名称", False)
        g.Select(2, 1)
        s.ExecuteCommand("tbbInsRow", g)
        Assert.Equal("名称", g(3, 2))
        s.ExecuteCommand("tbbDelRow", g)
        Assert.Equal(3, g.Rows.Count)
        TypeIn(g, 1, 1, "序号", False)
        TypeIn(g, 1, 2, "费用", False)
        TypeIn(g, 2, 3, "公式", False)
        TypeIn(g, 2, 4, "费率", False)
        ' 费用 over 名称 and 公式; 费率 merged over two columns and parted again.
        Drag(g, 1, 2, 1, 3)
        s.ExecuteCommand("tbbHB", g)
        Drag(g, 2, 4, 2, 5)
        s.ExecuteCommand("tbbHB", g)
        Assert.Equal("费率", g(2, 5))
        s.ExecuteCommand("tbbNotHB", g)
        ' Row 1 1.5 cm high, column 3 3 cm wide, as typed into frmSetWorH over the sizes it offers.
        g.Select(1, 3)
        Dim sOffered As String = ""
        Answer(Of frmSetWorH)(Sub(f)
                                  sOffered = f.Text1.Text
                                  f.Text1.Text = "1.5"
                                  f.cmdOK.PerformClick()
                              End Sub)
        s.ExecuteCommand("tbbSetH", g)
        Answer(Of frmSetWorH)(Sub(f)
                                  sOffered &= "|" & f.Text1.Text
                                  f.Text1.Text = "3"
                                  f.cmdOK.PerformClick()
                              End Sub)
        s.ExecuteCommand("tbbSetW", g)
        Dim dpi As Drawing.Graphics = g.CreateGraphics()
        Assert.Equal(g.Rows.DefaultSize / (dpi.DpiY / 2.54F) & "|" & g.Cols.DefaultSize / (dpi.DpiX / 2.54F), sOffered)
        Assert.Equal(CInt(1.5 * dpi.DpiY / 2.54F), g.Rows(1).Height)
        Assert.Equal(CInt(3 * dpi.DpiX / 2.54F), g.Cols(3).Width)
        ' 序号 bold and right-aligned from the toolbar.
        g.Select(1, 1)
        ClickToolbar("tbbH")
        ClickToolbar("tbbRight")
        ' The body: fee columns A, B, C.
        s.msgText(1, 1) = "A"
        s.msgText(1, 2) = "B"
        s.msgText(1, 3) = "C"

        ' The first save asks for the path and is given the one offered: the sheet folder, the window's name.
        Answer(Function(f) f.Modal, Sub(f) CType(f.AcceptButton, Button).PerformClick())
        ClickMenu("mnuFileSave")
        Dim sPath As String = s.Text
        Assert.Equal(Path.Combine(mSheetDir, "表1.sht"), Path.GetFullPath(sPath.Replace("\", "/")))

        ' Opened again from File > Open's path, in a window of its own.
        frmM.OpenFile(sPath)
        Dim r As frmSheet = CType(frmM.ActiveMdiChild, frmSheet)
        Assert.NotSame(s, r)
        Assert.Equal(sPath, r.Text)
        Assert.Equal(2, r.cboType.SelectedIndex)
        Assert.Equal("`name` 取费表", r.txtCaption.Text)
        Assert.True(r.txtCaption.Font.Bold)
        Dim h As C1FlexGrid = r.msgSheet
        Assert.Equal({3, 7, 7}, {h.Rows.Count, h.Cols.Count, r.msgText.Cols.Count})
        For i As Integer = 0 To 2
            For j As Integer = 0 To 6
                Assert.Equal(CStr(g(i, j)) & "", CStr(h(i, j)) & "")
            Next
        Next
        Assert.Equal({2, 3}, {h.GetMergedRange(1, 2).c1, h.GetMergedRange(1, 2).c2})
        Assert.Equal({4, 4}, {h.GetMergedRange(2, 4).c1, h.GetMergedRange(2, 4).c2})
        Assert.Equal({g.Rows(1).Height, g.Cols(3).Width, g.Cols(3).Width}, {h.Rows(1).Height, h.Cols(3).Width, r.msgText.Cols(3).Width})
        Assert.True(h.GetCellStyle(1, 1).Font.Bold)
        Assert.Equal(TextAlignEnum.RightCenter, h.GetCellStyle(1, 1).TextAlign)
        Assert.Equal({"A", "B", "C", ""}, {r.msgText(1, 1), r.msgText(1, 2), r.msgText(1, 3), r.msgText(1, 4)})
    End Sub

    <Fact>
    Public Sub ANewProjectPrintsThroughTheShippedTemplates()
        ' gsSheetNo's defaults, which a new project takes, are the templates beside the program; the
        ' printing reads each as its kind: 0 quota list, 1 materials, 2 fees, 3 fixed text.
        Dim iKind() As Integer = {0, 1, 1, 2, 2, 3}
        Dim iType() As Integer = {0, 5, 1, 2, 2, 3}
        For i As Integer = 0 To 5
            Dim ps As New PrintSheet
            Assert.Equal(iKind(i), ps.OpenSheet(gsSheetNo(i)))
            Assert.Equal(iType(i), ps.miType)
            Assert.NotNull(ps.Caption.CellFont)
        Next
    End Sub

    <Fact>
    Public Sub PageSetupOfACalculationShowsAndKeepsItsSettings()
        mJs = OpenNewProject()
        Dim sShown As String = ""
        Answer(Of frmPageSettings)(Sub(f)
                                       sShown = f.cboPrint.Text & "|" & f.cboPaper.Text & "|" & f.rbH.Checked & "|" & f.txtUp.Value & "|" & f.txtLeft.Value
                                       ' Landscape, then a left margin of 2 cm.
                                       f.rbW.Checked = True
                                       f.txtLeft.Value = 2D
                                       f.bttOK.PerformClick()
                                   End Sub)
        ClickMenu("mnuFilePageSetup")
        ' The printer and paper as set, portrait, margins of 100 hundredths of an inch shown in cm.
        Assert.Equal("PDF|A4|True|2.5|2.5", sShown)
        With mJs.msgPageSetting
            Assert.True(.Landscape)
            Assert.Equal(79, .Margins.Left)
        End With
    End Sub

    <Fact>
    Public Sub ACalculationIsPreviewedAndPrintedThroughTheTemplatesOfItsTabs()
        mJs = OpenNewProject()
        TypeIn(mJs.msgDe, 2, 1, "1d1")
        TypeIn(mJs.msgDe, 3, 4, "25")
        ' The quota tab's preview shows the project's rows in the quota sheet's columns.
        Dim sPreview As String = PreviewText()
        Assert.Contains("|序号|定额编号|项目名称|", sPreview)
        Assert.Contains("|1D0001|M5水泥砂浆砌砖基础|10m3|2.5|1712.8|4282|900|", sPreview)
        ' The materials tab asks which sheet: 调差 prints the price-difference sheet.
        mJs.TabJs.SelectedIndex = 1
        Answer(Of frmSelectSheet)(Sub(f)
                                      f.Option2.Checked = True
                                      f.cmdOK.PerformClick()
                                  End Sub)
        sPreview = PreviewText()
        Assert.Contains("|市场价|差价|", sPreview)

        ' Printed after the previews, A5 landscape with margins of 2 and 1.5 cm at the sides and 5 cm
        ' above and below, the fee tab lands in the printer's folder with its pages.
        mJs.TabJs.SelectedIndex = 2
        Dim sDir As String = PrinterFolder()
        Directory.CreateDirectory(sDir)   ' cups-pdf makes it only at its first print
        Dim before As New HashSet(Of String)(Directory.GetFiles(sDir, "*.pdf"))
        With mJs.msgPageSetting
            For Each ps As Drawing.Printing.PaperSize In mJs.msgPrintersetting.PaperSizes
                If ps.PaperName = "A5" Then .PaperSize = ps
            Next
            .Landscape = True
            .Margins = New Drawing.Printing.Margins(79, 59, 197, 197)
        End With
        ClickMenu("mnuFilePrint")
        Dim iPages As Integer = mJs.msgPrint.PrintParameters.PageCount
        Assert.True(iPages > 0)
        Dim sPdf As String = Nothing
        Dim t As DateTime = DateTime.Now.AddSeconds(30)
        Do While sPdf Is Nothing AndAlso DateTime.Now < t
            Threading.Thread.Sleep(500)
            For Each f As String In Directory.GetFiles(sDir, "*.pdf")
                If Not before.Contains(f) AndAlso PdfPages(f) > 0 Then sPdf = f
            Next
        Loop
        Assert.NotNull(sPdf)
        Assert.Equal(iPages, PdfPages(sPdf))
        ' The first page is drawn across its width: its ink (the page number at the right margin) reaches
        ' past the share of it a portrait page's width would cover (584 of 826), within the right margin.
        ' Its rows break at the bottom margin, so the fee sheet takes two pages, and the footer's date
        ' ends there, on the page (387 of 584).
        Dim dInk() As Double = InkEdges(sPdf)
        Assert.InRange(dInk(0), 0.75, 0.95)
        Assert.True(iPages > 1)
        Assert.InRange(dInk(1), 0.6, 0.7)
        File.Delete(sPdf)
    End Sub

    <Fact>
    Public Sub WithCellsSizedToThePageThePreviewFillsThePageBetweenItsMargins()
        mJs = OpenNewProject()
        TypeIn(mJs.msgDe, 2, 1, "1d1")
        TypeIn(mJs.msgDe, 3, 4, "25")
        ' Tool > Options, 其它: 根据页面大小来设置单元格宽度.
        Dim frm As New frmOptions
        frm.Show()
        Application.DoEvents()
        frm.Check6.Checked = True
        frm.cmdOk.PerformClick()
        Dim dpi As Drawing.Graphics = mJs.msgPrint.CreateGraphics()
        ' A4 (827 by 1169 hundredths of an inch), margins of 100: the quota sheet's visible columns fill
        ' the width between the margins, portrait and landscape, each column 2 px wider than its share.
        For Each bLandscape As Boolean In {False, True}
            mJs.msgPageSetting.Landscape = bLandscape
            Dim iWide As Integer = 0, iCols As Integer = 0
            Answer(Of PrintPreviewDialog)(Sub(f)
                                              For c As Integer = 1 To mJs.msgPrint.Cols.Count - 1
                                                  If mJs.msgPrint.Cols(c).Visible Then iWide += mJs.msgPrint.Cols(c).Width : iCols += 1
                                              Next
                                              f.Close()
                                          End Sub)
            ClickMenu("mnuFilePrintView")
            Dim dPage As Double = (If(bLandscape, 1169, 827) - 200) / 100 * dpi.DpiX
            Assert.InRange(iWide, dPage + 1.5 * iCols, dPage + 2.5 * iCols)
        Next
        ' The summary tab's fixed layout (编制说明), landscape: its rows fill the height between the top
        ' and bottom margins, which the printing widens by the caption and the footer.
        mJs.TabJs.SelectedIndex = 3
        Dim iHigh As Integer = 0, dHeight As Double
        Answer(Of PrintPreviewDialog)(Sub(f)
                                          For r As Integer = 0 To mJs.msgPrint.Rows.Count - 1
                                              If mJs.msgPrint.Rows(r).Visible Then iHigh += mJs.msgPrint.Rows(r).Height
                                          Next
                                          dHeight = (827 - mJs.msgPageSetting.Margins.Top - mJs.msgPageSetting.Margins.Bottom) / 100 * dpi.DpiY
                                          f.Close()
                                      End Sub)
        ClickMenu("mnuFilePrintView")
        Assert.InRange(iHigh, dHeight - 2, dHeight + 2)
    End Sub

    <Fact>
    Public Sub ATextInBackticksThatNamesNoFieldIsPrintedAsItIs()
        ' The summary's 说明, which 编制说明 prints through `z_sm`, names a drawing in backticks.
        mJs = OpenNewProject()
        mJs.TabJs.SelectedIndex = 3
        TypeIn(mJs.msgZb, 6, 1, "见图`JS-1`", False)
        Assert.Contains("|见图`JS-1`|", PreviewText())
    End Sub

    <Fact>
    Public Sub AMergeDraggedUpwardKeepsItsTextAndACancelledSaveKeepsTheSheetOpen()
        ClickMenu("mnuFileNewSheet")
        Dim s As frmSheet = CType(frmM.ActiveMdiChild, frmSheet)
        Dim g As C1FlexGrid = s.msgSheet
        s.ActiveControl = g
        ' 费用 at the top left, the merge dragged up to it from the bottom right: it spreads over the
        ' four cells without asking for a text.
        TypeIn(g, 1, 2, "费用", False)
        Assert.Equal("", BoxesDuring(Sub()
                                         Drag(g, 2, 3, 1, 2)
                                         s.ExecuteCommand("tbbHB", g)
                                     End Sub))
        Assert.Equal("费用|费用|费用|费用", g(1, 2) & "|" & g(1, 3) & "|" & g(2, 2) & "|" & g(2, 3))
        ' Closed: save it? Yes; the file dialog is cancelled, so the sheet stays open.
        Answer(Function(f) f.Modal, Sub(f)
                                        Answer(Function(d) d.Modal AndAlso d IsNot f, Sub(d) CType(d.CancelButton, Button).PerformClick())
                                        CType(f.AcceptButton, Button).PerformClick()
                                    End Sub)
        ClickMenu("mnuFileClose")
        Assert.False(s.IsDisposed)
        Assert.Same(s, frmM.ActiveMdiChild)
    End Sub

    <Fact>
    Public Sub AFeeSheetFilledRowFirstLeavesItsUnmappedColumnsBlankAndPrintsAndOpensWhileTheFileIsHeldOpen()
        ' A fee sheet of two blocks side by side, filled row first: 序号, nothing, 名称, 金额, nothing.
        ClickMenu("mnuFileNewSheet")
        Dim s As frmSheet = CType(frmM.ActiveMdiChild, frmSheet)
        s.cboType.SelectedIndex = 2
        s.txtOneTwo.Text = "2"
        s.Option2.Checked = True
        Dim sMap() As String = {"A", "", "B", "E", ""}
        For c As Integer = 1 To 5
            s.msgText(1, c) = sMap(c - 1)
        Next
        Answer(Function(f) f.Modal, Sub(f) CType(f.AcceptButton, Button).PerformClick())
        ClickMenu("mnuFileSave")
        Dim sPath As String = s.Text.Replace("\", "/")
        ' A project prints its fees through it; the fee formulas are made bold, the cursor left in them.
        mJs = OpenNewProject()
        gWork.shtFyqd = sPath
        mJs.TabJs.SelectedIndex = 2
        mJs.ActiveControl = mJs.msgFy
        Drag(mJs.msgFy, mJs.msgFy.Rows.Fixed, 3, mJs.msgFy.Rows.Count - 1, 3)
        ClickToolbar("tbbH")
        ' Previewed while another program holds the sheet open for reading.
        Dim sShown As String = "", sStyled As String = ""
        Using holder As New FileStream(sPath, FileMode.Open, FileAccess.Read, FileShare.Read)
            Answer(Function(f) f.Modal, Sub(f)
                                            sShown = f.GetType().Name
                                            If TypeOf f Is PrintPreviewDialog Then
                                                With mJs.msgPrint
                                                    For r As Integer = .Rows.Fixed To .Rows.Count - 1
                                                        For Each c As Integer In {2, 5, 7, 10}
                                                            If .GetCellStyle(r, c) IsNot Nothing OrElse CStr(.Item(r, c)) <> "" Then sStyled &= r & "," & c & " "
                                                        Next
                                                    Next
                                                End With
                                            End If
                                            f.Close()
                                        End Sub)
            ClickMenu("mnuFilePrintView")
            ' The sheet editor opens it too, with no message.
            Assert.Equal("", BoxesDuring(Sub() frmM.OpenFile(sPath)))
        End Using
        Assert.Equal("PrintPreviewDialog", sShown)
        Assert.Equal("", sStyled)
    End Sub

    <Fact>
    Public Sub PageSetupKeepsACustomPaperTypedIn()
        mJs = OpenNewProject()
        ' The printer's custom paper, 20 by 25 cm typed in.
        Answer(Of frmPageSettings)(Sub(f)
                                       f.cboPaper.SelectedIndex = f.cboPaper.Items.IndexOf("Custom")
                                       f.txtWidth.Text = "20"
                                       f.txtHeight.Text = "25"
                                       f.bttOK.PerformClick()
                                   End Sub)
        ClickMenu("mnuFilePageSetup")
        Assert.Equal({787, 984}, {mJs.msgPageSetting.PaperSize.Width, mJs.msgPageSetting.PaperSize.Height})
        ' A5, then landscape, which shows its width and height as the page lies: the paper is A5 upright.
        Answer(Of frmPageSettings)(Sub(f)
                                       f.cboPaper.SelectedIndex = f.cboPaper.Items.IndexOf("A5")
                                       f.rbW.Checked = True
                                       f.bttOK.PerformClick()
                                   End Sub)
        ClickMenu("mnuFilePageSetup")
        With mJs.msgPageSetting
            Assert.True(.Landscape)
            Assert.Equal("A5", .PaperSize.PaperName)
            Assert.InRange(.PaperSize.Width, 583, 584)
            Assert.InRange(.PaperSize.Height, 826, 827)
        End With
    End Sub

    ''' <summary>File > Print preview of the current tab; gives the previewed grid as GridText.</summary>
    Private Function PreviewText() As String
        Dim sPreview As String = ""
        Answer(Of PrintPreviewDialog)(Sub(f)
                                          sPreview = GridText(mJs.msgPrint)
                                          f.Close()
                                      End Sub)
        ClickMenu("mnuFilePrintView")
        Return sPreview
    End Function

    ''' <summary>The grid's rows, each as "|cell|cell|...|" on a line.</summary>
    Private Function GridText(ByVal g As C1FlexGrid) As String
        Dim sb As New Text.StringBuilder
        For r As Integer = 0 To g.Rows.Count - 1
            sb.Append("|")
            For c As Integer = 0 To g.Cols.Count - 1
                sb.Append(CStr(g(r, c))).Append("|")
            Next
            sb.AppendLine()
        Next
        Return sb.ToString()
    End Function

    ''' <summary>
    ''' Where cups-pdf puts the prints: PDF in the home of the user printing, from the user database
    ''' (the tests run with a HOME of their own).
    ''' </summary>
    Private Function PrinterFolder() As String
        For Each sLine As String In File.ReadAllLines("/etc/passwd")
            Dim f() As String = sLine.Split(":"c)
            If f(0) = Environment.UserName Then Return Path.Combine(f(5), "PDF")
        Next
        Return Nothing
    End Function

    ''' <summary>How far right and how far down the ink of the PDF's first page reaches, as shares of the page's width and height.</summary>
    Private Function InkEdges(ByVal sPdf As String) As Double()
        Dim sPng As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        Diagnostics.Process.Start("pdftoppm", "-r 20 -png -singlefile """ & sPdf & """ " & sPng).WaitForExit()
        Try
            Using bmp As New Drawing.Bitmap(sPng & ".png")
                Dim dEdge() As Double = {0, 0}
                For x As Integer = 0 To bmp.Width - 1
                    For y As Integer = 0 To bmp.Height - 1
                        If bmp.GetPixel(x, y).GetBrightness() < 0.9 Then
                            dEdge(0) = Math.Max(dEdge(0), (x + 1) / bmp.Width)
                            dEdge(1) = Math.Max(dEdge(1), (y + 1) / bmp.Height)
                        End If
                    Next
                Next
                Return dEdge
            End Using
        Finally
            File.Delete(sPng & ".png")
        End Try
    End Function

    ''' <summary>The page count pdfinfo reads from the file, 0 while it is not a whole PDF.</summary>
    Private Function PdfPages(ByVal sPdf As String) As Integer
        Dim psi As New Diagnostics.ProcessStartInfo("pdfinfo", """" & sPdf & """") With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True}
        Using p As Diagnostics.Process = Diagnostics.Process.Start(psi)
            Dim sOut As String = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            For Each sLine As String In sOut.Split(ChrW(10))
                If sLine.StartsWith("Pages:") Then Return CInt(sLine.Substring(6).Trim())
            Next
        End Using
        Return 0
    End Function
End Class
