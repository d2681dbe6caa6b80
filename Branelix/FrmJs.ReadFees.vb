' ReadFy builds the fee grid msgFy and the per-row formula arrays msGs, msGs2, rValu2 and msJe,
' which are all sized to one slot per fee row. With iType = 1 it loads rate tables from gData,
' turns named rates into the rValu list, fills one grid row per fee-table row and then calls
' CalcFy(1). With any other iType it rebuilds the same arrays from what the grid already shows. In
' both branches the cost-total names in each formula are swapped for bracketed mdFy values, and
' "费率" is swapped for the row's own rate. OutText and OutFieldText expand backtick placeholders
' from gWork, the mdFy totals, material data and grid cells, and ReadFy uses them to build a row
' filter.
Imports C1.Win.C1FlexGrid

Partial Public Class FrmJs
    Inherits System.Windows.Forms.Form

    Public Sub ReadFy(Optional ByVal iType As Short = 0)
        Dim i As Integer, j As Integer, n As Integer, iEnd As Integer
        Dim rsGclb As DataTable, rsGzlb As DataTable, rsQfjb As DataTable, rsName As DataTable, rsFylb As DataTable
        Dim sTemp As String, sName As String, sFyTable As String, sZjTable As String, sFylbTable As String
        Dim s() As String, rValu() As Single, rValu2() As Single, drs() As DataRow
        Dim t As Integer
        ' Indices 0 to 7 match mdFy slots, so this order must not change. Index 8, "费率", is
        ' replaced by each row's own rate in rValu2 rather than a mdFy total.
        msFys(0) = "总基价" : msFys(1) = "总人工费" : msFys(2) = "总材料费" : msFys(3) = "总机械费" : msFys(4) = "材料价差"
        msFys(5) = "钢筋砼" : msFys(6) = "金属构件" : msFys(7) = "木门窗" : msFys(8) = "费率"
        ' Only a nonzero iType clears the grid first. Value 1 reloads everything from the tables,
        ' and every other value, 0 included, goes to the Else branch that reads the grid as it
        ' stands.
        If iType <> 0 Then ClearGrid(msgFy)
        If iType = 1 Then
            ' gWork.GCLX2 = 1 picks the "_ZJ" table set and any other value picks "_RG". The same
            ' test decides between the qtzjf2 and qtzjf1 columns further down.
            If gWork.GCLX2 = 1 Then
                sFylbTable = "FL_QFJB_ZJ"
                sFyTable = "FL_GCLB_ZJ"
                sZjTable = "FL_Table_ZJ"
                ' The offset picks gsUser slots 5 to 7 for the first table set, or 8 to 10 for the
                ' second.
                i = 0
            Else
                sFylbTable = "FL_QFJB_RG"
                sFyTable = "FL_GCLB_RG"
                sZjTable = "FL_Table_RG"
                i = 3
            End If
            ' From here to On Error GoTo 0, a statement that fails is skipped. So a missing table,
            ' an empty result or a bad cast leaves the affected value at its default, and the grid
            ' keeps filling.
            On Error Resume Next
            sTemp = "select * from FL_Name" : rsName = gData.OpenQueryT(sTemp)
            sTemp = "select * from " & sZjTable : rsFylb = gData.OpenQueryT(sTemp)
            sTemp = "select * from FL_GZLB" : rsGzlb = gData.OpenQueryT(sTemp)
            ' Single quotes are doubled so the value stays inside the SQL literal. GCLX and GCLB
            ' are joined to form one key.
            sTemp = "SELECT * From " & sFyTable & " WHERE " & sFyTable & ".GCLX='" & Replace(gWork.GCLX & gWork.GCLB, "'", "''") & "';"
            rsGclb = gData.OpenQueryT(sTemp)
            sTemp = "SELECT * From " & sFylbTable & " WHERE " & sFylbTable & ".QFJB='" & Replace(gWork.QFJB, "'", "''") & "';"
            rsQfjb = gData.OpenQueryT(sTemp)
            With rsName
                n = .Rows.Count
                ' rValu gets one slot per FL_Name row, plus one spare. Slot j holds the rate for
                ' name row j, and rows whose Name and Type match no case keep 0.
                ReDim Preserve rValu(n)
                For j = 0 To n - 1
                    sName = .Rows(j).Item("Name")
                    sTemp = .Rows(j).Item("Type")
                    Select Case sTemp
                        ' Type "-1" reads from the single matching category row, rsGclb.Rows(0).
                        ' Type "-2" reads from the QFJB row, or from gsUser when QFJB is "-1".
                        Case "-1"
                            Select Case sName
                                Case "其它直接费"
                                    If gWork.GCLX2 = 1 And Not gWork.SGCD Then
                                        rValu(j) = rsGclb.Rows(0).Item("qtzjf2")
                                    Else
                                        rValu(j) = rsGclb.Rows(0).Item("qtzjf1")
                                    End If
                                Case "临时设施费"
                                    rValu(j) = rsGclb.Rows(0).Item("lsssf")
                                Case "现场管理费"
                                    rValu(j) = rsGclb.Rows(0).Item("xcglf")
                                Case "企业管理费"
                                    rValu(j) = rsGclb.Rows(0).Item("qgf")
                                Case "远地施工增加费"
                                    rValu(j) = rsGclb.Rows(0).Item("ydsgf")
                                Case "施工队伍迁移费"
                                    rValu(j) = rsGclb.Rows(0).Item("dwqyf")
                            End Select
                        Case "-2"
                            Select Case sName
                                Case "财务费用"
                                    If gWork.QFJB = "-1" Then
                                        If Not gsUser Is Nothing Then rValu(j) = gsUser(5 + i)
                                    Else
                                        rValu(j) = rsQfjb.Rows(0).Item("cwf")
                                    End If
                                Case "劳动保险费"
                                    If gWork.QFJB = "-1" Then
                                        If Not gsUser Is Nothing Then rValu(j) = gsUser(6 + i)
                                    Else
                                        rValu(j) = rsQfjb.Rows(0).Item("ldbxf")
                                    End If
                                Case "利润"
                                    If gWork.QFJB = "-1" Then
                                        If Not gsUser Is Nothing Then rValu(j) = gsUser(7 + i)
                                    Else
                                        ' When QFJB2 is not 1, 2 or 3, no jhlr column is read and
                                        ' this rate stays 0.
                                        Select Case gWork.QFJB2
                                            Case 1
                                                rValu(j) = rsQfjb.Rows(0).Item("jhlr1")
                                            Case 2
                                                rValu(j) = rsQfjb.Rows(0).Item("jhlr2")
                                            Case 3
                                                rValu(j) = rsQfjb.Rows(0).Item("jhlr3")
                                        End Select
                                    End If
                            End Select
                        Case Else
                            ' In the remaining case the Type text itself is the item key. It is
                            ' first passed through OutText so any placeholders are expanded, then
                            ' matched against xmmc in FL_GZLB.
                            sTemp = "xmmc='" & OutText(sTemp) & "'"
                            drs = rsGzlb.Select(sTemp)
                            If drs.Length > 0 Then
                                rValu(j) = drs(0).Item("Data")
                                ' Here the stored value is a factor, turned into a percentage
                                ' change. For example, Data = 1.05 gives (1.05 - 1) * 100 = 5.
                                If sName = "人工费调整" Then rValu(j) = (rValu(j) - 1) * 100
                            End If
                    End Select
                Next
            End With
            OpenMsgFyqd(2)
            iEnd = msgFy.Rows.Fixed : t = 0
            With rsFylb
                ' t is the last row index of the fee table. The four arrays are resized with ReDim
                ' and not Preserve, so old formulas and rates are dropped.
                t = .Rows.Count - 1 : ReDim s(4)
                ReDim msGs(t) : ReDim msGs2(t) : ReDim rValu2(t) : ReDim msJe(t)
                With msgFy
                    ' The grid gets exactly one data row per fee-table row below its fixed rows.
                    ' For example, 2 fixed rows and 10 table rows give Rows.Count = 12.
                    .Rows.Count = t + iEnd + 1 : mFlexGrid.CreateNum(msgFy, 1)
                End With
                ' Columns 0 to 2 of each table row become grid columns 1 to 3. Column 3 is a rate
                ' reference and column 4 is the formula, which is kept raw in msGs(j).
                For j = 0 To .Rows.Count - 1
                    For i = 0 To 4
                        s(i) = .Rows(j).Item(i)
                    Next i
                    msGs(j) = s(4)
                    msgFy.Item(iEnd, iFL_GS1) = s(4) : s(4) = ""
                    For i = 0 To 2
                        msgFy.Item(iEnd, i + 1) = s(i) : s(i) = ""
                    Next i
                    If s(3) <> "" Then
                        ' A value starting with a backtick is shown as literal text in the rate
                        ' column.
                        If Strings.Left(s(3), 1) = "`" Then
                            sTemp = PublicFunc.GetIncludeText(s(3), "`", 1)
                            msgFy.Item(iEnd, iFL_Fl) = sTemp
                        Else
                            ' Otherwise column 3 is a 1-based position in rValu. For example, "3"
                            ' shows rValu(2).
                            msgFy.Item(iEnd, iFL_Fl) = rValu(CInt(s(3)) - 1)
                        End If
                        ' The rate is stored as a fraction, so a rate of 5 becomes 0.05. For a
                        ' backtick literal the CInt conversion fails, the error handler skips this
                        ' statement, and rValu2(j) keeps 0.
                        rValu2(j) = rValu(CInt(s(3)) - 1) / 100 : s(3) = ""
                    End If
                    iEnd = iEnd + 1
                Next j
            End With
            On Error GoTo 0
            sTemp = ""
            ' i is reused here as an index into msFys, so the gsUser offset set earlier no longer
            ' applies. Each formula is scanned for all nine names.
            For i = 0 To 8
                For j = 0 To t
                    n = InStr(msGs(j), msFys(i))
                    If n <> 0 Then
                        If i <> 8 Then
                            ' Puts the current total in place of every copy of the name. For
                            ' example, "总人工费*费率" with mdFy(1) = 1000 becomes "[1000]*费率".
                            msGs(j) = Replace(msGs(j), msFys(i), "[" & CStr(mdFy(i)) & "]")
                        Else
                            ' "费率" becomes this row's own rate. For example, rValu2(j) = 0.05
                            ' turns "[1000]*费率" into "[1000]*[0.05]".
                            msGs(j) = Replace(msGs(j), msFys(i), "[" & CStr(rValu2(j)) & "]")
                        End If
                    End If
                Next j
            Next i
            ' msGs2 receives a copy of the substituted formulas before CalcFy(1) runs, so the two
            ' arrays start out identical.
            msGs.CopyTo(msGs2, 0) : CalcFy(1)
        Else
            With msgFy
                ' Rows are counted from the grid here, not from a table. With 2 fixed rows and 12
                ' rows in all, t = 9 and grid rows 2 to 11 map to array slots 0 to 9.
                iEnd = .Rows.Fixed : t = .Rows.Count - iEnd - 1
                ReDim msGs(t) : ReDim msGs2(t) : ReDim rValu2(t) : ReDim msJe(t)
                For j = iEnd To iEnd + t
                    ' The raw formula is read back from column iFL_GS1, where the iType = 1 branch
                    ' stored it.
                    msGs(j - iEnd) = .Item(j, iFL_GS1)
                    ' An empty or text rate cell (a literal rate) leaves that row's rate at 0.
                    If IsNumeric(.Item(j, iFL_Fl)) Then
                        rValu2(j - iEnd) = CSng(.Item(j, iFL_Fl)) / 100
                    End If
                Next j
            End With
            sTemp = ""
            For i = 0 To 8
                For j = 0 To t
                    n = InStr(msGs(j), msFys(i))
                    If n <> 0 Then
                        If i <> 8 Then
                            ' The substitution matches the iType = 1 branch, so totals taken from
                            ' the current mdFy values are written into the formulas.
                            msGs(j) = Replace(msGs(j), msFys(i), "[" & CStr(mdFy(i)) & "]")
                        Else
                            msGs(j) = Replace(msGs(j), msFys(i), "[" & CStr(rValu2(j)) & "]")
                        End If
                    End If
                Next j
            Next i
            ' Unlike the other branch, CalcFy is not called here. Only the formula arrays are
            ' refreshed.
            msGs.CopyTo(msGs2, 0)
        End If
    End Sub

    '输出换%数据到检查窗口
    Private Function OutText(ByVal sData As String, Optional ByVal msg As C1FlexGrid = Nothing) As String
        Dim bFound As Boolean
        Dim n As Integer, i As Integer, sRead As String, sSegment As String, sResult As String
        sRead = ""
' Each pass expands one "`=...=`" segment and starts again from the beginning of the changed
' string. The loop ends once the first backtick no longer opens such a segment.
DO_LOOP2:
        ' Only the first backtick is examined. If it does not open a complete "`=...=`" segment,
        ' the loop ends and the rest is left to OutFieldText.
        bFound = False : n = sData.IndexOf("`")
        If n <> -1 Then
            If n + 1 < sData.Length Then
                If sData.Chars(n + 1) = "=" Then
                    i = sData.IndexOf("=", n + 2)
                    If i <> -1 Then
                        If i + 1 < sData.Length Then
                            If sData.Chars(i + 1) = "`" Then
                                ' For "`=a+b=`", n = 0 and i = 5, so sSegment is the whole segment
                                ' and sRead is "=a+b": the leading "=" is kept and the closing one
                                ' dropped.
                                sSegment = sData.Substring(n, i - n + 2)
                                sRead = sData.Substring(n + 1, i - n - 1)
                                ' The inner text, still starting with "=", is expanded through
                                ' OutFieldText and then passed to Lchange with msg before it goes
                                ' back into the string.
                                sResult = OutFieldText(sRead, msg)
                                sResult = Lchange(msg, sResult, -1, -1)
                                ' String.Replace swaps every identical copy of the segment at
                                ' once, so repeated segments are evaluated only once.
                                sData = sData.Replace(sSegment, sResult)
                                bFound = True
                            End If
                        End If
                    End If
                End If
            End If
        End If
        If bFound Then GoTo DO_LOOP2
        ' After all "`=...=`" segments are gone, simple "`name`" placeholders in the remaining
        ' text are expanded.
        sResult = OutFieldText(sData, msg)
        OutText = sResult
    End Function

    '输出换%数据到检查窗口
    Private Function OutFieldText(ByVal sText As String, Optional ByVal msg As C1FlexGrid = Nothing) As String
        ' When no grid is passed, the grid of the current tab, msgDisp(miSSTab), is used.
        If msg Is Nothing Then msg = msgDisp(miSSTab)
        Dim bFound As Boolean
        Dim sData As String, sValue As String
        With gWork
DO_LOOP:
            ' The text GetIncludeText returns is compared case-insensitively through LCase against
            ' the known placeholder names.
            sData = PublicFunc.GetIncludeText(sText, "`", 1)
            If sData <> "" Then
                bFound = True
                Select Case LCase(sData)
                    Case "name" : sValue = .NoPathName
                    Case "gcdz" : sValue = .Address
                    Case "dqlb" : sValue = .DQLB
                    Case "date" : sValue = .CalcDate
                    Case "pages" : sValue = miPages
                    Case "page" : sValue = miThePage
                    Case "gclx" : sValue = .GCLX
                    Case "gclb" : sValue = .GCLB
                    Case "gclx2" : sValue = .GCLX2
                    Case "jglx" : sValue = .JGLX
                    Case "qfjb" : sValue = .QFJB
                    ' This picks one of three characters by QFJB2. Values 1 and 2 have their own
                    ' character, and any other value gets the third.
                    Case "qfjb1"
                        If .QFJB2 = 1 Then
                            sValue = ChrW(&H2160)
                        ElseIf .QFJB2 = 2 Then
                            sValue = ChrW(&H2161)
                        Else
                            sValue = ChrW(&H2162)
                        End If
                    Case "qfjb2" : sValue = .QFJB2
                    Case "jsdw" : sValue = .JSDW
                    Case "sgdw" : sValue = .SGDW
                    Case "jzmj" : sValue = .JZMJ
                    ' The "y_" names map onto the mdFy slots in the same order as msFys. For
                    ' example, y_rg reads mdFy(1), the total that "总人工费" stands for.
                    Case "y_rg" : sValue = mdFy(1)
                    Case "y_cl" : sValue = mdFy(2)
                    Case "y_jx" : sValue = mdFy(3)
                    Case "y_jj" : sValue = mdFy(0)
                    Case "y_gjt" : sValue = mdFy(5)
                    Case "y_mm" : sValue = mdFy(7)
                    Case "y_js" : sValue = mdFy(6)
                    Case "c_hj" : sValue = mdFy(4)
                    Case "c_gc"
                        ' Material figures are recalculated before being read unless mbAddOrDelCl
                        ' is set, in which case the existing mdClDatas values are used.
                        If Not mbAddOrDelCl Then Call CalcClDatas()
                        sValue = mdClDatas(0)
                    Case "c_mc"
                        If Not mbAddOrDelCl Then Call CalcClDatas()
                        sValue = mdClDatas(1)
                    Case "c_ym"
                        If Not mbAddOrDelCl Then Call CalcClDatas()
                        sValue = mdClDatas(2)
                    Case "c_sn"
                        If Not mbAddOrDelCl Then Call CalcClDatas()
                        sValue = mdClDatas(3)
                    ' The "z_" names read column 1 of msgZb rows 1 to 6.
                    Case "z_sgth" : sValue = msgZb(1, 1)
                    Case "z_ht" : sValue = msgZb(2, 1)
                    Case "z_syde" : sValue = msgZb(3, 1)
                    Case "z_cljg" : sValue = msgZb(4, 1)
                    Case "z_qt" : sValue = msgZb(5, 1)
                    Case "z_sm" : sValue = msgZb(6, 1)
                    ' f_cj reads the iFL_Data cell of the last grid row.
                    Case "f_cj" : sValue = msgFy.Item(msgFy.Rows.Count - 1, iFL_Data)
                    Case "f_lstxf" : sValue = FindLSTXData(0)
                    Case Else
                        bFound = False
                End Select
                If bFound Then
                    ' Every copy of the matched "`name`" is replaced. Another pass then looks for
                    ' the next placeholder.
                    sText = sText.Replace("`" & sData & "`", sValue)
                End If
            End If
            ' An unknown placeholder is left as it is and ends the replacing.
            If sData <> "" And bFound Then GoTo DO_LOOP
        End With
        ' The text is returned with every recognised placeholder replaced, up to the first
        ' unrecognised one.
        OutFieldText = sText
    End Function
End Class
