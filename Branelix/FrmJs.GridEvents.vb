' Event handlers for the form's grids (msgDe, msgCl, msgFy, msgZb and fgCl) decide which cells may
' be edited, detect real value changes, and trigger lookups and recalculation when the cursor
' leaves an edited cell, plus a PrintOut routine. Work is split across events that share
' form-level flags. ValidateEdit sets mbValueChange to True when nothing changed. AfterEdit arms
' mbAfterSelChange only for real changes. The next AfterSelChange (BeforeSelChange for msgFy)
' disarms the flag and does the work, mostly through Calcs. miCalcFlag carries a decision from
' msgDe_ValidateEdit to msgDe_AfterSelChange about whether the cursor jumps back to the entry row.
Option Strict Off
Option Explicit On
Imports stdole
Imports Calc
Imports System.Data.OleDb
Imports VB = Microsoft.VisualBasic
Partial Public Class FrmJs
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Columns of fgCl whose UserData is 1 are read-only: every edit attempt on them is cancelled.
    ''' </summary>
    Private Sub fgCl_StartEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles fgCl.StartEdit
        If fgCl.Cols(fgCl.Col).UserData = 1 Then
            e.Cancel = True
        End If
    End Sub
    ''' <summary>
    ''' Edits that leave the text unchanged are ignored, so ClChange runs only for real changes.
    ''' </summary>
    Private Sub fgCl_ValidateEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.ValidateEditEventArgs) Handles fgCl.ValidateEdit
        With fgCl
            If .Editor.Text <> fgCl(e.Row, e.Col) Then
                Dim i As Integer
                Dim oldCl As String
                Dim newCl As String
                ' Column 0 is skipped. oldCl holds the row before the edit and newCl holds it after,
                ' both tab-separated in column order.
                For i = 1 To .Cols.Count - 1
                    ' Each string ends with a trailing tab. For example, with cells "a","b","c" in
                    ' columns 1 to 3 and column 2 edited to "x", oldCl is "a\tb\tc\t" and newCl is
                    ' "a\tx\tc\t".
                    oldCl = oldCl & fgCl(e.Row, i) & vbTab
                    If i = e.Col Then
                        newCl = newCl & .Editor.Text & vbTab
                    Else
                        newCl = newCl & fgCl(e.Row, i) & vbTab
                    End If
                Next
                ' The cell is written before ClChange is called, so the grid already holds the new
                ' value during that call.
                fgCl(e.Row, e.Col) = .Editor.Text
                ClChange(oldCl, newCl)
            End If
        End With
    End Sub

    Private Sub msgDe_StartEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles msgDe.StartEdit
        Dim dga As C1.Win.C1FlexGrid.C1FlexGrid
        dga = msgDe
        With dga
            ' The last row of msgDe never accepts direct editing.
            If .Row = .Rows.Count - 1 Then
                e.Cancel = True
                Exit Sub
            End If
            ' Column "M" never opens an editor; Tzxs(-1) runs in its place.
            If dga.Cols(e.Col).Name = "M" Then
                Tzxs(-1)
                e.Cancel = True
                Exit Sub
            ElseIf dga.Cols(e.Col).Name <> "A" And dga(e.Row, iDE_Debh) = "" Then
                e.Cancel = True
                Exit Sub
            End If
        End With
    End Sub
    Private Sub msgDe_ValidateEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.ValidateEditEventArgs) Handles msgDe.ValidateEdit
        Dim dga As C1.Win.C1FlexGrid.C1FlexGrid
        dga = msgDe
        ' mbValueChange = True means "no effective change"; msgDisp_AfterEdit reads it to decide
        ' whether to arm the AfterSelChange processing.
        mbValueChange = False
        If CStr(dga(e.Row, e.Col)) = dga.Editor.Text Then
            mbValueChange = True
            Exit Sub
        End If
        With dga
            If e.Col = iDE_Debh Then
                ' Clearing the code, or changing it on a UserData 3 row, saves the old "D" value
                ' in mdPrvValue, zeroes "D" and recalculates before the row is reworked in
                ' AfterSelChange.
                If dga.Editor.Text = "" Or dga.Rows(e.Row).UserData = 3 Then
                    mdPrvValue = Val(dga(e.Row, "D"))
                    dga(e.Row, "D") = 0
                    Calcs(e.Row, e.Col, -1)
                End If
            ElseIf dga.Cols(e.Col).Name = "D" Then
                ' The editor text is replaced by Lchange's result before the comparison. The
                ' comparison uses Val, so "2" and "2.0" count as equal and are treated as
                ' unchanged.
                dga.Editor.Text = Lchange(msgDe, dga.Editor.Text, -1, -1)
                If Val(dga(e.Row, e.Col)) = Val(dga.Editor.Text) Then
                    mbValueChange = True
                    miCalcFlag = 1         '无计算强行增行,只为提供LeaveCell的
                    Exit Sub
                End If
                If .Rows(e.Row).UserData = 3 Then
                    mdPrvValue = Val(dga(e.Row, "D"))
                    dga(e.Row, "D") = 0
                    Calcs(e.Row, e.Col, -1)
                    ' On a UserData 3 row, a new quantity of 0 is flagged as no change, so
                    ' AfterEdit does not arm AfterSelChange.
                    If Val(dga.Editor.Text) = 0 Then
                        mbValueChange = True
                    End If
                    miCalcFlag = 2         '有计算但非跳行为强制增行,只为提供LeaveCell的
                End If
            End If
        End With
    End Sub
    Private Sub msgFy_ValidateEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.ValidateEditEventArgs) Handles msgFy.ValidateEdit
        Dim dga As C1.Win.C1FlexGrid.C1FlexGrid
        dga = msgFy
        mbValueChange = False
        ' For msgFy only the unchanged check is made; recalculation happens in
        ' msgFy_BeforeSelChange.
        If CStr(dga(e.Row, e.Col)) = dga.Editor.Text Then
            mbValueChange = True
            Exit Sub
        End If
    End Sub
    Private Sub msgDisp_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) _
    Handles msgDe.AfterEdit, msgCl.AfterEdit, msgFy.AfterEdit, msgZb.AfterEdit
        ' Any finished edit in the four grids sets miWorkChange to 1, even when the value did not
        ' change.
        miWorkChange = 1
        If mbValueChange = False Then mbAfterSelChange = True
    End Sub
    Private Sub msgFy_StartEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles msgFy.StartEdit

        ' Blank cells in msgFy cannot be edited.
        If CStr(msgFy(e.Row, e.Col)) = "" Then
            e.Cancel = True
            Exit Sub
        End If
    End Sub

    Private Sub msgDisp_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) _
    Handles msgDe.KeyUp, msgCl.KeyUp, msgFy.KeyUp, msgZb.KeyUp
        Dim dg As C1.Win.C1FlexGrid.C1FlexGrid
        dg = sender
        With dg
            If e.Control And e.KeyCode = Keys.C Then
                ' Ctrl+C copies the grid's current Clip text to the clipboard.
                Clipboard.SetDataObject(.Clip)
            ElseIf .Col = .ColSel And .Row = .RowSel Then
                ' With a single cell selected, any key other than Enter or an arrow key starts
                ' editing, so typing goes straight into the cell.
                If (e.KeyCode <> Keys.Enter) And (e.KeyCode <> Keys.Left) And (e.KeyCode <> Keys.Right) And (e.KeyCode <> Keys.Up) And (e.KeyCode <> Keys.Down) Then
                    .StartEditing()
                End If
            End If
        End With
    End Sub
    Private Sub msgDisp_LeaveCell(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles msgDe.LeaveCell, msgCl.LeaveCell, msgFy.LeaveCell, msgZb.LeaveCell
        Dim dg As C1.Win.C1FlexGrid.C1FlexGrid
        dg = sender
        With dg
            ' miMouseFlag is rebuilt on every cell leave: 2 if the mouse is over column 0, plus 1
            ' if it is over row 0. For example, the top-left fixed cell gives 3.
            If miMouseFlag <> 0 Then miMouseFlag = 0

            If .MouseCol = 0 Then
                miMouseFlag = 2
            End If
            If .MouseRow = 0 Then
                miMouseFlag = miMouseFlag + 1
            End If
        End With
    End Sub
    Private Sub msgDe_AfterSelChange(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RangeEventArgs) Handles msgDe.AfterSelChange
        Dim i As Integer
        Dim iTable As Integer
        Dim iRow As Integer
        Dim sDebh As String
        Dim s As String
        Dim d As DeTableName

        If mbAfterSelChange = False Then Exit Sub
        ' The flag is cleared before .Row and .Col are set below. A selection change raised by
        ' those assignments therefore returns at the guard instead of repeating the lookup.
        mbAfterSelChange = False
        miChange = 1
        With msgDe
            If e.OldRange.c1 = iDE_Debh Then
                sDebh = UCase(.Item(e.OldRange.r1, e.OldRange.c1))
                If sDebh = "" Then
                    ' An emptied code removes the row. If that leaves a UserData 4 row right under
                    ' a UserData 2 row, the row above is passed to RemoveDir.
                    RemoveRow(e.OldRange.r1, False, 1)
                    If .Rows(e.OldRange.r1).UserData = 4 And .Rows(e.OldRange.r1 - 1).UserData = 2 Then
                        RemoveDir(e.OldRange.r1 - 1)
                    End If
                Else
                    .Redraw = False
                    ' A row already filled by a lookup (UserData 1 or 3) is removed; otherwise
                    ' only the typed cell is cleared. Display then returns the row where the code
                    ' is placed.
                    If .Rows(e.OldRange.r1).UserData = 1 Or .Rows(e.OldRange.r1).UserData = 3 Then
                        RemoveRow(e.OldRange.r1, False, 1)
                    Else
                        .Item(e.OldRange.r1, e.OldRange.c1) = ""
                    End If
                    i = Len(sDebh)
                    ' Short codes are padded with zeros after their first two characters. For
                    ' example, with giDebhLen 6, "AB12" becomes "AB" & "00" & "12" = "AB0012".
                    If i < giDebhLen Then
                        sDebh = VB.Left(sDebh, 2) & New String("0", giDebhLen - i) & VB.Mid(sDebh, 3)
                    End If
                    iRow = Display(sDebh)
                    i = SetDeData(sDebh, iRow, iTable)
                    ' A result of zero or less from SetDeData is treated as "code not found": the
                    ' row is dropped and the cursor goes back to the entry row.
                    If i <= 0 Then
                        MsgBox("您指定的定额没有找到!", MsgBoxStyle.Information)
                        RemoveRow(iRow, False, 1)
                        If .Rows(iRow).UserData = 4 And .Rows(iRow - 1).UserData = 2 Then
                            RemoveDir(iRow - 1)
                        End If
                        ' Rows.Count - 2 is the row above the last one, which is where the cursor
                        ' returns for the next entry.
                        .Row = (.Rows.Count - 2)
                    Else
                        ' On success the cursor moves to the "D" column of the new row, scrolling
                        ' if needed, ready for the quantity.
                        .Row = iRow
                        If .Rows(.Row).Visible = False Then .TopRow = iRow
                        .Col = .Cols("D").Index
                        If .Cols("D").Visible = False Then .LeftCol = .Cols("D").Index - 1
                        ' UserData 1 marks the row as filled by a lookup. That makes the row
                        ' eligible for removal on re-entry and for the contDe context menu.
                        .Rows(iRow).UserData = 1
                        If gbMsgAutoCR Then
                            .AutoSizeRows()
                        End If
                        ' When iTable is -1 the current mTableName tables are used. Otherwise the
                        ' tables come from gData.Tables(iTable). Single quotes in the code are doubled
                        ' for the SQL literal.
                        If iTable = -1 Then
                            s = "SELECT " & mTableName.ClTable & ".xmname, " & mTableName.ClTable & ".dy, " & mTableName.ClTable & ".dj, " & mTableName.DataTable & ".data, " & mTableName.DataTable & ".type, " & mTableName.DataTable & ".CLjj, " & mTableName.ClTable & ".Lx FROM " & mTableName.ClTable & "," & mTableName.DataTable & " WHERE(" & mTableName.ClTable & ".clID=" & mTableName.DataTable & ".clID AND " & mTableName.DataTable & ".debh='" & Replace(sDebh, "'", "''") & "')"

                        Else
                            d = gData.Tables(iTable)
                            s = "SELECT " & d.ClTable & ".xmname, " & d.ClTable & ".dy, " & d.ClTable & ".dj, " & d.DataTable & ".data, " & d.DataTable & ".type, " & d.DataTable & ".CLjj, " & d.ClTable & ".Lx FROM " & d.ClTable & "," & d.DataTable & " WHERE(" & d.ClTable & ".clID=" & d.DataTable & ".clID AND " & d.DataTable & ".debh='" & Replace(sDebh, "'", "''") & "')"
                            d = Nothing
                        End If
                        ' FindCLandData receives fgCl, and its return value is stored in the row's
                        ' iDE_Cl cell.
                        .Item(iRow, iDE_Cl) = gData.FindCLandData(sDebh, s, fgCl, Nothing)
                        ToolTip1.SetToolTip(fgCl, .Item(e.OldRange.r1, 0) & "  定额" & sDebh & "的材料")
                    End If
                    .Redraw = True
                End If
            ' Leaving the quantity column recalculates the row, but only when the row has a code.
            ElseIf .Cols(e.OldRange.c1).Name = "D" Then
                If .Item(e.OldRange.r1, iDE_Debh) <> "" Then
                    s = .Item(e.OldRange.r1, e.OldRange.c1)
                    Calcs(e.OldRange.r1, e.OldRange.c1, -1)
                    ToolTip1.SetToolTip(msgDe, "最近输入的定额：" & .Item(e.OldRange.r1, iDE_Debh) & "  " & .Item(e.OldRange.r1, iDE_Xmmc))
                    ' miCalcFlag 2, set in msgDe_ValidateEdit for UserData 3 rows, keeps the
                    ' cursor in place. Any other value sends it back to the code column of the
                    ' entry row.
                    If miCalcFlag <> 2 Then
                        .Row = .Rows.Count - 2
                        If .Rows(.Row).Visible = False Then .TopRow = .Row + 1
                        .Col = iDE_Debh
                        If .Cols("D").Visible = False Then .LeftCol = .Cols("D").Index - 1
                    End If
                End If
                ' The flag is reset here so that a stale value does not affect the next edit.
                miCalcFlag = 0
            End If
        End With
        ' miChange stays 1 only while this handler is reworking the grid.
        miChange = 0
    End Sub
    Private Sub msgCl_AfterSelChange(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RangeEventArgs) Handles msgCl.AfterSelChange
        Dim c As Integer
        Dim r As Integer
        If mbAfterSelChange = False Then Exit Sub
        mbAfterSelChange = False
        r = e.OldRange.r1
        c = e.OldRange.c1
        With msgCl
            .Redraw = False
            ' The type text sets the row's UserData: "调差" gives 2, "汇总调差" gives 4, "汇总" gives 1,
            ' and anything else gives 0. Types 1 and 0 have their Scj value zeroed and
            ' recalculated.
            If e.OldRange.c1 = iCL_Type Then
                If .Item(r, c) = "调差" Then
                    .Rows(r).UserData = 2
                ElseIf .Item(r, c) = "汇总调差" Then
                    .Rows(r).UserData = 4
                Else
                    If .Item(r, c) = "汇总" Then
                        .Rows(r).UserData = 1
                    Else
                        .Rows(r).UserData = 0
                    End If
                    .Item(r, iCL_Scj) = 0
                    Calcs(r, iCL_Scj, -1)
                End If
                If .Item(r, c) = "调差" Or .Item(r, c) = "汇总调差" Then
                    ' For the 2 and 4 types, Scj values are read from gsClScj when it is set,
                    ' otherwise from gsNewClScj. If both are empty, nothing is read.
                    If gsClScj <> "" Then
                        ReadClScj(gsClScj, r)
                    ElseIf gsNewClScj <> "" Then
                        ReadClScj(gsNewClScj, r)
                    End If
                End If
            ElseIf c = iCL_Scj Then
                Calcs(r, c, -1)
            End If
            .Redraw = True
        End With
    End Sub

    Private Sub msgFy_BeforeSelChange(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RangeEventArgs) Handles msgFy.BeforeSelChange
        ' msgFy uses BeforeSelChange, so the Fl column is recalculated while the old cell is still
        ' current.
        If mbAfterSelChange = False Then Exit Sub
        mbAfterSelChange = False
        With msgFy
            If e.OldRange.c1 = iFL_Fl Then
                Calcs(e.OldRange.r1, e.OldRange.c1, -1)
            End If
        End With
    End Sub

    Private Sub msgCl_ComboCloseUp(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles msgCl.ComboCloseUp
        ' A combo selection arms the next AfterSelChange directly, so a type chosen from the list
        ' is applied when the cursor leaves the cell.
        mbAfterSelChange = True
    End Sub

    Private Sub msgCl_StartEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles msgCl.StartEdit
        ' The last two rows of msgCl are never editable.
        If e.Row = msgCl.Rows.Count - 1 Or e.Row = msgCl.Rows.Count - 2 Then
            e.Cancel = True
        End If
    End Sub

    Private Sub msgDe_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles msgDe.MouseUp
        If e.Button = MouseButtons.Right Then
            With msgDe

                ' The contDe menu appears only for rows filled by a lookup (UserData 1 or 3).
                If .Rows(.Row).UserData = 1 Or .Rows(.Row).UserData = 3 Then
                    Dim c As DevComponents.DotNetBar.ButtonItem
                    c = frmM.DotNetBar1.ContextMenus.Item("contDe")
                    c.Displayed = False
                    c.PopupMenu(Control.MousePosition)
                End If
            End With
        End If
    End Sub

    Private Sub msgCl_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles msgCl.MouseUp
        If e.Button = MouseButtons.Right Then
            Dim c As DevComponents.DotNetBar.ButtonItem
            c = frmM.DotNetBar1.ContextMenus.Item("contCl")
            c.Displayed = False
            c.PopupMenu(Control.MousePosition)
        End If
    End Sub
    Private Sub fgCl_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles fgCl.MouseUp
        If e.Button = MouseButtons.Right Then
            With msgDe

                ' The check uses msgDe's current row, not fgCl's, because fgCl shows the materials
                ' of that msgDe row.
                If .Rows(.Row).UserData = 1 Or .Rows(.Row).UserData = 3 Then
                    Dim c As DevComponents.DotNetBar.ButtonItem
                    c = frmM.DotNetBar1.ContextMenus.Item("contDeCl")
                    c.Displayed = False
                    c.PopupMenu(Control.MousePosition)
                End If
            End With

        End If

    End Sub

    Function PrintOut(Optional ByVal sName As String = "", Optional ByVal ViewOut As Integer = 0) As Boolean
        Dim oldBottom As Integer
        Dim ShowFlag As Integer
        Dim oldTop As Integer
        Dim c As Integer
        ' With no sheet name given, the name is chosen by the active tab (miSSTab 0 to 3). Any
        ' other tab value leaves sName empty.
        If sName = "" Then
            With gWork
                If miSSTab = 0 Then
                    sName = .shtBranelix
                ElseIf miSSTab = 1 Then
                    Dim f As New frmSelectSheet
                    f.ShowDialog()
                    ' On tab 1, msData after the frmSelectSheet dialog chooses the sheet: "1"
                    ' selects shtCltc, and anything else selects shtClhz.
                    If msData = "1" Then
                        sName = .shtCltc
                    Else
                        sName = .shtClhz
                    End If
                ElseIf miSSTab = 2 Then
                    sName = .shtFyqd
                ElseIf miSSTab = 3 Then

                    sName = .shtBzsm
                End If
            End With
        End If
        ' A True result from PrintOutStart ends PrintOut before anything is printed.
        If PrintOutStart(sName, oldTop, oldBottom) Then
            Exit Function
        End If
        With msgPrint
            .PrintParameters.PrintDocument.PrinterSettings = msgPrintersetting
            .PrintParameters.PrintDocument.DefaultPageSettings = msgPageSetting
            ' A nonzero ViewOut passes 16 to PrintGrid; otherwise ShowFlag stays 0.
            If ViewOut Then ShowFlag = 16
            .PrintGrid(gWork.NoPathName, ShowFlag, "", "")
        End With
        PrintOutEnd(msgDisp(c), oldTop, oldBottom)
    End Function
End Class
