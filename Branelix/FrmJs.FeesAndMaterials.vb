' Recalculates the fee table and keeps the materials table in step with the quota rows of the
' form. CalcFy turns each fee row's formula into a numeric expression. It substitutes named fee
' totals from mdFy, rates from the grid and the results of other rows, evaluates the expression
' with oJsc and writes the amounts to column 5 of msgFy. CreateCLTC merges one quota row's
' material list into msgCl, adding, updating or removing material rows and recording which quota
' contributed which amount. It then refreshes the formwork rows and stores the price-difference
' total in mdFy(4), where CalcFy picks it up. FindLSTXData reads back the amount CalcFy computed
' for the "临时设施费" row.
Option Strict Off
Option Explicit On
Imports C1.Win.C1FlexGrid
Imports System.Drawing

Partial Public Class FrmJs
	Inherits System.Windows.Forms.Form

#Region "查找临时设施费"
    ''' <summary>
    ''' Any iType other than 2 or 3 rebuilds no formulas and only re-evaluates those already in
    ''' msGs2. Row references are then resolved in repeated passes, and the results are written to
    ''' the grid.
    ''' </summary>
    Public Sub CalcFy(ByVal iType As Integer)
        'iType 1――计算整理数据
        '2――计算当前行的费用
        '3――计算直接费数据中的所有费用行
        Dim i, j, k, l, m, lRow, iMax As Integer
        Dim iRowState() As Integer
        Dim s1, sRate As String
        Dim vResult As Object
        Dim bRedraw As Boolean

        ' msGs2 holds one formula per data row of msgFy, so index k pairs with grid row k +
        ' Rows.Fixed throughout.
        iMax = UBound(msGs2)
        ' An empty msJe entry means "not yet computed"; the resolver below relies on this, so
        ' every call starts from scratch.
        Array.Clear(msJe, 0, msJe.Length)
        With Me.msgFy
            lRow = .Rows.Fixed
            If iType = 2 Then       '重新整理某行的公式
                s1 = .Item(.Row, 1)
                ' The edited cell holds a percentage, so a value of 2 gives a rate of "0.02".
                sRate = Val(.Item(.Row, .Col)) / 100

                i = CInt(s1) - lRow + 1
                s1 = .Item(.Row, 6)
                j = InStr(s1, "费率")
                If j Then
                    ' With column 6 = "X*费率" and a rate of 0.02, j is 3 and the right-hand part
                    ' has length 4-3-2+1 = 0, so s1 becomes "X*[0.02]". If X is msFys(m) with
                    ' mdFy(m) = 1000, the next step gives "[1000]*[0.02]".
                    s1 = Strings.Left(s1, j - 1) & "[" & sRate & "]" & Strings.Right(s1, Len(s1) - j - Len("费率") + 1)
                    For m = 0 To 7
                        j = InStr(s1, msFys(m))
                        If j Then
                            ' Only the first fee name found is substituted, at every copy; the search then stops.
                            s1 = Replace(s1, msFys(m), "[" & mdFy(m) & "]")
                            Exit For
                        End If
                    Next
                    '替换
                    msGs2(i) = s1
                End If

            ElseIf iType = 3 Then   '重新整理所有费用公式
                ' The number of fee names searched depends on gWork.GCLX2: names 0 to 7 when it is
                ' 1, otherwise 0 to 4.
                i = IIf(gWork.GCLX2 = 1, 7, 4)
                For m = 0 To i
                    For k = 0 To iMax
                        ' Column 6 is read afresh on each pass over m, so msGs2(k) ends up holding
                        ' the substitution for the last fee name that matched. Rows with no
                        ' matching fee name keep their previous formula.
                        s1 = .Item(k + lRow, 6)
                        j = InStr(s1, msFys(m))
                        If j Then
                            s1 = Replace(s1, msFys(m), "[" & mdFy(m) & "]")
                            j = InStr(s1, "费率")
                            If j Then
                                ' Here the rate comes from column 4 of each row, not from the
                                ' edited cell as in the single-row case.
                                sRate = Val(.Item(k + lRow, 4)) / 100
                                s1 = Strings.Left(s1, j - 1) & "[" & sRate & "]" & Strings.Right(s1, Len(s1) - j - Len("费率") + 1)
                            End If
                            msGs2(k) = s1
                        End If
                    Next
                Next

            End If
        End With
        ' msGs is the working copy that gets resolved values spliced in. msGs2 keeps the row
        ' references for the next call.
        msGs2.CopyTo(msGs, 0)
        '
        ReDim iRowState(iMax)
        ' iMax+1 passes are enough to resolve any chain of references across iMax+1 rows. A row in
        ' a reference loop never reaches state 2, so its msJe entry stays empty and column 5 is
        ' left blank.
        For m = 0 To iMax
            For k = 0 To iMax
                If iRowState(k) <> 2 Then
                    iRowState(k) = 0
                    j = 1
                    Do While j <> 0
                        ' An empty formula yields "0" but leaves the state at 0, so the row is
                        ' simply revisited on later passes.
                        If msGs(k) = "" Then
                            msJe(k) = "0"
                            Exit Do
                        End If

                        s1 = GetSZ(msGs(k), "", j, -1)
                        If j = 0 Then Exit Do
                        If s1 = "" Then
                            j = StringType(msGs(k), j)
                            If j < 1 Then Exit Do
                            ' A number directly after "[" is a value that was already substituted.
                            ' The scan jumps past the closing bracket, and the row counts as
                            ' resolvable.
                            If Mid(msGs(k), j - 1, 1) = "[" Then
                                j = InStr(j, msGs(k), "]") + 1
                                If iRowState(k) = 0 Then iRowState(k) = 2
                                Continue Do
                            End If
                            s1 = GetSZ(msGs(k), "", j, -1)
                        End If

                        If s1 <> "" Then
                            ' Row references are 1-based: the token "3" refers to msJe(2), the
                            ' third data row.
                            i = CInt(s1) - 1
                            If msJe(i) <> "" Then
                                ' With msGs(k) = "[10]+3", j = 6 and msJe(2) = "40", the result is
                                ' "[10]+[40]", and j moves to 6+2+2 = 10, just past the new "]".
                                msGs(k) = Strings.Left(msGs(k), j - 1) & "[" & msJe(i) & "]" & Strings.Right(msGs(k), Len(msGs(k)) - j - Len(s1) + 1)
                                j = j + Len(msJe(i)) + 2
                                If iRowState(k) = 0 Then iRowState(k) = 2
                            Else
                                ' An uncomputed reference leaves the token in place and marks the
                                ' row so it waits for a later pass.
                                j = j + Len(s1)
                                iRowState(k) = 1
                            End If
                        Else
                            iRowState(k) = 1
                            j = j + Len(s1)
                        End If
                    Loop
                    ' Brackets are swapped for spaces rather than removed, so the string length,
                    ' and with it the loop bound j, stays valid.
                    If iRowState(k) = 2 Then
                        j = Len(msGs(k))
                        For l = 1 To j
                            s1 = Mid(msGs(k), l, 1)
                            If s1 = "[" Or s1 = "]" Then msGs(k) = Strings.Left(msGs(k), l - 1) & " " & Strings.Right(msGs(k), j - l)
                        Next
                        vResult = oJsc.Evaluate(msGs(k))
                        ' A Nothing result from the evaluator is recorded as "0", so rows
                        ' referring to this one still resolve.
                        If IsNothing(vResult) Then
                            msJe(k) = "0"
                        Else
                            msJe(k) = vResult.ToString
                        End If
                    End If
                End If
            Next
        Next
        '显示
        With msgFy
            ' The previous Redraw setting is restored rather than forced on, so a caller that had
            ' already suspended drawing keeps it suspended.
            bRedraw = .Redraw
            .Redraw = False
            For k = 0 To iMax
                .Item(k + .Rows.Fixed, 5) = msJe(k)
            Next
            .Redraw = bRedraw
        End With
    End Sub
#End Region

    ''' <summary>
    ''' Merges material entries into msgCl and returns the material string for the quota row. With
    ''' iType 0 the list is also written back to column 15 of msgDe. Entries are separated by "|"
    ''' and fields by tabs. The first two fields form the lookup key, field 3 is a quantity, field 4
    ''' selects the type factor and an optional field 6 fills column J.
    ''' </summary>
    Function CreateCLTC(ByVal lRow As Integer, Optional ByVal sCl As String = "", Optional ByVal iType As Integer = 0) As String
        'iType=0――根据直接费行的数据产生材料
        '     =1――创建全部材料和机械
        '     =2――当结算分部分项工程量的时候,重新计算材料的调差费用
        Dim i, j, k, l, m, n, iPos, iLx, iDe As Integer
        Dim arr(), arrInput(), arrCl(), arrDe() As String
        Dim sName, sGg, sDw, sCode, sClDw, sDeCl, sDeId, s, s1, sEntry As String
        Dim dNum, dTemp, dDj, dHj, dQty As Double

        ' Any runtime error jumps to ShowErrMsg; grid changes made before the error remain.
        On Error GoTo ErrHandle

        If iType = 0 Then
            sCl = msgDe.Item(lRow, 15)
        End If
        If sCl <> "|" And sCl <> "" Then
            With msgDe
                sCode = .Item(lRow, 0)
                sName = .Item(lRow, 1)
                sGg = .Item(lRow, 2)
                sDw = .Item(lRow, 3)
                sClDw = .Item(lRow, 13)
                ' A quantity of 0, whether from iType 2 or from an empty column D with iType 0,
                ' takes the removal path below. iType 1 works with one unit.
                If iType = 2 Then
                    dNum = 0
                Else
                    If iType = 1 Then
                        dNum = 1
                    Else
                        dNum = Val(.Item(lRow, "D"))
                    End If
                End If
            End With
            If iType = 0 Then
                msCl = Split(sCl, "|", -1, CompareMethod.Binary)
                i = UBound(msCl)
            Else
                i = 0
                ReDim msCl(0)
                msCl(0) = sCl
            End If
            ' arrInput keeps the entries as given, because msCl(j) is overwritten with computed
            ' amounts further down.
            ReDim arrInput(msCl.Length - 1)
            msCl.CopyTo(arrInput, 0)
            With Me.msgCl
                For j = 0 To i
                    arr = Split(msCl(j), vbTab, -1, CompareMethod.Binary)
                    k = UBound(arr)
                    s1 = arr(0) & arr(1)
                    m = 0
                    ' msAllCL is indexed by msgCl row number, so a match at l names the grid row
                    ' to update.
                    For l = .Rows.Fixed To UBound(msAllCL)
                        If s1 = msAllCL(l) Then     '定额对应的定单材料已存在，更改相应的数据
                            dQty = Val(.Item(l, 5))
                            sDeCl = .Item(l, 11)
                            sDeId = .Item(l, 12)
                            If dNum = 0 Then
                                '-------------分部分项工程量发生变化--------------------------------
                                '重新计算分部分项审定数据
                                arrDe = Split(sDeId, "|", -1, CompareMethod.Binary)
                                If arrDe IsNot Nothing Then
                                    iDe = UBound(arrDe)
                                    ' When only one quota fed this material, the row is removed
                                    ' and miClID decremented. The keys are refreshed by SetmsAllCl
                                    ' and the display renumbered, so later lookups line up with
                                    ' row positions again.
                                    If iDe = 0 Then       '如果只有一个定额，删除材料
                                        .Rows.Remove(l)
                                        miClID = miClID - 1
                                        SetmsAllCl()
                                        CreateNum(msgDisp(i_Cl), 1)
                                    Else
                                        '先减后加
                                        arrCl = Split(sDeCl, "|", -1, CompareMethod.Binary)
                                        If arrCl IsNot Nothing Then
                                            sDeCl = ""
                                            sDeId = ""
                                            ' Column 11 and column 12 are rebuilt without this
                                            ' quota. Its amount, the last tab field of its column
                                            ' 11 entry, is subtracted from the quantity in column
                                            ' 5.
                                            For n = 0 To iDe
                                                If arrDe(n) = sCode Then     '当前的定单项
                                                    iPos = InStrRev(arrCl(n), vbTab)
                                                    s = Strings.Right(arrCl(n), Len(arrCl(n)) - iPos)
                                                    dQty = dQty - Val(s)

                                                    s = .Item(l, 6)
                                                    If s <> "" Then
                                                        ' The price difference is the quantity times (column
                                                        ' 6 minus column 4), and it is only recomputed when
                                                        ' column 6 is not empty.
                                                        dDj = Val(s) - Val(.Item(l, 4))
                                                        .Item(l, 8) = dQty * dDj
                                                    End If
                                                    .Item(l, 5) = dQty
                                                Else
                                                    sDeId = sDeId & arrDe(n) & "|"
                                                    sDeCl = sDeCl & arrCl(n) & "|"
                                                End If
                                            Next
                                            .Item(l, 11) = sDeCl
                                            .Item(l, 12) = sDeId
                                        End If
                                    End If
                                    m = 1
                                    ' For iType 2 this cleared entry becomes the returned string.
                                    msCl(j) = ""
                                    Exit For
                                End If
                            Else
                                iLx = DataADO.IntCLType(arr(4))
                                ' The factor for this material's type is looked up in column 13 of
                                ' the quota row, using the key msTzxs(type + 1).
                                dTemp = Val(GetSZ(sClDw, msTzxs(iLx + 1), 1, -1)) '当期出库
                                '--------------------------------------------------------------------
                                dHj = CalcClData(dNum, Val(arr(3)), dTemp)
                                ' Wrapping both sides in "|" makes this a whole-item match: with
                                ' sDeId = "12|3|", code "3" finds "|3|" in "|12|3|", while code
                                ' "2" does not match inside "12".
                                iPos = InStr("|" & sDeId, "|" & sCode & "|")
                                If iPos Then       '此项已经将当前的工程量加进去
                                    arrDe = Split(sDeId, "|", -1, CompareMethod.Binary)
                                    iDe = UBound(arrDe)
                                    arrCl = Split(sDeCl, "|", -1, CompareMethod.Binary)
                                    sDeCl = ""
                                    sDeId = ""
                                    For n = 0 To iDe
                                        If arrDe(n) = sCode Then     '当前的定单项
                                            iPos = InStrRev(arrCl(n), vbTab)
                                            s = Strings.Right(arrCl(n), Len(arrCl(n)) - iPos)
                                            ' The quota's old amount is swapped for the new one: a
                                            ' quantity of 10 with an old amount of 3 and a new
                                            ' amount of 5 becomes 12.
                                            dQty = dQty - Val(s) + dHj '更新材料数量
                                            .Item(l, 5) = dQty
                                            '更新定单材料基础
                                            arrCl(n) = Strings.Left(arrCl(n), iPos) & dHj
                                            sDeId = sDeId & sCode & "|"
                                        Else
                                            sDeId = sDeId & arrDe(n) & "|"
                                        End If
                                        sDeCl = sDeCl & arrCl(n) & "|"
                                    Next
                                    .Item(l, 11) = sDeCl
                                    .Item(l, 12) = sDeId
                                Else
                                    '---修改定单材料数据

                                    dQty = dQty + dHj
                                    .Item(l, 5) = dQty
                                    ' A new contribution is appended as name, spec, unit, quota
                                    ' quantity and amount, and the quota code is added to column
                                    ' 12 in the same position.
                                    sDeCl = sDeCl & sName & vbTab & _
                                        sGg & vbTab & sDw & vbTab & dNum & vbTab & dHj & "|"
                                    .Item(l, 11) = sDeCl
                                    sDeCl = sCode & "|"
                                    .Item(l, 12) = CStr(.Item(l, 12)) & sDeCl
                                End If
                                ' Field 3 is replaced by the computed amount, and the entry is
                                ' rebuilt with a trailing tab; this is the form stored in column
                                ' 15 for a nonzero quantity.
                                arr(3) = dHj
                                msCl(j) = ""
                                For n = 0 To k
                                    msCl(j) = msCl(j) & arr(n) & vbTab
                                Next
                                '计算调差数据
                                dTemp = Val(.Item(l, 6))
                                If dTemp <> 0 Then
                                    dTemp = dTemp - Val(.Item(l, 4))
                                    .Item(l, 8) = dQty * dTemp
                                End If
                                m = 1
                                Exit For
                            End If
                        End If
                    Next
                    If m = 0 Then       '没有相同的数据，增加一个行
                        ' AddNewCl appends a row whose index is then held in miClID, which the
                        ' following lines fill in.
                        Call AddNewCl(arr(0), arr(1), arr(2))
                        iLx = DataADO.IntCLType(arr(4))
                        dTemp = Val(GetSZ(sClDw, msTzxs(iLx + 1), 1, -1)) '当期出库
                        dHj = CalcClData(dNum, Val(arr(3)), dTemp)
                        .Item(miClID, 5) = dHj
                        '创建定单材料行
                        sDeCl = sName & vbTab & sGg & vbTab & sDw & vbTab & _
                            dNum & vbTab & dHj & "|"
                        .Item(miClID, 11) = sDeCl
                        sDeId = sCode & "|"
                        .Item(miClID, 12) = sDeId
                        '起点
                        If arr.Length > 6 Then      '广联达提供的数据
                            If arr(6) <> "" Then
                                ' Column J is only filled from field 6 when it is still empty, so
                                ' an existing value is kept.
                                If IsNothing(.Item(miClID, "J")) Then
                                    .Item(miClID, "J") = arr(6)
                                End If
                            End If
                        End If
                        arr(3) = dHj
                        msCl(j) = ""
                        For n = 0 To k
                            msCl(j) = msCl(j) & arr(n) & vbTab
                        Next
                    End If
                Next
                '返回材料代码
                s1 = ""
                With Me.msgDe
                    ' After a removal, column 15 is rebuilt from the original entries, with field
                    ' 3 scaled back as the existing note describes.
                    If dNum = 0 Then        '实物量提取
                        If iType = 0 Then
                            For j = 0 To i
                                arr = Split(arrInput(j), vbTab, -1, CompareMethod.Binary)
                                If arr IsNot Nothing Then
                                    k = UBound(arr)
                                    sEntry = ""
                                    For l = 0 To k
                                        If l = 3 Then
                                            ' Field 3 is divided by mdPrvValue and the row's factor
                                            ' for the entry's type, so 13.2 / 4 / 1.1 = 3. A zero
                                            ' leaves the field unchanged to avoid division by zero.
                                            If mdPrvValue <> 0 Then
                                                arr(l) = Val(arr(l)) / CalcClData(mdPrvValue, 1, Val(GetSZ(sClDw, msTzxs(DataADO.IntCLType(arr(4)) + 1), 1, -1)))
                                            End If
                                        End If
                                        sEntry = sEntry & arr(l) & vbTab
                                    Next
                                    s1 = s1 & sEntry & "|"
                                End If
                            Next
                            .Item(lRow, 15) = s1
                        Else
                            s1 = msCl(0)
                        End If
                    Else
                        If iType = 0 Then
                            For j = 0 To i
                                s1 = s1 & msCl(j) & "|"
                            Next
                            .Item(lRow, 15) = s1
                        Else
                            s1 = msCl(0)
                        End If
                    End If
                End With
                '提出钢模板
                CreateCLTC = s1
                ' The last msgCl row holds totals, so the scans here stop one row before it.
                m = 0
                l = .Rows.Count - 2
                For i = 1 To l
                    If CStr(.Item(i, 2)) = "模板摊销费" Then
                        dQty = Val(.Item(i, 5))
                        ' The search for the formwork rows starts at the fee row, and the update
                        ' below assumes the three formwork rows are consecutive.
                        For j = i To l
                            If CStr(.Item(j, 2)) = "模板摊销钢模板" Then
                                m = 1
                                Exit For
                            End If
                        Next
                        If m = 1 Then
                            For n = j To j + 2
                                If n = j Then       '钢模板
                                    ' With a fee-row quantity of 100 and gsMBTXF_Data = 50, the
                                    ' three rows get 1.8, 1.2 and 13.58.
                                    dNum = dQty / gsMBTXF_Data * 0.9   '钢模板量
                                Else
                                    If n = j + 1 Then   '卡具和支撑钢材
                                        dNum = dQty / gsMBTXF_Data * 0.6
                                    Else                '园木
                                        dNum = dQty / gsMBTXF_Data * 6.79
                                    End If
                                End If
                                .Item(n, 5) = dNum
                                dDj = Val(.Item(n, 6))
                                If dDj <> 0 Then
                                    dDj = dDj - Val(.Item(n, 4))
                                    .Item(n, 8) = dNum * dDj
                                End If
                            Next
                        Else
                            ' If no formwork rows exist yet, three are added with fixed units and
                            ' prices.
                            Call AddNewCl("模板摊销钢模板", "t", "3960.00")
                            .Item(miClID, 5) = dQty / gsMBTXF_Data * 0.9
                            Call AddNewCl("模板摊销卡具和支撑钢材", "t", "3960.00")
                            .Item(miClID, 5) = dQty / gsMBTXF_Data * 0.6
                            Call AddNewCl("模板摊销园木", "m3", "500.00")
                            .Item(miClID, 5) = dQty / gsMBTXF_Data * 6.79
                        End If
                        Exit For
                    End If
                Next
                ' i is past l only when no "模板摊销费" row was found. Removing row i three times then
                ' deletes it and the two rows that shift up into its place.
                If i > l Then      '删除钢模板材料
                    For i = 1 To l
                        If CStr(.Item(i, 2)) = "模板摊销钢模板" Then
                            For j = 1 To 3
                                .Rows.Remove(i)
                            Next
                            miClID = miClID - 3
                            CreateNum(msgDisp(i_Cl), 1)
                            Exit For
                        End If
                    Next
                End If

                dQty = 0
                ' Sum the price differences into the total row; mdFy(4) passes this total to the
                ' fee formulas. The rows are counted again, as formwork rows may have been added
                ' or removed above.
                For i = 1 To .Rows.Count - 2
                    dDj = Val(.Item(i, 8))
                    If dDj <> 0 Then dQty = dQty + dDj
                Next
                l = .Rows.Count - 1
                .Item(l, 8) = dQty
                mdFy(4) = Val(.Item(l, 8))
            End With
            ' mbAddOrDelCl is set after any non-empty material list has been processed.
            mbAddOrDelCl = True
        End If

        Exit Function
ErrHandle:
        ' The function value is whatever was assigned before the error, which is Nothing if the
        ' error came before the return string was set.
        ShowErrMsg()

    End Function

    ''' <summary>
    ''' A Row of 0 asks for a search, and the row found is passed back by reference so a caller can
    ''' skip the search next time. If no row matches, Row becomes -1 and the result is 0.
    ''' </summary>
    Private Function FindLSTXData(Optional ByRef Row As Integer = 0) As Double
        If Row = 0 Then
            Dim i, l As Integer
            With Me.msgFy
                l = .Rows.Count - 1
                For i = .Rows.Fixed To l
                    ' The row's name in column 2 must contain "临时设施费" and column 3 must contain
                    ' the rate placeholder "费率".
                    If InStr(.Item(i, 2), "临时设施费") <> 0 And InStr(.Item(i, 3), "费率") <> 0 Then
                        Row = i
                        Exit For
                    End If
                Next
            End With
            ' i only exceeds l when the loop ran to the end without a match.
            If i > l Then
                Row = -1
                Exit Function
            End If
        End If
        ' Column 5 is where CalcFy writes its amounts, so this value is the one from the last
        ' recalculation.
        FindLSTXData = Val(Me.msgFy.Item(Row, 5))
    End Function

End Class
