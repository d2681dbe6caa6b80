' Handles the quota grid msgDe: it expands "=" formulas into values, loads quota rows from the
' database tables, deletes rows, edits a row's adjustment factors and VAT type, and reprices rows.
' Calcs is the hub. It turns a row's quantity and unit prices into amounts, adds only the change
' in those amounts to the directory subtotal row and the last (grand total) row, copies the totals
' into mdFy and then calls CalcFy. Tzxs and the VAT code rely on this delta scheme, so they take a
' row's share out and put it back rather than writing totals directly. Row state lives in the grid
' itself: UserData 3 marks a priced row, the back colour of column 0 encodes the VAT type, and
' column 13 holds the factor string.
Option Strict Off
Option Explicit On
Imports Calc
Partial Public Class FrmJs
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Returns the input unchanged unless it starts with "=", and "==" returns the text after the
	''' first "=" without evaluating it. Otherwise tokens are scanned with states: 4 means no token
	''' yet, 1 means letters, 2 means digits only and 3 means letters followed by digits. A letter
	''' after digits ends the function with no value, so "=2A" and "=A1B" both give Nothing.
	''' </summary>
	Public Function Lchange(ByVal Msg As C1.Win.C1FlexGrid.C1FlexGrid, ByVal sStr As String, Optional ByVal Row As Integer = -1, Optional ByVal Col As Integer = -1) As String
        '功能：将数字变量组装公式
        '输入：变量表
        '输出：组合后的公式
        Dim iI As Integer
        Dim iQuoteEnd As Integer
        Dim iStop As Integer
        Dim iState As Integer
        Dim sChar As String
        Dim sToken As String
        Dim jS As String
        Dim Row1 As Integer
        Dim Col1 As Integer
        Dim sAvail As String
        Dim vResult As Object

        Dim sExpr As String
        Dim iOperator As Integer
        sExpr = Mid(sStr, 1, 1)
        If sExpr <> "=" Then
            Return sStr
        End If

        sExpr = Mid(sStr, 2, 1)

        If sExpr = "=" Then
            Lchange = Strings.Right(sStr, Len(sStr) - 1)
            Exit Function
        End If

        ' Every flush below sets the state back to 4.
        iState = 4 ' 初始状态

        iStop = Len(sStr)
        sExpr = ""
        ' Reading starts at position 2, so the leading "=" never enters sExpr. Spaces are skipped,
        ' but the last character still triggers a flush.
        For iI = 2 To iStop
            iOperator = 0
            sChar = Mid(sStr, iI, 1)
            If sChar <> " " Then
                Select Case sChar
                    ' A "!" counts as a letter, so it can sit inside a reference token.
                    Case "a" To "z", "A" To "Z", "!"

                        sToken = sToken & sChar
                        If iState = 2 Or iState = 3 Then
                            Exit Function
                        Else
                            iState = 1
                        End If

                    ' Digits after letters move state 1 to 3, and state 3 is kept for further
                    ' digits. Digits with no letters before them make a plain number, state 2.
                    Case "0" To "9"

                        sToken = sToken & sChar
                        If iState <> 3 Then
                            If iState = 1 Then
                                iState = 3
                            Else
                                iState = 2
                            End If
                        End If

                    Case """" '引号

                        ' A quoted literal is copied whole, quotes included, and moving iI to the
                        ' closing quote makes the loop skip past it. A quote with no closing quote
                        ' ends the function with no value.
                        iQuoteEnd = InStr(iI + 1, sStr, Chr(34))
                        ' 只保留数字，运算符，其余都修改为运算数。
                        If iQuoteEnd = 0 Then
                            Exit Function
                        Else
                            sToken = Mid(sStr, iI, iQuoteEnd - iI + 1)
                            iI = iQuoteEnd
                            sExpr = sExpr & sToken
                            sToken = ""
                        End If
                    Case Else
                        ' Any other character, such as an operator or a parenthesis, ends the
                        ' current token.
                        iOperator = 1
                End Select
            End If

            ' A token is flushed at an operator or at the last character. The operator is appended
            ' after the token, except when the last character belonged to the token itself.
            If iOperator = 1 Or iI = iStop Then ' 非公式部分
                ' Plain numbers and empty tokens pass through as written, so "=2*3" gives "2*3",
                ' which evaluates to 6.
                If iState = 2 Or iState = 4 Then
                    If iI = iStop And iOperator = 0 Then
                        sExpr = sExpr & sToken

                    Else
                        sExpr = sExpr & sToken & sChar
                    End If
                Else
                    Dim vValue As Object
                    ' Tokens containing letters are looked up with PlyLocate, which reports the
                    ' found cell through Col1 and Row1 and may set sAvail. Col and Row are passed
                    ' on as given.
                    vValue = PlyLocate(sToken, Col1, Row1, Col, Row, Msg, sAvail)

                    ' A zero column or row means nothing was found, so the token text is kept and
                    ' left for the evaluator.
                    If Col1 = 0 Or Row1 = 0 Then
                        If iI = iStop And iOperator = 0 Then
                            sExpr = sExpr & sToken

                        Else
                            sExpr = sExpr & sToken & sChar
                        End If
                    Else

                        ' Found values are inlined, with strings re-quoted (a quote inside
                        ' doubled) and anything else passed through Val. So "=A1+2" with 5 in A1
                        ' becomes "5+2" and evaluates to 7. When nothing is returned, sAvail is used.
                        If IsNothing(vValue) Then
                            sToken = sAvail
                        Else
                            If TypeOf vValue Is String Then
                                sToken = """" & Replace(CStr(vValue), """", """""") & """"
                            Else
                                sToken = CStr(Val(vValue))
                            End If
                        End If

                        If iI = iStop And iOperator = 0 Then
                            sExpr = sExpr & sToken

                        Else
                            sExpr = sExpr & sToken & sChar
                        End If
                    End If
                End If
                ' The token is cleared before the next character is read.
                If iI < iStop Then
                    If sToken <> "" Then sToken = ""
                End If
                iState = 4
            End If
        Next iI

        ' sExpr omits the leading "=" because the scan starts at character 2. A Nothing result gives
        ' "".
        vResult = oJsc.Evaluate(sExpr)
        If IsNothing(vResult) Then
            jS = ""
        Else
            jS = vResult.ToString
        End If

        Lchange = jS
    End Function

	''' <summary>
	''' Opens the factor dialog for a row of msgDe, defaulting to the current row, but only when the
	''' row is priced (UserData 3, which Calcs sets for a nonzero quantity). Because of On Error
	''' Resume Next, a failing step is skipped and the remaining steps still run.
	''' </summary>
	Public Sub Tzxs(Optional ByVal lRow As Integer = -1)
		'功能：
		'	依附于msgDe的系数输入事件
		'输入：
		' 	nRow：行号
		'输出：
		'	无

        On Error Resume Next

        Dim myForm As frmTzxs
        Dim sTzxs As String

        With msgDe
            If lRow = -1 Then lRow = .Row
            Select Case .Rows(lRow).UserData
                Case 3
                    ' Columns 9 to 13 go to the dialog as one "|"-joined string in msTzxsData. The
                    ' reply comes back through the shared msData field, which is cleared first so
                    ' an old reply is not reused.
                    sTzxs = .Item(lRow, 9) & "|"
                    sTzxs = sTzxs & .Item(lRow, 10) & "|"
                    sTzxs = sTzxs & .Item(lRow, 11) & "|"
                    sTzxs = sTzxs & .Item(lRow, 12) & "|"
                    sTzxs = sTzxs & .Item(lRow, 13)

                    msData = ""
                    myForm = New frmTzxs
                    myForm.msTzxsData = sTzxs

                    myForm.ShowDialog()
                    myForm.Dispose()
                    ' A reply of "取消" leaves the row as it is.
                    If msData = "取消" Then
                    Else
                        Dim sFields() As String
                        Dim iNum As Integer
                        ' Only the optional fifth field, the factors, is taken; a missing one clears
                        ' column 13. As the quantity edit does, the row's share is taken out at
                        ' quantity 0 and put back, so Calcs prices it with the factors and pushes
                        ' the change into the totals, fees and materials.
                        sFields = PublicFunc.Split(msData, "|", -1, CompareMethod.Binary)
                        iNum = UBound(sFields)
                        mdPrvValue = Val(.Item(lRow, "D"))
                        ' The first Calcs runs with quantity 0 and subtracts the row's current
                        ' amounts from the subtotal and the total. That call also clears column
                        ' 13, so the new factors must be written after it.
                        .Item(lRow, "D") = 0
                        Calcs(lRow)
                        If iNum = 4 Then
                            .Item(lRow, 13) = sFields(4)
                        Else
                            .Item(lRow, 13) = ""
                        End If
                        ' Calcs divides the quantity by the unit again.
                        .Item(lRow, "D") = mdPrvValue * IIf(gbMsgDataAction Or Val(.Item(lRow, 3)) = 0, 1, Val(.Item(lRow, 3)))
                        Calcs(lRow)
                        DeClDispChange(lRow)
                    End If

                    ' The change flag is set for every priced row, even when the reply was "取消".
                    miWorkChange = 1
            End Select
        End With
    End Sub

    ''' <summary>
    ''' Deletes Rows consecutive rows of msgDe starting at lRow (default: the current row), and only
    ''' while the quota tab is active. Each Remove at the same index pulls the next row up. Unless
    ''' bFlag is True, numbering is rebuilt from lRow. AddOrDelChangeDirRow is then told that the
    ''' grid lost Rows rows.
    ''' </summary>
    Public Sub RemoveRow(Optional ByVal lRow As Integer = -1, Optional ByVal bFlag As Boolean = False, Optional ByVal Rows As Integer = 1)
        '功能：删除行
        '依附于msgDe，msgCl
        '输入：行号,是否删除定额（bFlag=true 删除）

        '输出：
        If miSSTab = i_De Then
            Dim i As Integer

            With msgDe
                If lRow = -1 Then lRow = .Row
                For i = 1 To Rows
                    .Rows.Remove(lRow)
                Next i
                If bFlag = False Then mFlexGrid.CreateNum(msgDe, lRow)
            End With

            AddOrDelChangeDirRow(lRow, -Rows)
        End If
    End Sub

	''' <summary>
	''' Clears the first active directory entry whose DirRow equals Row and deletes two rows
	''' starting at that row. Entries are indexed 1 to miDirNum, and a Row with no matching entry
	''' removes nothing.
	''' </summary>
	Private Sub RemoveDir(ByVal Row As Integer)
		Dim i As Integer
		
		For i = 1 To miDirNum
			If mDirRow(i).Flag = 1 Then
				If mDirRow(i).DirRow = Row Then
					mDirRow(i).Flag = 0
					
					RemoveRow(Row, False, 2)
					
					Exit For
				End If
			End If
		Next i
		
	End Sub
	
	''' <summary>
	''' Loads the quota with code sDebh into msgDe from Row onward, one grid row per matching
	''' record, and returns the number of rows written. The current table is tried first and sets
	''' iLoc to -1. When that query gives Nothing, each open table in gData.Tables is tried in
	''' order, and iLoc becomes the index of the first one that answers. If no table answers, the
	''' result is -1 and iLoc stays -2. An empty code returns 0 and also leaves iLoc at -2.
	''' </summary>
	Private Function SetDeData(ByVal sDebh As String, ByVal Row As Integer, ByRef iLoc As Integer) As Integer
		
		On Error GoTo ErrorHand
		Dim i, iNum As Integer
		Dim sSQL As String
		Dim rsTemp As System.Data.DataTable

		iLoc = -2
		If sDebh <> "" Then
			' Single quotes in the code are doubled so the value stays one SQL string literal.
			sSQL = "SELECT * FROM " & mTableName.DeTable & " WHERE(" + mTableName.DeTable + ".debh='" & Replace(sDebh, "'", "''") & "')"
			rsTemp = gData.OpenQueryT(sSQL)
			
			If rsTemp Is Nothing Then
				For i = 1 To gData.Tables.Count
					If gData.Tables(i).OpenFlag Then
						sSQL = "SELECT * FROM " & gData.Tables(i).DeTable & " WHERE(" + gData.Tables(i).DeTable + ".debh='" & Replace(sDebh, "'", "''") & "')"
						rsTemp = gData.OpenQueryT(sSQL)
						If Not rsTemp Is Nothing Then
							iLoc = i
							Exit For
						End If
					End If
				Next 
			Else
				iLoc = -1
			End If
			
			If Not rsTemp Is Nothing Then
                With rsTemp
                    iNum = .Rows.Count
                    For i = 0 To iNum - 1
                        msgDe.Item(Row, 1) = .Rows(i)("debh")
                        msgDe.Item(Row, 2) = .Rows(i)("xmmc")
                        msgDe.Item(Row, 5) = .Rows(i)("jj")
                        msgDe.Item(Row, 6) = .Rows(i)("frg")
                        msgDe.Item(Row, 7) = .Rows(i)("fcl")
                        msgDe.Item(Row, 8) = .Rows(i)("fjx")
                        ' Column 3 receives the dy field, and Calcs divides the entered quantity
                        ' by it.
                        msgDe.Item(Row, 3) = .Rows(i)("dy")
                        Row = Row + 1
                    Next i
                End With
                rsTemp = Nothing
                SetDeData = iNum
            Else
                SetDeData = -1
            End If

		End If
		
		Exit Function
		
' Errors are shown through ShowErrMsg, and the function returns 0 unless the row count was already
' set.
ErrorHand: 
		ShowErrMsg()
		Exit Function
		
	End Function
	
	''' <summary>
	''' Moves the current row's column 9 amount from its old VAT type to iType through AddOrDelZZS.
	''' The old type is read from the row colour by GetZZSType. A negative amount removes the old
	''' share and a positive amount adds the new one. Nothing happens when the type is unchanged,
	''' and CalcFy(3) recalculates the fees after a change.
	''' </summary>
	Public Function SetZZSType(ByVal iType As Integer) As Integer
		'功能：按定额的性质设置增值税
		

		With msgDe
			Dim iOldType As Integer
			Dim iCurRow As Integer
			
			iCurRow = .Row
			iOldType = GetZZSType(iCurRow)
			If iOldType <> iType Then
				' 更改增值税类型
				Dim dZH As Double
				dZH = .Item(iCurRow, 9)
				If iType = 0 Then
					' Here iOldType differs from iType, which is 0, so the old type is nonzero and
					' its share is always taken out.
					AddOrDelZZS(mdFy(5), mdFy(6), mdFy(7), -dZH, iOldType, iCurRow, 0)
				Else
					If iOldType <> 0 Then AddOrDelZZS(mdFy(5), mdFy(6), mdFy(7), -dZH, iOldType, iCurRow, 0)
					AddOrDelZZS(mdFy(5), mdFy(6), mdFy(7), dZH, iType, iCurRow, 0)
				End If
				CalcFy(3)
			End If
		End With
		
	End Function
	
	''' <summary>
	''' Reads a row's VAT type from the back colour of its column 0 cell: green (0,255,0) gives mGJ,
	''' grey (128,128,128) gives mJS, and pink (255,128,192) gives mMM. Any other colour gives 0.
	''' Row -1 means the current row.
	''' </summary>
	Private Function GetZZSType(Optional ByVal Row As Integer = -1) As Integer
		'功能：按定额的性质设置增值税
        ' 1-建筑安装工工程费，只交营业税

        '输入：行号


        Dim iType As Integer

		With msgDe
            If Row = -1 Then Row = .Row
			Dim cs As C1.Win.C1FlexGrid.CellStyle
			Dim cl As System.Drawing.Color
			cs = .GetCellStyle(Row, 0)
            cl = cs.BackColor
            If cl.Equals(System.Drawing.Color.FromArgb(0, 255, 0)) Then
                iType = mGJ
            Else
                cl = cs.BackColor
                If cl.Equals(System.Drawing.Color.FromArgb(128, 128, 128)) Then
                    iType = mJS
                Else
                    cl = cs.BackColor
                    If cl.Equals(System.Drawing.Color.FromArgb(255, 128, 192)) Then
                        iType = mMM
                    End If
                End If
            End If
		End With
		
		GetZZSType = iType
	End Function

    ''' <summary>
    ''' Reprices one row on the given tab, defaulting to the current tab, row and column. On the
    ''' quota tab, columns 9 to 12 are recomputed, and only the difference from the old values is
    ''' added to the directory subtotal row and the last row. This keeps totals right however often
    ''' a row is recalculated. The material tab works the same way on column 8, and the fee tab
    ''' recalculates the fees.
    ''' </summary>
    Public Sub Calcs(Optional ByVal lRow As Integer = -1, Optional ByVal lCol As Integer = -1, Optional ByVal iSSTab As Integer = -1)
        '功能:根据输入的数量，计算定额的人材机和主材费
        '输入：行，列，页面

        Dim iI, iLoc As Integer
        Dim sObjCode, sTzxs As String
        Dim dS, dF, dFo, dRf, dCl, dJx, dJx1, dZf, dLf, dJf, dZhf, dLhf, dJhf, dRfo, dClo, dJxo, dZho, dLho, dJho As Double
        Dim dHZf, dHLf, dHJf, dHZhf, dHLhf, dHJhf, dH As Double
        Dim dTzxs(3) As Double
        If iSSTab = -1 Then iSSTab = miSSTab
        With msgDisp(iSSTab)
            If lRow = -1 Then lRow = .Row
            If lCol = -1 Then lCol = .Col
            If iSSTab = i_De Then ' 定额清单
                sObjCode = .Item(lRow, 1)
                dS = Val(.Item(lRow, "D"))

                mbOldRedraw = .Redraw
                .Redraw = False
                ' Unless gbMsgDataAction is set, a nonzero quantity is divided by the unit in
                ' column 3 (a unit of 0 counts as 1) and written back, so 250 with unit 10 becomes
                ' 25.
                If dS <> 0 Then ' 序号不是''，或数字
                    If Not gbMsgDataAction Then ' 不是从发包人的得到数据的话定额的单位数量需要转化
                        dRf = Val(.Item(lRow, 3))
                        If dRf = 0 Then dRf = 1

                        dS = dS / dRf
                    End If
                    .Item(lRow, "D") = dS
                    sTzxs = .Item(lRow, 13)
                    If sTzxs <> "" Then ' 设置调整系数
                        ' A nonzero "基*" value in column 13 is used for all three factors.
                        ' Otherwise each factor is read by its own label in msTzxs, and a missing
                        ' or zero factor counts as 1.
                        dTzxs(0) = Val(PublicFunc.GetSZ(sTzxs, "基*", 1, -1))
                        For iI = 1 To 3
                            If dTzxs(0) = 0 Then
                                dTzxs(iI) = Val(PublicFunc.GetSZ(sTzxs, msTzxs(iI), 1, -1))
                                If dTzxs(iI) = 0 Then dTzxs(iI) = 1
                            Else
                                dTzxs(iI) = dTzxs(0)
                            End If
                        Next iI
                        If dTzxs(0) = 0 Then dTzxs(0) = 1
                    Else
                        For iI = 0 To 3
                            dTzxs(iI) = 1
                        Next iI
                    End If

                    ' Each amount is unit price times quantity times factor. With prices 10, 20
                    ' and 5, quantity 2 and all factors 1, the amounts are 20, 40 and 10, so
                    ' column 9 becomes 70.
                    dFo = Val(.Item(lRow, 6)) * dS * dTzxs(1)
                    dClo = Val(.Item(lRow, 7)) * dS * dTzxs(2)
                    dJxo = Val(.Item(lRow, 8)) * dS * dTzxs(3)
                    dRfo = dFo + dClo + dJxo
                Else
                    ' A zero quantity marks the row unpriced (UserData 1) and resets its header
                    ' style. All new amounts stay 0, so the deltas below remove the row's old
                    ' share.
                    .Rows(lRow).UserData = 1
                    With .GetCellRange(lRow, 0)
                        .StyleNew.ForeColor = Drawing.Color.Empty
                        .StyleNew.Font = New Drawing.Font(.Style.Font, FontStyle.Regular)
                    End With
                    .Item(lRow, "D") = 0
                End If

                ' Deltas are taken against the old cells. If column 9 held 50 and the new total is
                ' 70, then 20 is added to the subtotal and to the grand total.
                dHZf = dRfo - Val(.Item(lRow, 9))
                dHLf = dFo - Val(.Item(lRow, 10))
                dHJhf = dClo - Val(.Item(lRow, 11))
                dHJf = dJxo - Val(.Item(lRow, 12))
                '20100726 修改4行
                iLoc = DeInDirRow(sObjCode)

                .Item(mDirRow(iLoc).XjRow, 9) = Val(.Item(mDirRow(iLoc).XjRow, 9)) + dHZf
                .Item(mDirRow(iLoc).XjRow, 10) = Val(.Item(mDirRow(iLoc).XjRow, 10)) + dHLf
                .Item(mDirRow(iLoc).XjRow, 11) = Val(.Item(mDirRow(iLoc).XjRow, 11)) + dHJhf
                .Item(mDirRow(iLoc).XjRow, 12) = Val(.Item(mDirRow(iLoc).XjRow, 12)) + dHJf
                ' The last grid row holds the grand totals, which are copied into mdFy(0) to
                ' mdFy(3) for the fee calculation.
                iLoc = .Rows.Count - 1
                .Item(iLoc, 9) = Val(.Item(iLoc, 9)) + dHZf
                .Item(iLoc, 10) = Val(.Item(iLoc, 10)) + dHLf
                .Item(iLoc, 11) = Val(.Item(iLoc, 11)) + dHJhf
                .Item(iLoc, 12) = Val(.Item(iLoc, 12)) + dHJf
                mdFy(0) = Val(.Item(iLoc, 9))
                mdFy(1) = Val(.Item(iLoc, 10))
                mdFy(2) = Val(.Item(iLoc, 11))
                mdFy(3) = Val(.Item(iLoc, 12))

                ' New values are written only now, because the deltas above read the old ones.
                .Item(lRow, 9) = dRfo
                .Item(lRow, 10) = dFo
                .Item(lRow, 11) = dClo
                .Item(lRow, 12) = dJxo

                ' When mbZZS is set, the VAT type returned by CalcZzf receives the same total
                ' delta, with the quantity passed rounded to an integer.
                If mbZZS Then
                    '福建特殊的增值税处理
                    iLoc = mFlexGrid.CalcZzf(sObjCode, gData.DekName)
                    If iLoc <> 0 Then
                        AddOrDelZZS(mdFy(5), mdFy(6), mdFy(7), dHZf, iLoc, lRow, CInt(dS))
                    End If
                End If

                msgDisp(i_Cl).Redraw = False
                ' Material rows are rebuilt while the material grid's redraw is off. Fees are then
                ' recalculated, and recalculated again if AddLSTXCl returns 1.
                CreateCLTC(lRow, "", 0)
                If dS = 0 Then .Item(lRow, 13) = Nothing
                CalcFy(3)
                iLoc = AddLSTXCl(0)
                If iLoc = 1 Then CalcFy(3)
                msgDisp(i_Cl).Redraw = True

                ' A priced row gets UserData 3 and a blue bold header, which is the state Tzxs
                ' requires.
                If dS <> 0 Then
                    .Rows(lRow).UserData = 3
                    With .GetCellRange(lRow, 0)
                        .StyleNew.ForeColor = Drawing.Color.Blue
                        .StyleNew.Font = New Drawing.Font(.Style.Font, FontStyle.Bold)
                    End With
                End If
                .Redraw = mbOldRedraw

            ElseIf iSSTab = i_Cl Then ' 清单
                With msgDisp(i_Cl)
                    ' On the material tab, the edited cell at lRow, lCol holds the new price.
                    dH = Val(.Item(lRow, lCol))
                    '增补汇总调差到清单表中
                    If dH <> 0.0# Then
                        ' A nonzero price labels column 1 with "汇总调差" (UserData 4) unless it
                        ' already has one of the two labels. Column 7 takes the price minus column
                        ' 4, and column 8 takes that difference times column 5. With 30 in column
                        ' 4, 35 entered and 10 in column 5, column 7 is 5 and column 8 is 50.
                        If .Item(lRow, 1) <> "调差" And _
                            .Item(lRow, 1) <> "汇总调差" Then ' 调整费
                            .Item(lRow, 1) = "汇总调差"
                            .Rows(lRow).UserData = 4
                        End If

                        dS = Val(.Item(lRow, 5))

                        dHZf = dH - Val(.Item(lRow, 4))
                        dHLf = dS * dHZf
                    Else
                        ' A zero price removes the label and clears the cell, which leaves both
                        ' amounts at 0.
                        If .Item(lRow, 1) = "调差" Or .Item(lRow, 1) = "汇总调差" Then
                            .Rows(lRow).UserData = 0
                            .Item(lRow, 1) = " "
                        End If
                        .Item(lRow, lCol) = Nothing
                    End If
                    .Item(lRow, 7) = dHZf
                    ' Only the change in column 8 goes into the last row, and that row's total
                    ' becomes mdFy(4).
                    dS = dHLf - Val(.Item(lRow, 8))
                    .Item(lRow, 8) = dHLf
                    iLoc = .Rows.Count - 1
                    .Item(iLoc, 8) = Val(.Item(iLoc, 8)) + dS
                    mdFy(4) = Val(.Item(iLoc, 8))
                    CalcFy(3)
                End With


            ElseIf iSSTab = i_Fy Then ' 措施项目费

                ' On the fee tab, the fee grid's current row is used whatever lRow was passed. A
                ' row whose name contains "临时设施费" also gets AddLSTXCl, with one more recalculation
                ' if it returns 1.
                CalcFy(2)

                With msgDisp(i_Fy)
                    lRow = .Row
                    If InStr(.Item(lRow, 2), "临时设施费") <> 0 Then
                        iLoc = AddLSTXCl(lRow)
                        If iLoc = 1 Then CalcFy(3)
                    End If
                End With

            End If
        End With
    End Sub

End Class
