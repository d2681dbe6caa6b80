Option Strict Off
Option Explicit On
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmNewWork
    Inherits System.Windows.Forms.Form
#Region "Windows 窗体设计器生成的代码 "
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents lstSHT As System.Windows.Forms.ListBox
	Friend WithEvents lstDE As System.Windows.Forms.ListBox
	Public WithEvents txtJZMJ As System.Windows.Forms.TextBox
	Public WithEvents cboDZ As System.Windows.Forms.ComboBox
	Public WithEvents cboDQLB As System.Windows.Forms.ComboBox
	Public WithEvents cboGCLX As System.Windows.Forms.ComboBox
	Public WithEvents Option2 As System.Windows.Forms.RadioButton
	Public WithEvents Option1 As System.Windows.Forms.RadioButton
	Public WithEvents cboQFJB2 As System.Windows.Forms.ComboBox
	Public WithEvents cboQFJB As System.Windows.Forms.ComboBox
	Public WithEvents cboGCLB As System.Windows.Forms.ComboBox
	Public WithEvents cboJGLX As System.Windows.Forms.ComboBox
	Public WithEvents txtDate As System.Windows.Forms.TextBox
	Public WithEvents txtSGDW As System.Windows.Forms.TextBox
	Public WithEvents txtJSDW As System.Windows.Forms.TextBox
	Public WithEvents txtDZ As System.Windows.Forms.TextBox
	Public WithEvents cmdListDEK As System.Windows.Forms.Button
	Friend WithEvents OpenFileDlg As System.Windows.Forms.OpenFileDialog
	Public WithEvents cmdListSheet As System.Windows.Forms.Button
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	Public WithEvents cmdOK As System.Windows.Forms.Button
	Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents txtSheetBzsm As System.Windows.Forms.TextBox
	Public WithEvents Check1 As System.Windows.Forms.CheckBox
	Public WithEvents txtSheetFyqd As System.Windows.Forms.TextBox
	Public WithEvents txtSheetCltc As System.Windows.Forms.TextBox
	Public WithEvents txtSheetClhz As System.Windows.Forms.TextBox
	Public WithEvents txtSheetBranelix As System.Windows.Forms.TextBox
	Public WithEvents lblBZSM As System.Windows.Forms.Label
	Public WithEvents lblFyqd As System.Windows.Forms.Label
	Public WithEvents lblCltc As System.Windows.Forms.Label
	Public WithEvents lblClhz As System.Windows.Forms.Label
	Public WithEvents lblBranelix As System.Windows.Forms.Label
	Public WithEvents txtExplain As System.Windows.Forms.TextBox
	Public WithEvents txtName As System.Windows.Forms.TextBox
	Public WithEvents lblJZMJ As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents lblDQLB As System.Windows.Forms.Label
	Public WithEvents lblGCLX As System.Windows.Forms.Label
	Public WithEvents lblJGLX As System.Windows.Forms.Label
	Public WithEvents lblGCLB As System.Windows.Forms.Label
	Public WithEvents lblQFJB As System.Windows.Forms.Label
	Public WithEvents Line1 As System.Windows.Forms.Label
	Public WithEvents lblSGDW As System.Windows.Forms.Label
	Public WithEvents lblJSDW As System.Windows.Forms.Label
	Public WithEvents lblDZ As System.Windows.Forms.Label
	Public WithEvents lblDate As System.Windows.Forms.Label
	Public WithEvents lblDE As System.Windows.Forms.Label
	Public WithEvents lblSheet As System.Windows.Forms.Label
	Public WithEvents lblName As System.Windows.Forms.Label
	Public WithEvents lblExplain As System.Windows.Forms.Label
	'Windows 窗体设计器所必需的
	Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.lstSHT = New System.Windows.Forms.ListBox
        Me.lstDE = New System.Windows.Forms.ListBox
        Me.txtJZMJ = New System.Windows.Forms.TextBox
        Me.cboDZ = New System.Windows.Forms.ComboBox
        Me.cboDQLB = New System.Windows.Forms.ComboBox
        Me.cboGCLX = New System.Windows.Forms.ComboBox
        Me.Option2 = New System.Windows.Forms.RadioButton
        Me.Option1 = New System.Windows.Forms.RadioButton
        Me.cboQFJB2 = New System.Windows.Forms.ComboBox
        Me.cboQFJB = New System.Windows.Forms.ComboBox
        Me.cboGCLB = New System.Windows.Forms.ComboBox
        Me.cboJGLX = New System.Windows.Forms.ComboBox
        Me.txtDate = New System.Windows.Forms.TextBox
        Me.txtSGDW = New System.Windows.Forms.TextBox
        Me.txtJSDW = New System.Windows.Forms.TextBox
        Me.txtDZ = New System.Windows.Forms.TextBox
        Me.cmdListDEK = New System.Windows.Forms.Button
        Me.OpenFileDlg = New System.Windows.Forms.OpenFileDialog
        Me.cmdListSheet = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdOK = New System.Windows.Forms.Button
        Me.Frame2 = New System.Windows.Forms.GroupBox
        Me.txtSheetBzsm = New System.Windows.Forms.TextBox
        Me.Check1 = New System.Windows.Forms.CheckBox
        Me.txtSheetFyqd = New System.Windows.Forms.TextBox
        Me.txtSheetCltc = New System.Windows.Forms.TextBox
        Me.txtSheetClhz = New System.Windows.Forms.TextBox
        Me.txtSheetBranelix = New System.Windows.Forms.TextBox
        Me.lblBZSM = New System.Windows.Forms.Label
        Me.lblFyqd = New System.Windows.Forms.Label
        Me.lblCltc = New System.Windows.Forms.Label
        Me.lblClhz = New System.Windows.Forms.Label
        Me.lblBranelix = New System.Windows.Forms.Label
        Me.txtExplain = New System.Windows.Forms.TextBox
        Me.txtName = New System.Windows.Forms.TextBox
        Me.lblJZMJ = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblDQLB = New System.Windows.Forms.Label
        Me.lblGCLX = New System.Windows.Forms.Label
        Me.lblJGLX = New System.Windows.Forms.Label
        Me.lblGCLB = New System.Windows.Forms.Label
        Me.lblQFJB = New System.Windows.Forms.Label
        Me.Line1 = New System.Windows.Forms.Label
        Me.lblSGDW = New System.Windows.Forms.Label
        Me.lblJSDW = New System.Windows.Forms.Label
        Me.lblDZ = New System.Windows.Forms.Label
        Me.lblDate = New System.Windows.Forms.Label
        Me.lblDE = New System.Windows.Forms.Label
        Me.lblSheet = New System.Windows.Forms.Label
        Me.lblName = New System.Windows.Forms.Label
        Me.lblExplain = New System.Windows.Forms.Label
        Me.Frame2.SuspendLayout()
        Me.SuspendLayout()
        '
        'lstSHT
        '
        Me.lstSHT.HorizontalScrollbar = True
        Me.lstSHT.ItemHeight = 12
        Me.lstSHT.Location = New System.Drawing.Point(412, 356)
        Me.lstSHT.Name = "lstSHT"
        Me.lstSHT.Size = New System.Drawing.Size(280, 100)
        Me.lstSHT.TabIndex = 127
        '
        'lstDE
        '
        Me.lstDE.HorizontalScrollbar = True
        Me.lstDE.ItemHeight = 12
        Me.lstDE.Location = New System.Drawing.Point(412, 244)
        Me.lstDE.Name = "lstDE"
        Me.lstDE.Size = New System.Drawing.Size(280, 76)
        Me.lstDE.TabIndex = 126
        '
        'txtJZMJ
        '
        Me.txtJZMJ.AcceptsReturn = True
        Me.txtJZMJ.AutoSize = False
        Me.txtJZMJ.BackColor = System.Drawing.SystemColors.Window
        Me.txtJZMJ.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtJZMJ.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtJZMJ.Location = New System.Drawing.Point(300, 32)
        Me.txtJZMJ.MaxLength = 0
        Me.txtJZMJ.Name = "txtJZMJ"
        Me.txtJZMJ.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtJZMJ.Size = New System.Drawing.Size(94, 22)
        Me.txtJZMJ.TabIndex = 124
        Me.txtJZMJ.Text = ""
        '
        'cboDZ
        '
        Me.cboDZ.BackColor = System.Drawing.SystemColors.Window
        Me.cboDZ.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboDZ.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDZ.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboDZ.Location = New System.Drawing.Point(500, 60)
        Me.cboDZ.Name = "cboDZ"
        Me.cboDZ.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboDZ.Size = New System.Drawing.Size(189, 20)
        Me.cboDZ.TabIndex = 121
        '
        'cboDQLB
        '
        Me.cboDQLB.BackColor = System.Drawing.SystemColors.Window
        Me.cboDQLB.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboDQLB.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDQLB.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboDQLB.Location = New System.Drawing.Point(500, 116)
        Me.cboDQLB.Name = "cboDQLB"
        Me.cboDQLB.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboDQLB.Size = New System.Drawing.Size(189, 20)
        Me.cboDQLB.TabIndex = 119
        '
        'cboGCLX
        '
        Me.cboGCLX.BackColor = System.Drawing.SystemColors.Window
        Me.cboGCLX.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboGCLX.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboGCLX.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboGCLX.Location = New System.Drawing.Point(500, 88)
        Me.cboGCLX.Name = "cboGCLX"
        Me.cboGCLX.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboGCLX.Size = New System.Drawing.Size(189, 20)
        Me.cboGCLX.TabIndex = 117
        '
        'Option2
        '
        Me.Option2.BackColor = System.Drawing.SystemColors.Control
        Me.Option2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Option2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option2.Location = New System.Drawing.Point(580, 176)
        Me.Option2.Name = "Option2"
        Me.Option2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Option2.Size = New System.Drawing.Size(110, 24)
        Me.Option2.TabIndex = 116
        Me.Option2.TabStop = True
        Me.Option2.Text = "无施工场地"
        '
        'Option1
        '
        Me.Option1.BackColor = System.Drawing.SystemColors.Control
        Me.Option1.Checked = True
        Me.Option1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Option1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option1.Location = New System.Drawing.Point(416, 176)
        Me.Option1.Name = "Option1"
        Me.Option1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Option1.Size = New System.Drawing.Size(110, 24)
        Me.Option1.TabIndex = 115
        Me.Option1.TabStop = True
        Me.Option1.Text = "有施工场地"
        '
        'cboQFJB2
        '
        Me.cboQFJB2.BackColor = System.Drawing.SystemColors.Window
        Me.cboQFJB2.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboQFJB2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboQFJB2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboQFJB2.Location = New System.Drawing.Point(618, 144)
        Me.cboQFJB2.Name = "cboQFJB2"
        Me.cboQFJB2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboQFJB2.Size = New System.Drawing.Size(71, 20)
        Me.cboQFJB2.TabIndex = 114
        '
        'cboQFJB
        '
        Me.cboQFJB.BackColor = System.Drawing.SystemColors.Window
        Me.cboQFJB.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboQFJB.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboQFJB.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboQFJB.Location = New System.Drawing.Point(500, 144)
        Me.cboQFJB.Name = "cboQFJB"
        Me.cboQFJB.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboQFJB.Size = New System.Drawing.Size(120, 20)
        Me.cboQFJB.TabIndex = 113
        '
        'cboGCLB
        '
        Me.cboGCLB.BackColor = System.Drawing.SystemColors.Window
        Me.cboGCLB.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboGCLB.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboGCLB.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboGCLB.Location = New System.Drawing.Point(500, 32)
        Me.cboGCLB.Name = "cboGCLB"
        Me.cboGCLB.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboGCLB.Size = New System.Drawing.Size(189, 20)
        Me.cboGCLB.TabIndex = 112
        '
        'cboJGLX
        '
        Me.cboJGLX.BackColor = System.Drawing.SystemColors.Window
        Me.cboJGLX.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboJGLX.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboJGLX.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboJGLX.Location = New System.Drawing.Point(500, 4)
        Me.cboJGLX.Name = "cboJGLX"
        Me.cboJGLX.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboJGLX.Size = New System.Drawing.Size(189, 20)
        Me.cboJGLX.TabIndex = 111
        '
        'txtDate
        '
        Me.txtDate.AcceptsReturn = True
        Me.txtDate.AutoSize = False
        Me.txtDate.BackColor = System.Drawing.SystemColors.Window
        Me.txtDate.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDate.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDate.Location = New System.Drawing.Point(88, 32)
        Me.txtDate.MaxLength = 0
        Me.txtDate.Name = "txtDate"
        Me.txtDate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDate.Size = New System.Drawing.Size(128, 23)
        Me.txtDate.TabIndex = 107
        Me.txtDate.Text = ""
        '
        'txtSGDW
        '
        Me.txtSGDW.AcceptsReturn = True
        Me.txtSGDW.AutoSize = False
        Me.txtSGDW.BackColor = System.Drawing.SystemColors.Window
        Me.txtSGDW.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSGDW.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSGDW.Location = New System.Drawing.Point(88, 116)
        Me.txtSGDW.MaxLength = 0
        Me.txtSGDW.Name = "txtSGDW"
        Me.txtSGDW.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSGDW.Size = New System.Drawing.Size(306, 24)
        Me.txtSGDW.TabIndex = 106
        Me.txtSGDW.Text = ""
        '
        'txtJSDW
        '
        Me.txtJSDW.AcceptsReturn = True
        Me.txtJSDW.AutoSize = False
        Me.txtJSDW.BackColor = System.Drawing.SystemColors.Window
        Me.txtJSDW.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtJSDW.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtJSDW.Location = New System.Drawing.Point(88, 88)
        Me.txtJSDW.MaxLength = 0
        Me.txtJSDW.Name = "txtJSDW"
        Me.txtJSDW.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtJSDW.Size = New System.Drawing.Size(306, 23)
        Me.txtJSDW.TabIndex = 105
        Me.txtJSDW.Text = ""
        '
        'txtDZ
        '
        Me.txtDZ.AcceptsReturn = True
        Me.txtDZ.AutoSize = False
        Me.txtDZ.BackColor = System.Drawing.SystemColors.Window
        Me.txtDZ.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDZ.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDZ.Location = New System.Drawing.Point(88, 60)
        Me.txtDZ.MaxLength = 0
        Me.txtDZ.Name = "txtDZ"
        Me.txtDZ.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDZ.Size = New System.Drawing.Size(306, 23)
        Me.txtDZ.TabIndex = 104
        Me.txtDZ.Text = ""
        '
        'cmdListDEK
        '
        Me.cmdListDEK.BackColor = System.Drawing.SystemColors.Control
        Me.cmdListDEK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdListDEK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdListDEK.Location = New System.Drawing.Point(660, 220)
        Me.cmdListDEK.Name = "cmdListDEK"
        Me.cmdListDEK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdListDEK.Size = New System.Drawing.Size(28, 21)
        Me.cmdListDEK.TabIndex = 99
        Me.cmdListDEK.Text = "…"
        '
        'OpenFileDlg
        '
        '
        'cmdListSheet
        '
        Me.cmdListSheet.BackColor = System.Drawing.SystemColors.Control
        Me.cmdListSheet.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdListSheet.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdListSheet.Location = New System.Drawing.Point(660, 328)
        Me.cmdListSheet.Name = "cmdListSheet"
        Me.cmdListSheet.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdListSheet.Size = New System.Drawing.Size(30, 20)
        Me.cmdListSheet.TabIndex = 98
        Me.cmdListSheet.Text = "…"
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Location = New System.Drawing.Point(196, 424)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(123, 31)
        Me.cmdCancel.TabIndex = 97
        Me.cmdCancel.Text = "取消(&C)"
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Location = New System.Drawing.Point(60, 424)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(123, 31)
        Me.cmdOK.TabIndex = 96
        Me.cmdOK.Text = "确定(&O)"
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.Controls.AddRange(New System.Windows.Forms.Control() {Me.txtSheetBzsm, Me.Check1, Me.txtSheetFyqd, Me.txtSheetCltc, Me.txtSheetClhz, Me.txtSheetBranelix, Me.lblBZSM, Me.lblFyqd, Me.lblCltc, Me.lblClhz, Me.lblBranelix})
        Me.Frame2.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(4, 220)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(389, 202)
        Me.Frame2.TabIndex = 95
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "表格"
        '
        'txtSheetBzsm
        '
        Me.txtSheetBzsm.AcceptsReturn = True
        Me.txtSheetBzsm.AllowDrop = True
        Me.txtSheetBzsm.AutoSize = False
        Me.txtSheetBzsm.BackColor = System.Drawing.SystemColors.Window
        Me.txtSheetBzsm.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSheetBzsm.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.txtSheetBzsm.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSheetBzsm.Location = New System.Drawing.Point(100, 146)
        Me.txtSheetBzsm.MaxLength = 0
        Me.txtSheetBzsm.Name = "txtSheetBzsm"
        Me.txtSheetBzsm.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSheetBzsm.Size = New System.Drawing.Size(272, 23)
        Me.txtSheetBzsm.TabIndex = 15
        Me.txtSheetBzsm.Text = ""
        '
        'Check1
        '
        Me.Check1.BackColor = System.Drawing.SystemColors.Control
        Me.Check1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check1.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Check1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check1.Location = New System.Drawing.Point(253, 174)
        Me.Check1.Name = "Check1"
        Me.Check1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check1.Size = New System.Drawing.Size(121, 22)
        Me.Check1.TabIndex = 38
        Me.Check1.Text = "自定义费率"
        '
        'txtSheetFyqd
        '
        Me.txtSheetFyqd.AcceptsReturn = True
        Me.txtSheetFyqd.AllowDrop = True
        Me.txtSheetFyqd.AutoSize = False
        Me.txtSheetFyqd.BackColor = System.Drawing.SystemColors.Window
        Me.txtSheetFyqd.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSheetFyqd.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.txtSheetFyqd.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSheetFyqd.Location = New System.Drawing.Point(100, 116)
        Me.txtSheetFyqd.MaxLength = 0
        Me.txtSheetFyqd.Name = "txtSheetFyqd"
        Me.txtSheetFyqd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSheetFyqd.Size = New System.Drawing.Size(272, 23)
        Me.txtSheetFyqd.TabIndex = 14
        Me.txtSheetFyqd.Text = ""
        '
        'txtSheetCltc
        '
        Me.txtSheetCltc.AcceptsReturn = True
        Me.txtSheetCltc.AllowDrop = True
        Me.txtSheetCltc.AutoSize = False
        Me.txtSheetCltc.BackColor = System.Drawing.SystemColors.Window
        Me.txtSheetCltc.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSheetCltc.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.txtSheetCltc.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSheetCltc.Location = New System.Drawing.Point(100, 86)
        Me.txtSheetCltc.MaxLength = 0
        Me.txtSheetCltc.Name = "txtSheetCltc"
        Me.txtSheetCltc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSheetCltc.Size = New System.Drawing.Size(272, 23)
        Me.txtSheetCltc.TabIndex = 13
        Me.txtSheetCltc.Text = ""
        '
        'txtSheetClhz
        '
        Me.txtSheetClhz.AcceptsReturn = True
        Me.txtSheetClhz.AllowDrop = True
        Me.txtSheetClhz.AutoSize = False
        Me.txtSheetClhz.BackColor = System.Drawing.SystemColors.Window
        Me.txtSheetClhz.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSheetClhz.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.txtSheetClhz.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSheetClhz.Location = New System.Drawing.Point(100, 53)
        Me.txtSheetClhz.MaxLength = 0
        Me.txtSheetClhz.Name = "txtSheetClhz"
        Me.txtSheetClhz.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSheetClhz.Size = New System.Drawing.Size(272, 23)
        Me.txtSheetClhz.TabIndex = 12
        Me.txtSheetClhz.Text = ""
        '
        'txtSheetBranelix
        '
        Me.txtSheetBranelix.AcceptsReturn = True
        Me.txtSheetBranelix.AllowDrop = True
        Me.txtSheetBranelix.AutoSize = False
        Me.txtSheetBranelix.BackColor = System.Drawing.SystemColors.Window
        Me.txtSheetBranelix.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSheetBranelix.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.txtSheetBranelix.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSheetBranelix.Location = New System.Drawing.Point(100, 20)
        Me.txtSheetBranelix.MaxLength = 0
        Me.txtSheetBranelix.Name = "txtSheetBranelix"
        Me.txtSheetBranelix.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSheetBranelix.Size = New System.Drawing.Size(272, 23)
        Me.txtSheetBranelix.TabIndex = 11
        Me.txtSheetBranelix.Text = ""
        '
        'lblBZSM
        '
        Me.lblBZSM.BackColor = System.Drawing.SystemColors.Control
        Me.lblBZSM.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblBZSM.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblBZSM.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblBZSM.Location = New System.Drawing.Point(14, 149)
        Me.lblBZSM.Name = "lblBZSM"
        Me.lblBZSM.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblBZSM.Size = New System.Drawing.Size(86, 23)
        Me.lblBZSM.TabIndex = 47
        Me.lblBZSM.Text = "编制说明："
        '
        'lblFyqd
        '
        Me.lblFyqd.BackColor = System.Drawing.SystemColors.Control
        Me.lblFyqd.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFyqd.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblFyqd.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFyqd.Location = New System.Drawing.Point(14, 119)
        Me.lblFyqd.Name = "lblFyqd"
        Me.lblFyqd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFyqd.Size = New System.Drawing.Size(86, 23)
        Me.lblFyqd.TabIndex = 9
        Me.lblFyqd.Text = "费用取定表："
        '
        'lblCltc
        '
        Me.lblCltc.BackColor = System.Drawing.SystemColors.Control
        Me.lblCltc.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCltc.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblCltc.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCltc.Location = New System.Drawing.Point(15, 89)
        Me.lblCltc.Name = "lblCltc"
        Me.lblCltc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCltc.Size = New System.Drawing.Size(86, 23)
        Me.lblCltc.TabIndex = 9
        Me.lblCltc.Text = "材料调差表："
        '
        'lblClhz
        '
        Me.lblClhz.BackColor = System.Drawing.SystemColors.Control
        Me.lblClhz.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblClhz.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblClhz.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblClhz.Location = New System.Drawing.Point(14, 56)
        Me.lblClhz.Name = "lblClhz"
        Me.lblClhz.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblClhz.Size = New System.Drawing.Size(86, 23)
        Me.lblClhz.TabIndex = 8
        Me.lblClhz.Text = "材料汇总表："
        '
        'lblBranelix
        '
        Me.lblBranelix.BackColor = System.Drawing.SystemColors.Control
        Me.lblBranelix.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblBranelix.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblBranelix.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblBranelix.Location = New System.Drawing.Point(14, 24)
        Me.lblBranelix.Name = "lblBranelix"
        Me.lblBranelix.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblBranelix.Size = New System.Drawing.Size(86, 20)
        Me.lblBranelix.TabIndex = 7
        Me.lblBranelix.Text = "建筑预算表："
        '
        'txtExplain
        '
        Me.txtExplain.AcceptsReturn = True
        Me.txtExplain.AutoSize = False
        Me.txtExplain.BackColor = System.Drawing.SystemColors.Window
        Me.txtExplain.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtExplain.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtExplain.Location = New System.Drawing.Point(88, 144)
        Me.txtExplain.MaxLength = 0
        Me.txtExplain.Name = "txtExplain"
        Me.txtExplain.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtExplain.Size = New System.Drawing.Size(306, 60)
        Me.txtExplain.TabIndex = 92
        Me.txtExplain.Text = ""
        '
        'txtName
        '
        Me.txtName.AcceptsReturn = True
        Me.txtName.AutoSize = False
        Me.txtName.BackColor = System.Drawing.SystemColors.Window
        Me.txtName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtName.Location = New System.Drawing.Point(88, 4)
        Me.txtName.MaxLength = 0
        Me.txtName.Name = "txtName"
        Me.txtName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtName.Size = New System.Drawing.Size(306, 23)
        Me.txtName.TabIndex = 90
        Me.txtName.Text = ""
        '
        'lblJZMJ
        '
        Me.lblJZMJ.BackColor = System.Drawing.SystemColors.Control
        Me.lblJZMJ.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblJZMJ.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblJZMJ.Location = New System.Drawing.Point(220, 36)
        Me.lblJZMJ.Name = "lblJZMJ"
        Me.lblJZMJ.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblJZMJ.Size = New System.Drawing.Size(82, 15)
        Me.lblJZMJ.TabIndex = 123
        Me.lblJZMJ.Text = "建筑面积："
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(416, 64)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(84, 20)
        Me.Label1.TabIndex = 122
        Me.Label1.Text = "地址属于："
        '
        'lblDQLB
        '
        Me.lblDQLB.BackColor = System.Drawing.SystemColors.Control
        Me.lblDQLB.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDQLB.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDQLB.Location = New System.Drawing.Point(416, 120)
        Me.lblDQLB.Name = "lblDQLB"
        Me.lblDQLB.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDQLB.Size = New System.Drawing.Size(84, 20)
        Me.lblDQLB.TabIndex = 120
        Me.lblDQLB.Text = "地区类别："
        '
        'lblGCLX
        '
        Me.lblGCLX.BackColor = System.Drawing.SystemColors.Control
        Me.lblGCLX.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblGCLX.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblGCLX.Location = New System.Drawing.Point(416, 92)
        Me.lblGCLX.Name = "lblGCLX"
        Me.lblGCLX.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblGCLX.Size = New System.Drawing.Size(84, 20)
        Me.lblGCLX.TabIndex = 118
        Me.lblGCLX.Text = "工程类型："
        '
        'lblJGLX
        '
        Me.lblJGLX.BackColor = System.Drawing.SystemColors.Control
        Me.lblJGLX.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblJGLX.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblJGLX.Location = New System.Drawing.Point(416, 4)
        Me.lblJGLX.Name = "lblJGLX"
        Me.lblJGLX.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblJGLX.Size = New System.Drawing.Size(76, 20)
        Me.lblJGLX.TabIndex = 110
        Me.lblJGLX.Text = "结构类型："
        '
        'lblGCLB
        '
        Me.lblGCLB.BackColor = System.Drawing.SystemColors.Control
        Me.lblGCLB.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblGCLB.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblGCLB.Location = New System.Drawing.Point(416, 32)
        Me.lblGCLB.Name = "lblGCLB"
        Me.lblGCLB.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblGCLB.Size = New System.Drawing.Size(84, 20)
        Me.lblGCLB.TabIndex = 109
        Me.lblGCLB.Text = "工程类别："
        '
        'lblQFJB
        '
        Me.lblQFJB.BackColor = System.Drawing.SystemColors.Control
        Me.lblQFJB.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblQFJB.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblQFJB.Location = New System.Drawing.Point(416, 148)
        Me.lblQFJB.Name = "lblQFJB"
        Me.lblQFJB.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblQFJB.Size = New System.Drawing.Size(84, 20)
        Me.lblQFJB.TabIndex = 108
        Me.lblQFJB.Text = "取费级别："
        '
        'Line1
        '
        Me.Line1.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Line1.Location = New System.Drawing.Point(8, 212)
        Me.Line1.Name = "Line1"
        Me.Line1.Size = New System.Drawing.Size(675, 1)
        Me.Line1.TabIndex = 125
        '
        'lblSGDW
        '
        Me.lblSGDW.BackColor = System.Drawing.SystemColors.Control
        Me.lblSGDW.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSGDW.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSGDW.Location = New System.Drawing.Point(4, 120)
        Me.lblSGDW.Name = "lblSGDW"
        Me.lblSGDW.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSGDW.Size = New System.Drawing.Size(85, 19)
        Me.lblSGDW.TabIndex = 103
        Me.lblSGDW.Text = "施工单位："
        '
        'lblJSDW
        '
        Me.lblJSDW.BackColor = System.Drawing.SystemColors.Control
        Me.lblJSDW.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblJSDW.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblJSDW.Location = New System.Drawing.Point(4, 92)
        Me.lblJSDW.Name = "lblJSDW"
        Me.lblJSDW.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblJSDW.Size = New System.Drawing.Size(85, 19)
        Me.lblJSDW.TabIndex = 102
        Me.lblJSDW.Text = "建设单位："
        '
        'lblDZ
        '
        Me.lblDZ.BackColor = System.Drawing.SystemColors.Control
        Me.lblDZ.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDZ.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDZ.Location = New System.Drawing.Point(4, 64)
        Me.lblDZ.Name = "lblDZ"
        Me.lblDZ.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDZ.Size = New System.Drawing.Size(85, 19)
        Me.lblDZ.TabIndex = 101
        Me.lblDZ.Text = "工程地址："
        '
        'lblDate
        '
        Me.lblDate.BackColor = System.Drawing.SystemColors.Control
        Me.lblDate.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDate.Location = New System.Drawing.Point(4, 36)
        Me.lblDate.Name = "lblDate"
        Me.lblDate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDate.Size = New System.Drawing.Size(85, 19)
        Me.lblDate.TabIndex = 100
        Me.lblDate.Text = "编制日期："
        '
        'lblDE
        '
        Me.lblDE.BackColor = System.Drawing.SystemColors.Control
        Me.lblDE.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDE.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblDE.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDE.Location = New System.Drawing.Point(412, 220)
        Me.lblDE.Name = "lblDE"
        Me.lblDE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDE.Size = New System.Drawing.Size(179, 19)
        Me.lblDE.TabIndex = 94
        Me.lblDE.Text = "请指定一个定额库："
        '
        'lblSheet
        '
        Me.lblSheet.BackColor = System.Drawing.SystemColors.Control
        Me.lblSheet.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSheet.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblSheet.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSheet.Location = New System.Drawing.Point(412, 328)
        Me.lblSheet.Name = "lblSheet"
        Me.lblSheet.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSheet.Size = New System.Drawing.Size(119, 22)
        Me.lblSheet.TabIndex = 93
        Me.lblSheet.Text = "可用表格："
        '
        'lblName
        '
        Me.lblName.BackColor = System.Drawing.SystemColors.Control
        Me.lblName.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblName.Location = New System.Drawing.Point(4, 4)
        Me.lblName.Name = "lblName"
        Me.lblName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblName.Size = New System.Drawing.Size(81, 20)
        Me.lblName.TabIndex = 89
        Me.lblName.Text = "工程名称："
        '
        'lblExplain
        '
        Me.lblExplain.BackColor = System.Drawing.SystemColors.Control
        Me.lblExplain.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblExplain.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblExplain.Location = New System.Drawing.Point(4, 152)
        Me.lblExplain.Name = "lblExplain"
        Me.lblExplain.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblExplain.Size = New System.Drawing.Size(78, 19)
        Me.lblExplain.TabIndex = 91
        Me.lblExplain.Text = "说    明："
        '
        'frmNewWork
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.ClientSize = New System.Drawing.Size(696, 458)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lstDE, Me.txtJZMJ, Me.cboDZ, Me.cboDQLB, Me.cboGCLX, Me.Option2, Me.Option1, Me.cboQFJB2, Me.cboQFJB, Me.cboGCLB, Me.cboJGLX, Me.txtDate, Me.txtSGDW, Me.txtJSDW, Me.txtDZ, Me.cmdListDEK, Me.cmdListSheet, Me.cmdCancel, Me.cmdOK, Me.Frame2, Me.txtExplain, Me.txtName, Me.lblJZMJ, Me.Label1, Me.lblDQLB, Me.lblGCLX, Me.lblJGLX, Me.lblGCLB, Me.lblQFJB, Me.Line1, Me.lblSGDW, Me.lblJSDW, Me.lblDZ, Me.lblDate, Me.lblDE, Me.lblSheet, Me.lblName, Me.lblExplain, Me.lstSHT})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmNewWork"
        Me.Text = "新建工程"
        Me.Frame2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
