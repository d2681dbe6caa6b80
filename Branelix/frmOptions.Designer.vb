<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmOptions
#Region "Windows 窗体设计器生成的代码 "
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.SSTab1 = New System.Windows.Forms.TabControl
        Me.SSTab1_TabPage0 = New System.Windows.Forms.TabPage
        Me.calcAutoSaveTimer = New System.Windows.Forms.CheckBox
        Me.calcTxtAutoSaveTimer = New System.Windows.Forms.TextBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.calcPicColor = New System.Windows.Forms.PictureBox
        Me.calcButtonColor = New System.Windows.Forms.Button
        Me.calcTxtWidth = New System.Windows.Forms.TextBox
        Me.calcLabWidth = New System.Windows.Forms.Label
        Me.lblFind = New System.Windows.Forms.Label
        Me.calcCheck3 = New System.Windows.Forms.CheckBox
        Me.Frame3 = New System.Windows.Forms.GroupBox
        Me.lblFileName = New System.Windows.Forms.Label
        Me.Calcbtn1 = New System.Windows.Forms.Button
        Me.chkNewSCJforFile = New System.Windows.Forms.CheckBox
        Me.chkNewSCJ = New System.Windows.Forms.CheckBox
        Me.cboDeFind = New System.Windows.Forms.ComboBox
        Me.calcAutoCR = New System.Windows.Forms.CheckBox
        Me.SSTab1_TabPage1 = New System.Windows.Forms.TabPage
        Me.Check3 = New System.Windows.Forms.CheckBox
        Me.Check2 = New System.Windows.Forms.CheckBox
        Me.Check5 = New System.Windows.Forms.CheckBox
        Me.Check4 = New System.Windows.Forms.CheckBox
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.Option1 = New System.Windows.Forms.RadioButton
        Me.Option2 = New System.Windows.Forms.RadioButton
        Me.Combo1 = New System.Windows.Forms.ComboBox
        Me.Frame5 = New System.Windows.Forms.GroupBox
        Me.optAddCljj2 = New System.Windows.Forms.RadioButton
        Me.optAddCljj1 = New System.Windows.Forms.RadioButton
        Me.Frame2 = New System.Windows.Forms.GroupBox
        Me.cOption1 = New System.Windows.Forms.RadioButton
        Me.cOption2 = New System.Windows.Forms.RadioButton
        Me.cOption3 = New System.Windows.Forms.RadioButton
        Me.Label2 = New System.Windows.Forms.Label
        Me.SSTab1_TabPage2 = New System.Windows.Forms.TabPage
        Me.Frame4 = New System.Windows.Forms.GroupBox
        Me.PrnCheck1 = New System.Windows.Forms.CheckBox
        Me.Check6 = New System.Windows.Forms.CheckBox
        Me.Option4 = New System.Windows.Forms.RadioButton
        Me.Option3 = New System.Windows.Forms.RadioButton
        Me.Label4 = New System.Windows.Forms.Label
        Me.Frame8 = New System.Windows.Forms.GroupBox
        Me.txtSheetBzsm = New System.Windows.Forms.TextBox
        Me.txtSheetFyqdR = New System.Windows.Forms.TextBox
        Me.cmdSheet = New System.Windows.Forms.Button
        Me.txtSheetFyqdJ = New System.Windows.Forms.TextBox
        Me.txtSheetCltc = New System.Windows.Forms.TextBox
        Me.txtSheetClhz = New System.Windows.Forms.TextBox
        Me.txtSheetBranelix = New System.Windows.Forms.TextBox
        Me.lblSheet_5 = New System.Windows.Forms.Label
        Me.lblSheet_4 = New System.Windows.Forms.Label
        Me.lblSheet_3 = New System.Windows.Forms.Label
        Me.lblSheet_2 = New System.Windows.Forms.Label
        Me.lblSheet_1 = New System.Windows.Forms.Label
        Me.lblSheet_0 = New System.Windows.Forms.Label
        Me.SSTab1_TabPage3 = New System.Windows.Forms.TabPage
        Me.txtName = New System.Windows.Forms.TextBox
        Me.Frame7 = New System.Windows.Forms.GroupBox
        Me.oLX2 = New System.Windows.Forms.RadioButton
        Me.oLX1 = New System.Windows.Forms.RadioButton
        Me.Frame6 = New System.Windows.Forms.GroupBox
        Me.txtFy_2 = New System.Windows.Forms.TextBox
        Me.txtFy_1 = New System.Windows.Forms.TextBox
        Me.txtFy_0 = New System.Windows.Forms.TextBox
        Me.txtFy_5 = New System.Windows.Forms.TextBox
        Me.txtFy_4 = New System.Windows.Forms.TextBox
        Me.txtFy_3 = New System.Windows.Forms.TextBox
        Me.oFy2 = New System.Windows.Forms.RadioButton
        Me.oFy1 = New System.Windows.Forms.RadioButton
        Me.Label1_1 = New System.Windows.Forms.Label
        Me.Label1_0 = New System.Windows.Forms.Label
        Me.Label1_4 = New System.Windows.Forms.Label
        Me.Label1_3 = New System.Windows.Forms.Label
        Me.Label1_2 = New System.Windows.Forms.Label
        Me.cboQFJB = New System.Windows.Forms.ComboBox
        Me.cboQFJB2 = New System.Windows.Forms.ComboBox
        Me.lblName = New System.Windows.Forms.Label
        Me.lblQFJB = New System.Windows.Forms.Label
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdOk = New System.Windows.Forms.Button
        Me.calcCmd1 = New System.Windows.Forms.Button
        Me.calcText1 = New System.Windows.Forms.TextBox
        Me.OpenFileDlg = New System.Windows.Forms.OpenFileDialog
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.SSTab1.SuspendLayout()
        Me.SSTab1_TabPage0.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Frame3.SuspendLayout()
        Me.SSTab1_TabPage1.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.Frame5.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.SSTab1_TabPage2.SuspendLayout()
        Me.Frame4.SuspendLayout()
        Me.Frame8.SuspendLayout()
        Me.SSTab1_TabPage3.SuspendLayout()
        Me.Frame7.SuspendLayout()
        Me.Frame6.SuspendLayout()
        Me.SuspendLayout()
        '
        'SSTab1
        '
        Me.SSTab1.Controls.Add(Me.SSTab1_TabPage0)
        Me.SSTab1.Controls.Add(Me.SSTab1_TabPage1)
        Me.SSTab1.Controls.Add(Me.SSTab1_TabPage2)
        Me.SSTab1.Controls.Add(Me.SSTab1_TabPage3)
        Me.SSTab1.ItemSize = New System.Drawing.Size(42, 18)
        Me.SSTab1.Location = New System.Drawing.Point(4, 8)
        Me.SSTab1.Name = "SSTab1"
        Me.SSTab1.SelectedIndex = 0
        Me.SSTab1.Size = New System.Drawing.Size(514, 381)
        Me.SSTab1.TabIndex = 2
        '
        'SSTab1_TabPage0
        '
        Me.SSTab1_TabPage0.Controls.Add(Me.calcAutoSaveTimer)
        Me.SSTab1_TabPage0.Controls.Add(Me.calcTxtAutoSaveTimer)
        Me.SSTab1_TabPage0.Controls.Add(Me.GroupBox1)
        Me.SSTab1_TabPage0.Controls.Add(Me.lblFind)
        Me.SSTab1_TabPage0.Controls.Add(Me.calcCheck3)
        Me.SSTab1_TabPage0.Controls.Add(Me.Frame3)
        Me.SSTab1_TabPage0.Controls.Add(Me.cboDeFind)
        Me.SSTab1_TabPage0.Controls.Add(Me.calcAutoCR)
        Me.SSTab1_TabPage0.Location = New System.Drawing.Point(4, 22)
        Me.SSTab1_TabPage0.Name = "SSTab1_TabPage0"
        Me.SSTab1_TabPage0.Size = New System.Drawing.Size(506, 355)
        Me.SSTab1_TabPage0.TabIndex = 0
        Me.SSTab1_TabPage0.Text = "计算"
        '
        'calcAutoSaveTimer
        '
        Me.calcAutoSaveTimer.BackColor = System.Drawing.SystemColors.Control
        Me.calcAutoSaveTimer.Cursor = System.Windows.Forms.Cursors.Default
        Me.calcAutoSaveTimer.ForeColor = System.Drawing.SystemColors.ControlText
        Me.calcAutoSaveTimer.Location = New System.Drawing.Point(8, 112)
        Me.calcAutoSaveTimer.Name = "calcAutoSaveTimer"
        Me.calcAutoSaveTimer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.calcAutoSaveTimer.Size = New System.Drawing.Size(145, 23)
        Me.calcAutoSaveTimer.TabIndex = 72
        Me.calcAutoSaveTimer.Text = "自动存盘间隔时间"
        '
        'calcTxtAutoSaveTimer
        '
        Me.calcTxtAutoSaveTimer.AcceptsReturn = True
        Me.calcTxtAutoSaveTimer.AutoSize = False
        Me.calcTxtAutoSaveTimer.BackColor = System.Drawing.SystemColors.Window
        Me.calcTxtAutoSaveTimer.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.calcTxtAutoSaveTimer.ForeColor = System.Drawing.SystemColors.WindowText
        Me.calcTxtAutoSaveTimer.Location = New System.Drawing.Point(152, 112)
        Me.calcTxtAutoSaveTimer.MaxLength = 0
        Me.calcTxtAutoSaveTimer.Name = "calcTxtAutoSaveTimer"
        Me.calcTxtAutoSaveTimer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.calcTxtAutoSaveTimer.Size = New System.Drawing.Size(63, 19)
        Me.calcTxtAutoSaveTimer.TabIndex = 73
        Me.calcTxtAutoSaveTimer.Text = ""
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.calcPicColor)
        Me.GroupBox1.Controls.Add(Me.calcButtonColor)
        Me.GroupBox1.Controls.Add(Me.calcTxtWidth)
        Me.GroupBox1.Controls.Add(Me.calcLabWidth)
        Me.GroupBox1.Location = New System.Drawing.Point(284, 20)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(216, 80)
        Me.GroupBox1.TabIndex = 11
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "边框"
        '
        'calcPicColor
        '
        Me.calcPicColor.BackColor = System.Drawing.Color.Black
        Me.calcPicColor.Location = New System.Drawing.Point(92, 46)
        Me.calcPicColor.Name = "calcPicColor"
        Me.calcPicColor.Size = New System.Drawing.Size(104, 24)
        Me.calcPicColor.TabIndex = 4
        Me.calcPicColor.TabStop = False
        '
        'calcButtonColor
        '
        Me.calcButtonColor.BackColor = System.Drawing.SystemColors.Control
        Me.calcButtonColor.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.calcButtonColor.Location = New System.Drawing.Point(6, 46)
        Me.calcButtonColor.Name = "calcButtonColor"
        Me.calcButtonColor.Size = New System.Drawing.Size(74, 23)
        Me.calcButtonColor.TabIndex = 3
        Me.calcButtonColor.Text = "颜色"
        '
        'calcTxtWidth
        '
        Me.calcTxtWidth.Location = New System.Drawing.Point(92, 20)
        Me.calcTxtWidth.Name = "calcTxtWidth"
        Me.calcTxtWidth.Size = New System.Drawing.Size(104, 21)
        Me.calcTxtWidth.TabIndex = 1
        Me.calcTxtWidth.Text = ""
        '
        'calcLabWidth
        '
        Me.calcLabWidth.Location = New System.Drawing.Point(8, 24)
        Me.calcLabWidth.Name = "calcLabWidth"
        Me.calcLabWidth.Size = New System.Drawing.Size(72, 16)
        Me.calcLabWidth.TabIndex = 0
        Me.calcLabWidth.Text = "线宽"
        '
        'lblFind
        '
        Me.lblFind.BackColor = System.Drawing.SystemColors.Control
        Me.lblFind.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFind.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFind.Location = New System.Drawing.Point(12, 24)
        Me.lblFind.Name = "lblFind"
        Me.lblFind.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFind.Size = New System.Drawing.Size(92, 19)
        Me.lblFind.TabIndex = 10
        Me.lblFind.Text = "定额搜索方式："
        '
        'calcCheck3
        '
        Me.calcCheck3.BackColor = System.Drawing.SystemColors.Control
        Me.calcCheck3.Cursor = System.Windows.Forms.Cursors.Default
        Me.calcCheck3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.calcCheck3.Location = New System.Drawing.Point(8, 52)
        Me.calcCheck3.Name = "calcCheck3"
        Me.calcCheck3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.calcCheck3.Size = New System.Drawing.Size(180, 20)
        Me.calcCheck3.TabIndex = 3
        Me.calcCheck3.Text = "工程量的输入除以了主单位"
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3.Controls.Add(Me.lblFileName)
        Me.Frame3.Controls.Add(Me.Calcbtn1)
        Me.Frame3.Controls.Add(Me.chkNewSCJforFile)
        Me.Frame3.Controls.Add(Me.chkNewSCJ)
        Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3.Location = New System.Drawing.Point(4, 168)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(499, 149)
        Me.Frame3.TabIndex = 4
        Me.Frame3.TabStop = False
        Me.Frame3.Text = "材料调差"
        '
        'lblFileName
        '
        Me.lblFileName.AutoSize = True
        Me.lblFileName.Location = New System.Drawing.Point(32, 80)
        Me.lblFileName.Name = "lblFileName"
        Me.lblFileName.Size = New System.Drawing.Size(0, 17)
        Me.lblFileName.TabIndex = 3
        '
        'Calcbtn1
        '
        Me.Calcbtn1.Location = New System.Drawing.Point(200, 52)
        Me.Calcbtn1.Name = "Calcbtn1"
        Me.Calcbtn1.Size = New System.Drawing.Size(56, 23)
        Me.Calcbtn1.TabIndex = 2
        Me.Calcbtn1.Text = "浏览..."
        '
        'chkNewSCJforFile
        '
        Me.chkNewSCJforFile.Location = New System.Drawing.Point(16, 56)
        Me.chkNewSCJforFile.Name = "chkNewSCJforFile"
        Me.chkNewSCJforFile.Size = New System.Drawing.Size(180, 20)
        Me.chkNewSCJforFile.TabIndex = 1
        Me.chkNewSCJforFile.Text = "从指定文件中读入市场价"
        '
        'chkNewSCJ
        '
        Me.chkNewSCJ.Location = New System.Drawing.Point(16, 28)
        Me.chkNewSCJ.Name = "chkNewSCJ"
        Me.chkNewSCJ.Size = New System.Drawing.Size(180, 20)
        Me.chkNewSCJ.TabIndex = 0
        Me.chkNewSCJ.Text = "搜索最近输入的市场价"
        '
        'cboDeFind
        '
        Me.cboDeFind.BackColor = System.Drawing.SystemColors.Window
        Me.cboDeFind.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboDeFind.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDeFind.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboDeFind.Items.AddRange(New Object() {"指定列", "定额编号->项目名称", "所有列"})
        Me.cboDeFind.Location = New System.Drawing.Point(112, 20)
        Me.cboDeFind.Name = "cboDeFind"
        Me.cboDeFind.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboDeFind.Size = New System.Drawing.Size(156, 20)
        Me.cboDeFind.TabIndex = 9
        '
        'calcAutoCR
        '
        Me.calcAutoCR.Location = New System.Drawing.Point(8, 80)
        Me.calcAutoCR.Name = "calcAutoCR"
        Me.calcAutoCR.Size = New System.Drawing.Size(180, 20)
        Me.calcAutoCR.TabIndex = 3
        Me.calcAutoCR.Text = "单元格文本自动换行"
        '
        'SSTab1_TabPage1
        '
        Me.SSTab1_TabPage1.Controls.Add(Me.Check3)
        Me.SSTab1_TabPage1.Controls.Add(Me.Check2)
        Me.SSTab1_TabPage1.Controls.Add(Me.Check5)
        Me.SSTab1_TabPage1.Controls.Add(Me.Check4)
        Me.SSTab1_TabPage1.Controls.Add(Me.Frame1)
        Me.SSTab1_TabPage1.Controls.Add(Me.Combo1)
        Me.SSTab1_TabPage1.Controls.Add(Me.Frame5)
        Me.SSTab1_TabPage1.Controls.Add(Me.Frame2)
        Me.SSTab1_TabPage1.Controls.Add(Me.Label2)
        Me.SSTab1_TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.SSTab1_TabPage1.Name = "SSTab1_TabPage1"
        Me.SSTab1_TabPage1.Size = New System.Drawing.Size(506, 355)
        Me.SSTab1_TabPage1.TabIndex = 1
        Me.SSTab1_TabPage1.Text = "添加定额"
        '
        'Check3
        '
        Me.Check3.BackColor = System.Drawing.SystemColors.Control
        Me.Check3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check3.Location = New System.Drawing.Point(16, 88)
        Me.Check3.Name = "Check3"
        Me.Check3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check3.Size = New System.Drawing.Size(212, 24)
        Me.Check3.TabIndex = 25
        Me.Check3.Text = "自动增加定额编号(&A)"
        '
        'Check2
        '
        Me.Check2.BackColor = System.Drawing.SystemColors.Control
        Me.Check2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check2.Location = New System.Drawing.Point(16, 64)
        Me.Check2.Name = "Check2"
        Me.Check2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check2.Size = New System.Drawing.Size(248, 20)
        Me.Check2.TabIndex = 24
        Me.Check2.Text = "输入定额及材料价格检查(&J)"
        '
        'Check5
        '
        Me.Check5.BackColor = System.Drawing.SystemColors.Control
        Me.Check5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check5.Location = New System.Drawing.Point(16, 140)
        Me.Check5.Name = "Check5"
        Me.Check5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check5.Size = New System.Drawing.Size(228, 27)
        Me.Check5.TabIndex = 23
        Me.Check5.Text = "需要时才输入主单位"
        '
        'Check4
        '
        Me.Check4.BackColor = System.Drawing.SystemColors.Control
        Me.Check4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check4.Location = New System.Drawing.Point(16, 112)
        Me.Check4.Name = "Check4"
        Me.Check4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check4.Size = New System.Drawing.Size(229, 29)
        Me.Check4.TabIndex = 22
        Me.Check4.Text = "材料价格始终为 0"
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.Option1)
        Me.Frame1.Controls.Add(Me.Option2)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(12, 176)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(243, 120)
        Me.Frame1.TabIndex = 19
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "输入前预先显示内容"
        '
        'Option1
        '
        Me.Option1.BackColor = System.Drawing.SystemColors.Control
        Me.Option1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Option1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option1.Location = New System.Drawing.Point(13, 29)
        Me.Option1.Name = "Option1"
        Me.Option1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Option1.Size = New System.Drawing.Size(185, 36)
        Me.Option1.TabIndex = 21
        Me.Option1.TabStop = True
        Me.Option1.Text = "无(&N)"
        '
        'Option2
        '
        Me.Option2.BackColor = System.Drawing.SystemColors.Control
        Me.Option2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Option2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option2.Location = New System.Drawing.Point(13, 65)
        Me.Option2.Name = "Option2"
        Me.Option2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Option2.Size = New System.Drawing.Size(194, 30)
        Me.Option2.TabIndex = 20
        Me.Option2.TabStop = True
        Me.Option2.Text = "上一次(&T)"
        '
        'Combo1
        '
        Me.Combo1.BackColor = System.Drawing.SystemColors.Window
        Me.Combo1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Combo1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Combo1.Items.AddRange(New Object() {"1", "2", "3", "4"})
        Me.Combo1.Location = New System.Drawing.Point(252, 308)
        Me.Combo1.Name = "Combo1"
        Me.Combo1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Combo1.Size = New System.Drawing.Size(104, 20)
        Me.Combo1.TabIndex = 18
        '
        'Frame5
        '
        Me.Frame5.BackColor = System.Drawing.SystemColors.Control
        Me.Frame5.Controls.Add(Me.optAddCljj2)
        Me.Frame5.Controls.Add(Me.optAddCljj1)
        Me.Frame5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame5.Location = New System.Drawing.Point(284, 176)
        Me.Frame5.Name = "Frame5"
        Me.Frame5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame5.Size = New System.Drawing.Size(208, 120)
        Me.Frame5.TabIndex = 15
        Me.Frame5.TabStop = False
        Me.Frame5.Text = "材料计价方式"
        '
        'optAddCljj2
        '
        Me.optAddCljj2.BackColor = System.Drawing.SystemColors.Control
        Me.optAddCljj2.Cursor = System.Windows.Forms.Cursors.Default
        Me.optAddCljj2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optAddCljj2.Location = New System.Drawing.Point(12, 62)
        Me.optAddCljj2.Name = "optAddCljj2"
        Me.optAddCljj2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optAddCljj2.Size = New System.Drawing.Size(170, 36)
        Me.optAddCljj2.TabIndex = 17
        Me.optAddCljj2.TabStop = True
        Me.optAddCljj2.Text = "根据输入的材料价格是否为""0""来判断"
        '
        'optAddCljj1
        '
        Me.optAddCljj1.BackColor = System.Drawing.SystemColors.Control
        Me.optAddCljj1.Cursor = System.Windows.Forms.Cursors.Default
        Me.optAddCljj1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optAddCljj1.Location = New System.Drawing.Point(12, 38)
        Me.optAddCljj1.Name = "optAddCljj1"
        Me.optAddCljj1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optAddCljj1.Size = New System.Drawing.Size(177, 22)
        Me.optAddCljj1.TabIndex = 16
        Me.optAddCljj1.TabStop = True
        Me.optAddCljj1.Text = "显示选择框以供选择"
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.Controls.Add(Me.cOption1)
        Me.Frame2.Controls.Add(Me.cOption2)
        Me.Frame2.Controls.Add(Me.cOption3)
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(284, 16)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(175, 149)
        Me.Frame2.TabIndex = 11
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "输入内容方式"
        '
        'cOption1
        '
        Me.cOption1.BackColor = System.Drawing.SystemColors.Control
        Me.cOption1.Checked = True
        Me.cOption1.Cursor = System.Windows.Forms.Cursors.Default
        Me.cOption1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cOption1.Location = New System.Drawing.Point(20, 28)
        Me.cOption1.Name = "cOption1"
        Me.cOption1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cOption1.Size = New System.Drawing.Size(125, 29)
        Me.cOption1.TabIndex = 14
        Me.cOption1.TabStop = True
        Me.cOption1.Text = "选定全部内容"
        '
        'cOption2
        '
        Me.cOption2.BackColor = System.Drawing.SystemColors.Control
        Me.cOption2.Cursor = System.Windows.Forms.Cursors.Default
        Me.cOption2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cOption2.Location = New System.Drawing.Point(20, 65)
        Me.cOption2.Name = "cOption2"
        Me.cOption2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cOption2.Size = New System.Drawing.Size(135, 29)
        Me.cOption2.TabIndex = 13
        Me.cOption2.TabStop = True
        Me.cOption2.Text = "到文本结束位置"
        '
        'cOption3
        '
        Me.cOption3.BackColor = System.Drawing.SystemColors.Control
        Me.cOption3.Cursor = System.Windows.Forms.Cursors.Default
        Me.cOption3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cOption3.Location = New System.Drawing.Point(20, 102)
        Me.cOption3.Name = "cOption3"
        Me.cOption3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cOption3.Size = New System.Drawing.Size(135, 29)
        Me.cOption3.TabIndex = 12
        Me.cOption3.TabStop = True
        Me.cOption3.Text = "到文本起始位置"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(16, 312)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(241, 23)
        Me.Label2.TabIndex = 26
        Me.Label2.Text = "输入材料时,光标停留的行数(&O):"
        '
        'SSTab1_TabPage2
        '
        Me.SSTab1_TabPage2.Controls.Add(Me.Frame4)
        Me.SSTab1_TabPage2.Controls.Add(Me.Frame8)
        Me.SSTab1_TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.SSTab1_TabPage2.Name = "SSTab1_TabPage2"
        Me.SSTab1_TabPage2.Size = New System.Drawing.Size(506, 355)
        Me.SSTab1_TabPage2.TabIndex = 2
        Me.SSTab1_TabPage2.Text = "其它"
        '
        'Frame4
        '
        Me.Frame4.BackColor = System.Drawing.SystemColors.Control
        Me.Frame4.Controls.Add(Me.PrnCheck1)
        Me.Frame4.Controls.Add(Me.Check6)
        Me.Frame4.Controls.Add(Me.Option4)
        Me.Frame4.Controls.Add(Me.Option3)
        Me.Frame4.Controls.Add(Me.Label4)
        Me.Frame4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame4.Location = New System.Drawing.Point(8, 8)
        Me.Frame4.Name = "Frame4"
        Me.Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame4.Size = New System.Drawing.Size(492, 102)
        Me.Frame4.TabIndex = 27
        Me.Frame4.TabStop = False
        Me.Frame4.Text = "打印"
        '
        'PrnCheck1
        '
        Me.PrnCheck1.BackColor = System.Drawing.SystemColors.Control
        Me.PrnCheck1.Cursor = System.Windows.Forms.Cursors.Default
        Me.PrnCheck1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PrnCheck1.Location = New System.Drawing.Point(303, 69)
        Me.PrnCheck1.Name = "PrnCheck1"
        Me.PrnCheck1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PrnCheck1.Size = New System.Drawing.Size(109, 22)
        Me.PrnCheck1.TabIndex = 66
        Me.PrnCheck1.Text = "表格满页"
        '
        'Check6
        '
        Me.Check6.BackColor = System.Drawing.SystemColors.Control
        Me.Check6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check6.Location = New System.Drawing.Point(31, 69)
        Me.Check6.Name = "Check6"
        Me.Check6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check6.Size = New System.Drawing.Size(297, 22)
        Me.Check6.TabIndex = 30
        Me.Check6.Text = "根据页面大小来设置单元格宽度"
        '
        'Option4
        '
        Me.Option4.BackColor = System.Drawing.SystemColors.Control
        Me.Option4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Option4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option4.Location = New System.Drawing.Point(303, 38)
        Me.Option4.Name = "Option4"
        Me.Option4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Option4.Size = New System.Drawing.Size(136, 22)
        Me.Option4.TabIndex = 29
        Me.Option4.TabStop = True
        Me.Option4.Text = "自动换行"
        '
        'Option3
        '
        Me.Option3.BackColor = System.Drawing.SystemColors.Control
        Me.Option3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Option3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option3.Location = New System.Drawing.Point(31, 38)
        Me.Option3.Name = "Option3"
        Me.Option3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Option3.Size = New System.Drawing.Size(235, 22)
        Me.Option3.TabIndex = 28
        Me.Option3.TabStop = True
        Me.Option3.Text = "缩小字体来适应单元格宽度"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(12, 21)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(224, 15)
        Me.Label4.TabIndex = 31
        Me.Label4.Text = "当文本内容大于单元格宽度时："
        '
        'Frame8
        '
        Me.Frame8.BackColor = System.Drawing.SystemColors.Control
        Me.Frame8.Controls.Add(Me.txtSheetBzsm)
        Me.Frame8.Controls.Add(Me.txtSheetFyqdR)
        Me.Frame8.Controls.Add(Me.cmdSheet)
        Me.Frame8.Controls.Add(Me.txtSheetFyqdJ)
        Me.Frame8.Controls.Add(Me.txtSheetCltc)
        Me.Frame8.Controls.Add(Me.txtSheetClhz)
        Me.Frame8.Controls.Add(Me.txtSheetBranelix)
        Me.Frame8.Controls.Add(Me.lblSheet_5)
        Me.Frame8.Controls.Add(Me.lblSheet_4)
        Me.Frame8.Controls.Add(Me.lblSheet_3)
        Me.Frame8.Controls.Add(Me.lblSheet_2)
        Me.Frame8.Controls.Add(Me.lblSheet_1)
        Me.Frame8.Controls.Add(Me.lblSheet_0)
        Me.Frame8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame8.Location = New System.Drawing.Point(8, 124)
        Me.Frame8.Name = "Frame8"
        Me.Frame8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame8.Size = New System.Drawing.Size(492, 189)
        Me.Frame8.TabIndex = 54
        Me.Frame8.TabStop = False
        Me.Frame8.Text = "缺省的表格"
        '
        'txtSheetBzsm
        '
        Me.txtSheetBzsm.AcceptsReturn = True
        Me.txtSheetBzsm.AutoSize = False
        Me.txtSheetBzsm.BackColor = System.Drawing.SystemColors.Window
        Me.txtSheetBzsm.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSheetBzsm.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSheetBzsm.Location = New System.Drawing.Point(131, 142)
        Me.txtSheetBzsm.MaxLength = 0
        Me.txtSheetBzsm.Name = "txtSheetBzsm"
        Me.txtSheetBzsm.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSheetBzsm.Size = New System.Drawing.Size(354, 22)
        Me.txtSheetBzsm.TabIndex = 68
        Me.txtSheetBzsm.Text = ""
        '
        'txtSheetFyqdR
        '
        Me.txtSheetFyqdR.AcceptsReturn = True
        Me.txtSheetFyqdR.AutoSize = False
        Me.txtSheetFyqdR.BackColor = System.Drawing.SystemColors.Window
        Me.txtSheetFyqdR.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSheetFyqdR.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSheetFyqdR.Location = New System.Drawing.Point(131, 118)
        Me.txtSheetFyqdR.MaxLength = 0
        Me.txtSheetFyqdR.Name = "txtSheetFyqdR"
        Me.txtSheetFyqdR.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSheetFyqdR.Size = New System.Drawing.Size(354, 22)
        Me.txtSheetFyqdR.TabIndex = 64
        Me.txtSheetFyqdR.Text = ""
        '
        'cmdSheet
        '
        Me.cmdSheet.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSheet.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSheet.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSheet.Location = New System.Drawing.Point(453, 167)
        Me.cmdSheet.Name = "cmdSheet"
        Me.cmdSheet.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSheet.Size = New System.Drawing.Size(36, 18)
        Me.cmdSheet.TabIndex = 63
        Me.cmdSheet.Text = "..."
        '
        'txtSheetFyqdJ
        '
        Me.txtSheetFyqdJ.AcceptsReturn = True
        Me.txtSheetFyqdJ.AutoSize = False
        Me.txtSheetFyqdJ.BackColor = System.Drawing.SystemColors.Window
        Me.txtSheetFyqdJ.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSheetFyqdJ.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSheetFyqdJ.Location = New System.Drawing.Point(131, 94)
        Me.txtSheetFyqdJ.MaxLength = 0
        Me.txtSheetFyqdJ.Name = "txtSheetFyqdJ"
        Me.txtSheetFyqdJ.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSheetFyqdJ.Size = New System.Drawing.Size(354, 22)
        Me.txtSheetFyqdJ.TabIndex = 58
        Me.txtSheetFyqdJ.Text = ""
        '
        'txtSheetCltc
        '
        Me.txtSheetCltc.AcceptsReturn = True
        Me.txtSheetCltc.AutoSize = False
        Me.txtSheetCltc.BackColor = System.Drawing.SystemColors.Window
        Me.txtSheetCltc.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSheetCltc.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSheetCltc.Location = New System.Drawing.Point(131, 69)
        Me.txtSheetCltc.MaxLength = 0
        Me.txtSheetCltc.Name = "txtSheetCltc"
        Me.txtSheetCltc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSheetCltc.Size = New System.Drawing.Size(354, 22)
        Me.txtSheetCltc.TabIndex = 57
        Me.txtSheetCltc.Text = ""
        '
        'txtSheetClhz
        '
        Me.txtSheetClhz.AcceptsReturn = True
        Me.txtSheetClhz.AutoSize = False
        Me.txtSheetClhz.BackColor = System.Drawing.SystemColors.Window
        Me.txtSheetClhz.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSheetClhz.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSheetClhz.Location = New System.Drawing.Point(131, 45)
        Me.txtSheetClhz.MaxLength = 0
        Me.txtSheetClhz.Name = "txtSheetClhz"
        Me.txtSheetClhz.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSheetClhz.Size = New System.Drawing.Size(354, 22)
        Me.txtSheetClhz.TabIndex = 56
        Me.txtSheetClhz.Text = ""
        '
        'txtSheetBranelix
        '
        Me.txtSheetBranelix.AcceptsReturn = True
        Me.txtSheetBranelix.AutoSize = False
        Me.txtSheetBranelix.BackColor = System.Drawing.SystemColors.Window
        Me.txtSheetBranelix.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSheetBranelix.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSheetBranelix.Location = New System.Drawing.Point(131, 21)
        Me.txtSheetBranelix.MaxLength = 0
        Me.txtSheetBranelix.Name = "txtSheetBranelix"
        Me.txtSheetBranelix.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSheetBranelix.Size = New System.Drawing.Size(354, 22)
        Me.txtSheetBranelix.TabIndex = 55
        Me.txtSheetBranelix.Text = ""
        '
        'lblSheet_5
        '
        Me.lblSheet_5.BackColor = System.Drawing.SystemColors.Control
        Me.lblSheet_5.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSheet_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSheet_5.Location = New System.Drawing.Point(12, 146)
        Me.lblSheet_5.Name = "lblSheet_5"
        Me.lblSheet_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSheet_5.Size = New System.Drawing.Size(101, 18)
        Me.lblSheet_5.TabIndex = 67
        Me.lblSheet_5.Text = "编制说明"
        '
        'lblSheet_4
        '
        Me.lblSheet_4.BackColor = System.Drawing.SystemColors.Control
        Me.lblSheet_4.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSheet_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSheet_4.Location = New System.Drawing.Point(12, 121)
        Me.lblSheet_4.Name = "lblSheet_4"
        Me.lblSheet_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSheet_4.Size = New System.Drawing.Size(101, 19)
        Me.lblSheet_4.TabIndex = 65
        Me.lblSheet_4.Text = "费用表(人工)"
        '
        'lblSheet_3
        '
        Me.lblSheet_3.BackColor = System.Drawing.SystemColors.Control
        Me.lblSheet_3.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSheet_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSheet_3.Location = New System.Drawing.Point(12, 97)
        Me.lblSheet_3.Name = "lblSheet_3"
        Me.lblSheet_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSheet_3.Size = New System.Drawing.Size(101, 19)
        Me.lblSheet_3.TabIndex = 62
        Me.lblSheet_3.Text = "费用表(基价)"
        '
        'lblSheet_2
        '
        Me.lblSheet_2.BackColor = System.Drawing.SystemColors.Control
        Me.lblSheet_2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSheet_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSheet_2.Location = New System.Drawing.Point(12, 73)
        Me.lblSheet_2.Name = "lblSheet_2"
        Me.lblSheet_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSheet_2.Size = New System.Drawing.Size(78, 18)
        Me.lblSheet_2.TabIndex = 61
        Me.lblSheet_2.Text = "调差表"
        '
        'lblSheet_1
        '
        Me.lblSheet_1.BackColor = System.Drawing.SystemColors.Control
        Me.lblSheet_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSheet_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSheet_1.Location = New System.Drawing.Point(12, 49)
        Me.lblSheet_1.Name = "lblSheet_1"
        Me.lblSheet_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSheet_1.Size = New System.Drawing.Size(78, 18)
        Me.lblSheet_1.TabIndex = 60
        Me.lblSheet_1.Text = "汇总表"
        '
        'lblSheet_0
        '
        Me.lblSheet_0.BackColor = System.Drawing.SystemColors.Control
        Me.lblSheet_0.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSheet_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSheet_0.Location = New System.Drawing.Point(12, 24)
        Me.lblSheet_0.Name = "lblSheet_0"
        Me.lblSheet_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSheet_0.Size = New System.Drawing.Size(78, 19)
        Me.lblSheet_0.TabIndex = 59
        Me.lblSheet_0.Text = "预算表"
        '
        'SSTab1_TabPage3
        '
        Me.SSTab1_TabPage3.Controls.Add(Me.txtName)
        Me.SSTab1_TabPage3.Controls.Add(Me.Frame7)
        Me.SSTab1_TabPage3.Controls.Add(Me.Frame6)
        Me.SSTab1_TabPage3.Controls.Add(Me.cboQFJB)
        Me.SSTab1_TabPage3.Controls.Add(Me.cboQFJB2)
        Me.SSTab1_TabPage3.Controls.Add(Me.lblName)
        Me.SSTab1_TabPage3.Controls.Add(Me.lblQFJB)
        Me.SSTab1_TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.SSTab1_TabPage3.Name = "SSTab1_TabPage3"
        Me.SSTab1_TabPage3.Size = New System.Drawing.Size(506, 355)
        Me.SSTab1_TabPage3.TabIndex = 3
        Me.SSTab1_TabPage3.Text = "用户信息"
        '
        'txtName
        '
        Me.txtName.AcceptsReturn = True
        Me.txtName.AutoSize = False
        Me.txtName.BackColor = System.Drawing.SystemColors.Window
        Me.txtName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtName.Location = New System.Drawing.Point(104, 8)
        Me.txtName.MaxLength = 0
        Me.txtName.Name = "txtName"
        Me.txtName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtName.Size = New System.Drawing.Size(385, 25)
        Me.txtName.TabIndex = 53
        Me.txtName.Text = ""
        '
        'Frame7
        '
        Me.Frame7.BackColor = System.Drawing.SystemColors.Control
        Me.Frame7.Controls.Add(Me.oLX2)
        Me.Frame7.Controls.Add(Me.oLX1)
        Me.Frame7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame7.Location = New System.Drawing.Point(342, 44)
        Me.Frame7.Name = "Frame7"
        Me.Frame7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame7.Size = New System.Drawing.Size(162, 67)
        Me.Frame7.TabIndex = 42
        Me.Frame7.TabStop = False
        Me.Frame7.Text = "用户类型"
        '
        'oLX2
        '
        Me.oLX2.BackColor = System.Drawing.SystemColors.Control
        Me.oLX2.Cursor = System.Windows.Forms.Cursors.Default
        Me.oLX2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.oLX2.Location = New System.Drawing.Point(23, 38)
        Me.oLX2.Name = "oLX2"
        Me.oLX2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.oLX2.Size = New System.Drawing.Size(109, 22)
        Me.oLX2.TabIndex = 44
        Me.oLX2.TabStop = True
        Me.oLX2.Text = "施工单位"
        '
        'oLX1
        '
        Me.oLX1.BackColor = System.Drawing.SystemColors.Control
        Me.oLX1.Cursor = System.Windows.Forms.Cursors.Default
        Me.oLX1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.oLX1.Location = New System.Drawing.Point(23, 21)
        Me.oLX1.Name = "oLX1"
        Me.oLX1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.oLX1.Size = New System.Drawing.Size(117, 18)
        Me.oLX1.TabIndex = 43
        Me.oLX1.TabStop = True
        Me.oLX1.Text = "建设单位"
        '
        'Frame6
        '
        Me.Frame6.BackColor = System.Drawing.SystemColors.Control
        Me.Frame6.Controls.Add(Me.txtFy_2)
        Me.Frame6.Controls.Add(Me.txtFy_1)
        Me.Frame6.Controls.Add(Me.txtFy_0)
        Me.Frame6.Controls.Add(Me.txtFy_5)
        Me.Frame6.Controls.Add(Me.txtFy_4)
        Me.Frame6.Controls.Add(Me.txtFy_3)
        Me.Frame6.Controls.Add(Me.oFy2)
        Me.Frame6.Controls.Add(Me.oFy1)
        Me.Frame6.Controls.Add(Me.Label1_1)
        Me.Frame6.Controls.Add(Me.Label1_0)
        Me.Frame6.Controls.Add(Me.Label1_4)
        Me.Frame6.Controls.Add(Me.Label1_3)
        Me.Frame6.Controls.Add(Me.Label1_2)
        Me.Frame6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame6.Location = New System.Drawing.Point(8, 120)
        Me.Frame6.Name = "Frame6"
        Me.Frame6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame6.Size = New System.Drawing.Size(496, 216)
        Me.Frame6.TabIndex = 36
        Me.Frame6.TabStop = False
        Me.Frame6.Text = "取费标准"
        '
        'txtFy_2
        '
        Me.txtFy_2.AcceptsReturn = True
        Me.txtFy_2.AutoSize = False
        Me.txtFy_2.BackColor = System.Drawing.SystemColors.Window
        Me.txtFy_2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtFy_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtFy_2.Location = New System.Drawing.Point(184, 180)
        Me.txtFy_2.MaxLength = 0
        Me.txtFy_2.Name = "txtFy_2"
        Me.txtFy_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtFy_2.Size = New System.Drawing.Size(113, 26)
        Me.txtFy_2.TabIndex = 52
        Me.txtFy_2.Text = ""
        '
        'txtFy_1
        '
        Me.txtFy_1.AcceptsReturn = True
        Me.txtFy_1.AutoSize = False
        Me.txtFy_1.BackColor = System.Drawing.SystemColors.Window
        Me.txtFy_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtFy_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtFy_1.Location = New System.Drawing.Point(184, 139)
        Me.txtFy_1.MaxLength = 0
        Me.txtFy_1.Name = "txtFy_1"
        Me.txtFy_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtFy_1.Size = New System.Drawing.Size(113, 25)
        Me.txtFy_1.TabIndex = 51
        Me.txtFy_1.Text = ""
        '
        'txtFy_0
        '
        Me.txtFy_0.AcceptsReturn = True
        Me.txtFy_0.AutoSize = False
        Me.txtFy_0.BackColor = System.Drawing.SystemColors.Window
        Me.txtFy_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtFy_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtFy_0.Location = New System.Drawing.Point(184, 97)
        Me.txtFy_0.MaxLength = 0
        Me.txtFy_0.Name = "txtFy_0"
        Me.txtFy_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtFy_0.Size = New System.Drawing.Size(113, 26)
        Me.txtFy_0.TabIndex = 50
        Me.txtFy_0.Text = ""
        '
        'txtFy_5
        '
        Me.txtFy_5.AcceptsReturn = True
        Me.txtFy_5.AutoSize = False
        Me.txtFy_5.BackColor = System.Drawing.SystemColors.Window
        Me.txtFy_5.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtFy_5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtFy_5.Location = New System.Drawing.Point(349, 180)
        Me.txtFy_5.MaxLength = 0
        Me.txtFy_5.Name = "txtFy_5"
        Me.txtFy_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtFy_5.Size = New System.Drawing.Size(113, 26)
        Me.txtFy_5.TabIndex = 49
        Me.txtFy_5.Text = ""
        '
        'txtFy_4
        '
        Me.txtFy_4.AcceptsReturn = True
        Me.txtFy_4.AutoSize = False
        Me.txtFy_4.BackColor = System.Drawing.SystemColors.Window
        Me.txtFy_4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtFy_4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtFy_4.Location = New System.Drawing.Point(349, 139)
        Me.txtFy_4.MaxLength = 0
        Me.txtFy_4.Name = "txtFy_4"
        Me.txtFy_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtFy_4.Size = New System.Drawing.Size(113, 25)
        Me.txtFy_4.TabIndex = 48
        Me.txtFy_4.Text = ""
        '
        'txtFy_3
        '
        Me.txtFy_3.AcceptsReturn = True
        Me.txtFy_3.AutoSize = False
        Me.txtFy_3.BackColor = System.Drawing.SystemColors.Window
        Me.txtFy_3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtFy_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtFy_3.Location = New System.Drawing.Point(349, 97)
        Me.txtFy_3.MaxLength = 0
        Me.txtFy_3.Name = "txtFy_3"
        Me.txtFy_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtFy_3.Size = New System.Drawing.Size(113, 26)
        Me.txtFy_3.TabIndex = 47
        Me.txtFy_3.Text = ""
        '
        'oFy2
        '
        Me.oFy2.BackColor = System.Drawing.SystemColors.Control
        Me.oFy2.Cursor = System.Windows.Forms.Cursors.Default
        Me.oFy2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.oFy2.Location = New System.Drawing.Point(23, 45)
        Me.oFy2.Name = "oFy2"
        Me.oFy2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.oFy2.Size = New System.Drawing.Size(120, 26)
        Me.oFy2.TabIndex = 38
        Me.oFy2.TabStop = True
        Me.oFy2.Text = "自定义取费"
        '
        'oFy1
        '
        Me.oFy1.BackColor = System.Drawing.SystemColors.Control
        Me.oFy1.Cursor = System.Windows.Forms.Cursors.Default
        Me.oFy1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.oFy1.Location = New System.Drawing.Point(23, 21)
        Me.oFy1.Name = "oFy1"
        Me.oFy1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.oFy1.Size = New System.Drawing.Size(117, 22)
        Me.oFy1.TabIndex = 37
        Me.oFy1.TabStop = True
        Me.oFy1.Text = "按级别取费"
        '
        'Label1_1
        '
        Me.Label1_1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1_1.Location = New System.Drawing.Point(349, 69)
        Me.Label1_1.Name = "Label1_1"
        Me.Label1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1_1.Size = New System.Drawing.Size(117, 22)
        Me.Label1_1.TabIndex = 46
        Me.Label1_1.Text = "按人工费"
        '
        'Label1_0
        '
        Me.Label1_0.BackColor = System.Drawing.SystemColors.Control
        Me.Label1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1_0.Location = New System.Drawing.Point(184, 69)
        Me.Label1_0.Name = "Label1_0"
        Me.Label1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1_0.Size = New System.Drawing.Size(117, 22)
        Me.Label1_0.TabIndex = 45
        Me.Label1_0.Text = "按直接费"
        '
        'Label1_4
        '
        Me.Label1_4.BackColor = System.Drawing.SystemColors.Control
        Me.Label1_4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1_4.Location = New System.Drawing.Point(58, 101)
        Me.Label1_4.Name = "Label1_4"
        Me.Label1_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1_4.Size = New System.Drawing.Size(116, 22)
        Me.Label1_4.TabIndex = 41
        Me.Label1_4.Text = "财务费用"
        '
        'Label1_3
        '
        Me.Label1_3.BackColor = System.Drawing.SystemColors.Control
        Me.Label1_3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1_3.Location = New System.Drawing.Point(58, 146)
        Me.Label1_3.Name = "Label1_3"
        Me.Label1_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1_3.Size = New System.Drawing.Size(116, 22)
        Me.Label1_3.TabIndex = 40
        Me.Label1_3.Text = "劳动保险费"
        '
        'Label1_2
        '
        Me.Label1_2.BackColor = System.Drawing.SystemColors.Control
        Me.Label1_2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1_2.Location = New System.Drawing.Point(58, 184)
        Me.Label1_2.Name = "Label1_2"
        Me.Label1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1_2.Size = New System.Drawing.Size(116, 22)
        Me.Label1_2.TabIndex = 39
        Me.Label1_2.Text = "计划利润"
        '
        'cboQFJB
        '
        Me.cboQFJB.BackColor = System.Drawing.SystemColors.Window
        Me.cboQFJB.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboQFJB.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboQFJB.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboQFJB.Location = New System.Drawing.Point(102, 44)
        Me.cboQFJB.Name = "cboQFJB"
        Me.cboQFJB.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboQFJB.Size = New System.Drawing.Size(123, 20)
        Me.cboQFJB.TabIndex = 33
        '
        'cboQFJB2
        '
        Me.cboQFJB2.BackColor = System.Drawing.SystemColors.Window
        Me.cboQFJB2.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboQFJB2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboQFJB2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboQFJB2.Location = New System.Drawing.Point(227, 44)
        Me.cboQFJB2.Name = "cboQFJB2"
        Me.cboQFJB2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboQFJB2.Size = New System.Drawing.Size(70, 20)
        Me.cboQFJB2.TabIndex = 32
        '
        'lblName
        '
        Me.lblName.BackColor = System.Drawing.SystemColors.Control
        Me.lblName.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblName.Location = New System.Drawing.Point(8, 12)
        Me.lblName.Name = "lblName"
        Me.lblName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblName.Size = New System.Drawing.Size(93, 19)
        Me.lblName.TabIndex = 35
        Me.lblName.Text = "用户名称："
        '
        'lblQFJB
        '
        Me.lblQFJB.BackColor = System.Drawing.SystemColors.Control
        Me.lblQFJB.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblQFJB.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblQFJB.Location = New System.Drawing.Point(8, 52)
        Me.lblQFJB.Name = "lblQFJB"
        Me.lblQFJB.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblQFJB.Size = New System.Drawing.Size(84, 18)
        Me.lblQFJB.TabIndex = 34
        Me.lblQFJB.Text = "取费级别："
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Location = New System.Drawing.Point(419, 392)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(92, 26)
        Me.cmdCancel.TabIndex = 1
        Me.cmdCancel.Text = "取消"
        '
        'cmdOk
        '
        Me.cmdOk.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOk.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOk.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOk.Location = New System.Drawing.Point(284, 392)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOk.Size = New System.Drawing.Size(92, 26)
        Me.cmdOk.TabIndex = 0
        Me.cmdOk.Text = "确定"
        '
        'calcCmd1
        '
        Me.calcCmd1.BackColor = System.Drawing.SystemColors.Control
        Me.calcCmd1.Cursor = System.Windows.Forms.Cursors.Default
        Me.calcCmd1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.calcCmd1.Location = New System.Drawing.Point(133, 111)
        Me.calcCmd1.Name = "calcCmd1"
        Me.calcCmd1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.calcCmd1.Size = New System.Drawing.Size(73, 29)
        Me.calcCmd1.TabIndex = 8
        Me.calcCmd1.Text = "浏览..."
        '
        'calcText1
        '
        Me.calcText1.AcceptsReturn = True
        Me.calcText1.AutoSize = False
        Me.calcText1.BackColor = System.Drawing.SystemColors.Window
        Me.calcText1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.calcText1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.calcText1.Location = New System.Drawing.Point(31, 74)
        Me.calcText1.MaxLength = 0
        Me.calcText1.Name = "calcText1"
        Me.calcText1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.calcText1.Size = New System.Drawing.Size(175, 29)
        Me.calcText1.TabIndex = 7
        Me.calcText1.Text = ""
        '
        'frmOptions
        '
        Me.AcceptButton = Me.cmdOk
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(522, 422)
        Me.Controls.Add(Me.SSTab1)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOk)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(3, 18)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmOptions"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "选项"
        Me.SSTab1.ResumeLayout(False)
        Me.SSTab1_TabPage0.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.Frame3.ResumeLayout(False)
        Me.SSTab1_TabPage1.ResumeLayout(False)
        Me.Frame1.ResumeLayout(False)
        Me.Frame5.ResumeLayout(False)
        Me.Frame2.ResumeLayout(False)
        Me.SSTab1_TabPage2.ResumeLayout(False)
        Me.Frame4.ResumeLayout(False)
        Me.Frame8.ResumeLayout(False)
        Me.SSTab1_TabPage3.ResumeLayout(False)
        Me.Frame7.ResumeLayout(False)
        Me.Frame6.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents Check3 As System.Windows.Forms.CheckBox
    Public WithEvents Check2 As System.Windows.Forms.CheckBox
    Public WithEvents Check5 As System.Windows.Forms.CheckBox
    Public WithEvents Check4 As System.Windows.Forms.CheckBox
    Public WithEvents Option1 As System.Windows.Forms.RadioButton
    Public WithEvents Option2 As System.Windows.Forms.RadioButton
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents Combo1 As System.Windows.Forms.ComboBox
    Public WithEvents optAddCljj2 As System.Windows.Forms.RadioButton
    Public WithEvents optAddCljj1 As System.Windows.Forms.RadioButton
    Public WithEvents Frame5 As System.Windows.Forms.GroupBox
    Public WithEvents cOption1 As System.Windows.Forms.RadioButton
    Public WithEvents cOption2 As System.Windows.Forms.RadioButton
    Public WithEvents cOption3 As System.Windows.Forms.RadioButton
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents PrnCheck1 As System.Windows.Forms.CheckBox
    Public WithEvents Check6 As System.Windows.Forms.CheckBox
    Public WithEvents Option4 As System.Windows.Forms.RadioButton
    Public WithEvents Option3 As System.Windows.Forms.RadioButton
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Frame4 As System.Windows.Forms.GroupBox
    Public WithEvents cmdSheet As System.Windows.Forms.Button
    Public WithEvents Frame8 As System.Windows.Forms.GroupBox
    Public WithEvents txtName As System.Windows.Forms.TextBox
    Public WithEvents oLX2 As System.Windows.Forms.RadioButton
    Public WithEvents oLX1 As System.Windows.Forms.RadioButton
    Public WithEvents Frame7 As System.Windows.Forms.GroupBox
    Public WithEvents oFy2 As System.Windows.Forms.RadioButton
    Public WithEvents oFy1 As System.Windows.Forms.RadioButton
    Public WithEvents Frame6 As System.Windows.Forms.GroupBox
    Public WithEvents cboQFJB As System.Windows.Forms.ComboBox
    Public WithEvents cboQFJB2 As System.Windows.Forms.ComboBox
    Public WithEvents lblName As System.Windows.Forms.Label
    Public WithEvents lblQFJB As System.Windows.Forms.Label
    Public WithEvents SSTab1 As System.Windows.Forms.TabControl
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdOk As System.Windows.Forms.Button
    Friend WithEvents calcCheck3 As System.Windows.Forms.CheckBox
    Friend WithEvents Frame3 As System.Windows.Forms.GroupBox
    Friend WithEvents cboDeFind As System.Windows.Forms.ComboBox
    Friend WithEvents calcCmd1 As System.Windows.Forms.Button
    Friend WithEvents calcText1 As System.Windows.Forms.TextBox
    Friend WithEvents lblFind As System.Windows.Forms.Label
    Friend WithEvents chkNewSCJ As System.Windows.Forms.CheckBox
    Friend WithEvents chkNewSCJforFile As System.Windows.Forms.CheckBox
    Friend WithEvents lblFileName As System.Windows.Forms.Label
    Friend WithEvents SSTab1_TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents SSTab1_TabPage1 As System.Windows.Forms.TabPage
    Public WithEvents SSTab1_TabPage2 As System.Windows.Forms.TabPage
    Public WithEvents txtSheetBzsm As System.Windows.Forms.TextBox
    Public WithEvents txtSheetFyqdR As System.Windows.Forms.TextBox
    Public WithEvents txtSheetFyqdJ As System.Windows.Forms.TextBox
    Public WithEvents txtSheetCltc As System.Windows.Forms.TextBox
    Public WithEvents txtSheetClhz As System.Windows.Forms.TextBox
    Public WithEvents txtSheetBranelix As System.Windows.Forms.TextBox
    Public WithEvents lblSheet_5 As System.Windows.Forms.Label
    Public WithEvents lblSheet_4 As System.Windows.Forms.Label
    Public WithEvents lblSheet_3 As System.Windows.Forms.Label
    Public WithEvents lblSheet_2 As System.Windows.Forms.Label
    Public WithEvents lblSheet_1 As System.Windows.Forms.Label
    Public WithEvents lblSheet_0 As System.Windows.Forms.Label
    Public WithEvents SSTab1_TabPage3 As System.Windows.Forms.TabPage
    Public WithEvents txtFy_2 As System.Windows.Forms.TextBox
    Public WithEvents txtFy_1 As System.Windows.Forms.TextBox
    Public WithEvents txtFy_0 As System.Windows.Forms.TextBox
    Public WithEvents txtFy_5 As System.Windows.Forms.TextBox
    Public WithEvents txtFy_4 As System.Windows.Forms.TextBox
    Public WithEvents txtFy_3 As System.Windows.Forms.TextBox
    Public WithEvents Label1_1 As System.Windows.Forms.Label
    Public WithEvents Label1_0 As System.Windows.Forms.Label
    Public WithEvents Label1_4 As System.Windows.Forms.Label
    Public WithEvents Label1_3 As System.Windows.Forms.Label
    Public WithEvents Label1_2 As System.Windows.Forms.Label
    Friend WithEvents OpenFileDlg As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Calcbtn1 As System.Windows.Forms.Button
    Friend WithEvents calcAutoCR As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents calcLabWidth As System.Windows.Forms.Label
    Friend WithEvents calcTxtWidth As System.Windows.Forms.TextBox
    Friend WithEvents calcButtonColor As System.Windows.Forms.Button
    Friend WithEvents calcPicColor As System.Windows.Forms.PictureBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents calcAutoSaveTimer As System.Windows.Forms.CheckBox
    Public WithEvents calcTxtAutoSaveTimer As System.Windows.Forms.TextBox
#End Region 
End Class
