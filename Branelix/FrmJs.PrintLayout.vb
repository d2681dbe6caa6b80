' Builds the print grid msgPrint for one named sheet and measures it for paging. PrintOutStart
' opens the sheet through a new PrintSheet and widens the page margins. It then does one of two
' things: when miType1 is 0 it copies selected rows of the sheet's display grid into one or more
' side-by-side column sets; otherwise it lays out the template cells stored in the sheet. Optional
' zooming scales the columns to the printable width. Finally the row heights are split into
' per-page heights in mPageHeight, and the visible column widths are summed into mSheetWidths.
Option Strict Off
Option Explicit On 
Imports VB = Microsoft.VisualBasic
Imports Microsoft.Win32
Imports System.Drawing.Printing
Imports DevComponents.DotNetBar
Imports DevComponents.Editors
Imports DevComponents.DotNetBar.Controls

Partial Public Class FrmJs
	Inherits System.Windows.Forms.Form


   
    ''' <summary>
    ''' Returns True when the sheet cannot be opened and False once the grid is built. oldTop and
    ''' oldBottom receive the margins as they stood before this call enlarged them. On the early
    ''' return they are left unset and the margins are left untouched.
    ''' </summary>
    Private Function PrintOutStart(ByVal sName As String, ByRef oldTop As Integer, ByRef oldBottom As Integer) As Boolean

        ' A fresh PrintSheet replaces any earlier one, even when the sheet then fails to open.
        mPrintSheet = New PrintSheet()

        ' OpenSheet returns -1 on failure; otherwise the value picks the source grid out of
        ' msgDisp.
        Dim iSheet As Integer = mPrintSheet.OpenSheet(sName)

        If iSheet = -1 Then

            PrintOutStart = True
            Exit Function
        End If

        ' grid is the source the rows are read from; outGrid is the form's print grid, which is
        ' resized and refilled below.
        Dim grid As C1.Win.C1FlexGrid.C1FlexGrid, outGrid As C1.Win.C1FlexGrid.C1FlexGrid = Nothing
        grid = msgDisp(iSheet)

        Dim firstRow As Integer, rowCount As Integer


        oldTop = msgPageSetting.Margins.Top
        oldBottom = msgPageSetting.Margins.Bottom
        ' The top margin grows by the caption font height plus 10 and DirHeight, and the bottom
        ' margin by EndHeight, leaving space above and below the grid. The zoom and paging steps
        ' further down read these enlarged margins.
        msgPageSetting.Margins.Top = oldTop + CInt(mPrintSheet.Caption.CellFont.GetHeight()) + 10 + CInt(mPrintSheet.DirHeight)
        msgPageSetting.Margins.Bottom = oldBottom + CInt(mPrintSheet.EndHeight)

        firstRow = grid.Rows.Fixed
        rowCount = grid.Rows.Count

        ' iSelect has one slot per source row, fixed rows included. A 1 marks a row chosen for
        ' printing, and nc counts the marked rows.
        Dim iSelect(rowCount - 1) As Integer

        outGrid = msgPrint

        With outGrid
            ' Redraw stays off while the grid is rebuilt and is switched back on after the hidden
            ' end row is added.
            .Redraw = False
            .Font = grid.Font
            ' Flat borders in the configured width and colour are drawn only when a width is set
            ' and the sheet does not turn borders off; otherwise both the normal and fixed styles
            ' lose their borders.
            If giMsgCellBKWidth > 0 And Not mPrintSheet.CellNoBK Then

                With .Styles.Normal
                    .Border.Style = C1.Win.C1FlexGrid.BorderStyleEnum.Flat
                    .Border.Width = giMsgCellBKWidth
                    .Border.Color = gMsgCellBKColor
                End With

                With .Styles.Fixed

                    .Border.Style = C1.Win.C1FlexGrid.BorderStyleEnum.Flat
                    .Border.Width = giMsgCellBKWidth
                    .Border.Color = gMsgCellBKColor
                End With

            Else

                .Styles.Normal.Border.Style = C1.Win.C1FlexGrid.BorderStyleEnum.None
                .Styles.Fixed.Border.Style = C1.Win.C1FlexGrid.BorderStyleEnum.None

            End If

            If mPrintSheet.miType1 = 0 Then
                '//大小写工程量选用

                Dim nc As Integer = 0

                ' Each case marks rows by the source row's UserData. Case 1 takes 2 or 4, case 5
                ' takes 1 or 4, and cases 2 and 3 take every body row. Any other value takes every
                ' non-zero row and also forces a single column set filled left to right.
                Select Case mPrintSheet.miType '选用

                    Case 1 '小写
                        For i = firstRow To rowCount - 1

                            If CInt(grid.Rows(i).UserData) = 2 Or CInt(grid.Rows(i).UserData) = 4 Then
                                nc = nc + 1
                                iSelect(i) = 1
                            End If

                        Next i

                    Case 2, 3 '大写 全选
                        nc = grid.Rows.Count - grid.Rows.Fixed
                        For i = firstRow To rowCount - 1
                            iSelect(i) = 1
                        Next i

                    Case 5 '子目
                        For i = firstRow To rowCount - 1

                            If CInt(grid.Rows(i).UserData) = 1 Or CInt(grid.Rows(i).UserData) = 4 Then
                                nc = nc + 1
                                iSelect(i) = 1
                            End If

                        Next i

                    Case Else
                        For i = firstRow To rowCount - 1
                            If CInt(grid.Rows(i).UserData) <> 0 Then
                                nc = nc + 1
                                iSelect(i) = 1
                            End If
                        Next i
                        mPrintSheet.OneTwo = 1
                        mPrintSheet.LeftToRight = True

                End Select


                ' Body rows are the selected count spread over OneTwo sets and rounded up: 7 rows
                ' over 2 sets need 4 body rows under the head rows. Columns are miSheetCols per
                ' set plus the hidden column 0, so 5 columns in 2 sets give 11.
                .Rows.Count = CInt(Math.Ceiling(nc / mPrintSheet.OneTwo)) + mPrintSheet.miSheetRows
                .Rows.Fixed = mPrintSheet.miSheetRows
                .Cols.Count = mPrintSheet.miSheetCols * mPrintSheet.OneTwo + 1
            Else

                ' In template mode the size comes straight from the sheet: head rows plus
                ' miSheetRows1 body rows, with one set of columns.
                .Rows.Count = mPrintSheet.miSheetRows + mPrintSheet.miSheetRows1
                .Rows.Fixed = mPrintSheet.miSheetRows
                .Cols.Count = mPrintSheet.miSheetCols + 1

            End If

            '//定义列号
            .Cols.Fixed = 1
            ' Column 0 is a hidden fixed column, so data columns start at index 1 and are named by
            ' letter from A upward.
            .Cols.Item(0).Visible = False
            Dim n As Integer = Asc("A")
            For i = .Cols.Fixed To .Cols.Count - 1

                .Cols.Item(i).Name = Chr(n)
                n = n + 1

            Next

            '//打印输出表头
            For i = 0 To mPrintSheet.miSheetRows - 1
                .Rows.Item(i).AllowMerging = True
            Next
            For i = 1 To mPrintSheet.miSheetCols * mPrintSheet.OneTwo
                .Cols.Item(i).AllowMerging = True
            Next
            Dim mFormat As New msgFormat

            ' n steps to the first column of each set, so the head is repeated over every set.
            ' Each head cell is read from msHead, passed through OutText and written to the same
            ' head row.
            For n = 1 To mPrintSheet.miSheetCols * mPrintSheet.OneTwo Step mPrintSheet.miSheetCols

                For i = 0 To mPrintSheet.miSheetRows - 1
                    For ir = 1 To mPrintSheet.miSheetCols

                        mFormat.PutCell(mPrintSheet.msHead(i, ir - 1))
                        mFormat.Text = OutText(mFormat.Text, Nothing)
                        mFormat.PutCell(msgPrint, i, n + ir - 1)

                    Next
                Next


            Next
            If mPrintSheet.miType1 = 0 Then

                Dim nIndex(,) As Integer
                ' Row 0 of nIndex maps each template column to a column of grid, and row 1 maps it
                ' to a column of msgCl. A 0 means the column prints a running number, and -1
                ' leaves it blank.
                ReDim nIndex(mPrintSheet.miSheetRows1 - 1, 0 To mPrintSheet.msAry.GetUpperBound(1))

                For nc = 1 To mPrintSheet.miSheetCols

                    If mPrintSheet.msAry(0, nc - 1) = "ID" Then

                        nIndex(0, nc - 1) = 0

                    ElseIf mPrintSheet.msAry(0, nc - 1) = "" Then

                        nIndex(0, nc - 1) = -1

                    Else

                        ' Any other entry is resolved by PublicFunc.GetLetter to a column name of
                        ' grid, and that column's index is stored.
                        nIndex(0, nc - 1) = grid.Cols.Item(PublicFunc.GetLetter(mPrintSheet.msAry(0, nc - 1), -1)).Index

                    End If

                Next nc


                '//迭加打印表头
                Dim sLabel As String

                ' Every set copies width and format from the mapped source column, and the data
                ' type too when the source column has one.
                For n = 0 To mPrintSheet.OneTwo - 1

                    For ic = 1 To mPrintSheet.miSheetCols
                        If nIndex(0, ic - 1) <> -1 Then
                            .Cols.Item(ic + n * mPrintSheet.miSheetCols).Width = grid.Cols.Item(nIndex(0, ic - 1)).Width
                            If grid.Cols.Item(nIndex(0, ic - 1)).DataType IsNot Nothing Then

                                .Cols.Item(ic + n * mPrintSheet.miSheetCols).DataType = grid.Cols.Item(nIndex(0, ic - 1)).DataType

                            End If

                            .Cols.Item(ic + n * mPrintSheet.miSheetCols).Format = grid.Cols.Item(nIndex(0, ic - 1)).Format

                        End If

                    Next

                Next

                ' With a second body line, the msgCl columns are mapped and applied after the grid
                ' ones. Where both map the same position, the msgCl width and format win.
                If mPrintSheet.miSheetRows1 = 2 Then

                    For nc = 1 To mPrintSheet.miSheetCols

                        If mPrintSheet.msAry(1, nc - 1) = "ID" Then

                            nIndex(1, nc - 1) = 0

                        ElseIf mPrintSheet.msAry(1, nc - 1) = "" Then

                            nIndex(1, nc - 1) = -1

                        Else

                            nIndex(1, nc - 1) = Me.msgCl.Cols.Item(PublicFunc.GetLetter(mPrintSheet.msAry(1, nc - 1), -1)).Index

                        End If

                    Next nc

                    For n = 0 To mPrintSheet.OneTwo - 1

                        For ic = 1 To mPrintSheet.miSheetCols

                            If nIndex(1, ic - 1) <> -1 Then
                                .Cols.Item(ic + n * mPrintSheet.miSheetCols).Width = Me.msgCl.Cols.Item(nIndex(1, ic - 1)).Width
                                If Me.msgCl.Cols.Item(nIndex(1, ic - 1)).DataType IsNot Nothing Then

                                    .Cols.Item(ic + n * mPrintSheet.miSheetCols).DataType = Me.msgCl.Cols.Item(nIndex(1, ic - 1)).DataType

                                End If

                                .Cols.Item(ic + n * mPrintSheet.miSheetCols).Format = Me.msgCl.Cols.Item(nIndex(1, ic - 1)).Format

                            End If

                        Next

                    Next



                End If
                '//迭加打印表体

                Dim nb As Integer = outGrid.Rows.Count - mPrintSheet.miSheetRows

                ' nb is the number of body rows per set before any insertion. nLast walks the
                ' source rows and is not reset between sets, so each set continues where the
                ' previous one stopped.
                Dim nLast As Integer = firstRow
                ' Left to right fills set 0 from top to bottom, then set 1, and so on.
                If mPrintSheet.LeftToRight Then
                    For i = 0 To mPrintSheet.OneTwo - 1


                        n = mPrintSheet.miSheetRows
                        ' The bound is re-read on every pass because inserting material rows below
                        ' grows outGrid.Rows.Count while the loop runs; a For loop would fix the
                        ' bound once and leave the inserted rows unfilled.
                        Do While n <= outGrid.Rows.Count - 1
                            If nLast <> rowCount Then
                                ' Skip rows not marked in iSelect. nLast is compared with rowCount
                                ' before each read because iSelect only reaches index rowCount - 1.
                                Do While iSelect(nLast) = 0

                                    nLast = nLast + 1
                                    If nLast = rowCount Then
                                        Exit Do

                                    End If
                                Loop
                            End If

                            ' Once the source rows run out, Exit For leaves the loop over sets, so
                            ' any later set stays empty.
                            If nLast = rowCount Then Exit For

                            ' Only mapped columns are written; unmapped ones stay blank.
                            For ir = 1 To mPrintSheet.miSheetCols
                                If nIndex(0, ir - 1) <> -1 Then
                                    mFormat.Clear()
                                    mFormat.GetCell(grid, nLast, nIndex(0, ir - 1))
                                    If nIndex(0, ir - 1) = 0 Then

                                        ' Running numbers continue across sets. With 2 head rows
                                        ' and nb = 4, the first body row of set 1 (n = 2, i = 1)
                                        ' gets 2 - 2 + 4 + 1 = 5.
                                        mFormat.Text = CStr(n - mPrintSheet.miSheetRows + i * nb + 1)

                                    ElseIf Len(mPrintSheet.msAry(0, ir - 1)) <> 1 Then

                                        ' An entry longer than one character is handed to Lchange
                                        ' with a leading = and the source row, and its result
                                        ' replaces the text. A single letter keeps the cell as
                                        ' GetCell copied it.
                                        sLabel = Lchange(grid, "=" & mPrintSheet.msAry(0, ir - 1), nLast, -1)
                                        mFormat.Text = sLabel

                                    End If
                                    mFormat.PutCell(outGrid, n, ir + i * mPrintSheet.miSheetCols)
                                End If

                            Next

                            '增加
                            If mPrintSheet.miSheetRows1 = 2 Then
                                Dim lText As String
                                ' Column O of the source row holds the material records, separated
                                ' by |. A missing or empty value inserts nothing.
                                If grid.Item(nLast, "O") IsNot Nothing Then
                                    lText = grid.Item(nLast, "O")
                                Else
                                    lText = ""
                                End If
                                If lText <> "" Then
                                    ' msCl is a form field, so each source row overwrites what the
                                    ' previous one left in it.
                                    msCl = PublicFunc.Split(lText, "|", -1, CompareMethod.Binary)

                                    Dim imc As Integer = msCl.Length
                                    Dim lCode As String, lg As Integer
                                    Dim lt As Integer

                                    If imc <> 0 Then

                                        '//插入行
                                        outGrid.Rows.InsertRange(n + 1, imc)

                                        ' Each record is tab separated. Fields 0 and 1 joined form
                                        ' the key searched in msAllCL to find the msgCl row, and
                                        ' field 3 is the value put in place of E.
                                        For ig = 0 To imc - 1
                                            Dim MsgAry() As String
                                            MsgAry = PublicFunc.Split(msCl(ig), vbTab, -1, CompareMethod.Binary)
                                            lCode = MsgAry(0) + MsgAry(1)
                                            '//获取行号
                                            For lg = Me.msgCl.Rows.Fixed To UBound(msAllCL, 1)

                                                If lCode = msAllCL(lg) Then Exit For
                                            Next

                                            ' A key not found in msAllCL sets lg to 0 and leaves
                                            ' the record loop.
                                            If lg > UBound(msAllCL, 1) Then

                                                lg = 0
                                                Exit For
                                            End If

                                            '//迭加打印
                                            For ir = 1 To mPrintSheet.miSheetCols

                                                If nIndex(1, ir - 1) <> -1 Then
                                                    mFormat.Clear()

                                                    mFormat.GetCell(Me.msgCl, lg, nIndex(1, ir - 1))
                                                    sLabel = mPrintSheet.msAry(1, ir - 1)
                                                    lt = Len(sLabel)
                                                    If nIndex(1, ir - 1) = 0 Then

                                                        ' Inserted rows are numbered from 1 under each
                                                        ' source row.
                                                        mFormat.Text = CStr(ig + 1)

                                                    ElseIf lt <> 1 Then

                                                        ' The scan replaces the letter E in the expression
                                                        ' with MsgAry(3). nRight is set by an operator after
                                                        ' an E or by the text ending there; nLeft is set by
                                                        ' an operator before it or by the text starting
                                                        ' there. When both are True the E is replaced and il
                                                        ' skips the inserted text. For example, E*B with 12
                                                        ' in field 3 becomes 12*B before it goes to Lchange.
                                                        Dim nLeft As Boolean = False
                                                        Dim nRight As Boolean = False
                                                        Dim il As Integer = 1
                                                        Do
                                                            lCode = Mid(sLabel, il, 1)
                                                            If lCode = "E" Then
                                                                If il < lt Then
                                                                    lCode = Mid(sLabel, il + 1, 1)
                                                                    If lCode = "+" Or _
                                                                        lCode = "-" Or _
                                                                        lCode = "*" Or _
                                                                        lCode = "/" Or _
                                                                        lCode = "\" Or _
                                                                        lCode = "&" Then nRight = True
                                                                Else
                                                                    nRight = True
                                                                End If
                                                                If il <> 1 Then

                                                                    lCode = Mid(sLabel, il - 1, 1)
                                                                    If lCode = "+" Or _
                                                                        lCode = "-" Or _
                                                                        lCode = "*" Or _
                                                                        lCode = "/" Or _
                                                                        lCode = "\" Or _
                                                                        lCode = "&" Then nLeft = True
                                                                Else
                                                                    nLeft = True
                                                                End If
                                                                If nLeft And nRight Then
                                                                    sLabel = VB.Left(sLabel, il - 1) + MsgAry(3) + VB.Right(sLabel, lt - il)
                                                                    lt = Len(sLabel)
                                                                    il = il + Len(MsgAry(3))
                                                                End If
                                                            End If
                                                            il = il + 1
                                                        Loop While il <= Len(sLabel)
                                                        sLabel = Lchange(Me.msgCl, "=" & sLabel, lg, -1)
                                                        mFormat.Text = sLabel
                                                    Else

                                                        If sLabel = "E" Then

                                                            mFormat.Text = MsgAry(3)

                                                        End If

                                                    End If

                                                    ' Inserted rows sit directly under row n, one per
                                                    ' record, in the columns of the current set.
                                                    mFormat.PutCell(msgPrint, n + 1 + ig, ir + i * mPrintSheet.miSheetCols)

                                                End If

                                            Next ir
                                        Next ig
                                        ' n moves past the inserted rows so the next source row
                                        ' lands below them.
                                        n = n + imc

                                    End If
                                End If
                            End If
                            nLast = nLast + 1

                            n = n + 1
                        Loop
                    Next
                Else

                    ' Otherwise rows are filled across: each grid row takes the next OneTwo source
                    ' rows, one per set.
                    For n = mPrintSheet.miSheetRows To outGrid.Rows.Count - 1

                        For i = 1 To mPrintSheet.OneTwo
                            If nLast <> rowCount Then
                                Do While iSelect(nLast) = 0

                                    nLast = nLast + 1
                                    If nLast = rowCount Then
                                        Exit Do

                                    End If
                                Loop
                            End If

                            If nLast = rowCount Then Exit For

                            For ir = 1 To mPrintSheet.miSheetCols
                                ' A column with no mapping (-1) is left blank, as left to right.
                                If nIndex(0, ir - 1) = -1 Then Continue For
                                mFormat.Clear()
                                mFormat.GetCell(grid, nLast, nIndex(0, ir - 1))
                                If nIndex(0, ir - 1) = 0 Then

                                    ' Numbers run across each row. With OneTwo = 2, the second set
                                    ' of the second body row gets 1 * 2 + 2 = 4.
                                    mFormat.Text = CStr((n - mPrintSheet.miSheetRows) * mPrintSheet.OneTwo + i)

                                ElseIf Len(mPrintSheet.msAry(0, ir - 1)) <> 1 Then

                                    sLabel = Lchange(grid, "=" & mPrintSheet.msAry(0, ir - 1), nLast, -1)
                                    mFormat.Text = sLabel

                                End If

                                mFormat.PutCell(outGrid, n, ir + (i - 1) * mPrintSheet.miSheetCols)

                            Next
                            nLast = nLast + 1
                        Next
                    Next
                End If
            Else
                ' Template mode copies widths and heights from the sheet's arrays; miSheetHeight1
                ' is indexed from the first body row.
                For ic = 1 To mPrintSheet.miSheetCols
                    .Cols.Item(ic).Width = mPrintSheet.miSheetWidth(ic - 1)
                Next

                For n = 0 To mPrintSheet.miSheetRows - 1
                    .Rows.Item(n).Height = mPrintSheet.miSheetHeight(n)
                Next

                For n = mPrintSheet.miSheetRows To outGrid.Rows.Count - 1

                    .Rows.Item(n).Height = mPrintSheet.miSheetHeight1(n - mPrintSheet.miSheetRows)

                Next

                For n = mPrintSheet.miSheetRows To outGrid.Rows.Count - 1

                    For ic = 1 To mPrintSheet.miSheetCols

                        ' Body cells come from msAry and pass through OutText, the same way as the
                        ' head cells.
                        mFormat.PutCell(mPrintSheet.msAry(n - mPrintSheet.miSheetRows, ic - 1))

                        mFormat.Text = OutText(mFormat.Text, Nothing)

                        mFormat.PutCell(msgPrint, n, ic)
                    Next ic

                Next

            End If

        End With

        ' With page zoom on, every column after column 0 is scaled by one rate so that the visible
        ' ones together fill the printable width, and each gets 2 extra.
        If gbPrintCellZoomPage Then
            With outGrid

                Dim ic As Int32, w As Int32, wide As Single

                For ic = 1 To .Cols.Count - 1
                    If .Cols.Item(ic).Visible Then
                        ' A width of -1 means the column uses Cols.DefaultSize. Only visible
                        ' columns count toward the total.
                        w = .Cols.Item(ic).Width : If w = -1 Then w = .Cols.DefaultSize
                        wide += w

                    End If

                Next ic

                Dim pageRect As Rectangle, ZoomRate As Single, hPageWidth As Single

                ' The page as it lies (under Mono, PageSettings.Bounds is already inset by the margins).
                pageRect = If(msgPageSetting.Landscape, New Rectangle(0, 0, msgPageSetting.PaperSize.Height, msgPageSetting.PaperSize.Width), New Rectangle(0, 0, msgPageSetting.PaperSize.Width, msgPageSetting.PaperSize.Height))
                ' Margins and the paper are in hundredths of an inch, so dividing by 100 and
                ' multiplying by DpiX gives pixels. For example, (827 - 100 - 100) / 100 * 96 is
                ' about 602 px; with 800 px of columns, ZoomRate is about 0.75.
                Using g As Graphics = msgPrint.CreateGraphics()
                    hPageWidth = (pageRect.Width - msgPageSetting.Margins.Left - msgPageSetting.Margins.Right) / 100.0F * g.DpiX
                End Using
                ZoomRate = hPageWidth / wide

                For ic = 1 To .Cols.Count - 1

                    w = .Cols.Item(ic).Width : If w = -1 Then w = .Cols.DefaultSize
                    .Cols.Item(ic).Width = CInt(w * ZoomRate) + 2

                Next ic

                ' Template sheets are also scaled in height so all rows fill the printable height.
                ' For example, a page 1169 tall with margins of 150 and 100 at 96 dpi gives 919 /
                ' 100 * 96, about 882 px. With 1000 px of rows the rate is about 0.88.
                If mPrintSheet.miType1 = 1 Then '//定额
                    Dim totalHeight As Single, hPageHeight As Single
                    For ir = 0 To .Rows.Count - 1
                        w = .Rows.Item(ir).Height : If w = -1 Then w = .Rows.DefaultSize
                        totalHeight += w

                    Next


                    Using g As Graphics = msgPrint.CreateGraphics()
                        hPageHeight = (pageRect.Height - msgPageSetting.Margins.Top - msgPageSetting.Margins.Bottom) / 100.0F * g.DpiY
                    End Using

                    ZoomRate = hPageHeight / totalHeight

                    For ir = 0 To .Rows.Count - 1
                        w = .Rows.Item(ir).Height : If w = -1 Then w = .Rows.DefaultSize
                        .Rows.Item(ir).Height = CInt(w * ZoomRate)
                    Next

                End If

            End With
        End If

        ' List mode lets row heights follow their content; template heights are kept as set.
        If mPrintSheet.miType1 = 0 Then outGrid.AutoSizeRows()

        With outGrid.Rows
            ' One more row is added and hidden. The paging loop below counts only visible rows, so
            ' this row adds no height.
            .Count += 1
            .Item(.Count - 1).Visible = False
        End With
        outGrid.Redraw = True
        outGrid.Select(0, 0)

        Dim mRec As Rectangle, mHeight As Integer, nh As Integer, headHeight As Int32

        ' The page as it lies (under Mono, PageSettings.Bounds is already inset by the margins).
        mRec = If(msgPageSetting.Landscape, New Rectangle(0, 0, msgPageSetting.PaperSize.Height, msgPageSetting.PaperSize.Width), New Rectangle(0, 0, msgPageSetting.PaperSize.Width, msgPageSetting.PaperSize.Height))
        ' mHeight is the page height left between the enlarged top and bottom margins.
        mHeight = mRec.Bottom - msgPageSetting.Margins.Bottom - msgPageSetting.Margins.Top

        For i = 0 To outGrid.Rows.Fixed - 1

            nh = outGrid.Rows.Item(i).Height : If nh = -1 Then nh = outGrid.Rows.DefaultSize
            ' headHeight is the height of the heading rows, which are counted on every page.
            headHeight += nh
        Next
        ' mPageHeight is rebuilt from a single entry. Each entry ends up as the height used on one
        ' page, heading rows included.
        ReDim mPageHeight(0)
        Dim m As Int32 = 0, nt As Int32 = 0, Th As Int32
        For i = outGrid.Rows.Fixed To outGrid.Rows.Count - 1
            If outGrid.Rows.Item(i).Visible Then
                Th = outGrid.Rows.Item(i).Height : If Th = -1 Then Th = outGrid.Rows.DefaultSize
                nt = nt + Th
                ' A row that would overflow the page closes the page without that row and starts
                ' the next page. With mHeight 1000, headHeight 100 and rows of 300, three rows fill page
                ' 0 (1000) and the fourth starts page 1.
                If nt + headHeight > mHeight Then
                    mPageHeight(m) = nt + headHeight - Th
                    nt = Th

                    m = m + 1
                    ReDim Preserve mPageHeight(m)

                End If
            End If
        Next
        ' The last page holds whatever rows remain, plus the heading.
        mPageHeight(m) = nt + headHeight
        ' mSheetWidths sums the visible column widths; column 0 is hidden and so left out.
        mSheetWidths = 0
        For i = 0 To outGrid.Cols.Count - 1
            If outGrid.Cols.Item(i).Visible Then
                Th = outGrid.Cols.Item(i).Width : If Th = -1 Then Th = outGrid.Cols.DefaultSize
                mSheetWidths = mSheetWidths + Th

            End If
        Next

        ' False reports that the print grid is ready.
        PrintOutStart = False


    End Function

End Class
