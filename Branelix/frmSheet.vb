''' <summary>
''' Edits a sheet template in two C1FlexGrid grids: msgSheet holds the body layout with free cell
''' merging, and msgText holds reference rows whose cells are picked from the cboMsg combo laid over
''' the cell. Choosing a sheet type in cboType resets both grids to a preset size and loads the
''' matching column code list. A row UserData of 1 marks a reference row: it gets the combo overlay,
''' blocks merging and is skipped by CreateID numbering. The column insert, delete, resize and
''' scroll handlers keep the two grids' column counts, widths and first visible column in step.
''' SaveSheet writes a binary .sht file through a temp file and OpenSheet reads the same field order
''' back, so the two must change together; ExecuteCommand dispatches toolbar commands sent from
''' outside the form.
''' </summary>
Public Class frmSheet : Inherits System.Windows.Forms.Form
	Const miCols As Short = 22
	Const miRows As Short = 8

	Const ms_Text As String = "Text"
	''' <summary>
	''' Space-separated column codes, split in frmSheet_Load into the lists that cboMsg offers for
	''' each reference type; ms_yDe gives 15 items, ID plus A to N.
	''' </summary>
	Const ms_yDe As String = "ID A B C D E F G H I J K L M N"
	Const ms_yCl As String = "ID A B C D E F G H I J"
	Const ms_yFy As String = "A B C D E"

	''' <summary>
	''' Legend text shown in labMsg for each reference type; the codes it explains are the ones in
	''' the matching code list above.
	''' </summary>
	Const ms_yDe1 As String = "引用定额：ID-序号 A-定额编号 B-项目名称 C-主单位 D-工程量 E-基价 F-人工费 G-材料费 H-机械费 I-总基价 J-总人工费 K-总材料费 L-总机械费 M-调整系数 N-备注"
	Const ms_yCl1 As String = "引用材料：ID-序号 A-状态 B-材料名称 C-单位 D-单价 E-数量 F-市场价 G-差价 H-合计 I-备注 J-材料来源"
	Const ms_yFy1 As String = "引用费率：A-序号 B-费用名称 C-计算公式 D-费率（%） E-费用金额（元）"

	''' <summary>
	''' ms_YY holds display labels and ms_YY1 holds field keys, paired by position: cboYY shows the
	''' labels and its SelectedIndex picks the key from msYY1, so both strings need the same count
	''' and order of words.
	''' </summary>
	Const ms_YY As String = "工程名称 工程地址 地区类别 编制日期 总页数 当前页号 工程类型 工程类别 结构类型 取费级别 取费级别档 建设单位 施工单位 建筑面积 人工费合计 材料费合计 机械费合计 基价合计 钢筋砼增值税 木门窗增值税 金属构件增值税 材料调差合价 施工图号 合同 使用定额 其它 说明 材料价格 临设摊销费 工程造价 钢材用量 木材用量 圆木用量 水泥用量"
	Const ms_YY1 As String = "name gcdz dqlb date pages page gclx gclb jglx qfjb qfjb1 jsdw sgdw jzmj y_rg y_cl y_jx y_jj y_gjt y_mm y_js c_hj z_sgth z_ht z_syde z_qt z_sm z_cljg f_lstxf f_cj c_gc c_mc c_ym c_sn"

	''' <summary>
	''' When miChange is 1, txtFormatDisp leaves the toolbar untouched.
	''' </summary>
	Public miChange As Short
	Public miMouseFlag As Short
	Public msData As String

	Dim msDe() As String
	Dim msCl() As String
	Dim msFy() As String
	Dim msYY() As String
	Dim msYY1() As String
	''' <summary>
	''' The last grid or text box that lost focus, set by Obj_Leave; cboYY inserts its field key
	''' into this control.
	''' </summary>
	Dim mObj As Object
	Dim PrvWidth As Integer
	Dim PrvHeight As Integer

	''' <summary>
	''' Splits every code string before cboType gets an index, because setting that index raises
	''' cboType_SelectedIndexChanged, which reads msDe at once.
	''' </summary>
	Private Sub frmSheet_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		Call IsXP(Me)
		msDe = Split(ms_yDe, " ", -1, CompareMethod.Binary)
		msCl = Split(ms_yCl, " ", -1, CompareMethod.Binary)
		msFy = Split(ms_yFy, " ", -1, CompareMethod.Binary)

		msYY = Split(ms_YY, " ", -1, CompareMethod.Binary)
		msYY1 = Split(ms_YY1, " ", -1, CompareMethod.Binary)

		cboYY.Items.AddRange(msYY)

		With cboType
			.Items.Add("预算表")
			.Items.Add("材料调差表")
			.Items.Add("费用取定表")
			.Items.Add("编制说明（或非引用表）")
			.Items.Add("预算表(材料在下)")
			.Items.Add("材料汇总表")
			.Items.Add("预算表(材料在右)")
			' Changing the index from -1 to 0 fires cboType_SelectedIndexChanged, which builds the
			' default grid layout.
			.SelectedIndex = 0
		End With

		txtCaption.TextAlign = HorizontalAlignment.Center
		txtDir2.TextAlign = HorizontalAlignment.Center
		txtDir3.TextAlign = HorizontalAlignment.Right

		txtEnd2.TextAlign = HorizontalAlignment.Center
		txtEnd3.TextAlign = HorizontalAlignment.Right

		With msgSheet
			' With free merging, adjacent cells that hold equal content are drawn as one; HB and
			' NotHB merge and split cells by writing values.
			.AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
			.Styles.Normal.WordWrap = True
			.Styles.Fixed.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
		End With

		With msgText
			.Styles.Normal.WordWrap = True
			.Styles.Fixed.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
		End With
	End Sub

	''' <summary>
	''' Resets both grids for the chosen sheet type. Counts include the fixed row 0 and column 0:
	''' for type 0, msgSheet gets 10 columns, which CreateID labels as the ID column plus A to I,
	''' and msgText gets a header row plus one reference row.
	''' </summary>
	Private Sub cboType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboType.SelectedIndexChanged
		Dim i As Integer
		With msgSheet
			.Clear()

			' Inside this nested With block the dots refer to msgText; outside it they refer to
			' msgSheet again. Clearing UserData makes every old row an ordinary numbered row
			' before the new layout marks its reference rows.
			With msgText
				.Clear()
				For i = 1 To .Rows.Count - 1
					.Rows(i).UserData = 0
				Next
			End With

			cboMsg.Items.Clear()
			cboMsg.Visible = False

			' Types 1 and 5 share the material layout. Types 4 and 6 get two reference rows: row 1
			' uses the msDe codes and row 2 uses the msCl codes, which is the split
			' msgText_AfterRowColChange keeps. Type 3 has no reference rows, so cboMsg stays
			' empty.
			Select Case cboType.SelectedIndex
				Case 0
					.Cols.Count = 10
					.Rows.Count = 4
					With msgText
						.Cols.Count = 10
						.Rows.Count = 2
						.Item(1, 0) = "引用定额"
						.Rows(1).UserData = 1
					End With
					cboMsg.Items.AddRange(msDe)
					labMsg.Text = ms_yDe1
					Call CreateID(msgSheet)
					Call CreateID(msgText)
					txtOneTwo.Enabled = False
				Case 1, 5
					.Cols.Count = 5
					.Rows.Count = 3
					With msgText
						.Cols.Count = 5
						.Rows.Count = 2
						.Item(1, 0) = "引用材料"
						.Rows(1).UserData = 1
					End With
					cboMsg.Items.AddRange(msCl)
					labMsg.Text = ms_yCl1
					Call CreateID(msgSheet)
					Call CreateID(msgText)
					txtOneTwo.Enabled = True
				Case 2
					.Cols.Count = 6
					.Rows.Count = 3
					With msgText
						.Cols.Count = 6
						.Rows.Count = 2
						.Item(1, 0) = "引用费用"
						.Rows(1).UserData = 1
					End With
					cboMsg.Items.AddRange(msFy)
					labMsg.Text = ms_yFy1
					Call CreateID(msgSheet)
					Call CreateID(msgText)
					txtOneTwo.Enabled = True
				Case 3
					.Cols.Count = 3
					.Rows.Count = 7
					With msgText
						.Cols.Count = 3
						.Rows.Count = 4
					End With
					labMsg.Text = ""
					Call CreateID(msgSheet)
					Call CreateID(msgText)
					txtOneTwo.Enabled = False
				Case 4, 6
					.Cols.Count = 10
					.Rows.Count = 5
					With msgText
						.Cols.Count = 10
						.Rows.Count = 3
						.Item(1, 0) = "引用定额"
						.Item(2, 0) = "引用材料"
						.Rows(1).UserData = 1
						.Rows(2).UserData = 1
					End With
					labMsg.Text = "引用定额：ID-序号 A-定额编号 B-项目名称 C-主单位 D-工程量 E-基价 F-人工费 G-材料费 H-机械费 I-总基价 J-总人工费 K-总材料费 L-总机械费 M-调整系数 N-备注" & vbCrLf & "引用材料：ID-序号 A-状态 B-材料名称 C-单位 D-单价 E-数量 F-市场价 G-差价 H-合计 I-备注 J-材料来源"
					Call CreateID(msgSheet)
					Call CreateID(msgText)
					txtOneTwo.Enabled = False
			End Select

			' Type 3 has no legend, so msgText grows by the label's height over the empty labMsg;
			' the other types shrink it back. The Bottom/Top checks stop it from growing or
			' shrinking twice when the type changes more than once.
			If cboType.SelectedIndex = 3 Then
				If msgText.Bottom < labMsg.Top Then
					msgText.Height += labMsg.Height
				End If
			Else
				If msgText.Bottom > labMsg.Top Then
					msgText.Height -= labMsg.Height
				End If
			End If

			' AllowMerging is set per row and column, so it must be set again after the counts
			' change.
			Call MergeCell()
		End With
	End Sub

	''' <summary>
	''' On msgText the menu appears only outside reference rows, with the merge items disabled; on
	''' msgSheet both merge items are enabled.
	''' </summary>
	Private Sub msg_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles msgSheet.MouseUp, msgText.MouseUp
		If e.Button = System.Windows.Forms.MouseButtons.Right Then
			If DirectCast(sender, C1.Win.C1FlexGrid.C1FlexGrid).Name.ToLower = "msgtext" Then
				With msgText
					If .Row > 0 Then
						If CInt(.Rows(.Row).UserData) <> 1 Then
							'显示右键菜单－单元格！
							frmM.DotNetBar1.ContextMenus("contSheet").SubItems("tbbHB").Enabled = False
							frmM.DotNetBar1.ContextMenus("contSheet").SubItems("tbbNotHB").Enabled = False
							With CType(frmM.DotNetBar1.ContextMenus("contSheet"), DevComponents.DotNetBar.ButtonItem)
								.Displayed = False
								.PopupMenu(MousePosition)
							End With
						End If
					End If
				End With
			Else
				frmM.DotNetBar1.ContextMenus("contSheet").SubItems("tbbHB").Enabled = True
				frmM.DotNetBar1.ContextMenus("contSheet").SubItems("tbbNotHB").Enabled = True
				With CType(frmM.DotNetBar1.ContextMenus("contSheet"), DevComponents.DotNetBar.ButtonItem)
					.Displayed = False
					.PopupMenu(MousePosition)
				End With
			End If
		End If
	End Sub

	''' <summary>
	''' Copies the current cell's font and alignment onto the main toolbar. With On Error Resume
	''' Next any failing line is skipped, so a missing item or style leaves that button as it was.
	''' </summary>
	Private Sub msg_RowColChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles msgSheet.RowColChange, msgText.RowColChange
		On Error Resume Next
		Dim oStyle As C1.Win.C1FlexGrid.CellStyle
		Dim i, j As Integer
		Dim oData As Object

		Dim msg As C1.Win.C1FlexGrid.C1FlexGrid
		msg = DirectCast(sender, C1.Win.C1FlexGrid.C1FlexGrid)

		i = msg.Row
		j = msg.Col
		' The cell's own style comes first; the display style is the fallback and includes the
		' row, column and grid defaults.
		If msg.GetCellStyle(i, j) IsNot Nothing Then
			oStyle = msg.GetCellStyle(i, j)
		Else
			oStyle = msg.GetCellStyleDisplay(msg.Row, msg.Col)
		End If

		Dim oToolBar As DevComponents.DotNetBar.Bar
		oData = msg.Item(msg.Row, msg.Col)
		If Not IsNothing(oData) Then
			MsgBar(oData.ToString, False)
		Else
			MsgBar("", False)
		End If
		msg = Nothing

		oToolBar = frmM.DotNetBar1.Bars("toolbarMain")
		CType(oToolBar.Items("cboSize"), DevComponents.DotNetBar.ComboBoxItem).ControlText = oStyle.Font.Size
		CType(oToolBar.Items("cboFont"), DevComponents.DotNetBar.ComboBoxItem).ControlText = oStyle.Font.Name
		CType(oToolBar.Items("tbbH"), DevComponents.DotNetBar.ButtonItem).Checked = IIf(oStyle.Font.Bold, True, False)
		CType(oToolBar.Items("tbbX"), DevComponents.DotNetBar.ButtonItem).Checked = IIf(oStyle.Font.Italic, True, False)
		CType(oToolBar.Items("tbbXH"), DevComponents.DotNetBar.ButtonItem).Checked = IIf(oStyle.Font.Underline, True, False)
		' Each of the nine TextAlign values sets one horizontal and one vertical button; for
		' example CenterTop checks tbbCent and tbbTop and clears the other four.
		If oStyle.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftBottom _
		   Or oStyle.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter _
		   Or oStyle.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftTop Then
			CType(oToolBar.Items("tbbLeft"), DevComponents.DotNetBar.ButtonItem).Checked = True
		Else
			CType(oToolBar.Items("tbbLeft"), DevComponents.DotNetBar.ButtonItem).Checked = False
		End If

		If oStyle.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterBottom _
		   Or oStyle.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter _
		   Or oStyle.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterTop Then
			CType(oToolBar.Items("tbbCent"), DevComponents.DotNetBar.ButtonItem).Checked = True
		Else
			CType(oToolBar.Items("tbbCent"), DevComponents.DotNetBar.ButtonItem).Checked = False
		End If

		If oStyle.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightBottom _
		   Or oStyle.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter _
		   Or oStyle.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightTop Then
			CType(oToolBar.Items("tbbRight"), DevComponents.DotNetBar.ButtonItem).Checked = True
		Else
			CType(oToolBar.Items("tbbRight"), DevComponents.DotNetBar.ButtonItem).Checked = False
		End If

		If oStyle.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftTop _
		   Or oStyle.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterTop _
		   Or oStyle.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightTop Then
			CType(oToolBar.Items("tbbTop"), DevComponents.DotNetBar.ButtonItem).Checked = True
		Else
			CType(oToolBar.Items("tbbTop"), DevComponents.DotNetBar.ButtonItem).Checked = False
		End If

		If oStyle.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter _
		   Or oStyle.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter _
		   Or oStyle.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter Then
			CType(oToolBar.Items("tbbCent1"), DevComponents.DotNetBar.ButtonItem).Checked = True
		Else
			CType(oToolBar.Items("tbbCent1"), DevComponents.DotNetBar.ButtonItem).Checked = False
		End If

		If oStyle.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftBottom _
		   Or oStyle.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterBottom _
		   Or oStyle.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightBottom Then
			CType(oToolBar.Items("tbbBottom"), DevComponents.DotNetBar.ButtonItem).Checked = True
		Else
			CType(oToolBar.Items("tbbBottom"), DevComponents.DotNetBar.ButtonItem).Checked = False
		End If
		oToolBar = Nothing
	End Sub

	''' <summary>
	''' On a reference row, places cboMsg over the new cell. GetCellRect is measured inside the
	''' grid, so adding msgText's Left and Top moves the combo into the coordinates of the grid's
	''' container.
	''' </summary>
	Private Sub msgText_AfterRowColChange(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RangeEventArgs) Handles msgText.AfterRowColChange
		On Error GoTo L0
		Dim r As Rectangle
		With msgText
			r = .GetCellRect(e.NewRange.r1, e.NewRange.c1, False)
			If CInt(.Rows(e.NewRange.r1).UserData) = 1 Then
				cboMsg.Left = r.Left + .Left + 1
				cboMsg.Top = r.Top + .Top + 1
				cboMsg.Width = r.Width + 1
				cboMsg.Height = r.Height
				cboMsg.Visible = True
				' For types 4 and 6 the list is rebuilt only when the row changes: the last row
				' gets the msCl codes and the row above it gets the msDe codes.
				If cboType.SelectedIndex = 4 Or cboType.SelectedIndex = 6 Then
					If e.NewRange.r1 <> e.OldRange.r1 Then
						cboMsg.Items.Clear()
						If e.NewRange.r1 = .Rows.Count - 1 Then
							cboMsg.Items.AddRange(msCl)
						Else
							cboMsg.Items.AddRange(msDe)
						End If
					End If
				End If
				' The combo shows the cell's current value; cboMsg_Leave writes the edited text
				' back.
				cboMsg.Text = .Item(e.NewRange.r1, e.NewRange.c1)
			Else
				cboMsg.Visible = False
			End If
		End With
' Any error jumps here, leaving the combo as it was.
L0:
	End Sub

	''' <summary>
	''' Copies the resized width to the same column index in the other grid, so the two grids'
	''' columns stay aligned; on a msgText reference row the combo is widened to match.
	''' </summary>
	Private Sub msg_AfterResizeColumn(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles msgSheet.AfterResizeColumn, msgText.AfterResizeColumn
		Dim r, c As Integer
		If DirectCast(sender, C1.Win.C1FlexGrid.C1FlexGrid).Name.ToLower = "msgtext" Then
			With msgText
				'上面的Sheet与下面的msgText区域复制格式
				r = .Row
				c = e.Col

				If CInt(.Rows(r).UserData) = 1 Then
					Dim rCell As Rectangle = .GetCellRect(r, c, False)
					cboMsg.Width = rCell.Width + 1
				End If

				msgSheet.Cols(c).Width = .Cols(c).Width
			End With

		Else
			r = msgSheet.Row
			c = e.Col

			'上面的Sheet与下面的msgText区域复制格式
			msgText.Cols(c).Width = msgSheet.Cols(c).Width

		End If
	End Sub

	''' <summary>
	''' Only the combo's height follows the resized row; row heights are not copied to msgSheet,
	''' because the two grids have different rows.
	''' </summary>
	Private Sub msgtext_AfterResizeRow(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles msgText.AfterResizeRow
		'上面的Sheet与下面的msgText区域复制格式
		Dim r, c As Integer
		With Me.msgText
			r = .Row
			c = .Col

			If CInt(.Rows(r).UserData) = 1 Then
				Dim rCell As Rectangle = .GetCellRect(r, c, False)
				cboMsg.Height = rCell.Height
			End If
		End With

	End Sub

	''' <summary>
	''' Text boxes have horizontal alignment only, so the vertical alignment buttons keep their
	''' previous state.
	''' </summary>
	Private Sub txtFormatDisp(ByVal txtObj As System.Windows.Forms.TextBox)
		Dim oToolBar As DevComponents.DotNetBar.Bar

		If miChange = 1 Then Exit Sub

		On Error Resume Next
		oToolBar = frmM.DotNetBar1.Bars("toolbarMain")

		CType(oToolBar.Items("cboSize"), DevComponents.DotNetBar.ComboBoxItem).ControlText = txtObj.Font.Size
		CType(oToolBar.Items("cboFont"), DevComponents.DotNetBar.ComboBoxItem).ControlText = txtObj.Font.Name

		CType(oToolBar.Items("tbbH"), DevComponents.DotNetBar.ButtonItem).Checked = IIf(txtObj.Font.Bold, True, False)
		CType(oToolBar.Items("tbbX"), DevComponents.DotNetBar.ButtonItem).Checked = IIf(txtObj.Font.Italic, True, False)
		CType(oToolBar.Items("tbbXH"), DevComponents.DotNetBar.ButtonItem).Checked = IIf(txtObj.Font.Underline, True, False)

		If txtObj.TextAlign = HorizontalAlignment.Left Then
			CType(oToolBar.Items("tbbLeft"), DevComponents.DotNetBar.ButtonItem).Checked = True
		Else
			CType(oToolBar.Items("tbbLeft"), DevComponents.DotNetBar.ButtonItem).Checked = False
		End If
		If txtObj.TextAlign = HorizontalAlignment.Center Then
			CType(oToolBar.Items("tbbCent"), DevComponents.DotNetBar.ButtonItem).Checked = True
		Else
			CType(oToolBar.Items("tbbCent"), DevComponents.DotNetBar.ButtonItem).Checked = False
		End If
		If txtObj.TextAlign = HorizontalAlignment.Right Then
			CType(oToolBar.Items("tbbRight"), DevComponents.DotNetBar.ButtonItem).Checked = True
		Else
			CType(oToolBar.Items("tbbRight"), DevComponents.DotNetBar.ButtonItem).Checked = False
		End If

		oToolBar = Nothing
	End Sub

	Private Sub txtDir_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCaption.Enter, txtDir1.Enter, txtDir2.Enter, txtDir3.Enter, txtEnd1.Enter, txtEnd2.Enter, txtEnd3.Enter
		Call txtFormatDisp(sender)
	End Sub

	''' <summary>
	''' Inserts an empty row at the cursor's row index in the given grid, then renumbers the ID
	''' column.
	''' </summary>
	Private Sub InsRow(ByVal msg As C1.Win.C1FlexGrid.C1FlexGrid)
		With msg
			.AddItem("", .Row)
			.Rows(.Row - 1).AllowMerging = True
		End With
		Call CreateID(msg)
	End Sub

	''' <summary>
	''' Appends a column to both grids so their counts stay equal; for example going from 10 to 11
	''' columns gives the new column 10 the header J.
	''' </summary>
	Private Sub InsCol()
		With msgSheet
			.Cols.Count = .Cols.Count + 1
			.Cols(.Cols.Count - 1).AllowMerging = True
		End With
		With msgText
			.Cols.Count = .Cols.Count + 1
		End With
		Call CreateID(msgSheet)
		Call CreateID(msgText)
	End Sub

	''' <summary>
	''' Inserts at msgSheet's current column index in both grids, so msgText's columns shift the
	''' same way.
	''' </summary>
	Private Sub InsColAtCursor()
		Dim c As Integer
		With msgSheet
			c = .Col
			.Cols.Insert(c)
			.Cols(c).AllowMerging = True
		End With
		With msgText
			.Cols.Insert(c)
		End With
		Call CreateID(msgSheet)
		Call CreateID(msgText)
	End Sub

	''' <summary>
	''' Row 0 is the fixed header, so a cursor on it removes nothing.
	''' </summary>
	Private Sub DelRow(ByVal msg As C1.Win.C1FlexGrid.C1FlexGrid)
		With msg
			If .Row > 0 Then
				.Rows.Remove(.Row)
				Call CreateID(msg)
			End If
		End With
	End Sub

	Private Sub DelColAtCursor()
		Dim c As Integer
		With msgSheet
			c = .Col
			.Cols.Remove(c)
		End With
		With msgText
			.Cols.Remove(c)
		End With
		Call CreateID(msgSheet)
		Call CreateID(msgText)
	End Sub

	''' <summary>
	''' Drops the last column of each grid and relabels the headers.
	''' </summary>
	Private Sub DelCol()
		With msgSheet
			.Cols.Count = .Cols.Count - 1
		End With
		With msgText
			.Cols.Count = .Cols.Count - 1
		End With

		Call CreateID(msgSheet)
		Call CreateID(msgText)
	End Sub

	''' <summary>
	''' Merges msgSheet's selection by writing one value into every selected cell, which free
	''' merging then draws as a single cell. The selection is refused if any of its rows is a
	''' reference row.
	''' </summary>
	Private Sub HB()
		Dim i, j As Integer
		Dim s As String
		With msgSheet
			' Scans row by row, then column by column, for the first non-empty cell; for a
			' selection of B2:C3 in which only C3 holds text, s becomes C3's text.
			For i = Math.Min(.Row, .RowSel) To Math.Max(.Row, .RowSel)
				If CInt(.Rows(i).UserData) = 1 Then
					MsgBox("合并单元格中包含了引用，所以不能合并！", MsgBoxStyle.Critical)
					Exit Sub
				End If
				For j = Math.Min(.Col, .ColSel) To Math.Max(.Col, .ColSel)
					s = .Item(i, j)
					If s <> "" Then
						Exit For
					End If
				Next
				If s <> "" Then Exit For
			Next

			If s = "" Then
				' With every cell empty the user is asked for text; cancelling gives an empty
				' string, and that is what gets written.
				s = InputBox("请输入内容：")
			End If

			Dim oCR As C1.Win.C1FlexGrid.CellRange = .GetCellRange(.Row, .Col, .RowSel, .ColSel)
			oCR.Data = s
		End With
	End Sub

	''' <summary>
	''' Splits the merged block under the cursor: clearing all of its cells makes their contents
	''' differ, then the cursor's value is put back into that one cell. For example B2:D2 all
	''' holding the same value keeps it only in the cursor cell.
	''' </summary>
	Private Sub NotHB()
		Dim oCR As C1.Win.C1FlexGrid.CellRange = msgSheet.GetMergedRange(msgSheet.Row, msgSheet.Col)
		Dim o_Data As Object
		o_Data = msgSheet.Item(msgSheet.Row, msgSheet.Col)
		oCR.Data = Nothing
		msgSheet.Item(msgSheet.Row, msgSheet.Col) = o_Data
	End Sub

	''' <summary>
	''' Keeps the value between 1 and 3 by rewriting the text, which raises this handler again with
	''' the new value. For example "abc" gives 0, becomes "1" and disables the options; "5" becomes
	''' "3" and enables them. Option1 and Option2 are enabled only for 2 or 3.
	''' </summary>
	Private Sub txtOneTwo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtOneTwo.TextChanged
		Dim v As Short

		v = Val(txtOneTwo.Text)

		If v <= 0 Then
			v = 0
			txtOneTwo.Text = "1"
		End If
		If v > 3 Then
			txtOneTwo.Text = "3"
		End If

		If v < 2 Then
			Frame1.Enabled = False
			Option1.Enabled = False
			Option2.Enabled = False
		Else
			Frame1.Enabled = True
			Option1.Enabled = True
			Option2.Enabled = True
		End If
	End Sub

	''' <summary>
	''' Inserts the selected field key, wrapped in backticks, into the control that last lost focus;
	''' clicking cboYY is what makes that control lose focus. Picking the first label appends
	''' `name`. For a grid, the key goes into its current cell.
	''' </summary>
	Private Sub cboYY_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboYY.SelectedIndexChanged
		Dim txt As System.Windows.Forms.TextBox
		Dim msg As C1.Win.C1FlexGrid.C1FlexGrid

		If TypeOf (mObj) Is System.Windows.Forms.TextBox Then
			txt = mObj
			txt.Text = txt.Text & "`" & msYY1(cboYY.SelectedIndex) & "`"
			txt.Focus()
			txt = Nothing
		ElseIf TypeOf (mObj) Is C1.Win.C1FlexGrid.C1FlexGrid Then
			msg = mObj
			With msg
				.Item(.Row, .Col) = CStr(.Item(.Row, .Col)) & "`" & msYY1(cboYY.SelectedIndex) & "`"
			End With
			msg.Focus()
			msg = Nothing
		End If
	End Sub

	''' <summary>
	''' Records the control so cboYY_SelectedIndexChanged knows where to insert.
	''' </summary>
	Private Sub Obj_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles msgSheet.Leave, msgText.Leave, txtCaption.Leave, txtDir1.Leave, txtDir2.Leave, txtDir3.Leave, txtEnd1.Leave, txtEnd2.Leave, txtEnd3.Leave
		mObj = sender
		If TypeOf (sender) Is C1.Win.C1FlexGrid.C1FlexGrid Then
			MsgBar("", False)
		End If
	End Sub

	''' <summary>
	''' Returns 0 when saved, 1 when not saved (No, or no file name) and 2 on Cancel, of the
	''' question or of the file dialog; frmSheet_Closing cancels the close on 2. iMsg 0 asks first,
	''' any other value saves without asking, and 2 always asks for a path.
	''' </summary>
	Public Function SaveSheet(Optional ByVal iMsg As Short = 0) As Short
		Dim i As Integer
		Dim ii As Integer
		Dim sName As String
		Dim sTmpName As String
		Dim sMsg As String
		Dim h As System.IO.FileStream
		Dim b As System.IO.BinaryWriter
		Dim j As Integer
		Dim l, k As Integer
		Dim m As String

		sName = Me.Text

		If iMsg = 0 Then
			sMsg = "是否保存表格 " & sName & "？"
			i = MsgBox(sMsg, MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel)
		Else
			i = MsgBoxResult.Yes
		End If

		Select Case i
			Case MsgBoxResult.Yes
				' After a save Me.Text holds the file path, so a caption that still starts with 表
				' has no path yet and the dialog is shown; iMsg 2 shows the dialog every time.
				If Strings.Left(Me.Text, 1) = "表" Or iMsg = 2 Then
					sMsg = "表格文件 (*.sht)|*.sht"
					With Me.SaveFileDlg
						.InitialDirectory = gsPathName & "\sheet"
						.FileName = sName
						.Filter = sMsg
						.FilterIndex = 1
						.DefaultExt = "SHT"
						ii = .ShowDialog()
						If ii = Windows.Forms.DialogResult.OK Then
							sName = .FileName
						Else
							SaveSheet = 2
							' Leaves with 2 without writing anything.
							Exit Select
						End If
					End With
				Else
					sName = Me.Text
				End If

				If sName <> "" Then
					'如果以前有同名文件
					sTmpName = sName & ".tmp"

					If Dir(sTmpName, FileAttribute.Normal) <> "" Then
						Kill(sTmpName)
					End If

					' CreateNew fails if the file exists, which is why a leftover .tmp file is
					' deleted first.
					h = New System.IO.FileStream(sTmpName, IO.FileMode.CreateNew)
					b = New System.IO.BinaryWriter(h)
					' Field order: signature, seven header and footer texts, type index, txtOneTwo
					' value, Option1, msgSheet data, msgText data, chkNoBK; OpenSheet reads them
					' in exactly this order.
					b.Write("SHT1.0")
					Dim obj As New msgFormat
					b.Write(obj.GetCell(Me.txtCaption, -1, -1))
					b.Write(obj.GetCell(Me.txtDir1, -1, -1))
					b.Write(obj.GetCell(Me.txtDir2, -1, -1))
					b.Write(obj.GetCell(Me.txtDir3, -1, -1))
					b.Write(obj.GetCell(Me.txtEnd1, -1, -1))
					b.Write(obj.GetCell(Me.txtEnd2, -1, -1))
					b.Write(obj.GetCell(Me.txtEnd3, -1, -1))
					j = Me.cboType.SelectedIndex
					b.Write(j)
					' txtOneTwo_TextChanged keeps this text's Val between 1 and 3.
					b.Write(CInt(Val(Me.txtOneTwo.Text)))
					b.Write(Me.Option1.Checked)

					With msgSheet
						' The counts exclude the fixed row and column, so a grid with 4 rows and
						' 10 columns writes l = 3 and k = 9.
						l = .Rows.Count - 1
						k = .Cols.Count - 1
						b.Write(l)
						b.Write(k)
						For i = 1 To l
							b.Write(.Rows(i).Height)
						Next
						For i = 1 To k
							b.Write(.Cols(i).Width)
						Next

						' Each cell is followed by "|", so the string ends with "|": 3 by 9 cells
						' give 27 values, and Split on load yields 28 parts, the last one empty.
						m = ""
						For ii = 1 To l
							For i = 1 To k
								m = m & obj.GetCell(msgSheet, ii, i) & "|"
							Next
						Next
						b.Write(m)
					End With
					' For msgText only the row count and heights are written; the column loop uses
					' msgSheet's k, which relies on the two grids having equal column counts, and
					' OpenSheet copies msgSheet's widths.
					With msgText
						l = .Rows.Count - 1
						b.Write(l)
						For i = 1 To l
							b.Write(.Rows(i).Height)
						Next

						m = ""
						For ii = 1 To .Rows.Count - 1
							For i = 1 To k
								' Type 3 writes cells through GetCell like msgSheet does; the
								' other types write only the cell text.
								If j = 3 Then
									m = m & obj.GetCell(msgText, ii, i) & "|"
								Else
									m = m & .Item(ii, i) & "|"
								End If
							Next
						Next

						b.Write(m)
					End With

					b.Write(Me.chkNoBK.Checked)

					b.Close()
					h.Close()

					' Deletes the old file so the temp file can be renamed into its place.
					If Dir(sName) <> "" Then
						Kill(sName)
					End If
					Rename(sTmpName, sName)
					Me.Text = sName
					SaveSheet = 0
				Else
					SaveSheet = 1
				End If

			Case MsgBoxResult.No
				SaveSheet = 1

			Case MsgBoxResult.Cancel
				SaveSheet = 2
		End Select
	End Function

	Public Function OpenSheet(ByVal sSht As String) As Short
		Dim h As System.IO.FileStream
		Dim b As System.IO.BinaryReader

		Try
			h = New System.IO.FileStream(sSht, IO.FileMode.Open, IO.FileAccess.Read)
			b = New System.IO.BinaryReader(h)

			Dim i, ii, ij, j, k As Integer
			Dim sTmp As String

			' The signature string is read and discarded.
			sTmp = b.ReadString

			Dim obj As New msgFormat
			sTmp = b.ReadString
			obj.PutCell(Me.txtCaption, sTmp, -1, -1)
			sTmp = b.ReadString
			obj.PutCell(Me.txtDir1, sTmp, -1, -1)
			sTmp = b.ReadString
			obj.PutCell(Me.txtDir2, sTmp, -1, -1)
			sTmp = b.ReadString
			obj.PutCell(Me.txtDir3, sTmp, -1, -1)
			sTmp = b.ReadString
			obj.PutCell(Me.txtEnd1, sTmp, -1, -1)
			sTmp = b.ReadString
			obj.PutCell(Me.txtEnd2, sTmp, -1, -1)
			sTmp = b.ReadString
			obj.PutCell(Me.txtEnd3, sTmp, -1, -1)
			' Setting the type runs cboType_SelectedIndexChanged, which clears and resizes the
			' grids, so it has to come before the grid data is loaded; if the index is unchanged
			' the event does not fire.
			Me.cboType.SelectedIndex = b.ReadInt32
			' Assigning the text raises txtOneTwo_TextChanged, which clamps the value and enables
			' or disables the options.
			Me.txtOneTwo.Text = b.ReadInt32
			Me.Option1.Checked = b.ReadBoolean
			' The file stores Option1 only; when it is False its partner Option2 is selected.
			If Not Me.Option1.Checked Then Me.Option2.Checked = True

			Dim sVal() As String

			With msgSheet
				k = b.ReadInt32
				' One is added back for the fixed row and the fixed column that the file leaves
				' out.
				.Rows.Count = k + 1
				i = b.ReadInt32
				.Cols.Count = i + 1

				' Merging is allowed again on the new rows and columns before any content is
				' loaded.
				Call MergeCell()

				For ii = 1 To k
					.Rows(ii).Height = b.ReadInt32
				Next
				For ii = 1 To i
					.Cols(ii).Width = b.ReadInt32
				Next

				sTmp = b.ReadString
				sVal = Split(sTmp, "|", -1, CompareMethod.Binary)
				j = 0

				For ii = 1 To k
					For ij = 1 To i
						' j walks the flat array row by row, the same order SaveSheet used to
						' write it.
						obj.PutCell(msgSheet, sVal(j), ii, ij)
						j = j + 1
					Next
				Next
			End With

			With msgText
				k = b.ReadInt32
				.Rows.Count = k + 1
				' msgText takes msgSheet's column count, and its widths are copied from msgSheet
				' below.
				.Cols.Count = i + 1
				For ii = 1 To k
					.Rows(ii).Height = b.ReadInt32
				Next
				For ii = 1 To i
					.Cols(ii).Width = msgSheet.Cols(ii).Width
				Next
				sTmp = b.ReadString
				sVal = Split(sTmp, "|", -1, CompareMethod.Binary)
				j = 0

				For ii = 1 To .Rows.Count - 1
					If cboType.SelectedIndex = 3 Then
						For ij = 1 To i
							obj.PutCell(msgText, sVal(j), ii, ij)
							j = j + 1
						Next
					Else
						' For types other than 3, every loaded msgText row is marked as a
						' reference row, so CreateID leaves its ID cell alone and the combo opens
						' over it.
						.Rows(ii).UserData = 1
						For ij = 1 To i
							.Item(ii, ij) = sVal(j)
							j = j + 1
						Next
					End If
				Next
			End With

			Call CreateID(msgSheet)
			Call CreateID(msgText)

			Me.chkNoBK.Checked = b.ReadBoolean

		Catch ex As Exception
			' Any read error ends loading, and the fields read so far stay as they are.
			ShowErrMsg()
		Finally
			' b and h are still Nothing if opening the file failed, so only streams that were
			' actually opened get closed.
			If Not b Is Nothing Then b.Close()
			If Not h Is Nothing Then h.Close()
		End Try

	End Function

	Private Sub frmSheet_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
		' SaveSheet asks first; a result of 2, from Cancel in the question or the file dialog,
		' keeps the form open.
		If SaveSheet(0) = 2 Then e.Cancel = True
	End Sub

	Private Sub frmSheet_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
		UNForm(Me.Tag)
		' The counter is decreased but never goes below zero.
		If giSheetNum > 0 Then
			giSheetNum = giSheetNum - 1
		End If
	End Sub

	''' <summary>
	''' Enables merging on every row and column of msgSheet, fixed ones included, so merging follows
	''' content across the whole grid.
	''' </summary>
	Private Sub MergeCell()
		Dim i As Integer
		With msgSheet
			For i = 0 To .Cols.Count - 1
				.Cols(i).AllowMerging = True
			Next
			For i = 0 To .Rows.Count - 1
				.Rows(i).AllowMerging = True
			Next
		End With
	End Sub

	Private Sub cboMsg_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboMsg.Leave
		' Writes the combo's text into msgText's current cell, which is the cell
		' msgText_AfterRowColChange placed the combo over.
		msgText.Item(msgText.Row, msgText.Col) = cboMsg.Text
	End Sub

	''' <summary>
	''' Numbers each row whose UserData is 0 with its row index in column 0 and labels header cells
	''' A, B, C and so on from column 1; reference rows keep their label. Each numbered row also
	''' clears the ID cell of the row after it before that row is visited. Past 26 columns, Chr
	''' continues with the characters after Z.
	''' </summary>
	Private Sub CreateID(ByVal msg As C1.Win.C1FlexGrid.C1FlexGrid)
		Dim i, ii, j As Integer

		With msg
			ii = .Rows.Count - 1
			j = .Cols.Count - 1

			For i = 1 To ii
				If CInt(.Rows(i).UserData) = 0 Then
					If i < ii Then
						msg.Item(i + 1, 0) = Nothing
					End If
					msg.Item(i, 0) = i
				End If
			Next

			For i = 1 To j
				If i < j Then
					msg.Item(0, i + 1) = Nothing
				End If
				msg.Item(0, i) = Chr(65 + (i - 1))
			Next
		End With
	End Sub

	Private Sub msgSheet_AfterScroll(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RangeEventArgs) Handles msgSheet.AfterScroll
		' Keeps both grids on the same first visible column, so the same columns stay one above
		' the other while scrolling.
		msgText.LeftCol = e.NewRange.LeftCol
	End Sub

	Private Sub msgText_AfterScroll(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RangeEventArgs) Handles msgText.AfterScroll
		msgSheet.LeftCol = e.NewRange.LeftCol
	End Sub

	''' <summary>
	''' For row commands data is the target grid, and for height and width it is passed on to
	''' mFlexGrid; the column commands ignore data and act on both grids. Unknown commands do
	''' nothing.
	''' </summary>
	Public Sub ExecuteCommand(ByVal cmd As String, ByVal data As Object)
		Select Case cmd
			Case "tbbInsRow"
				Call InsRow(data)
			Case "tbbDelRow"
				Call DelRow(data)
			Case "tbbSetH"
				Call mFlexGrid.SetRowHeight(data)
			Case "tbbInsCol"
				Call InsColAtCursor()
			Case "tbbInsColInEnd"
				Call InsCol()
			Case "tbbDelCol"
				Call DelColAtCursor()
			Case "tbbDelColInEnd"
				Call DelCol()
			Case "tbbSetW"
				Call mFlexGrid.SetColWidth(data)
			Case "tbbHB"
				Call HB()
			Case "tbbNotHB"
				Call NotHB()

		End Select
	End Sub
End Class
