' Helpers for C1FlexGrid grids and for material and price calculations. MinToMax turns the current
' selection into ordered row and column bounds and widens a single cell to its merged range.
' LetLocateText builds a cell reference from the header texts in row 0 and column 0. SetRowHeight
' and SetColWidth convert a row or column size from pixels into the dialog's unit with cPx, pass
' it to frmSetWorH through the shared gsCellWorH, and apply the edited value. The calculation
' functions return products of their inputs.
Imports C1.Win.C1FlexGrid
Imports System.Windows.Forms
Module mFlexGrid
    ''' <summary>
    ''' Row and RowSel can be in either order: Row 5 with RowSel 2 gives MinR 2 and MaxR 5, and the
    ''' same holds for columns.
    ''' </summary>
    Public Sub MinToMax(ByVal fg As C1.Win.C1FlexGrid.C1FlexGrid, ByRef MinR As Integer, ByRef MaxR As Integer, ByRef MinC As Integer, ByRef MaxC As Integer)
        '取得选择区 (ETB) 的单元格范围
        With fg
            If .Row <> .RowSel Then
                If .Row > .RowSel Then
                    MinR = .RowSel
                    MaxR = .Row
                Else
                    MinR = .Row
                    MaxR = .RowSel
                End If
            Else
                MinR = .Row : MaxR = .Row
            End If

            If .Col <> .ColSel Then
                If .Col > .ColSel Then
                    MinC = .ColSel
                    MaxC = .Col
                Else
                    MinC = .Col
                    MaxC = .ColSel
                End If
            Else
                MinC = .Col : MaxC = .Col
            End If

            ' A single cell inside a merged block returns the whole block, so callers act on the
            ' merge as one unit.
            If MinR = MaxR And MinC = MaxC Then
                Dim cr As CellRange
                cr = .GetMergedRange(MinR, MinC)
                MinR = cr.r1 : MaxR = cr.r2
                MinC = cr.c1 : MaxC = cr.c2
            End If
        End With
    End Sub
    ''功能：在网格第0列中从指定行起写入行号
    ''参数：ctlMSG----C1FlexGrid Control  
    Public Sub CreateNum(ByRef ctlMSG As C1.Win.C1FlexGrid.C1FlexGrid, ByVal iFirstRow As Integer)
        ' Each row gets its own index, so rows above iFirstRow keep their text; an iFirstRow past the last row
        ' writes nothing.
        Dim i As Integer
        With ctlMSG
            For i = iFirstRow To .Rows.Count - 1
                ctlMSG.Item(i, 0) = i
            Next
        End With
    End Sub
    ''' <summary>
    ''' Joins the text in row 0 of the current column with the text in column 0 of the current row:
    ''' "B" and "7" give "B7". On Error Resume Next hides any error, and an empty header gives "".
    ''' </summary>
    Public Function LetLocateText(ByVal ctlMSG As C1.Win.C1FlexGrid.C1FlexGrid) As String
        On Error Resume Next
        Dim sRow As String, sCol As String
        With ctlMSG
            sCol = .Item(0, .Col)
            If sCol = "" Then LetLocateText = "" : Exit Function
            sRow = .Item(.Row, 0)
            LetLocateText = sCol & sRow
        End With
    End Function

    ''**************************************************************************
    ''功能：算单价
    Public Function CalcJJ(ByVal vA As Object, ByRef vB As Object) As Double
        ' Val of text that is not a number is also 0, so that case takes the split branch too. vA
        ' must have at least five fields after the split on two spaces: fields 2 and 3 are
        ' multiplied, so "x  y  2  3  z" gives 6.
        If Val(vB) = 0 Then
            Dim sB() As String
            sB = Branelix.PublicFunc.Split(CType(vA, String), "  ", -1, CompareMethod.Binary)
            CalcJJ = CDbl(sB(2)) * CDbl(sB(3))
            ' vB is ByRef, so the caller's argument receives the converted fifth field.
            vB = DataADO.IntCLType(sB(4))
        Else
            CalcJJ = CType(vA, Double) * CType(vB, Double)
        End If
    End Function
    '********************************************************************************
    ' 函数名:CalcClData
    ' 功能:计算单项材料数据
    ' 参数:dDeData----------当前定额数据
    '      dClData----------材料数据
    '      Tzxs-------------调整系数，为0时按1计算
    ' 返回:Double-----------dDeData * dClData * Tzxs
    '********************************************************************************
    Public Function CalcClData(ByVal dDeData As Double, ByVal dClData As Double, Optional ByVal Tzxs As Double = 0) As Double
        If Tzxs = 0 Then Tzxs = 1
        CalcClData = dDeData * dClData * Tzxs
    End Function


    ''****************************************************************************
    '' 函数名:CalcZzf
    '' 功能:   根据"定编号"计算其所占字符数------用于计算字符长度
    Public Function CalcZzf(ByVal sDebh As String, ByVal sDek As String) As Integer
        ' Compares codes by string order, so "1E0400" falls between "1E0325" and "1E0515". sDek is
        ' lower-cased, so its case does not matter, and an unknown sDek or a code outside every
        ' range gives 0.
        CalcZzf = 0
        Select Case LCase(sDek)
            Case "sgd2000"
                If sDebh >= "1E0325" And sDebh <= "1E0515" Then
                    CalcZzf = 1
                ElseIf (sDebh >= "1F0001" And sDebh <= "1F0042") Or (sDebh >= "1F0049" And sDebh <= "1F0087") Then
                    CalcZzf = 2
                ElseIf (sDebh >= "1G0001" And sDebh <= "1G0018") Or (sDebh >= "1G0036" And sDebh <= "1G0113") Or (sDebh >= "1G0147" And sDebh <= "1G0152") Or (sDebh >= "1G0159" And sDebh <= "1G0168") Then
                    CalcZzf = 3
                End If
            Case "sgd95"
                ' In this table, code 1E0329 is left out of the first range and gives 0.
                If (sDebh >= "1E0168" And sDebh <= "1E0337") And sDebh <> "1E0329" Then
                    CalcZzf = 1
                ElseIf (sDebh >= "1F0001" And sDebh <= "1F0015") Or (sDebh >= "1F0025" And sDebh <= "1F0044") Then
                    CalcZzf = 2
                ElseIf (sDebh >= "1G0001" And sDebh <= "1G0012") Or (sDebh >= "1G0025" And sDebh <= "1G0079") Or (sDebh >= "1G0108" And sDebh <= "1G0113") Or (sDebh >= "1G0120" And sDebh <= "1G0130") Then
                    CalcZzf = 3
                End If
            Case Else
                CalcZzf = 0
        End Select
    End Function
    Public Sub SetRowHeight(ByVal MSG As C1.Win.C1FlexGrid.C1FlexGrid)
        Dim iRow As Integer
        Dim cCell As Single
        Dim cPx As Single
        Using g As Graphics = MSG.CreateGraphics()
            ' cPx is pixels per unit of g_CM at the grid's vertical DPI; dividing a pixel height
            ' by it gives the value shown in the dialog.
            cPx = g.DpiY / g_CM
        End Using
        With MSG
            iRow = .Row
            ' A height of -1 means the row uses the default size, so that size is shown instead.
            cCell = If(.Rows.Item(iRow).Height = -1, .Rows.DefaultSize, .Rows.Item(iRow).Height) / cPx
        End With
        ' The dialog reads and returns its value through gsCellWorH; iRow is captured before the
        ' dialog opens, so the change applies to that row.
        gsCellWorH = CStr(cCell)
        With New frmSetWorH
            .Text = "设置行高"
            .Label1.Text = "行高 ＝"
            .Text1.Text = gsCellWorH
            .ShowDialog()
            .Dispose()
        End With
        If gsCellWorH <> "" Then '点取消则返回，该变量为""
            ' Val of text that is not a number gives 0, which sets the height to 0 pixels.
            MSG.Rows.Item(iRow).Height = CInt(Val(gsCellWorH) * cPx)
        End If
    End Sub

    Public Sub SetColWidth(ByVal MSG As C1.Win.C1FlexGrid.C1FlexGrid)
        Dim iCol As Integer
        Dim cCell As Single
        Dim cPx As Single
        Using g As Graphics = MSG.CreateGraphics()
            ' Uses the horizontal DPI here, because widths run along the X axis.
            cPx = g.DpiX / g_CM
        End Using

        With MSG
            iCol = .Col
            ' A width of -1 means the default column size, which is shown in its place.
            cCell = If(.Cols.Item(iCol).Width = -1, .Cols.DefaultSize, .Cols.Item(iCol).Width) / cPx ' 返回厘米 
        End With
        gsCellWorH = CStr(cCell)
        With New frmSetWorH
            .Text = "设置列宽"
            .Label1.Text = "列宽 ＝"
            .Text1.Text = gsCellWorH
            .ShowDialog()
            .Dispose()
        End With
        If gsCellWorH <> "" Then
            ' A Cancel leaves gsCellWorH as "", so the width is left unchanged.
            MSG.Cols.Item(iCol).Width = CInt(Val(gsCellWorH) * cPx)
        End If
    End Sub

End Module
