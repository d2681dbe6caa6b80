Option Strict Off
Option Explicit On

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmSheet
#Region "Windows 窗体设计器生成的代码 "
	Public Sub New()
		MyBase.New()
		InitializeComponent()
	End Sub

	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Me.txtCaption = New System.Windows.Forms.TextBox
		Me.txtDir1 = New System.Windows.Forms.TextBox
		Me.txtDir2 = New System.Windows.Forms.TextBox
		Me.txtDir3 = New System.Windows.Forms.TextBox
		Me.txtEnd1 = New System.Windows.Forms.TextBox
		Me.txtEnd2 = New System.Windows.Forms.TextBox
		Me.txtEnd3 = New System.Windows.Forms.TextBox
		Me.txtOneTwo = New System.Windows.Forms.TextBox
		Me.cboType = New System.Windows.Forms.ComboBox
		Me.Label3 = New System.Windows.Forms.Label
		Me.labHead = New System.Windows.Forms.Label
		Me.labCaption = New System.Windows.Forms.Label
		Me.Label2 = New System.Windows.Forms.Label
		Me.labEnd = New System.Windows.Forms.Label
		Me.Frame1 = New System.Windows.Forms.GroupBox
		Me.Option2 = New System.Windows.Forms.RadioButton
		Me.Option1 = New System.Windows.Forms.RadioButton
		Me.msgSheet = New C1.Win.C1FlexGrid.C1FlexGrid
		Me.cboMsg = New System.Windows.Forms.ComboBox
		Me.labYY = New System.Windows.Forms.Label
		Me.cboYY = New System.Windows.Forms.ComboBox
		Me.SaveFileDlg = New System.Windows.Forms.SaveFileDialog
		Me.labMsg = New System.Windows.Forms.Label
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.msgText = New C1.Win.C1FlexGrid.C1FlexGrid
		Me.chkNoBK = New System.Windows.Forms.CheckBox
		Me.Frame1.SuspendLayout()
		CType(Me.msgSheet, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.msgText, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'txtCaption
		'
		Me.txtCaption.AcceptsReturn = True
		Me.txtCaption.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.txtCaption.AutoSize = False
		Me.txtCaption.BackColor = System.Drawing.SystemColors.Window
		Me.txtCaption.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtCaption.Font = New System.Drawing.Font("宋体", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
		Me.txtCaption.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtCaption.Location = New System.Drawing.Point(88, 4)
		Me.txtCaption.MaxLength = 0
		Me.txtCaption.Multiline = True
		Me.txtCaption.Name = "txtCaption"
		Me.txtCaption.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtCaption.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
		Me.txtCaption.Size = New System.Drawing.Size(564, 43)
		Me.txtCaption.TabIndex = 34
		Me.txtCaption.Text = ""
		'
		'txtDir1
		'
		Me.txtDir1.AcceptsReturn = True
		Me.txtDir1.AutoSize = False
		Me.txtDir1.BackColor = System.Drawing.SystemColors.Window
		Me.txtDir1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtDir1.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
		Me.txtDir1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtDir1.Location = New System.Drawing.Point(88, 52)
		Me.txtDir1.MaxLength = 0
		Me.txtDir1.Name = "txtDir1"
		Me.txtDir1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtDir1.Size = New System.Drawing.Size(178, 24)
		Me.txtDir1.TabIndex = 33
		Me.txtDir1.Text = ""
		Me.ToolTip1.SetToolTip(Me.txtDir1, "左")
		'
		'txtDir2
		'
		Me.txtDir2.AcceptsReturn = True
		Me.txtDir2.AutoSize = False
		Me.txtDir2.BackColor = System.Drawing.SystemColors.Window
		Me.txtDir2.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtDir2.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
		Me.txtDir2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtDir2.Location = New System.Drawing.Point(280, 52)
		Me.txtDir2.MaxLength = 0
		Me.txtDir2.Name = "txtDir2"
		Me.txtDir2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtDir2.Size = New System.Drawing.Size(178, 24)
		Me.txtDir2.TabIndex = 32
		Me.txtDir2.Text = ""
		Me.ToolTip1.SetToolTip(Me.txtDir2, "中")
		'
		'txtDir3
		'
		Me.txtDir3.AcceptsReturn = True
		Me.txtDir3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.txtDir3.AutoSize = False
		Me.txtDir3.BackColor = System.Drawing.SystemColors.Window
		Me.txtDir3.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtDir3.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
		Me.txtDir3.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtDir3.Location = New System.Drawing.Point(472, 52)
		Me.txtDir3.MaxLength = 0
		Me.txtDir3.Name = "txtDir3"
		Me.txtDir3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtDir3.Size = New System.Drawing.Size(178, 24)
		Me.txtDir3.TabIndex = 31
		Me.txtDir3.Text = ""
		Me.ToolTip1.SetToolTip(Me.txtDir3, "右")
		'
		'txtEnd1
		'
		Me.txtEnd1.AcceptsReturn = True
		Me.txtEnd1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.txtEnd1.AutoSize = False
		Me.txtEnd1.BackColor = System.Drawing.SystemColors.Window
		Me.txtEnd1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtEnd1.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
		Me.txtEnd1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtEnd1.Location = New System.Drawing.Point(88, 344)
		Me.txtEnd1.MaxLength = 0
		Me.txtEnd1.Name = "txtEnd1"
		Me.txtEnd1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtEnd1.Size = New System.Drawing.Size(178, 24)
		Me.txtEnd1.TabIndex = 30
		Me.txtEnd1.Text = ""
		Me.ToolTip1.SetToolTip(Me.txtEnd1, "左")
		'
		'txtEnd2
		'
		Me.txtEnd2.AcceptsReturn = True
		Me.txtEnd2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.txtEnd2.AutoSize = False
		Me.txtEnd2.BackColor = System.Drawing.SystemColors.Window
		Me.txtEnd2.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtEnd2.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
		Me.txtEnd2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtEnd2.Location = New System.Drawing.Point(280, 344)
		Me.txtEnd2.MaxLength = 0
		Me.txtEnd2.Name = "txtEnd2"
		Me.txtEnd2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtEnd2.Size = New System.Drawing.Size(178, 24)
		Me.txtEnd2.TabIndex = 29
		Me.txtEnd2.Text = ""
		Me.ToolTip1.SetToolTip(Me.txtEnd2, "中")
		'
		'txtEnd3
		'
		Me.txtEnd3.AcceptsReturn = True
		Me.txtEnd3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.txtEnd3.AutoSize = False
		Me.txtEnd3.BackColor = System.Drawing.SystemColors.Window
		Me.txtEnd3.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtEnd3.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
		Me.txtEnd3.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtEnd3.Location = New System.Drawing.Point(472, 344)
		Me.txtEnd3.MaxLength = 0
		Me.txtEnd3.Name = "txtEnd3"
		Me.txtEnd3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtEnd3.Size = New System.Drawing.Size(178, 24)
		Me.txtEnd3.TabIndex = 28
		Me.txtEnd3.Text = ""
		Me.ToolTip1.SetToolTip(Me.txtEnd3, "右")
		'
		'txtOneTwo
		'
		Me.txtOneTwo.AcceptsReturn = True
		Me.txtOneTwo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.txtOneTwo.AutoSize = False
		Me.txtOneTwo.BackColor = System.Drawing.SystemColors.Window
		Me.txtOneTwo.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtOneTwo.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtOneTwo.Location = New System.Drawing.Point(120, 398)
		Me.txtOneTwo.MaxLength = 0
		Me.txtOneTwo.Name = "txtOneTwo"
		Me.txtOneTwo.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtOneTwo.Size = New System.Drawing.Size(52, 16)
		Me.txtOneTwo.TabIndex = 27
		Me.txtOneTwo.Text = "1"
		'
		'cboType
		'
		Me.cboType.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cboType.BackColor = System.Drawing.SystemColors.Window
		Me.cboType.Cursor = System.Windows.Forms.Cursors.Default
		Me.cboType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cboType.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cboType.Location = New System.Drawing.Point(504, 396)
		Me.cboType.Name = "cboType"
		Me.cboType.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cboType.Size = New System.Drawing.Size(148, 20)
		Me.cboType.TabIndex = 26
		'
		'Label3
		'
		Me.Label3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.Label3.BackColor = System.Drawing.SystemColors.Control
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label3.Location = New System.Drawing.Point(440, 400)
		Me.Label3.Name = "Label3"
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label3.Size = New System.Drawing.Size(56, 19)
		Me.Label3.TabIndex = 25
		Me.Label3.Text = "表格类型"
		'
		'labHead
		'
		Me.labHead.BackColor = System.Drawing.SystemColors.Control
		Me.labHead.Cursor = System.Windows.Forms.Cursors.Default
		Me.labHead.ForeColor = System.Drawing.SystemColors.ControlText
		Me.labHead.Location = New System.Drawing.Point(8, 60)
		Me.labHead.Name = "labHead"
		Me.labHead.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.labHead.Size = New System.Drawing.Size(78, 16)
		Me.labHead.TabIndex = 20
		Me.labHead.Text = "页眉"
		'
		'labCaption
		'
		Me.labCaption.BackColor = System.Drawing.SystemColors.Control
		Me.labCaption.Cursor = System.Windows.Forms.Cursors.Default
		Me.labCaption.ForeColor = System.Drawing.SystemColors.ControlText
		Me.labCaption.Location = New System.Drawing.Point(8, 16)
		Me.labCaption.Name = "labCaption"
		Me.labCaption.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.labCaption.Size = New System.Drawing.Size(78, 26)
		Me.labCaption.TabIndex = 19
		Me.labCaption.Text = "标题"
		'
		'Label2
		'
		Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.Label2.BackColor = System.Drawing.SystemColors.Control
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label2.Location = New System.Drawing.Point(8, 400)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(112, 16)
		Me.Label2.TabIndex = 22
		Me.Label2.Text = "每一页的组数(<=3)"
		'
		'labEnd
		'
		Me.labEnd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.labEnd.BackColor = System.Drawing.SystemColors.Control
		Me.labEnd.Cursor = System.Windows.Forms.Cursors.Default
		Me.labEnd.ForeColor = System.Drawing.SystemColors.ControlText
		Me.labEnd.Location = New System.Drawing.Point(8, 348)
		Me.labEnd.Name = "labEnd"
		Me.labEnd.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.labEnd.Size = New System.Drawing.Size(78, 16)
		Me.labEnd.TabIndex = 21
		Me.labEnd.Text = "页脚"
		'
		'Frame1
		'
		Me.Frame1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.Frame1.BackColor = System.Drawing.SystemColors.Control
		Me.Frame1.Controls.Add(Me.Option2)
		Me.Frame1.Controls.Add(Me.Option1)
		Me.Frame1.Enabled = False
		Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame1.Location = New System.Drawing.Point(176, 376)
		Me.Frame1.Name = "Frame1"
		Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame1.Size = New System.Drawing.Size(239, 40)
		Me.Frame1.TabIndex = 36
		Me.Frame1.TabStop = False
		Me.Frame1.Text = "多组时数据的排列方式"
		'
		'Option2
		'
		Me.Option2.BackColor = System.Drawing.SystemColors.Control
		Me.Option2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Option2.Enabled = False
		Me.Option2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Option2.Location = New System.Drawing.Point(134, 17)
		Me.Option2.Name = "Option2"
		Me.Option2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Option2.Size = New System.Drawing.Size(98, 19)
		Me.Option2.TabIndex = 6
		Me.Option2.Text = "从左到右"
		'
		'Option1
		'
		Me.Option1.BackColor = System.Drawing.SystemColors.Control
		Me.Option1.Checked = True
		Me.Option1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Option1.Enabled = False
		Me.Option1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Option1.Location = New System.Drawing.Point(8, 14)
		Me.Option1.Name = "Option1"
		Me.Option1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Option1.Size = New System.Drawing.Size(105, 24)
		Me.Option1.TabIndex = 5
		Me.Option1.TabStop = True
		Me.Option1.Text = "从上到下"
		'
		'msgSheet
		'
		Me.msgSheet.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
		Me.msgSheet.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.Both
		Me.msgSheet.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
		Me.msgSheet.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.msgSheet.BackColor = System.Drawing.SystemColors.Window
		Me.msgSheet.ColumnInfo = "10,1,0,0,0,100,Columns:"
		Me.msgSheet.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
		Me.msgSheet.Location = New System.Drawing.Point(4, 80)
		Me.msgSheet.Name = "msgSheet"
		Me.msgSheet.Size = New System.Drawing.Size(648, 124)
		Me.msgSheet.Styles = New C1.Win.C1FlexGrid.CellStyleCollection("Normal{Font:宋体, 10.5pt;}" & Microsoft.VisualBasic.ChrW(9) & "Fixed{BackColor:Control" & _
				";ForeColor:ControlText;Border:Flat,1,ControlDark,Both;}" & Microsoft.VisualBasic.ChrW(9) & "Highlight{BackColor:Highlight;ForeColo" & _
				"r:HighlightText;}" & Microsoft.VisualBasic.ChrW(9) & "Search{BackColor:Highlight;ForeColor:HighlightText;}" & Microsoft.VisualBasic.ChrW(9) & "Frozen{BackColor:Beige;}" & Microsoft.VisualBasic.ChrW(9) & "EmptyArea{BackColor" & _
				":AppWorkspace;Border:Flat,1,ControlDarkDark,Both;}" & Microsoft.VisualBasic.ChrW(9) & "GrandTotal{BackColor:Black;ForeColor:White;}" & Microsoft.VisualBasic.ChrW(9) & "Subto" & _
				"tal0{BackColor:ControlDarkDark;ForeColor:White;}" & Microsoft.VisualBasic.ChrW(9) & "Subtotal1{BackColor:ControlDarkDark;ForeColor:White;}" & Microsoft.VisualBasic.ChrW(9) & "Subtotal2{BackColor:" & _
				"ControlDarkDark;ForeColor:White;}" & Microsoft.VisualBasic.ChrW(9) & "Subtotal3{BackColor:ControlDarkDark;ForeColor:White;}" & Microsoft.VisualBasic.ChrW(9) & "Subtotal4{BackCol" & _
				"or:ControlDarkDark;ForeColor:White;}" & Microsoft.VisualBasic.ChrW(9) & "Subtotal5{BackColor:ControlDarkDark;ForeColor:White;}" & Microsoft.VisualBasic.ChrW(9) & "")
		Me.msgSheet.TabIndex = 37
		'
		'cboMsg
		'
		Me.cboMsg.Location = New System.Drawing.Point(192, 244)
		Me.cboMsg.Name = "cboMsg"
		Me.cboMsg.Size = New System.Drawing.Size(132, 20)
		Me.cboMsg.TabIndex = 38
		Me.cboMsg.Visible = False
		'
		'labYY
		'
		Me.labYY.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.labYY.Location = New System.Drawing.Point(440, 376)
		Me.labYY.Name = "labYY"
		Me.labYY.Size = New System.Drawing.Size(52, 20)
		Me.labYY.TabIndex = 39
		Me.labYY.Text = "引用"
		'
		'cboYY
		'
		Me.cboYY.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cboYY.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cboYY.Location = New System.Drawing.Point(504, 372)
		Me.cboYY.Name = "cboYY"
		Me.cboYY.Size = New System.Drawing.Size(148, 20)
		Me.cboYY.TabIndex = 40
		'
		'SaveFileDlg
		'
		Me.SaveFileDlg.FileName = "doc1"
		'
		'labMsg
		'
		Me.labMsg.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.labMsg.Location = New System.Drawing.Point(8, 296)
		Me.labMsg.Name = "labMsg"
		Me.labMsg.Size = New System.Drawing.Size(644, 44)
		Me.labMsg.TabIndex = 41
		Me.labMsg.Text = "labmsg"
		'
		'msgText
		'
		Me.msgText.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
		Me.msgText.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.Both
		Me.msgText.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
		Me.msgText.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.msgText.BackColor = System.Drawing.SystemColors.Window
		Me.msgText.ColumnInfo = "10,1,0,0,0,100,Columns:"
		Me.msgText.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
		Me.msgText.Location = New System.Drawing.Point(4, 204)
		Me.msgText.Name = "msgText"
		Me.msgText.Size = New System.Drawing.Size(648, 88)
		Me.msgText.Styles = New C1.Win.C1FlexGrid.CellStyleCollection("Normal{Font:宋体, 10.5pt;}" & Microsoft.VisualBasic.ChrW(9) & "Fixed{BackColor:Control" & _
				";ForeColor:ControlText;Border:Flat,1,ControlDark,Both;}" & Microsoft.VisualBasic.ChrW(9) & "Highlight{BackColor:Highlight;ForeColo" & _
				"r:HighlightText;}" & Microsoft.VisualBasic.ChrW(9) & "Search{BackColor:Highlight;ForeColor:HighlightText;}" & Microsoft.VisualBasic.ChrW(9) & "Frozen{BackColor:Beige;}" & Microsoft.VisualBasic.ChrW(9) & "EmptyArea{BackColor" & _
				":AppWorkspace;Border:Flat,1,ControlDarkDark,Both;}" & Microsoft.VisualBasic.ChrW(9) & "GrandTotal{BackColor:Black;ForeColor:White;}" & Microsoft.VisualBasic.ChrW(9) & "Subto" & _
				"tal0{BackColor:ControlDarkDark;ForeColor:White;}" & Microsoft.VisualBasic.ChrW(9) & "Subtotal1{BackColor:ControlDarkDark;ForeColor:White;}" & Microsoft.VisualBasic.ChrW(9) & "Subtotal2{BackColor:" & _
				"ControlDarkDark;ForeColor:White;}" & Microsoft.VisualBasic.ChrW(9) & "Subtotal3{BackColor:ControlDarkDark;ForeColor:White;}" & Microsoft.VisualBasic.ChrW(9) & "Subtotal4{BackCol" & _
				"or:ControlDarkDark;ForeColor:White;}" & Microsoft.VisualBasic.ChrW(9) & "Subtotal5{BackColor:ControlDarkDark;ForeColor:White;}" & Microsoft.VisualBasic.ChrW(9) & "")
		Me.msgText.TabIndex = 42
		'
		'chkNoBK
		'
		Me.chkNoBK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.chkNoBK.Location = New System.Drawing.Point(12, 376)
		Me.chkNoBK.Name = "chkNoBK"
		Me.chkNoBK.Size = New System.Drawing.Size(160, 20)
		Me.chkNoBK.TabIndex = 43
		Me.chkNoBK.Text = "表格无边框"
		'
		'frmSheet
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
		Me.ClientSize = New System.Drawing.Size(658, 422)
		Me.Controls.Add(Me.chkNoBK)
		Me.Controls.Add(Me.cboYY)
		Me.Controls.Add(Me.labYY)
		Me.Controls.Add(Me.cboMsg)
		Me.Controls.Add(Me.msgSheet)
		Me.Controls.Add(Me.Frame1)
		Me.Controls.Add(Me.txtDir1)
		Me.Controls.Add(Me.txtDir2)
		Me.Controls.Add(Me.txtDir3)
		Me.Controls.Add(Me.txtEnd1)
		Me.Controls.Add(Me.txtEnd2)
		Me.Controls.Add(Me.txtEnd3)
		Me.Controls.Add(Me.txtOneTwo)
		Me.Controls.Add(Me.cboType)
		Me.Controls.Add(Me.Label3)
		Me.Controls.Add(Me.labHead)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.labEnd)
		Me.Controls.Add(Me.txtCaption)
		Me.Controls.Add(Me.labCaption)
		Me.Controls.Add(Me.msgText)
		Me.Controls.Add(Me.labMsg)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Name = "frmSheet"
		Me.Text = "frmSheet"
		Me.Frame1.ResumeLayout(False)
		CType(Me.msgSheet, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.msgText, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub
	'窗体重载 Dispose 以清理组件列表。
	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub
	'Windows 窗体设计器所必需的
	Private components As System.ComponentModel.IContainer
	'注意: 以下过程是 Windows 窗体设计器所必需的
	'可以使用 Windows 窗体设计器修改它。
	'不要使用代码编辑器修改它。
	Public WithEvents txtCaption As System.Windows.Forms.TextBox
	Public WithEvents txtDir1 As System.Windows.Forms.TextBox
	Public WithEvents txtDir2 As System.Windows.Forms.TextBox
	Public WithEvents txtDir3 As System.Windows.Forms.TextBox
	Public WithEvents txtEnd1 As System.Windows.Forms.TextBox
	Public WithEvents txtEnd2 As System.Windows.Forms.TextBox
	Public WithEvents txtEnd3 As System.Windows.Forms.TextBox
	Public WithEvents txtOneTwo As System.Windows.Forms.TextBox
	Public WithEvents cboType As System.Windows.Forms.ComboBox
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents labHead As System.Windows.Forms.Label
	Public WithEvents labCaption As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents labEnd As System.Windows.Forms.Label
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Friend WithEvents msgSheet As C1.Win.C1FlexGrid.C1FlexGrid
	Friend WithEvents cboMsg As System.Windows.Forms.ComboBox
	Friend WithEvents labYY As System.Windows.Forms.Label
	Friend WithEvents cboYY As System.Windows.Forms.ComboBox
	Public WithEvents Option2 As System.Windows.Forms.RadioButton
	Public WithEvents Option1 As System.Windows.Forms.RadioButton
	Friend WithEvents SaveFileDlg As System.Windows.Forms.SaveFileDialog
	Friend WithEvents labMsg As System.Windows.Forms.Label
	Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
	Friend WithEvents msgText As C1.Win.C1FlexGrid.C1FlexGrid
	Friend WithEvents chkNoBK As System.Windows.Forms.CheckBox
#End Region
End Class
