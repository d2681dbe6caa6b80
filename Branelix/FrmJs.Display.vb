' Restores window geometry, grid fonts and column widths from the current user's registry, and
' keeps the detail grids and the main form's toolbars in step with the cell selected in the four
' tab grids. Cell moves in msgDe, msgCl, msgFy and msgZb, and tab switches, all go through the
' De/Cl/Fy/Zb handlers. Each handler does nothing while miChange is nonzero. Otherwise the De and
' Cl handlers refill fgCl or fgLy from a "|"-separated cell value when the row changes, and every
' handler then calls ShowToolBar to mirror the cell's font, alignment, text and address.
' FindLocate and PlyLocate turn an address string, optionally prefixed with a grid name and "!",
' into a column index and row.
Option Strict Off
Option Explicit On
Imports C1.Win.C1FlexGrid
Imports Microsoft.Win32
Partial Public Class FrmJs
	Inherits System.Windows.Forms.Form
	
    '加载窗体大小\列宽注册表信息
    Private Sub LoadINIDisp(Optional ByRef iFlag As Short = 0)

        Dim reg As RegistryKey
        Dim i As Integer

        ' OpenSubKey without a writable flag opens the key read-only. When the key is missing,
        ' CreateSubKey makes an empty one, so every GetValue below falls back to its default
        ' instead of failing on a null key.
        reg = Registry.CurrentUser.OpenSubKey("Software\Branelix\De")
        If reg Is Nothing Then
            reg = Registry.CurrentUser.CreateSubKey("Software\Branelix\De")
        End If
        ' GetValue returns Object. With Option Strict Off it is converted late-bound to the
        ' property type, so a stored value that cannot convert raises an error, and this sub has
        ' no handler.
        Me.Left = reg.GetValue("WindowDispLeft", 0)
        Me.Top = reg.GetValue("WindowDispTop", 0)
        Me.Height = reg.GetValue("WindowDispHeight", 400)
        Me.Width = reg.GetValue("WindowDispWidth", 600)
        Me.WindowState = reg.GetValue("WindowState", FormWindowState.Normal)

        With Me.msgDe
            ' Only bit 1 of iFlag restores the msgDe layout. With the default 0 only fgLy and fgCl
            ' are touched; with iFlag = 3, 3 And 1 = 1 and msgDe is restored too.
            If (iFlag And 1) = 1 Then
                .Rows(1).Height = reg.GetValue("MSGHHeight", -1)
                .Font = New Font(CStr(reg.GetValue("MSGFontName", "宋体")), CSng(reg.GetValue("MSGFontSize", 10.5)))
                ' msgDe must have at least 15 columns, or Cols(14) throws.
                For i = 0 To 14
                    .Cols(i).Width = reg.GetValue("MSGColWidth" & i, -1)
                Next i
            End If
        End With
        ' fgLy reads the same De key values as msgDe, so its columns 1..5 share the widths stored
        ' for msgDe's columns 1..5.
        With Me.fgLy
            .Font = New Font(CStr(reg.GetValue("MSGFontName", "宋体")), CSng(reg.GetValue("MSGFontSize", 10.5)))
            For i = 1 To 5
                .Cols(i).Width = reg.GetValue("MSGColWidth" & i, -1)
            Next i
        End With
        reg.Close()
        ' The De key is closed before the variable is reused, so only one key is open at a time.
        reg = Registry.CurrentUser.OpenSubKey("Software\Branelix\Cltc")
        If reg Is Nothing Then
            reg = Registry.CurrentUser.CreateSubKey("Software\Branelix\Cltc")
        End If
        With Me.msgCl
            If (iFlag And 1) = 1 Then
                .Rows(1).Height = reg.GetValue("MSGHHeight", -1)
                .Font = New Font(CStr(reg.GetValue("MSGFontName", "宋体")), CSng(reg.GetValue("MSGFontSize", 10.5)))
                For i = 0 To 10
                    .Cols(i).Width = reg.GetValue("MSGColWidth" & i, -1)
                Next i
            End If
        End With
        With Me.fgCl
            .Font = New Font(CStr(reg.GetValue("MSGFontName", "宋体")), CSng(reg.GetValue("MSGFontSize", 10.5)))
            For i = 1 To 6
                ' & binds more loosely than +, so i + 1 is added first. For i = 1 the name is
                ' "MSGColWidth2", which means fgCl columns 1..6 take the widths stored for msgCl
                ' columns 2..7.
                .Cols(i).Width = reg.GetValue("MSGColWidth" & i + 1, -1)
            Next i
        End With
        ' The close-and-reopen happens only under the flag. Without it reg still holds the Cltc
        ' key, which the Close at the end releases.
        If (iFlag And 1) = 1 Then
            reg.Close()
            reg = Registry.CurrentUser.OpenSubKey("Software\Branelix\Fyqd")
            If reg Is Nothing Then
                reg = Registry.CurrentUser.CreateSubKey("Software\Branelix\Fyqd")
            End If
            With Me.msgFy
                .Rows(1).Height = reg.GetValue("MSGHHeight", -1)
                .Font = New Font(CStr(reg.GetValue("MSGFontName", "宋体")), CSng(reg.GetValue("MSGFontSize", 10.5)))
                For i = 0 To 4
                    .Cols(i).Width = reg.GetValue("MSGColWidth" & i, -1)
                Next i
            End With
        End If

        If (iFlag And 1) = 1 Then
            reg.Close()
            reg = Registry.CurrentUser.OpenSubKey("Software\Branelix\Zb")
            If reg Is Nothing Then
                reg = Registry.CurrentUser.CreateSubKey("Software\Branelix\Zb")
            End If
            With Me.msgZb
                ' The Zb key defaults to size 12 rather than 10.5 and restores no row height.
                .Font = New Font(CStr(reg.GetValue("MSGFontName", "宋体")), CSng(reg.GetValue("MSGFontSize", 12)))
                For i = 0 To 1
                    .Cols(i).Width = reg.GetValue("MSGColWidth" & i, -1)
                Next i
            End With
        End If
        reg.Close()

    End Sub
    ''' <summary>
    ''' Fills fgCl with one numbered row per "|"-separated entry in the current msgDe row's iDE_Cl
    ''' cell. The split array is kept in the shared field msCl. For "a|b", msCl = {"a","b"} and
    ''' UBound is 1, so rows "1&lt;tab&gt;a" and "2&lt;tab&gt;b" are inserted at indexes 1 and 2.
    ''' </summary>
    Private Sub DeClDispChange(ByVal Row As Integer)
        '定额行\列改变，自动调整清单数据
        Dim iCount As Integer
        Dim i As Integer
        Dim sCl As String
        Dim sId As String
        ' ErrHandle is also reached by falling through on success, so Redraw is switched back on
        ' in both cases.
        On Error GoTo ErrHandle

        fgCl.Redraw = False
        With msgDe
            sId = .Item(Row, iDE_Debh)
            sCl = .Item(Row, iDE_Cl)
            ' "|" alone would split into two empty entries, so it is treated like an empty cell.
            If sCl <> "" And sCl <> "|" Then
                msCl = Split(sCl, "|")
                ClearGrid(fgCl)
                ' When the first entry is empty the grid stays cleared, but the tooltip is still
                ' set.
                If msCl(0) <> "" Then
                    iCount = UBound(msCl)
                    With fgCl
                        For i = 1 To iCount + 1
                            ' AddItem with an index inserts, so the blank row ClearGrid left
                            ' behind is pushed below the new rows.
                            .AddItem(i & vbTab & msCl(i - 1), i)
                        Next
                        If gbMsgAutoCR Then .AutoSizeRows()
                    End With
                End If
                Me.ToolTip1.SetToolTip(Me.fgCl, .Item(Row, 0) & "  定额" & sId & "的材料")
            Else
                ' Clearing is skipped when only the header and one blank row remain.
                If fgCl.Rows.Count > 2 Then ClearGrid(fgCl)
                ' Rows whose UserData is 1 or 3 keep the previous tooltip. CInt of an unset
                ' UserData gives 0, which clears it.
                If CInt(.Rows(Row).UserData) <> 1 And CInt(.Rows(Row).UserData) <> 3 Then Me.ToolTip1.SetToolTip(Me.fgCl, "")
            End If
        End With
ErrHandle:
        fgCl.Redraw = True
    End Sub
    ''' <summary>
    ''' Shrinks the grid to row 0 plus one row and blanks that row's cells. Any error, such as a
    ''' grid with fewer than two rows to blank, is ignored.
    ''' </summary>
    Private Sub ClearGrid(ByRef Msg As C1.Win.C1FlexGrid.C1FlexGrid)
        On Error GoTo ErrHandle
        Dim i As Integer
        With Msg
            .Rows.Count = 2
            For i = 0 To .Cols.Count - 1
                .Item(1, i) = Nothing
            Next
        End With
ErrHandle:
    End Sub
    '切换标签窗口
    Private Sub TabJs_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabJs.SelectedIndexChanged
        ' miSSTab is the shared index that FindLocate and PlyLocate use to pick the active grid
        ' from msgDisp.
        miSSTab = TabJs.SelectedIndex
        With frmM
            If miSSTab = i_De Then
                .DotNetBar1.Items("mnuDeTzxs").Enabled = True
            Else
                .DotNetBar1.Items("mnuDeTzxs").Enabled = False
            End If
        End With
        Select Case miSSTab
            Case i_De
                msgDe.Focus()
                ' Passing 0 as the old row makes OldRow differ from the current row, so the detail
                ' grid is rebuilt on every tab switch unless the current row is 0.
                De_AfterRowColChange(0, 0, msgDe.Row, msgDe.Col)
            Case i_Cl
                msgCl.Focus()
                Cl_AfterRowColChange(0, 0, msgCl.Row, msgCl.Col)
            Case i_Fy
                msgFy.Focus()
                Fy_AfterRowColChange(0, 0, msgFy.Row, msgFy.Col)
            Case i_Zb
                msgZb.Focus()
                Zb_AfterRowColChange(0, 0, msgZb.Row, msgZb.Col)
        End Select
    End Sub
    '定额信息行\列改变
    Private Sub msgDe_AfterRowColChange(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RangeEventArgs) Handles msgDe.AfterRowColChange
        ' Only the top-left cell of each range is passed on, so a multi-cell selection is treated
        ' as its anchor cell.
        De_AfterRowColChange(e.OldRange.r1, e.OldRange.c1, e.NewRange.r1, e.NewRange.c1)
    End Sub
    '清单信息行\列改变
    Private Sub msgCl_AfterRowColChange(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RangeEventArgs) Handles msgCl.AfterRowColChange
        Cl_AfterRowColChange(e.OldRange.r1, e.OldRange.c1, e.NewRange.r1, e.NewRange.c1)
    End Sub
    Private Sub msgFy_AfterRowColChange(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RangeEventArgs) Handles msgFy.AfterRowColChange
        Fy_AfterRowColChange(e.OldRange.r1, e.OldRange.c1, e.NewRange.r1, e.NewRange.c1)
    End Sub
    Private Sub msgZb_AfterRowColChange(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RangeEventArgs) Handles msgZb.AfterRowColChange
        Zb_AfterRowColChange(e.OldRange.r1, e.OldRange.c1, e.NewRange.r1, e.NewRange.c1)
    End Sub
    Private Sub De_AfterRowColChange(ByVal OldRow As Integer, _
                                    ByVal OldCol As Integer, _
                                    ByVal NewRow As Integer, _
                                    ByVal NewCol As Integer)
        ''定额行\列改变
        Dim sDebh, sText As String
        ' A nonzero miChange suppresses all updates.
        If miChange <> 0 Then Exit Sub
        With msgDe
            sDebh = .Item(NewRow, iDE_Debh)
            sText = sDebh & "  " & .Item(NewRow, iDE_Xmmc)
        End With
        ' fgCl is rebuilt only when the row changes. A column-only move just refreshes the
        ' toolbars.
        If OldRow <> NewRow Then DeClDispChange(NewRow)
        ShowToolBar(msgDe, OldRow, OldCol, NewRow, NewCol, sText)
    End Sub
    Private Sub Cl_AfterRowColChange(ByVal OldRow As Integer, _
                                     ByVal OldCol As Integer, _
                                     ByVal NewRow As Integer, _
                                     ByVal NewCol As Integer)
        '清单行\列改变
        If miChange <> 0 Then Exit Sub
        ' Mirrors DeClDispChange for fgLy, using the iCL_Ly cell of msgCl.
        Dim i, iCount As Integer
        Dim sLy, sText, sClmc As String
        With msgCl
            sText = .Item(NewRow, iCL_Xmname) & "  " & .Item(NewRow, iCL_Dw)
            sLy = .Item(NewRow, iCL_Ly)
            sClmc = .Item(NewRow, iCL_Xmname)
            If OldRow <> NewRow Then
                fgLy.Redraw = False
                Dim sLys() As String
                ' Split on an empty string gives a single empty element, so sLys(0) = "" covers an
                ' empty cell.
                sLys = Split(sLy, "|")
                If sLys(0) <> "" Then
                    iCount = UBound(sLys)
                    With fgLy
                        ClearGrid(fgLy)
                        For i = 1 To iCount + 1
                            .AddItem(i & vbTab & sLys(i - 1), i)
                        Next
                        If gbMsgAutoCR Then .AutoSizeRows()
                    End With
                Else
                    If fgLy.Rows.Count > 2 Then ClearGrid(fgLy)
                End If
                ' The tooltip is refreshed on every row change, including rows with no sources.
                Me.ToolTip1.SetToolTip(Me.fgLy, .Item(NewRow, 0) & "  " & sClmc & "的相关来源")
            End If
            fgLy.Redraw = True
        End With
        ShowToolBar(msgCl, OldRow, OldCol, NewRow, NewCol, sText)
    End Sub
    Private Sub Fy_AfterRowColChange(ByVal OldRow As Integer, _
                                     ByVal OldCol As Integer, _
                                     ByVal NewRow As Integer, _
                                     ByVal NewCol As Integer)
        If miChange <> 0 Then Exit Sub
        ' An empty sText clears the status text for the Fy and Zb grids.
        ShowToolBar(msgFy, OldRow, OldCol, NewRow, NewCol, "")
    End Sub
    Private Sub Zb_AfterRowColChange(ByVal OldRow As Integer, _
                                     ByVal OldCol As Integer, _
                                     ByVal NewRow As Integer, _
                                     ByVal NewCol As Integer)
        If miChange <> 0 Then Exit Sub
        ShowToolBar(msgZb, OldRow, OldCol, NewRow, NewCol, "")
    End Sub
    ''' <summary>
    ''' Copies the selected cell's state into the main form's toolbars.
    ''' </summary>
    Private Sub ShowToolBar(ByVal msg As C1.Win.C1FlexGrid.C1FlexGrid, _
                            ByVal OldRow As Integer, ByVal OldCol As Integer, _
                            ByVal Row As Integer, ByVal Col As Integer, ByVal sText As String)
        '显示工具条信息
        On Error Resume Next
        With msg
            ' cboText is editable only when the column allows editing.
            If .Cols(Col).AllowEditing = False Then
                frmM.DotNetBar1.Bars("toolbarJs").Items("cboText").Enabled = False
            Else
                frmM.DotNetBar1.Bars("toolbarJs").Items("cboText").Enabled = True
            End If
            Dim sLocate As String = LetLocateText(msg)
            Dim oCellStyle As C1.Win.C1FlexGrid.CellStyle
            ' GetCellStyle returns Nothing when the cell has no style of its own.
            ' GetCellStyleDisplay then supplies the effective style inherited from the row, column
            ' or grid.
            If Not .GetCellStyle(Row, Col) Is Nothing Then
                oCellStyle = .GetCellStyle(Row, Col)
            Else
                oCellStyle = .GetCellStyleDisplay(Row, Col)
            End If
            With frmM.DotNetBar1.Bars("toolbarMain")
                CType(.Items("cboSize"), DevComponents.DotNetBar.ComboBoxItem).ControlText = oCellStyle.Font.Size
                CType(.Items("cboFont"), DevComponents.DotNetBar.ComboBoxItem).ControlText = oCellStyle.Font.Name
                CType(frmM.DotNetBar1.Bars("toolbarJs").Items("cboLocate"), DevComponents.DotNetBar.ComboBoxItem).ControlText = sLocate
                ' The text comes from the grid's current Row and Col properties, not from the Row
                ' and Col arguments.
                CType(frmM.DotNetBar1.Bars("toolbarJs").Items("cboText"), DevComponents.DotNetBar.ComboBoxItem).ControlText = msg.Item(msg.Row, msg.Col)
                CType(.Items("tbbH"), DevComponents.DotNetBar.ButtonItem).Checked = IIf(oCellStyle.Font.Bold, True, False)
                CType(.Items("tbbX"), DevComponents.DotNetBar.ButtonItem).Checked = IIf(oCellStyle.Font.Italic, True, False)
                CType(.Items("tbbXH"), DevComponents.DotNetBar.ButtonItem).Checked = IIf(oCellStyle.Font.Underline, True, False)

                ' Each horizontal and vertical button is checked when TextAlign is one of the
                ' three values in its line or column. RightCenter, for example, checks tbbRight
                ' and tbbCent1 only, while the General alignments leave all six unchecked.
                If oCellStyle.TextAlign = TextAlignEnum.LeftBottom Or oCellStyle.TextAlign = TextAlignEnum.LeftCenter Or oCellStyle.TextAlign = TextAlignEnum.LeftTop Then
                    CType(.Items("tbbLeft"), DevComponents.DotNetBar.ButtonItem).Checked = True
                Else
                    CType(.Items("tbbLeft"), DevComponents.DotNetBar.ButtonItem).Checked = False
                End If
                If oCellStyle.TextAlign = TextAlignEnum.CenterBottom Or oCellStyle.TextAlign = TextAlignEnum.CenterCenter Or oCellStyle.TextAlign = TextAlignEnum.CenterTop Then
                    CType(.Items("tbbCent"), DevComponents.DotNetBar.ButtonItem).Checked = True
                Else
                    CType(.Items("tbbCent"), DevComponents.DotNetBar.ButtonItem).Checked = False
                End If
                If oCellStyle.TextAlign = TextAlignEnum.RightBottom Or oCellStyle.TextAlign = TextAlignEnum.RightCenter Or oCellStyle.TextAlign = TextAlignEnum.RightTop Then
                    CType(.Items("tbbRight"), DevComponents.DotNetBar.ButtonItem).Checked = True
                Else
                    CType(.Items("tbbRight"), DevComponents.DotNetBar.ButtonItem).Checked = False
                End If
                If oCellStyle.TextAlign = TextAlignEnum.LeftTop Or oCellStyle.TextAlign = TextAlignEnum.CenterTop Or oCellStyle.TextAlign = TextAlignEnum.RightTop Then
                    CType(.Items("tbbTop"), DevComponents.DotNetBar.ButtonItem).Checked = True
                Else
                    CType(.Items("tbbTop"), DevComponents.DotNetBar.ButtonItem).Checked = False
                End If
                If oCellStyle.TextAlign = TextAlignEnum.LeftCenter Or oCellStyle.TextAlign = TextAlignEnum.CenterCenter Or oCellStyle.TextAlign = TextAlignEnum.RightCenter Then
                    CType(.Items("tbbCent1"), DevComponents.DotNetBar.ButtonItem).Checked = True
                Else
                    CType(.Items("tbbCent1"), DevComponents.DotNetBar.ButtonItem).Checked = False
                End If
                If oCellStyle.TextAlign = TextAlignEnum.LeftBottom Or oCellStyle.TextAlign = TextAlignEnum.CenterBottom Or oCellStyle.TextAlign = TextAlignEnum.RightBottom Then
                    CType(.Items("tbbBottom"), DevComponents.DotNetBar.ButtonItem).Checked = True
                Else
                    CType(.Items("tbbBottom"), DevComponents.DotNetBar.ButtonItem).Checked = False
                End If
                If sText <> "" Then
                    MsgBar(sText, False)
                Else
                    MsgBar("", False)
                End If
            End With
        End With
    End Sub
    ''' <summary>
    ''' Moves the current cell of the active tab's grid to the resolved address. This happens even
    ''' when the address names another grid.
    ''' </summary>
    Public Sub FindLocate(ByVal sLoc As String)
        '找到符合条件的定额或者清单及其第一个子行
        Dim iCol, iRow As Integer

        On Error GoTo ErrHandle
        PlyLocate(sLoc, iCol, iRow)
        ' A 0 column or row from PlyLocate means the address did not resolve, so the cell is left
        ' where it is.
        If iCol = 0 Then Exit Sub
        If iRow = 0 Then Exit Sub
        With msgDisp(miSSTab)
            .Col = iCol
            .Row = iRow
        End With
ErrHandle:
    End Sub
    ''' <summary>
    ''' Resolves an address to a grid cell and returns that cell's value. lCol and lRow are both 0
    ''' when the address cannot be resolved. sEmptyText is set only for an empty cell.
    ''' </summary>
    Private Function PlyLocate(ByVal sLoc As String, _
                                ByRef lCol As Integer, ByRef lRow As Integer, _
                                Optional ByVal Col As Integer = -1, _
                                Optional ByVal Row As Integer = -1, _
                                Optional ByVal msg As C1.Win.C1FlexGrid.C1FlexGrid = Nothing, _
                                Optional ByRef sEmptyText As String = "") As Object
        '找到符号条件的定额或者清单及其第一个子行
        sEmptyText = ""
        Dim i As Integer
        Dim iLen As Integer
        Dim sLeft As String
        Dim vValue As Object
        Try
            ' With no grid given, the active tab's grid is used.
            If msg Is Nothing Then msg = msgDisp(miSSTab)
            lCol = 0
            lRow = 0
            iLen = Len(sLoc)
            ' Upper-casing lets "de!b5" resolve the same way as "DE!B5".
            sLoc = UCase(sLoc)
            ' In this branch the whole string is used as a column key. The row is the given Row,
            ' or the grid's current row when Row is -1.
            If StringType(sLoc, 1) = 0 And iLen < 3 Then
                If Row = -1 Then
                    lRow = msg.Row
                Else
                    lRow = Row
                End If
                If Col = -1 Then
                    lCol = msg.Cols(sLoc).Index
                Else
                    lCol = Col
                End If
            Else
                ' Text before "!" selects the grid. An unknown prefix exits with lCol and lRow
                ' already 0 and returns Nothing.
                i = InStr(sLoc, "!")
                If i <> 0 Then
                    sLeft = UCase(Microsoft.VisualBasic.Left(sLoc, i - 1))
                    Select Case sLeft
                        Case "DE"
                            msg = msgDe
                        Case "CL"
                            msg = msgCl
                        Case "FY"
                            msg = msgFy
                        Case "ZB"
                            msg = msgZb
                        Case "PRINT"
                            msg = msgPrint
                        Case Else
                            Exit Function
                    End Select
                    ' InStr is 1-based. For "DE!B5", i = 3 and Substring(3) leaves "B5".
                    sLoc = sLoc.Substring(i)
                End If
                Dim sColName As String
                sColName = FindASC(sLoc)
                If Col = -1 Then
                    lCol = msg.Cols(sColName).Index
                Else
                    lCol = Col
                End If
                If Row = -1 Then           '行标
                    ' When FindASC returns the whole string, no row was written and the current
                    ' row is used.
                    If sColName = sLoc Then
                        lRow = msg.Row
                    Else
                        ' Whatever follows sColName becomes the row: "B5" with "B" gives "5",
                        ' converted implicitly to 5. Non-numeric text throws and is caught below.
                        lRow = sLoc.Substring(sColName.Length)
                    End If
                Else
                    lRow = Row
                End If
                ' PRINT addresses count one past the grid row, so "PRINT!A3" reads row 2. sLeft is
                ' unset when there is no prefix, so other addresses are unaffected.
                If sLeft = "PRINT" Then lRow -= 1
            End If
            vValue = msg.Item(lRow, lCol)
            ' An empty cell reports "" (two quote characters) for a string column and "0"
            ' otherwise.
            If IsNothing(vValue) Then
                If msg.Cols(lCol).DataType Is GetType(String) Then
                    sEmptyText = """"""
                Else
                    sEmptyText = "0"
                End If
            End If
        Catch ex As Exception
            ' Any failure, such as an unknown column key or an out-of-range row, resets both
            ' outputs to 0 and returns Nothing.
            lCol = 0
            lRow = 0
            vValue = Nothing
        End Try
        PlyLocate = vValue
    End Function
End Class
