' Keeps the totals of a quota grid and its materials grid up to date, and saves the work.
' ResCalcHj adds the detail rows of each directory block in msgDe into that block's subtotal row
' and into the last row, and fills mdFy. CalcClDatas converts material quantities into four
' category totals. The ClAll routines relabel all materials and re-price them through Calcs and
' ReadClScj. Display and InsRow insert rows, and AddOrDelChangeDirRow shifts the row numbers
' stored in mDirRow and in msgCl column 12 so they still match. WriteData writes every grid to a
' temporary file, then moves it into place.
Option Strict Off
Option Explicit On

Partial Public Class FrmJs
    Inherits System.Windows.Forms.Form
    '计算文件

    'calc sub

    'end calc sub
    'begin dir sub
    '中的位置。
#Region "Windows 窗体设计器生成的代码 "
    '调用Windows窗体设计器所必需的
#End Region
    ' 一些通用的计算
    '计算总增值税，小增值税
    Private Sub ResCalcHj()
        'add by 2004.1.17
        '重新计算
        On Error Resume Next
        Dim iZZSType, xx, i As Integer
        Dim dZjj, Y1, dxj, sumdxj As Double
        Dim Y2, xjH, sumxjH As Double
        Dim Y3, xjN, sumxjN As Double
        Dim Y4, xjK, sumxjK As Double
        Dim iRS As Integer
        Dim dJE As Double
        ' The tax-type sums are cleared first because the loop below only adds to them, so calling
        ' this again does not double them. Under On Error Resume Next, a statement whose
        ' conversion fails is skipped, and the loop goes on.
        mdFy(5) = 0 '增值费
        mdFy(6) = 0
        mdFy(7) = 0
        With msgDe
            i = 1
            For iRS = 1 To miDirNum
                dxj = 0
                xjH = 0
                xjN = 0
                xjK = 0
                ' Only rows strictly between a directory row and its subtotal row are scanned. For
                ' example, DirRow 5 and XjRow 9 give rows 6 to 8. UserData 2 marks directory rows
                ' and 4 marks subtotal rows (set by Display), so the filter below leaves those
                ' rows out.
                For xx = (mDirRow(iRS).DirRow + 1) To (mDirRow(iRS).XjRow - 1)
                    'modify by 2002.4.18
                    '增加arrayclid()=2时
                    If CInt(.Rows(xx).UserData) = 1 Or CInt(.Rows(xx).UserData) = 3 Then
                        dZjj = 0 ' kept when the conversion below fails, so no earlier row's value counts again
                        dZjj = CDbl(.Item(xx, 9)) '2002.4.7
                        dxj = dxj + dZjj
                        ' When a CDbl here fails, the addition is skipped and the running subtotal
                        ' keeps its value instead of stopping the whole pass.
                        xjH += CDbl(.Item(xx, 10)) '2002.4.7
                        xjN += CDbl(.Item(xx, 11)) '2002.5.28
                        xjK += CDbl(.Item(xx, 12))
                        ' Only column 9 feeds the tax sums, chosen by GetZZSType. A type of 0, or
                        ' any value other than mGJ, mJS or mMM, is ignored.
                        If mbZZS Then
                            iZZSType = GetZZSType(xx)
                            If iZZSType <> 0 Then
                                If iZZSType = mGJ Then
                                    mdFy(5) = mdFy(5) + dZjj
                                ElseIf iZZSType = mJS Then
                                    mdFy(6) = mdFy(6) + dZjj
                                ElseIf iZZSType = mMM Then
                                    mdFy(7) = mdFy(7) + dZjj
                                End If
                            End If
                        End If
                    End If
                Next
                ' A nonzero Double counts as True here. A block whose column-9 total is zero keeps
                ' its old subtotal row and adds nothing to the project sums.
                If dxj Then
                    .Item(mDirRow(iRS).XjRow, 9) = dxj
                    .Item(mDirRow(iRS).XjRow, 10) = xjH
                    .Item(mDirRow(iRS).XjRow, 11) = xjN
                    .Item(mDirRow(iRS).XjRow, 12) = xjK
                    sumdxj = sumdxj + dxj
                    sumxjH += xjH
                    sumxjN += xjN
                    sumxjK += xjK
                End If
            Next iRS
            ' When the project total is zero, the last row and mdFy(0) to mdFy(3) keep their
            ' previous values.
            If sumdxj Then
                ' The last grid row holds the project total. For example, subtotals of 100 and 250
                ' put 350 there and in mdFy(0).
                xx = .Rows.Count - 1
                .Item(xx, 9) = sumdxj
                .Item(xx, 10) = sumxjH
                .Item(xx, 11) = sumxjN
                .Item(xx, 12) = sumxjK
                mdFy(0) = sumdxj
                mdFy(1) = sumxjH
                mdFy(2) = sumxjN
                mdFy(3) = sumxjK
            End If
        End With
    End Sub
    '2002.6.10
    Private Sub WriteiDE_Cl(Optional ByVal Row As Integer = -1)
        'modify by 2002.4.8
        Dim I, J As Integer
        ' Without a row argument, the current row of the quota grid is used.
        If Row = -1 Then Row = msgDisp(i_De).Row
        'modify 2002.4.10
        Dim str As String
        ' The materials table is flattened into one string: each cell is followed by a tab, and
        ' each row by "|". Header row 0 and the last row are left out. For example, cells a,b /
        ' c,d give "a<tab>b<tab>|c<tab>d<tab>|".
        With fgCl
            For I = 1 To .Rows.Count - 2
                For J = 1 To .Cols.Count - 1
                    str = str & CStr(.Item(I, J)) & vbTab
                Next
                str = str & "|"
            Next
        End With
        With msgDe
            .Item(Row, 15) = str
            'add by 2004.1.17
            If InStr(CStr(.Item(Row, 1)), "换") = 0 Then
                .Item(Row, 1) = CStr(.Item(Row, 1)) & "换"
            End If
        End With
    End Sub

    '2002.1.13
    Private Sub CalcClDatas()
        '保存市场价不同处理方法的单位重量（钢材,圆木,水泥,木材）

        Dim dQ As Double
        Dim ssdw As String '数量单位

        Dim sdw As String '市场名称
        Dim sClDw As String '保存材料的单位
        Dim iRow, I, G As Integer

        '新添加
        Dim iLx As Integer


        Dim SLDW As String

        Dim frm As frmDwChange

        Dim k As Integer


        With msgCl

            ' The four category totals are rebuilt from scratch on every call. Only rows with a
            ' non-empty column J take part.
            For I = 0 To 3
                mdClDatas(I) = 0
            Next

            For iRow = .Rows.Fixed To .Rows.Count - 1
                SLDW = CStr(.Item(iRow, "J"))
                If SLDW <> "" Then
                    dQ = CDbl(.Item(iRow, "E"))

                    ssdw = CStr(.Item(iRow, 3)) ' 市场材料的单位
                    ' A result of 0 from IntCLLx becomes -1, and the row is skipped. Otherwise iLx
                    ' selects both the target unit in msClDws and the slot in mdClDatas.
                    iLx = DataADO.IntCLLx(SLDW) - 1 ' 对应市场的累计 值
                    If iLx <> -1 Then

                        ' The row's unit is upper-cased before it is compared with the category's
                        ' unit. A match means the quantity is added unchanged.
                        If msClDws(iLx) <> UCase(ssdw) Then ' 转换

                            sdw = GetIniFile("单位", msClDws(iLx), "", msScjName, 0)
                            ' The conversion text is read from the ini file. When it is empty, the
                            ' dialog is shown again and again until it leaves a non-empty msData,
                            ' which is also stored, so later calls find it without asking.
                            Do While sdw = ""
                                frm = New frmDwChange(msClDws(iLx), ssdw)
                                frm.ShowDialog()
                                If msData <> "" Then
                                    WriteIniFile("单位", msClDws(iLx), msData, msScjName, 0)
                                    sdw = msData
                                End If
                            Loop
                            ' InStr is 1-based, so Substring(0, k - 1) is the text before the
                            ' separator and Substring(k) the text after it. The text after is used
                            ' when StringType reports 0. Val takes the leading number. With a
                            ' number of 1000 and a quantity of 2500, "*" gives 2.5 and "/" gives
                            ' 2,500,000.
                            k = InStr(sdw, "*")
                            If k Then
                                sClDw = sdw.Substring(0, k - 1)
                                If StringType(sClDw, 1) = 0 Then sClDw = sdw.Substring(k)
                                dQ = dQ / Val(sClDw)
                            Else
                                k = InStr(sdw, "/")
                                If k Then
                                    sClDw = sdw.Substring(0, k - 1)
                                    If StringType(sClDw, 1) = 0 Then sClDw = sdw.Substring(k)
                                    dQ = dQ * Val(sClDw)
                                End If
                            End If

                        End If

                        mdClDatas(iLx) = mdClDatas(iLx) + dQ


                    End If

                End If

            Next

        End With
        ' Clears the flag that marks the materials list as changed, now that the totals match it.
        mbAddOrDelCl = False

    End Sub
    '2002.4.13 只针对选项-市场价
    Private Sub SetClDatas(ByVal iType As Integer, Optional ByVal Row As Integer = -1)
        '材料单位
        Dim ssdw As String
        Dim I, st As Integer

        With msgCl
            If Row = -1 Then Row = .Row
            ' Writes a category name into column 10 for indexes 0 to 3. Any other index clears the
            ' column.
            Select Case iType
                Case 0
                    .Item(Row, 10) = "钢材"
                Case 1
                    .Item(Row, 10) = "木材"
                Case 2
                    .Item(Row, 10) = "圆木"
                Case 3
                    .Item(Row, 10) = "水泥"
                Case Else
                    .Item(Row, 10) = ""
            End Select
            ' Setting miWorkChange to 1 makes WriteData ask to save, or save, on its next call.
            miWorkChange = 1
        End With
    End Sub
    Private Sub ClAllHZ(Optional ByVal iType As Short = 0)
        '将材料设置为不参加汇总。。
        Dim I As Integer
        Dim sType As String

        ' Type 0 clears the summary mark (UserData 0, a blank label). Any other value sets it
        ' (UserData 1, "汇总").
        If iType = 0 Then
            sType = " "
        Else
            sType = "汇总"
        End If

        With msgCl
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            .Redraw = False
            ' The last two rows of the materials grid are left untouched.
            For I = .Rows.Fixed To .Rows.Count - 3
                If iType = 0 Then
                    .Rows(I).UserData = 0
                Else
                    .Rows(I).UserData = 1
                End If
                .Item(I, 1) = sType
                ' A nonzero price is zeroed and Calcs is run, so the values that depend on column
                ' 6 are worked out again.
                If Val(.Item(I, 6)) <> 0 Then
                    .Item(I, 6) = 0
                    Call Calcs(I, 6, -1) 'modify by 2002.7.8
                End If
            Next
            .Redraw = True
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            miWorkChange = 1
        End With
    End Sub
    '设置为调差变为不调差
    Private Sub ClAllTC(Optional ByVal iType As Short = 0)
        Dim I As Integer
        Dim sType As String
        ' Type 0 gives UserData 2 and the label "调差". Any other value gives 4 and "汇总调差".
        If iType = 0 Then
            sType = "调差"
        Else
            sType = "汇总调差"
        End If
        With msgCl
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            .Redraw = False
            For I = .Rows.Fixed To .Rows.Count - 3
                If iType = 0 Then
                    .Rows(I).UserData = 2
                Else
                    .Rows(I).UserData = 4
                End If
                .Item(I, 1) = sType
                ' Only rows with no price yet load a market price. gsClScj is preferred, and
                ' gsNewClScj is used only when gsClScj is empty.
                If Val(.Item(I, 6)) = 0 Then '只有为零时才对其处理
                    If gsClScj <> "" Then
                        ReadClScj(gsClScj, I)
                    Else
                        If gsNewClScj <> "" Then
                            ReadClScj(gsNewClScj, I)
                        End If
                    End If
                End If
            Next
            .Redraw = True
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            miWorkChange = 1
        End With


    End Sub
    '目录操作
    '显示某项目目录
    '显示目录下的小计行
    '初始化目录下的小计行
    Public Function Display(ByVal sDebh As String) As Integer
        Dim X As Integer
        Dim XX As Integer
        Dim iDispRow As Integer
        Dim iDirNo As Integer

        ' The directory entry for the quota number decides where the new row goes. Flag 0 means
        ' that directory has no rows in the grid yet.
        iDirNo = DeInDirRow(sDebh) '定额在目录中的rs号
        iDispRow = 0
        ' A new directory block is placed before the first shown directory whose sDir sorts after
        ' it, which keeps the blocks ordered by sDir.
        If mDirRow(iDirNo).Flag = 0 Then
            '增加目录和小计行
            For X = 1 To miDirNum
                If mDirRow(X).Flag = 1 Then
                    If mDirRow(iDirNo).sDir < mDirRow(X).sDir Then
                        iDispRow = mDirRow(X).DirRow
                        Exit For
                    End If
                End If
            Next
            ' When no later block exists, the block goes above the last two grid rows.
            If iDispRow = 0 Then iDispRow = msgDe.Rows.Count - 2
            ' Three rows are inserted in all: two without renumbering, then one with CreateNum.
            ' That leaves the directory row at iDispRow, an empty quota row at iDispRow+1 and the
            ' subtotal row at iDispRow+2. For example, iDispRow 10 gives rows 10, 11 and 12, and
            ' 11 is returned.
            Call InsRow(iDispRow, True, 2)
            Call InsRow(iDispRow, False, 1)
            ' This entry's rows are set only after the inserts. While its Flag is still 0,
            ' AddOrDelChangeDirRow does not shift it, so the stored numbers are not moved twice.
            mDirRow(iDirNo).DirRow = iDispRow '目录行
            With msgDe.GetCellRange(iDispRow, 0)
                .StyleNew.ForeColor = System.Drawing.Color.Red
                .StyleNew.Font = New Font(.Style.Font, FontStyle.Bold)
            End With
            msgDe.Item(iDispRow, 2) = mDirRow(iDirNo).sName
            msgDe.Rows(iDispRow).UserData = 2
            mDirRow(iDirNo).XjRow = iDispRow + 2
            With msgDe.GetCellRange(iDispRow + 2, 0)
                .StyleNew.ForeColor = System.Drawing.Color.Red
                .StyleNew.Font = New Font(.Style.Font, FontStyle.Bold)
            End With
            msgDe.Item(iDispRow + 2, 2) = "小  计"
            msgDe.Rows(iDispRow + 2).UserData = 4
            mDirRow(iDirNo).Flag = 1
            Display = iDispRow + 1
        Else
            '只需插入行
            For X = (mDirRow(iDirNo).DirRow + 1) To (mDirRow(iDirNo).XjRow - 1)
                If sDebh < CStr(msgDe.Item(X, 1)) Then
                    XX = X
                    Exit For
                End If
            Next
            If XX = 0 Then
                ' When no later number exists, the row goes at the subtotal row. The insert then
                ' pushes the subtotal down, and the shifting updates XjRow.
                XX = mDirRow(iDirNo).XjRow
            End If
            Call InsRow(XX, False, 1)
            Display = XX
        End If

    End Function

    Public Sub InsRow(Optional ByVal lRow As Integer = -1, Optional ByVal bFlag As Boolean = False, Optional ByVal Rows As Integer = 1)
        '增加了rows 变量。
        '插入一个空行
        '需要改变 arrayDirId flag
        '需要改变总表中的编号情况
        Dim I As Integer
        With msgDisp(miSSTab)
            If lRow = -1 Then lRow = .Row
            For I = 1 To Rows
                ' Each AddItem inserts at the same index, so Rows empty rows end up stacked
                ' starting at lRow.
                Call .AddItem("", lRow)
            Next
            ' Stored directory and subtotal row numbers are shifted only when rows are added to
            ' the quota grid.
            If miSSTab = i_De Then AddOrDelChangeDirRow(lRow, Rows)
            If bFlag = False Then
                Call CreateNum(msgDisp(miSSTab), lRow)
            End If
        End With
    End Sub
    Private Function DeInDirRow(ByVal sDebh As String) As Integer
        '返回定额在目录数组中的序号，将数组中仅存储定额前4位作目录的信息
        Dim I As Integer
        Dim s As String
        ' Directories are matched on the first miDirLoc characters only.
        s = Strings.Left(sDebh, miDirLoc)

        For I = 1 To miDirNum - 1
            If s = Strings.Left(mDirRow(I).sStart, miDirLoc) Then
                Exit For
            End If
        Next
        DeInDirRow = I
    End Function

    '2002.4.13
    Private Function ReadClScj(ByVal sFileName As String, Optional ByVal Row As Integer = -1) As Integer
        Dim k As Integer
        Dim sClDw As String '保存材料的单位
        Dim ssdw As String
        Dim sClmc As String '市场名称
        Dim sIniValue As String
        Try
            If Row = -1 Then '判断是否用曾参数，以后删除此处
                Row = msgCl.Row
            End If
            sClmc = CStr(msgCl.Item(Row, 2))
            ' The ini value has the form "price/unit", the same form WriteData stores. For
            ' example, "35.5/kg" splits into price "35.5" and unit "kg" at the first "/".
            sIniValue = GetIniFile("市场价", sClmc, "", sFileName, 0) '材料的市场价
            If sIniValue <> "" Then
                k = InStr(sIniValue, "/")
                sClDw = Strings.Right(sIniValue, Len(sIniValue) - k)
                sIniValue = Strings.Left(sIniValue, k - 1)
                With msgCl
                    ssdw = CStr(.Item(Row, 3)) ' 市场材料的单位
                    ' The price is applied only when the stored unit equals the row's unit
                    ' exactly, case included. Calcs then updates the values that depend on it.
                    If ssdw = sClDw Then
                        .Item(Row, 6) = sIniValue
                        Call Calcs(Row, 6, -1) 'modify by 2002.7.8
                    End If
                End With
            End If
            ' Returns 1 when no exception occurs, even if nothing was applied, and 0 when an
            ' exception is caught.
            ReadClScj = 1
        Catch ex As Exception
            ReadClScj = 0
        End Try

    End Function
    Private Sub AddOrDelChangeDirRow(ByVal lRow As Integer, ByVal iRows As Integer)

        '目录行要更改
        Dim I, J, x, Y, xRow As Integer
        'modify by 2004.1.13
        Dim sClGr As String '材料在小计行中的序号

        Dim sClGrA() As String
        ' Only directories already shown (Flag 1) carry real row numbers, so only those are
        ' shifted.
        For I = 1 To miDirNum
            With mDirRow(I)
                If .Flag = 1 Then
                    ' iRows is the row-count change; every directory or subtotal row at or below
                    ' lRow moves by it.
                    If .DirRow >= lRow Then .DirRow = .DirRow + iRows
                    If .XjRow >= lRow Then .XjRow = .XjRow + iRows
                End If
            End With
        Next
        '修改小计行中包括的的材料序号
        With msgCl
            ' Column 12 holds "|"-separated quota-grid row numbers. Each number at or below lRow
            ' moves by iRows, the same rule used for the directory rows. For example, 5 and 12
            ' with lRow 10 and iRows 3 become 5 and 15.
            For I = .Rows.Fixed To miClID
                sClGr = CStr(.Item(I, 12)) '小计行包含的材料的序号
                sClGrA = PublicFunc.Split(sClGr, "|", -1, CompareMethod.Binary)
                J = UBound(sClGrA)
                sClGr = ""
                For x = 0 To J
                    Y = Val(sClGrA(x))
                    If Y >= lRow Then
                        Y = Y + iRows
                        'modify by 2004.1.10
                        sClGrA(x) = CStr(Y)
                    End If
                    sClGr = sClGr & sClGrA(x) & "|"
                Next
                '修改小计行中包括的的材料序号
                .Item(I, 12) = sClGr
            Next
        End With
    End Sub
    '保存计算结果
    Public Function WriteData(Optional ByRef iType As Short = 0) As Short
        Dim sFile As String
        Dim iRet As Short
        Dim I, J As Integer
        Dim sData, sPrice As String
        Dim bSave As Boolean = True
        ' Nothing happens, and 0 is returned, unless miWorkChange marks unsaved changes. Type 0
        ' asks the user first. Type 2 is the automatic save, which skips the question.
        If miWorkChange = 1 Then
            If iType = 0 Then
                J = MsgBox("是否保存计算结果？", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question, "计算")
                If J = MsgBoxResult.No Then
                    iRet = 1
                    sFile = gWork.Name & ".dat"
                    bSave = False
                ElseIf J = MsgBoxResult.Cancel Then
                    Return 2
                End If
            End If
            If bSave Then
                Dim sTmp As String
                Dim iCols, iRows, iGrid As Integer
                Dim cs As C1.Win.C1FlexGrid.CellStyle
                Dim fs As System.IO.FileStream
                Dim bw As System.IO.BinaryWriter
                Dim sStyle, sText As String
                Try
                    ' Without a project name, the new-work dialog must supply one. Otherwise -1 is
                    ' returned.
                    If gWork.Name = "" Then
                        Dim frm As New frmNewWork
                        frm.ShowDialog()
                        If gWork.Name = "" Then
                            Return -1
                        End If
                    End If
                    sFile = gWork.Name & ".dat"
                    ' The automatic save writes a separate ".dat.Auto" file, so the main file is
                    ' not touched.
                    If iType = 2 Then sFile &= ".Auto"
                    sTmp = gWork.Name & ".tmp"
                    If Dir(sTmp) <> "" Then Kill(sTmp)
                    ' Writing goes to a fresh ".tmp" file, and the old ".dat" is replaced only
                    ' after every field is written, so a failure partway leaves the previous save
                    ' in place.
                    fs = New System.IO.FileStream(sTmp, System.IO.FileMode.CreateNew)
                    bw = New System.IO.BinaryWriter(fs)
                    ' BinaryWriter fields carry no tags, so this write order is the whole file
                    ' layout: the header, then each grid from i_De to i_Zb, the directory table,
                    ' the tax sums, the printer settings and the page settings.
                    bw.Write("DE1.0")
                    For iGrid = i_De To i_Zb
                        With msgDisp(iGrid)
                            iRows = .Rows.Count
                            iCols = .Cols.Count
                            bw.Write(.Font.Name)
                            bw.Write(.Font.Size)
                            bw.Write(iRows)
                            bw.Write(iCols)
                            bw.Write(.Rows.Fixed)
                            bw.Write(.Cols.Fixed)
                            ' Row heights and UserData are saved too. UserData holds the row kinds
                            ' that the totals and labels depend on.
                            For I = 0 To iRows - 1
                                bw.Write(.Rows(I).Height)
                                bw.Write(CInt(.Rows(I).UserData))
                            Next
                            For I = 0 To iCols - 1
                                bw.Write(.Cols(I).Width)
                                bw.Write(.Cols(I).Visible)
                                bw.Write(.Cols(I).AllowEditing)
                                If .Cols(I).DataType IsNot Nothing Then
                                    sData = .Cols(I).DataType.ToString()
                                Else
                                    sData = ""
                                End If
                                bw.Write(sData)
                                sData = .Cols(I).Format
                                If sData Is Nothing Then sData = ""
                                bw.Write(sData)
                                sData = .Cols(I).ComboList
                                If sData Is Nothing Then sData = ""
                                bw.Write(sData)
                            Next
                            sData = ""
                            ' All cells go into one string, in row-major order: each cell is its
                            ' style string, a NUL, its text, then another NUL.
                            For I = 0 To iRows - 1
                                For J = 0 To iCols - 1
                                    cs = .GetCellStyle(I, J)
                                    If cs IsNot Nothing Then
                                        sStyle = cs.BuildString()
                                    Else
                                        sStyle = ""
                                    End If
                                    sText = CStr(.Item(I, J))
                                    sData = sData & sStyle & vbNullChar & sText & vbNullChar
                                Next
                            Next
                            bw.Write(sData)
                        End With
                    Next
                    With msgDe
                        sData = ""
                        ' mDirRow is written from index 0 to miDirNum, with fields split by tabs
                        ' and entries ended by "|".
                        For I = 0 To miDirNum
                            With mDirRow(I)
                                sData = sData & CStr(.DirRow) & vbTab & CStr(.Flag) & vbTab & .sDir & vbTab & .sName & vbTab & .sStart & vbTab & CStr(.XjRow) & "|"
                            End With
                        Next
                        bw.Write(sData)
                        ' Only the tax-type sums are stored; mdFy(0) to mdFy(3) are not saved.
                        bw.Write(mdFy(5))
                        bw.Write(mdFy(6))
                        bw.Write(mdFy(7))
                    End With
                    With msgCl
                        ' Nonzero material prices go to the market-price ini file in "price/unit"
                        ' form, which is the form ReadClScj reads back, not into the binary file.
                        For I = 2 To miClID
                            sPrice = CStr(.Item(I, 6))
                            If Val(sPrice) <> 0 Then WriteIniFile("市场价", CStr(.Item(I, 2)), sPrice & "/" & CStr(.Item(I, 3)), msScjName, 0)
                        Next
                    End With
                    With msgPrintersetting
                        bw.Write(.PrinterName)
                        bw.Write(.Collate)
                        bw.Write(.Copies)
                        bw.Write(.FromPage)
                        bw.Write(.ToPage)
                    End With
                    With msgPageSetting
                        bw.Write(.Color)
                        bw.Write(.Landscape)
                        bw.Write(.Margins.Left)
                        bw.Write(.Margins.Right)
                        bw.Write(.Margins.Top)
                        bw.Write(.Margins.Bottom)
                        bw.Write(CInt(.PaperSize.Kind))
                        bw.Write(.PaperSize.PaperName)
                        bw.Write(.PaperSize.Height)
                        bw.Write(.PaperSize.Width)
                    End With
                    bw.Close()
                    fs.Close()
                    If Dir(sFile) <> "" Then Kill(sFile)
                    ' The temporary file replaces the saved file only after both streams are
                    ' closed.
                    Rename(sTmp, sFile)
                    ' An automatic save leaves miWorkChange set, so the user is still asked to
                    ' save on exit.
                    If iType <> 2 Then miWorkChange = 0
                Catch ex As ArgumentException
                    MsgBox(ex.Message)
                    iRet = -1
                Catch ex As System.IO.IOException
                    MsgBox(ex.Message)
                    iRet = -1
                Catch ex As System.IO.FileNotFoundException
                    MsgBox(ex.Message)
                    iRet = -1
                Finally
                    If fs IsNot Nothing Then fs.Close()
                End Try
            End If
            ' After any save other than an automatic or a failed one, including a declined save,
            ' the autosave copy is removed.
            If iType <> 2 And iRet <> -1 Then
                sData = sFile & ".Auto"
                If Dir(sData) <> "" Then Kill(sData)
            End If
        End If
        ' 0 after a save, 1 when declined, 2 on Cancel, -1 when no project name is given or the
        ' save fails.
        Return iRet
    End Function
End Class
