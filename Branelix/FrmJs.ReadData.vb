Option Strict Off
Option Explicit On
Partial Public Class FrmJs
    Inherits System.Windows.Forms.Form

    '读入计算结果：WriteData 的逆过程
    ''' <summary>
    ''' Reads the saved calculation gWork.Name & ".dat" in exactly the order WriteData writes it.
    ''' With no file it answers 1, so the openers in Load build fresh grids, and builds the fee
    ''' grid itself with ReadFy(1); after reading it answers 0.
    ''' </summary>
    Private Function ReadData(Optional ByVal iType As Short = 0) As Short
        Dim sFile As String = gWork.Name & ".dat"
        Dim fs As System.IO.FileStream
        Dim br As System.IO.BinaryReader
        Dim I, J, K, iRows, iCols, iGrid As Integer
        Dim sFont, sData As String
        Dim sCell(), sDir() As String
        ' A blank work name or a missing file (Dir returns "") means nothing has been saved yet,
        ' so ReadFy(1) builds the fee grid from the rate tables.
        If gWork.Name = "" OrElse Dir(sFile) = "" Then
            ReadFy(1)
            Return 1
        End If
        fs = New System.IO.FileStream(sFile, System.IO.FileMode.Open, System.IO.FileAccess.Read)
        br = New System.IO.BinaryReader(fs)
        Try
            ' The marker string is read and dropped; every later read depends on the writer's
            ' exact order.
            br.ReadString() ' "DE1.0"
            ' Grids 0 to 3 come in index order, each as font, sizes, row and column settings, then
            ' cells.
            For iGrid = 0 To 3
                With msgDisp(iGrid)
                    sFont = br.ReadString()
                    .Font = New System.Drawing.Font(sFont, br.ReadSingle())
                    iRows = br.ReadInt32()
                    iCols = br.ReadInt32()
                    .Rows.Count = iRows
                    .Cols.Count = iCols
                    .Rows.Fixed = br.ReadInt32()
                    .Cols.Fixed = br.ReadInt32()
                    For I = 0 To iRows - 1
                        .Rows(I).Height = br.ReadInt32()
                        K = br.ReadInt32()
                        ' A stored 0 stands for no UserData and is restored as Nothing.
                        If K <> 0 Then .Rows(I).UserData = K Else .Rows(I).UserData = Nothing
                    Next
                    For I = 0 To iCols - 1
                        .Cols(I).Width = br.ReadInt32()
                        .Cols(I).Visible = br.ReadBoolean()
                        .Cols(I).AllowEditing = br.ReadBoolean()
                        sData = br.ReadString()
                        ' An empty type name leaves the column's data type as it is.
                        If sData <> "" Then .Cols(I).DataType = System.Type.GetType(sData)
                        sData = br.ReadString()
                        If sData <> "" Then .Cols(I).Format = sData
                        sData = br.ReadString()
                        If sData <> "" Then .Cols(I).ComboList = sData
                    Next
                    ' Style and text of every cell, each ended by a null character.
                    sCell = Strings.Split(br.ReadString(), vbNullChar)
                    ' Each cell takes two entries, style then text, so cell (I, J) starts at K = 2
                    ' * (I * iCols + J). With 3 columns, cell (1, 2) uses entries 10 and 11.
                    K = 0
                    For I = 0 To iRows - 1
                        For J = 0 To iCols - 1
                            If sCell(K) <> "" Then .GetCellRange(I, J).StyleNew.ParseString(sCell(K))
                            If sCell(K + 1) <> "" Then .Item(I, J) = sCell(K + 1) Else .Item(I, J) = Nothing
                            K = K + 2
                        Next
                    Next
                End With
            Next
            ' Entries 0 to miDirNum, each "DirRow⇥Flag⇥sDir⇥sName⇥sStart⇥XjRow|".
            sDir = Strings.Split(br.ReadString(), "|")
            ' Every entry ends with "|", so the split leaves an empty last element. Three entries
            ' give 4 elements, UBound 3, and miDirNum 2, which covers entries 0 to 2.
            miDirNum = UBound(sDir) - 1
            ReDim mDirRow(miDirNum)
            For I = 0 To miDirNum
                sCell = Strings.Split(sDir(I), vbTab)
                With mDirRow(I)
                    .DirRow = CInt(sCell(0))
                    .Flag = CShort(sCell(1))
                    .sDir = sCell(2)
                    .sName = sCell(3)
                    .sStart = sCell(4)
                    .XjRow = CInt(sCell(5))
                End With
            Next
            ' The three VAT totals are restored as saved rather than recomputed.
            mdFy(5) = br.ReadDouble()
            mdFy(6) = br.ReadDouble()
            mdFy(7) = br.ReadDouble()
            With msgPrintersetting
                sData = br.ReadString()
                ' A printer of another machine is left to the default one.
                For Each sFont In System.Drawing.Printing.PrinterSettings.InstalledPrinters
                    If sFont = sData Then .PrinterName = sData
                Next
                .Collate = br.ReadBoolean()
                .Copies = br.ReadInt16()
                .FromPage = br.ReadInt32()
                .ToPage = br.ReadInt32()
            End With
            With msgPageSetting
                .Color = br.ReadBoolean()
                .Landscape = br.ReadBoolean()
                ' The four values are read in the Margins constructor order: left, right, top,
                ' bottom.
                .Margins = New System.Drawing.Printing.Margins(br.ReadInt32(), br.ReadInt32(), br.ReadInt32(), br.ReadInt32())
                K = br.ReadInt32()
                sData = br.ReadString()
                I = br.ReadInt32()
                J = br.ReadInt32()
                ' The second number read is the width and the first the height. An installed paper
                ' size with the same kind and name replaces this one when found.
                .PaperSize = New System.Drawing.Printing.PaperSize(sData, J, I)
                For Each ps As System.Drawing.Printing.PaperSize In msgPrintersetting.PaperSizes
                    If ps.Kind = K AndAlso ps.PaperName = sData Then .PaperSize = ps
                Next
            End With
        Finally
            ' Finally closes the reader and stream even when a read throws, and the exception
            ' still propagates.
            br.Close()
            fs.Close()
        End Try
        ' The totals are the last rows of the quota and material grids.
        miClID = msgCl.Rows.Count - 3
        SetmsAllCl()
        With msgDe
            For I = 0 To 3
                ' mdFy(0) to mdFy(3) come from four consecutive columns of the quota grid's last
                ' row, starting at iDE_Zjj.
                mdFy(I) = Val(.Item(.Rows.Count - 1, iDE_Zjj + I))
            Next
        End With
        mdFy(4) = Val(msgCl.Item(msgCl.Rows.Count - 1, iCL_Hj))
        ' This must run after mdFy is filled, because ReadFy(0) substitutes the mdFy totals into
        ' the formulas read back from the fee grid.
        ReadFy(0)
        Return 0
    End Function
End Class
