' Keeps the material lists in step with edits to the quota rows in msgDe. The edit routines build
' tab-separated material records and join several with '|'. Each record ends in a type code: 1
' adds a material, and any other code, such as 3 or '3,row', marks an fgCl row for removal.
' CFAllCl applies the records: it adjusts prices on the current msgDe row through SetJJ, inserts
' or marks fgCl rows, deletes the marked rows, then recalculates and runs AddLSTXCl, which keeps
' three 临时设施摊销钢材 rows in msgCl proportional to a looked-up amount. Dialog results come back
' through the shared field msData, and the 取消 marker is checked after each ShowDialog.
Partial Public Class FrmJs
    Inherits System.Windows.Forms.Form


    '计算临时费用,如计算成功,返回非0
    Private Function AddLSTXCl(Optional ByVal lRow As Integer = 0) As Integer
        ' Returns 0 when nothing changed. Returns 2 when the three rows were newly appended,
        ' leaving the column 8 total untouched. Returns 1 after updating or removing the rows and
        ' re-summing column 8.
        Dim i As Integer, dData As Double
        Dim dDj As Double

        Dim dQty As Double, lSame As Integer = 0
        ' FindLSTXData supplies the amount; zero means the temporary-facility rows should not
        ' exist.
        dData = FindLSTXData(lRow)
        If lRow = -1 Then Return 0

        With msgCl
            Dim lRows As Integer, n As Integer, m As Integer
            ' The last row of msgCl is the total row, so the data rows end at Count - 2.
            lRows = .Rows.Count - 2

            If dData <> 0 Then
                For i = .Rows.Fixed To lRows
                    If .Item(i, 2) = "临时设施摊销钢材" Then
                        lSame = 1 : Exit For
                    End If
                Next
                ' The three rows follow each other, and row n - i of msLSTX holds the ratio for
                ' each one. Example: dData 1000, gsLSSSF_Data 500 and a ratio of 2 give a quantity
                ' of 4.
                If lSame = 1 Then
                    For n = i To i + 2
                        dQty = dData / gsLSSSF_Data * Val(msLSTX(n - i, 3))
                        .Item(n, 5) = dQty
                        dDj = Val(.Item(n, 6))
                        ' Column 8 gets quantity times (column 6 minus column 4), but only when
                        ' column 6 holds a price. For example, quantity 4, column 6 of 10 and
                        ' column 4 of 8 give 8.
                        If dDj <> 0 Then
                            dDj = dDj - Val(.Item(n, 4))
                            .Item(n, 8) = dQty * dDj
                        End If
                    Next
                Else
                    ' When no block is found, the three materials from msLSTX are appended.
                    ' AddNewCl leaves miClID on the new row, so column 5 is written to that row.
                    For n = 0 To 2
                        AddNewCl(msLSTX(n, 0), msLSTX(n, 1), msLSTX(n, 2))
                        .Item(miClID, 5) = dData / gsLSSSF_Data * Val(msLSTX(n, 3))
                    Next
                    ' Returning 2 skips the column 8 sum below, and CFAllCl then does not run
                    ' CalcFy a second time.
                    Return 2
                End If
            Else
                ' With a zero amount, removing row n three times drops the three consecutive rows,
                ' because each removal shifts the next row up. miClID drops by three to match, and
                ' the display grid is renumbered.
                For n = 1 To lRows
                    If .Item(n, 2) = "临时设施摊销钢材" Then
                        For m = 1 To 3
                            .Rows.Remove(n)
                        Next
                        miClID = miClID - 3
                        mFlexGrid.CreateNum(msgDisp(i_Cl), 1)
                        Exit For
                    End If
                Next
                ' If the loop ran past lRows, no block existed, so nothing changed and 0 is
                ' returned.
                If n > lRows Then Return 0
            End If

            dData = 0
            lRows = .Rows.Count - 2
            ' The price differences of all data rows are summed into the total row and mdFy(4).
            For i = .Rows.Fixed To lRows
                dDj = Val(.Item(i, 8))
                If dDj <> 0 Then dData = dData + dDj
            Next
            lRows = .Rows.Count - 1
            .Item(lRows, 8) = dData
            mdFy(4) = dData

        End With
        Return 1
    End Function

    '增加,减少,或者调差,  OldGJ原有工价,JS间设,MM面贸,NewData新加数据,Row要设置的行,iFlag确定标记用0,有东西用1
    'iType  1为工价,2为间设,3为面贸
    Private Sub AddOrDelZZS(ByRef OldGJ As Double, ByRef OldJS As Double, ByRef OldMM As Double, ByVal NewData As Double, _
    ByVal iType As Integer, Optional ByVal Row As Integer = -1, Optional ByVal iFlag As Integer = 0)
        ' Adds NewData into whichever of the three ByRef totals iType selects (compared with mGJ,
        ' mJS and mMM) and colours column 0 of the row. The colour is green, grey or pink when
        ' NewData is positive or iFlag is non-zero, and cleared otherwise. An iType matching none
        ' of the three changes nothing.
        Dim cr As C1.Win.C1FlexGrid.CellRange

        With msgDe
            If Row = -1 Then Row = .Row
            cr = .GetCellRange(Row, 0)

            If iType = mGJ Then   '工价
                If NewData > 0 Or iFlag <> 0 Then
                    cr.StyleNew.BackColor = Color.FromArgb(0, 255, 0)
                Else
                    cr.StyleNew.BackColor = Color.Empty
                End If
                ' A negative NewData with iFlag 0 clears the colour but is still added to the
                ' total.
                OldGJ = OldGJ + NewData
            ElseIf iType = mJS Then   '间设
                If NewData > 0 Or iFlag <> 0 Then
                    cr.StyleNew.BackColor = Color.FromArgb(128, 128, 128)
                Else
                    cr.StyleNew.BackColor = Color.Empty
                End If
                OldJS = OldJS + NewData
            ElseIf iType = mMM Then   '面贸
                If NewData > 0 Or iFlag <> 0 Then
                    cr.StyleNew.BackColor = Color.FromArgb(255, 128, 192)
                Else
                    cr.StyleNew.BackColor = Color.Empty
                End If
                OldMM = OldMM + NewData
            End If

        End With
    End Sub

    '增加一个新的材料
    Private Sub AddNewCl(ByVal Xmmc As String, ByVal Dw As String, ByVal Dj As String)
        '加一行新的
        miClID = miClID + 1
        ' miClID tracks the index of the last material row, so msAllCL grows with it and keeps its
        ' earlier entries. The key is the name followed directly by the unit, with no separator.
        ReDim Preserve msAllCL(miClID)
        msAllCL(miClID) = Xmmc & Dw
        With msgCl
            ' The blank row is inserted at miClID and the two rows after it are renumbered, so at
            ' least two rows, such as the total row, must follow the insertion point.
            .AddItem("", miClID)
            .Item(miClID, 0) = miClID
            .Item(miClID + 1, 0) = (miClID + 1)
            .Item(miClID + 2, 0) = (miClID + 2)
            .Item(miClID, 2) = Xmmc
            .Item(miClID, 3) = Dw
            .Item(miClID, 4) = Dj
        End With
    End Sub

    '求所有材料的
    Private Sub SetmsAllCl()
        ' Rebuilds msAllCL from scratch for rows Fixed through miClID. Indexes below Fixed stay
        ' empty, and the result relies on miClID matching the last data row.
        Dim i As Integer
        ReDim msAllCL(miClID)
        With msgCl
            For i = .Rows.Fixed To miClID
                msAllCL(i) = .Item(i, 2) & .Item(i, 3)
            Next
        End With
    End Sub

    '删除第i条数据
    Private Sub DelDe()
        ' Zeroes the quantity and runs Calcs with -1 while the row still exists, so its amounts
        ' are taken out before RemoveRow deletes it.
        Dim lRow As Integer, lCol As Integer
        With msgDe
            lRow = .Row
            lCol = .Col
            .Item(lRow, "D") = 0
            Calcs(lRow, lCol, -1)
            RemoveRow(lRow, False, 1)
            ' After the removal, lRow points at the row that moved up. If that row has UserData 4
            ' and the row above has UserData 2, the row above is removed with RemoveDir as well.
            If .Rows(lRow).UserData = 4 And .Rows(lRow - 1).UserData = 2 Then
                RemoveDir(lRow - 1)
            End If
        End With
        miWorkChange = 1
    End Sub
    '增加一个材料
    Private Sub AddCL()
        ' FrmAddCl writes its result into msData. Appending type code 1 makes CFAllCl treat the
        ' record as a new material for the current msgDe row.
        Dim lRow As Integer
        With msgDe
            lRow = .Row
            Dim frm As New FrmAddCl(mTableName.ClTable)
            frm.ShowDialog()
            If msData <> "取消" Then
                miWorkChange = 1
                msData = msData & vbTab & "1"
                CFAllCl(msData, lRow, 0)
                WriteiDE_Cl(lRow)
            End If
        End With
    End Sub

    '删除一个材料
    Private Sub DelCL()
        ' Rebuilds the selected fgCl row as a tab-separated record ending in code 3. As a lone
        ' record, CFAllCl marks fgCl.Row with '-' and deletes it, after which the remaining rows
        ' are renumbered.
        Dim sData As String, i As Integer, lRow As Integer
        With fgCl
            lRow = .Row
            For i = 1 To .Cols.Count - 1
                sData = sData & .Item(lRow, i) & vbTab
            Next
            sData = sData & "3"
        End With
        CFAllCl(sData, -1, 0)
        WriteiDE_Cl(-1)
        mFlexGrid.CreateNum(fgCl, 1)
        miWorkChange = 1
    End Sub

    '修改一个材料
    Private Sub ChangeCL()
        ' The old record keeps a trailing tab so ClChange can append a type code to it; the dialog
        ' opens preloaded with this record.
        Dim lRow As Integer, i As Integer, sData As String, sFields() As String
        With fgCl
            lRow = .Row
            For i = 1 To .Cols.Count - 1
                sData = sData & .Item(lRow, i) & vbTab
            Next

            Dim frm As New FrmAddCl(mTableName.ClTable)
            frm.mData = sData
            frm.ShowDialog()
            If msData <> "取消" Then
                ' The dialog's fields are written back into columns 1 onward, so it must return at
                ' least one field per column.
                sFields = Strings.Split(msData, vbTab)
                For i = 1 To .Cols.Count - 1
                    .Item(lRow, i) = sFields(i - 1)
                Next
                msData = msData & vbTab
                ClChange(sData, msData)
            End If
        End With
    End Sub

    '修改了材料中的某一个,前面是旧的
    Private Sub ClChange(ByVal OldCl As String, ByVal NewCl As String)
        ' OldCl already ends in a tab and NewCl gets one, so this builds two records: remove the
        ' old material (3), then add the new one (1).
        ' iChange = 1 keeps CFAllCl from touching fgCl, because ChangeCL has already written the
        ' new values into the row.
        CFAllCl(OldCl & "3" & "|" & NewCl & "1", -1, 1)
        WriteiDE_Cl(-1)
        miWorkChange = 1
    End Sub

    ''' <summary>
    ''' Replaces the selected fgCl material with an entry the user picks. It finds the code linked
    ''' to the current msgDe row and shows frmDispFuLu. It then builds one '|' batch that removes
    ''' the old code's unpriced materials and the selected row, adds the new code's materials scaled
    ''' by the selected quantity, and adds the chosen entry itself.
    ''' </summary>
    Private Sub CLZH()
        Dim sData As String, i As Integer, iRow As Integer, sTmp As String, sTmpXm As String, sTmpDy As String, sTmpDj As String
        Dim dNum As Double, rs As DataTable, sCl() As String, sSQL As String
        Dim sCmp As String, sDeyySQL As String
        Dim frm As frmDispFuLu
        Dim iCount As Integer
        Dim sC() As String

        With fgCl
            iRow = .Row
            ' The quantity in column 4 scales every material pulled in below; name, unit and price
            ' identify the material.
            dNum = .Item(iRow, 4)
            sTmpXm = .Item(iRow, 1)
            sTmpDy = .Item(iRow, 2)
            sTmpDj = .Item(iRow, 3)
        End With

        With msgDe
            '3.123版后,将多处改变负录 ,在msgDe某行的第十六列可以找到相对应的负录
            '所以只须在FuluATh中找到该字符串,然后在gData.FuLuTable.DeTable表中找到，按照其中的负录信息去并入该材料
            sCmp = .Item(.Row, 16)
            ' When no code is stored on the row, it is looked up in ClTable by name, unit and
            ' price. The price is inserted unquoted, as a number.
            If sCmp = "" Then
                '表不对，再从另一个表中去找
                sDeyySQL = "SELECT " & mTableName.ClTable & ".deyy FROM " & mTableName.ClTable & " WHERE(" & mTableName.ClTable & _
                ".xmname='" & Replace(sTmpXm, "'", "''") & "' And " & mTableName.ClTable & ".dy='" & Replace(sTmpDy, "'", "''") & "' And " & mTableName.ClTable & _
                ".dj=" & sTmpDj & ")"
                rs = gData.OpenQueryT(sDeyySQL)
                If rs IsNot Nothing AndAlso rs.Rows.Count > 0 Then
                    With rs
                        If Not IsDBNull(.Rows(0).Item(0)) Then
                            sCmp = .Rows(0).Item(0)
                        End If
                    End With
                End If
            End If
        End With
        If sCmp = "" Then Exit Sub
        msData = sCmp
        frm = New frmDispFuLu(gData.FuLuTable.DeTable)
        frm.ShowDialog()

        ' An empty msData means nothing was chosen; the code that was found is still written back
        ' to column 16 at the end.
        If msData <> "" Then
            ' The chosen entry comes back as tab-separated fields: field 0 is its code, and fields
            ' 1 to 3 are reused for its own record.
            sCl = Split(msData, vbTab)
            msData = sCl(0)


            '再将此定额的材料和机械加入进来
            With gData.FuLuTable
                sSQL = "SELECT " & .ClTable & ".xmname, " & .ClTable & ".dy, " & .ClTable & ".dj, " & .DataTable & ".data, " & .DataTable & ".type FROM " & _
                .ClTable & "," & .DataTable & " WHERE(" & .ClTable & ".clID=" & .DataTable & ".clID AND " & .DataTable & ".debh='" & Replace(sCmp, "'", "''") & "' AND " & _
                .DataTable & ".CLjj=0)"
            End With
            gData.FindCLandData(sCmp, sSQL, Nothing, msCl)   '查找列和数值
            ' Each old-code material is scaled by dNum and flagged 未计价, then matched to an fgCl
            ' row by name ignoring spaces, case-insensitive unit, equal price and the 未计价 flag.
            ' Only a match yields a '3,row' removal record; unmatched materials are dropped.
            For iCount = 0 To UBound(msCl)
                sC = Split(msCl(iCount), vbTab)
                sC(3) = dNum * CDbl(sC(3))
                ReDim Preserve sC(5)
                sC(5) = "未计价"
                msCl(iCount) = ""
                sTmp = ""
                For i = 1 To fgCl.Rows.Count - 1
                    If Replace(fgCl.Item(i, 1), " ", "") = Replace(sC(0), " ", "") Then
                        If LCase(fgCl.Item(i, 2)) = LCase(sC(1)) Then
                            If Val(fgCl.Item(i, 3)) = Val(sC(2)) Then
                                If fgCl.Item(i, 6) = "未计价" Then
                                    sTmp = "," & i : Exit For
                                End If
                            End If
                        End If
                    End If
                Next
                If sTmp <> "" Then
                    For i = 0 To 5
                        msCl(iCount) = msCl(iCount) & sC(i) & vbTab
                    Next
                    sData = sData & msCl(iCount) & "3" & sTmp & "|"
                End If
            Next

            With fgCl
                For i = 1 To 6
                    sData = sData & .Item(iRow, i) & vbTab
                Next
            End With
            ' The selected row itself is removed through its explicit index. Keeping all removals
            ' ahead of any additions matters, because CFAllCl inserts additions at fgCl.Row, which
            ' would shift the indices named in later removal records.
            sData = sData & "3," & iRow & "|"

            With gData.FuLuTable
                sSQL = "SELECT " & .ClTable & ".xmname, " & .ClTable & ".dy, " & .ClTable & ".dj, " & .DataTable & ".data, " & .DataTable & ".type FROM " & _
                .ClTable & "," & .DataTable & " WHERE(" & .ClTable & ".clID=" & .DataTable & ".clID AND " & .DataTable & ".debh='" & _
                Replace(msData, "'", "''") & "' AND " & .DataTable & ".cljj=0)"
            End With
            gData.FindCLandData(msData, sSQL, Nothing, msCl)
            ' The new code's materials get the same scaling and flag but code 1, so they are
            ' added.
            For iCount = 0 To UBound(msCl)
                sC = Split(msCl(iCount), vbTab)
                sC(3) = dNum * CDbl(sC(3))
                ReDim Preserve sC(5)
                sC(5) = "未计价"
                msCl(iCount) = ""
                '加入材料
                For i = 0 To 5
                    msCl(iCount) = msCl(iCount) & sC(i) & vbTab
                Next
                sData = sData & msCl(iCount) & "1|"
            Next

            '再将定额负路加入,
            For i = 1 To 3
                ' The chosen entry's own record takes its fields 1 to 3 and the selected row's
                ' columns 4 to 7, and ends in code 1.
                sData = sData & sCl(i) & vbTab
            Next
            With fgCl
                For i = 4 To 7
                    sData = sData & .Item(iRow, i) & vbTab
                Next
            End With
            sData = sData & "1"
            CFAllCl(sData, -1, 0)
            WriteiDE_Cl(-1)
            mFlexGrid.CreateNum(fgCl, 1)
            miWorkChange = 1
            sCmp = msData
        End If
        With msgDe
            ' Column 16 ends up holding the new code after a replacement, or the code that was
            ' found otherwise.
            .Item(.Row, 16) = sCmp
        End With
    End Sub

    '合并材料得到材料汇总,     傳遞字符串包括最後一列:過程碼
    'iChange:0明细表共用(默认的)  1:从换算中得到的
    Private Sub CFAllCl(ByVal sStr As String, Optional ByVal lRow As Integer = -1, Optional ByVal iChange As Short = 0)
        ' sStr holds one or more records joined by '|'. In each record the last field is the type
        ' code and the fields before it are material data: field 4 is the kind and field 5 the
        ' priced flag. Changes apply only when the target msgDe row has UserData 1 or 3, and fgCl
        ' is edited only when iChange is 0.
        Dim sData() As String, sTmp As String, sTmpDesc As String, i As Integer, iType As Integer, iPos As Integer
        Dim dDj As Double, j As Integer, k As Integer, iMaxCount As Integer
        Dim saCl() As String, lCol As Integer, iFind As Integer, dData As Double

        sData = Split(sStr, "|")
        If sData.Length = 0 Then Exit Sub

        iMaxCount = UBound(sData)

        With msgDe
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            If lRow = -1 Then lRow = .Row
            .Redraw = False
            For j = 0 To iMaxCount
                sTmp = ""
                sTmpDesc = ""
                saCl = Split(sData(j), vbTab)
                If saCl Is Nothing Then
                    Continue For
                End If
                k = UBound(saCl)   '主材工价在哪一项

                '修改过程码,按主动调整,定额调整,换算带来的过程码显示
                iType = Val(saCl(k))

                ' Val reads only the leading number, so '3,12' gives type 3. With several records,
                ' a code-3 entry may name its fgCl row after the comma: '3,12' gives Right('3,12',
                ' 2) = 12. A lone record, or one with no comma, uses fgCl.Row.
                If iMaxCount > 0 And iType = 3 Then
                    iPos = InStr(saCl(k), ",")
                    If iPos = 0 Then   '用换算中增加的
                        iPos = fgCl.Row
                    Else
                        iPos = CInt(Strings.Right(saCl(k), Len(saCl(k)) - iPos))
                    End If
                Else

                    iPos = fgCl.Row
                End If

                ' IntCLType turns the kind in field 4 into the column offset that SetJJ adjusts.
                lCol = DataADO.IntCLType(saCl(4))

                For i = 0 To k - 1
                    sTmp = sTmp & saCl(i) & vbTab
                Next

                If (.Rows(lRow).UserData = 1) Or (.Rows(lRow).UserData = 3) Then

                    ' A material flagged 计价 changes the row's prices; field 3 divided by the row's
                    ' quantity D is the per-unit amount passed on.
                    If saCl(5) = "计价" Then
                        dData = .Item(lRow, "D")
                        Call SetJJ(Val(saCl(2)), Val(saCl(3)) / dData, lCol, iType, lRow)
                    End If

                    ' Code 1 inserts a new fgCl row at iPos, with iPos in column 0. Any other code
                    ' marks row iPos with '-', so rows are deleted only after every record is read
                    ' and the row indices stay valid meanwhile.
                    If iType = 1 Then '新添加
                        sTmp = CreateCLTC(lRow, sTmp, 1)

                        '不是换算,则加入明细表(否则换算中的计算器调用时)
                        If iChange = 0 Then
                            fgCl.AddItem(iPos & vbTab & sTmp, iPos)
                            If gbMsgAutoCR Then
                                fgCl.AutoSizeRows()
                            End If
                        End If
                    Else '原有的
                        CreateCLTC(lRow, sTmp, 2)

                        '不是换算,则加入明细表
                        If iChange = 0 Then
                            fgCl(iPos, 0) = "-"
                        End If
                    End If

                    ' The adjustment note is appended to column 14 only once.
                    If InStr(.Item(lRow, 14), " 材料调整") = 0 Then
                        .Item(lRow, 14) = .Item(lRow, 14) & " 材料调整"
                    End If
                End If
            Next

            '删除没有用的行
            With fgCl
                ' Rows are removed bottom-up so a deletion does not shift rows that are still to
                ' be checked.
                For i = .Rows.Count - 1 To 1 Step -1
                    If CStr(.Item(i, 0)) = "-" Then .Rows.Remove(i)
                Next
            End With

            '要再算后一行
            ResCalcHj()
            '计算临时费用
            msgCl.Redraw = False

            ' CalcFy(3) runs first and runs again only when AddLSTXCl returns 1, meaning it
            ' updated or removed the steel rows and rewrote mdFy(4).
            CalcFy(3)
            '如计算成功


            If AddLSTXCl() = 1 Then CalcFy(3)  '增加或删除的计算

            msgDisp(i_Cl).Redraw = True
            .Redraw = True
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        End With

    End Sub

    'OldJJ计算前的旧价
    '修改工人费,设备费时调用
    Private Sub SetJJ(ByVal Dj As Double, ByVal Data As Double, ByVal iType As Integer, ByVal iCF As Integer, Optional ByVal lRow As Integer = -1)
        ' Turns a price and a per-unit amount into a price change through mFlexGrid.CalcJJ and
        ' adds it to the msgDe row. It updates column 5 and column 6 + iType, then the totals in
        ' columns 9 and 10 + iType, scaled by quantity D. A zero amount or zero change leaves the
        ' row alone, and iCF 3 or 4 subtracts instead. Example: a change of 2.5 with D of 4 raises
        ' column 5 by 2.5 and column 9 by 10.
        Dim sTmp As String, NewJJ As Double, dRs As Double, dQty As Double, ZYGJ As Double
        If Data = 0 Then
            Exit Sub
        End If
        NewJJ = mFlexGrid.CalcJJ(Dj, Data)
        If NewJJ = 0 Then Exit Sub

        If iCF = 3 Or iCF = 4 Then
            NewJJ = -NewJJ
        End If

        With msgDe
            If lRow = -1 Then lRow = .Row
            ZYGJ = .Item(lRow, 5)
            dRs = .Item(lRow, 6 + iType)
            dQty = .Item(lRow, "D")

            ZYGJ = ZYGJ + NewJJ
            dRs = dRs + NewJJ

            .Item(lRow, 5) = ZYGJ
            .Item(lRow, 6 + iType) = dRs
            .Item(lRow, 9) = .Item(lRow, 9) + NewJJ * dQty
            .Item(lRow, 10 + iType) = .Item(lRow, 10 + iType) + NewJJ * dQty
        End With

    End Sub

End Class
