' Sets up the headers, data types, number formats and editing rules of the form's grids, and loads
' three named amortization rows from the database into a form-level array. OpenMsgCltc and
' OpenMsgZB rebuild their grids only when bit &H1 of the flag is set, and OpenMsgFyqd only when
' bit &H2 is set, so one combined flag can rebuild several grids. OpenMsgCltc rebuilds fgLy on
' every call, whatever the flag. Row 0 of the main grids holds column letters counted up from
' giASC_A and row 1 holds the captions.
Option Strict Off
Option Explicit On

Imports stdole
Partial Public Class FrmJs
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' With the default flag of 0 only fgLy is rebuilt and msgCl is left as it was.
	''' </summary>
	Private Sub OpenMsgCltc(Optional ByRef iFlag As Short = 0)
		Dim rgCl As C1.Win.C1FlexGrid.CellRange
		Dim iCol As Integer
        Dim iLetterCode As Integer
        Dim fClSl As Single
        Dim sCLMC As String
        Dim sDW As String
		
		' With Option Strict Off the bitwise result counts as true when nonzero: iFlag = 3 gives 3
		' And 1 = 1, so the block runs; iFlag = 2 gives 0, so it is skipped.
		If iFlag And &H1 Then
            With msgCl
                ' Rows 0 and 1 are the fixed headers, row 2 is the first data row and row 3
                ' becomes the total row below.
                .Rows.Count = 4
                '构造标题
                .Rows.Fixed = 2
                .Cols.Count = 13
                .Cols(iCL_Ly).Visible = False
                .Cols(iCL_Ly1).Visible = False
                iLetterCode = giASC_A
                ' Column 0 gets no letter; with 13 columns, columns 1 to 12 get consecutive
                ' characters starting at giASC_A.
                For iCol = 1 To .Cols.Count - 1
                    .Item(0, iCol) = Chr(iLetterCode)
                    iLetterCode = iLetterCode + 1
                Next
                ' The range spans header rows 0 to 1 and columns 1 to 11, so column 12 keeps its
                ' default alignment.
                rgCl = .GetCellRange(0, 1, 1, 11)
                rgCl.StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                ' The leading space adds a blank first choice to the status dropdown.
                .Cols(iCL_Type).ComboList = " |汇总|调差|汇总调差"
                msgCl.Item(1, iCL_Type) = "状态"
                .Cols(iCL_Type).DataType = GetType(System.String)
                msgCl.Item(1, iCL_Xmname) = "材料名称"
                .Cols(iCL_Xmname).DataType = GetType(System.String)
                msgCl.Item(1, iCL_Dw) = "单位"
                .Cols(iCL_Dw).DataType = GetType(System.String)
                msgCl.Item(1, iCL_Dj) = "单价"
                .Cols(iCL_Dj).DataType = GetType(System.Double)
                .Cols(iCL_Dj).Format = "0.00"
                msgCl.Item(1, iCL_Data) = "数量"
                .Cols(iCL_Data).DataType = GetType(System.Double)
                .Cols(iCL_Data).Format = "0.000"
                msgCl.Item(1, iCL_Scj) = "市场价"
                .Cols(iCL_Scj).DataType = GetType(System.Double)
                .Cols(iCL_Scj).Format = "0.00"
                msgCl.Item(1, iCL_Zjj) = "差价"
                .Cols(iCL_Zjj).DataType = GetType(System.Double)
                .Cols(iCL_Zjj).Format = "0.00"
                msgCl.Item(1, iCL_Hj) = "合计"
                .Cols(iCL_Hj).DataType = GetType(System.Double)
                .Cols(iCL_Hj).Format = "0.00"
                msgCl.Item(1, iCL_Demo) = "备注"
                .Cols(iCL_Demo).DataType = GetType(System.String)
                msgCl.Item(1, iCL_Fn) = "分类"
                .Cols(iCL_Fn).DataType = GetType(System.String)
                '总计行
                msgCl.Item(3, iCL_Xmname) = "  总  计"
                ' UserData 2 tags row 3 as the total row, so other code can tell it apart from
                ' data rows.
                .Rows(3).UserData = 2
                .Cols(iCL_Xmname).AllowEditing = False
                .Cols(iCL_Dw).AllowEditing = False
                .Cols(iCL_Dj).AllowEditing = False
                .Cols(iCL_Data).AllowEditing = False
                .Cols(iCL_Zjj).AllowEditing = False
                .Cols(iCL_Hj).AllowEditing = False
                .Cols(iCL_Fn).AllowEditing = False
                ' Resets the material list to a single element before any rows are loaded.
                ReDim msAllCL(0)
                ' Fixed is 2 here, so the counter starts at 1, the last header row.
                miClID = msgCl.Rows.Fixed - 1
                '编号
                mFlexGrid.CreateNum(msgCl, 1)
            End With
        End If

        ' Rebuilt on every call: row 0 holds captions and row 1 is the single data row.
        With fgLy
            .Rows.Count = 2
            .Cols.Count = 6

            fgLy.Item(0, 1) = "定额编号"
            .Cols(1).DataType = GetType(System.String)
            fgLy.Item(0, 2) = "项目名称"
            .Cols(2).DataType = GetType(System.String)
            fgLy.Item(0, 3) = "主单位"
            .Cols(3).DataType = GetType(System.String)
            fgLy.Item(0, 4) = "工程量"
            .Cols(4).DataType = GetType(System.Double)
            .Cols(4).Format = "0.000"
            fgLy.Item(0, 5) = "数量"
            .Cols(5).DataType = GetType(System.Double)
            .Cols(5).Format = "0.000"

            ' Centers only the caption row 0 across columns 1 to 5.
            rgCl = .GetCellRange(0, 1, 0, 5)
            rgCl.StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
        End With

    End Sub

    Private Sub OpenMsgFyqd(Optional ByRef iFlag As Short = 0)
        Dim rgCl As C1.Win.C1FlexGrid.CellRange
        Dim iCol As Integer
        Dim iLetterCode As Integer

        ' Only bit &H2 is tested, so iFlag = 2 builds this grid while OpenMsgCltc and OpenMsgZB
        ' skip theirs.
        If iFlag And &H2 Then
            With msgFy
                '构造标题
                .Rows.Count = 3
                .Rows.Fixed = 2
                .Cols.Count = 7
                .Cols(iFL_GS1).Visible = False
                iLetterCode = giASC_A
                For iCol = 1 To .Cols.Count - 1
                    .Item(0, iCol) = Chr(iLetterCode)
                    ' Columns 1 to 3 are centered over their whole height, not only in the header.
                    If iCol < 4 Then .Cols(iCol).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                    iLetterCode = iLetterCode + 1
                Next
                ' With 7 columns, the centered header range stops at column 5, leaving column 6
                ' out.
                rgCl = .GetCellRange(0, 1, 1, 5)
                rgCl.StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                msgFy.Item(1, iFL_ID) = "序号"
                .Cols(iFL_ID).DataType = GetType(System.Int64)
                msgFy.Item(1, iFL_Name) = "费用名称"
                .Cols(iFL_Name).DataType = GetType(System.String)
                msgFy.Item(1, iFL_GS) = "计算公式"
                .Cols(iFL_GS).DataType = GetType(System.String)
                msgFy.Item(1, iFL_Fl) = "费率（%）"
                .Cols(iFL_Fl).DataType = GetType(System.Double)
                .Cols(iFL_Fl).Format = "0.000"
                msgFy.Item(1, iFL_Data) = "费用金额（元）"
                .Cols(iFL_Data).DataType = GetType(System.Double)
                .Cols(iFL_Data).Format = "0.00"
                ' Among columns 1 to 5, only the rate column stays editable.
                For iCol = 1 To 5
                    If iCol <> iFL_Fl Then .Cols(iCol).AllowEditing = False
                Next
            End With
        End If
    End Sub

    Private Sub OpenMsgZB(Optional ByRef iFlag As Short = 0)

        Dim iCol As Integer
        Dim iLetterCode As Integer

        ' Uses the same &H1 bit as OpenMsgCltc, so one flag rebuilds both grids.
        If iFlag And &H1 Then
            With msgZb
                .Rows.Count = 7
                .Cols.Count = 2
                iLetterCode = giASC_A
                ' With two columns, only column 1 is a data column and gets a letter; column 0
                ' carries the row captions set below.
                iCol = .Cols.Count - 1
                .Item(0, iCol) = Chr(iLetterCode)
                .Cols(iCol).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                msgZb.Item(1, 0) = "施工图号"
                msgZb.Item(2, 0) = "合    同"
                msgZb.Item(3, 0) = "使用定额"
                msgZb.Item(4, 0) = "材料价格"
                msgZb.Item(5, 0) = "其    它"
                msgZb.Item(6, 0) = "说明"
                .Cols(1).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                ' Makes the last row fifteen times the height of row 1 so it can show multi-line
                ' text.
                .Rows(6).Height = .Rows(1).Height * 15
            End With
        End If

    End Sub

    ''' <summary>
    ''' Copies the first four comma-separated fields of three specific DekName entries into rows 0,
    ''' 1 and 2 of msLSTX, choosing the row by the entry's first field.
    ''' </summary>
    Private Sub ReadLSTX()
        Dim tSub As Integer
        Dim tCol As Integer
        Dim sFields() As String
        Dim sDekNames() As String
        Dim tCount As Integer
        ' The loop below starts at index 1, so element 0 of the returned array is never read.
        sDekNames = gData.OpenQuery("select Sub.DekName from Sub", "|")
        For tSub = 1 To sDekNames.Length - 1
            sFields = PublicFunc.Split(sDekNames(tSub), ",", -1, CompareMethod.Binary)
            If sFields.Length > 0 Then
                Select Case sFields(0)
                    Case "临时设施摊销钢材"
                        For tCol = 0 To 3
                            msLSTX(0, tCol) = sFields(tCol)
                        Next
                        tCount = tCount + 1
                    Case "临时设施摊销杉原木"
                        For tCol = 0 To 3
                            msLSTX(1, tCol) = sFields(tCol)
                        Next
                        tCount = tCount + 1
                    Case "临时设施摊销水泥"
                        For tCol = 0 To 3
                            msLSTX(2, tCol) = sFields(tCol)
                        Next
                        tCount = tCount + 1
                End Select
            End If
            ' tCount goes up once per match, and the scan stops as soon as it reaches three.
            If tCount = 3 Then
                Exit For
            End If
        Next
    End Sub

End Class
