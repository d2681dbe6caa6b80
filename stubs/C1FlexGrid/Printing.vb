' Stand-in for ComponentOne C1FlexGrid, written from the program's callers: printing.
' PrintGrid prints the grid through PrintParameters.PrintDocument (whose printer and page settings
' the caller sets), one grid pixel to one page unit (1/100 inch), from the top-left of the margins.
' A page holds whole visible rows and breaks before the first row that would overflow the margin
' height; the fixed rows repeat at the top of every page. PrintPage is raised after each page.
Imports System.Drawing.Printing

Partial Public Class C1FlexGrid
    Public ReadOnly Property PrintParameters As GridPrinter

    Public Event PrintPage As PrintPageEventHandler

    ''' <summary>Prints the grid; flag 16 shows a preview dialog instead. Header and footer are not drawn.</summary>
    Public Function PrintGrid(docName As String, flags As Integer, header As String, footer As String) As Boolean
        Dim doc = PrintParameters.PrintDocument
        doc.DocumentName = docName
        AddHandler doc.BeginPrint, AddressOf PrintStarting
        AddHandler doc.PrintPage, AddressOf PrintOnePage
        AddHandler doc.QueryPageSettings, AddressOf TurnPreviewPaper
        Try
            If (flags And 16) <> 0 Then
                ' Mono's preview leaves its own controller on the document; later prints need theirs back.
                Dim ctl = doc.PrintController
                Using dlg As New PrintPreviewDialog With {.Document = doc}
                    dlg.ShowDialog()
                End Using
                doc.PrintController = ctl
            Else
                doc.Print()
            End If
        Finally
            RemoveHandler doc.BeginPrint, AddressOf PrintStarting
            RemoveHandler doc.PrintPage, AddressOf PrintOnePage
            RemoveHandler doc.QueryPageSettings, AddressOf TurnPreviewPaper
        End Try
        Return True
    End Function

    Private Sub PrintStarting(sender As Object, e As PrintEventArgs)
        PrintParameters.Pages = Nothing
        PrintParameters.mPageNumber = 0
    End Sub

    ''' <summary>Mono's preview sizes a page's picture from its paper alone, so a landscape page gets its paper turned.</summary>
    Private Sub TurnPreviewPaper(sender As Object, e As QueryPageSettingsEventArgs)
        Dim ps = e.PageSettings.PaperSize
        If Type.GetType("Mono.Runtime") IsNot Nothing AndAlso CType(sender, PrintDocument).PrintController.IsPreview AndAlso e.PageSettings.Landscape AndAlso ps.Height > ps.Width Then
            e.PageSettings.PaperSize = New PaperSize(ps.PaperName, ps.Height, ps.Width)
        End If
    End Sub

    ''' <summary>
    ''' Mono's printer graphics place text in points but lines and clips in page units (1/100 inch), so
    ''' printed text lands 100/72 too far right and down, outside its cells' clips. On Mono a page
    ''' for the printer (not the preview) is drawn on a 200 dpi bitmap, which then fills the page.
    ''' </summary>
    Private Sub PrintOnePage(sender As Object, e As PrintPageEventArgs)
        Dim pb = e.PageBounds, mb = e.MarginBounds
        ' Mono leaves the page bounds of a landscape page portrait-shaped and applies its margins
        ' crosswise; the margin bounds are taken from the page as it lies.
        If e.PageSettings.Landscape Then
            If pb.Height > pb.Width Then pb = New Rectangle(pb.Y, pb.X, pb.Height, pb.Width)
            With e.PageSettings.Margins
                mb = New Rectangle(.Left, .Top, pb.Width - .Left - .Right, pb.Height - .Top - .Bottom)
            End With
        End If
        If Type.GetType("Mono.Runtime") Is Nothing OrElse PrintParameters.PrintDocument.PrintController.IsPreview Then
            Dim pv As New PrintPageEventArgs(e.Graphics, mb, pb, e.PageSettings)
            DrawPage(pv)
            e.HasMorePages = pv.HasMorePages
            Return
        End If
        Const k = 2
        Using bmp As New Bitmap(pb.Width * k, pb.Height * k)
            bmp.SetResolution(100, 100)
            Using g = Graphics.FromImage(bmp)
                g.Clear(Color.White)
                g.PageUnit = GraphicsUnit.Pixel
                g.ScaleTransform(k, k)
                Dim pe As New PrintPageEventArgs(g, mb, pb, e.PageSettings)
                DrawPage(pe)
                e.HasMorePages = pe.HasMorePages
            End Using
            e.Graphics.DrawImage(bmp, New Rectangle(0, 0, pb.Width, pb.Height))
        End Using
    End Sub

    Private Sub DrawPage(e As PrintPageEventArgs)
        Dim pp = PrintParameters
        If pp.Pages Is Nothing Then pp.Pages = PageBreaks(e.MarginBounds.Height)
        pp.mPageNumber += 1
        Dim first = pp.Pages(pp.mPageNumber - 1), last = If(pp.mPageNumber < pp.Pages.Count, pp.Pages(pp.mPageNumber), Rows.Count)
        Dim mb = e.MarginBounds
        ComputeLayout(mb.Left, mb.Top, first, Cols.Fixed)
        Dim w = 0, h = 0
        For c = 0 To Cols.Count - 1
            w += Cols.List(c).Size
        Next
        For r = 0 To Rows.Count - 1
            If r < Rows.Fixed OrElse (r >= first AndAlso r < last) Then h += Rows.List(r).Size
        Next
        DrawCells(e.Graphics, New Rectangle(mb.Left, mb.Top, w, h), first, Cols.Fixed, last, True)
        RaiseEvent PrintPage(Me, e)
        e.HasMorePages = pp.mPageNumber < pp.Pages.Count
    End Sub

    ''' <summary>The first scrollable row of each page.</summary>
    Private Function PageBreaks(pageHeight As Integer) As List(Of Integer)
        Dim starts As New List(Of Integer) From {Rows.Fixed}
        Dim head = 0, used = 0
        For r = 0 To Math.Min(Rows.Fixed, Rows.Count) - 1
            head += Rows.List(r).Size
        Next
        For r = Rows.Fixed To Rows.Count - 1
            Dim th = Rows.List(r).Size
            If th = 0 Then Continue For
            used += th
            If used + head > pageHeight Then
                starts.Add(r)
                used = th
            End If
        Next
        Return starts
    End Function
End Class

''' <summary>The grid's print settings (C1FlexGrid.PrintParameters).</summary>
Public Class GridPrinter
    Private ReadOnly mDoc As New PrintDocument
    Friend Pages As List(Of Integer)
    Friend mPageNumber As Integer

    Friend Sub New()
    End Sub

    Public ReadOnly Property PrintDocument As PrintDocument
        Get
            Return mDoc
        End Get
    End Property

    ''' <summary>The page being printed, from 1.</summary>
    Public ReadOnly Property PageNumber As Integer
        Get
            Return mPageNumber
        End Get
    End Property

    Public ReadOnly Property PageCount As Integer
        Get
            If Pages Is Nothing Then Return 0
            Return Pages.Count
        End Get
    End Property
End Class
