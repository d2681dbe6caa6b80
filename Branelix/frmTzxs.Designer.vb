Option Strict Off
Option Explicit On
Partial Class frmTzxs
#Region "Windows Form Designer generated code "
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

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
        Me.cmdC = New System.Windows.Forms.Button
        Me.cmdOK = New System.Windows.Forms.Button
        Me.txtFjx = New System.Windows.Forms.TextBox
        Me.txtFcl = New System.Windows.Forms.TextBox
        Me.txtFrg = New System.Windows.Forms.TextBox
        Me.txtJj = New System.Windows.Forms.TextBox
        Me.labName = New System.Windows.Forms.Label
        Me.labJG = New System.Windows.Forms.Label
        Me.labTzxs = New System.Windows.Forms.Label
        Me.LabFjx1 = New System.Windows.Forms.Label
        Me.LabFcl1 = New System.Windows.Forms.Label
        Me.LabFrg1 = New System.Windows.Forms.Label
        Me.LabJj1 = New System.Windows.Forms.Label
        Me.LabFcl = New System.Windows.Forms.Label
        Me.LabFjx = New System.Windows.Forms.Label
        Me.LabFrg = New System.Windows.Forms.Label
        Me.labJj = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'cmdC
        '
        Me.cmdC.BackColor = System.Drawing.SystemColors.Control
        Me.cmdC.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdC.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdC.Location = New System.Drawing.Point(296, 284)
        Me.cmdC.Name = "cmdC"
        Me.cmdC.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdC.Size = New System.Drawing.Size(88, 29)
        Me.cmdC.TabIndex = 14
        Me.cmdC.Text = "取消(&C)"
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Location = New System.Drawing.Point(296, 244)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(88, 29)
        Me.cmdOK.TabIndex = 13
        Me.cmdOK.Text = "确定(&Q)"
        '
        'txtFjx
        '
        Me.txtFjx.AcceptsReturn = True
        Me.txtFjx.AutoSize = False
        Me.txtFjx.BackColor = System.Drawing.SystemColors.Window
        Me.txtFjx.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtFjx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtFjx.Location = New System.Drawing.Point(256, 148)
        Me.txtFjx.MaxLength = 0
        Me.txtFjx.Name = "txtFjx"
        Me.txtFjx.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtFjx.Size = New System.Drawing.Size(134, 29)
        Me.txtFjx.TabIndex = 11
        Me.txtFjx.Text = ""
        '
        'txtFcl
        '
        Me.txtFcl.AcceptsReturn = True
        Me.txtFcl.AutoSize = False
        Me.txtFcl.BackColor = System.Drawing.SystemColors.Window
        Me.txtFcl.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtFcl.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtFcl.Location = New System.Drawing.Point(256, 111)
        Me.txtFcl.MaxLength = 0
        Me.txtFcl.Name = "txtFcl"
        Me.txtFcl.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtFcl.Size = New System.Drawing.Size(134, 29)
        Me.txtFcl.TabIndex = 10
        Me.txtFcl.Text = ""
        '
        'txtFrg
        '
        Me.txtFrg.AcceptsReturn = True
        Me.txtFrg.AutoSize = False
        Me.txtFrg.BackColor = System.Drawing.SystemColors.Window
        Me.txtFrg.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtFrg.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtFrg.Location = New System.Drawing.Point(256, 74)
        Me.txtFrg.MaxLength = 0
        Me.txtFrg.Name = "txtFrg"
        Me.txtFrg.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtFrg.Size = New System.Drawing.Size(134, 29)
        Me.txtFrg.TabIndex = 9
        Me.txtFrg.Text = ""
        '
        'txtJj
        '
        Me.txtJj.AcceptsReturn = True
        Me.txtJj.AutoSize = False
        Me.txtJj.BackColor = System.Drawing.SystemColors.Window
        Me.txtJj.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtJj.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtJj.Location = New System.Drawing.Point(256, 37)
        Me.txtJj.MaxLength = 0
        Me.txtJj.Name = "txtJj"
        Me.txtJj.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtJj.Size = New System.Drawing.Size(134, 29)
        Me.txtJj.TabIndex = 8
        Me.txtJj.Text = ""
        '
        'labName
        '
        Me.labName.BackColor = System.Drawing.SystemColors.Control
        Me.labName.Cursor = System.Windows.Forms.Cursors.Default
        Me.labName.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.labName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.labName.Location = New System.Drawing.Point(10, 9)
        Me.labName.Name = "labName"
        Me.labName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labName.Size = New System.Drawing.Size(73, 20)
        Me.labName.TabIndex = 16
        Me.labName.Text = "名称"
        '
        'labJG
        '
        Me.labJG.BackColor = System.Drawing.SystemColors.Control
        Me.labJG.Cursor = System.Windows.Forms.Cursors.Default
        Me.labJG.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.labJG.ForeColor = System.Drawing.SystemColors.ControlText
        Me.labJG.Location = New System.Drawing.Point(102, 9)
        Me.labJG.Name = "labJG"
        Me.labJG.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labJG.Size = New System.Drawing.Size(104, 20)
        Me.labJG.TabIndex = 15
        Me.labJG.Text = "价格"
        '
        'labTzxs
        '
        Me.labTzxs.BackColor = System.Drawing.SystemColors.Control
        Me.labTzxs.Cursor = System.Windows.Forms.Cursors.Default
        Me.labTzxs.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.labTzxs.ForeColor = System.Drawing.SystemColors.ControlText
        Me.labTzxs.Location = New System.Drawing.Point(256, 9)
        Me.labTzxs.Name = "labTzxs"
        Me.labTzxs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labTzxs.Size = New System.Drawing.Size(104, 20)
        Me.labTzxs.TabIndex = 12
        Me.labTzxs.Text = "调整系数"
        '
        'LabFjx1
        '
        Me.LabFjx1.BackColor = System.Drawing.SystemColors.Control
        Me.LabFjx1.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabFjx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabFjx1.Location = New System.Drawing.Point(102, 157)
        Me.LabFjx1.Name = "LabFjx1"
        Me.LabFjx1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabFjx1.Size = New System.Drawing.Size(125, 20)
        Me.LabFjx1.TabIndex = 7
        '
        'LabFcl1
        '
        Me.LabFcl1.BackColor = System.Drawing.SystemColors.Control
        Me.LabFcl1.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabFcl1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabFcl1.Location = New System.Drawing.Point(102, 120)
        Me.LabFcl1.Name = "LabFcl1"
        Me.LabFcl1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabFcl1.Size = New System.Drawing.Size(125, 20)
        Me.LabFcl1.TabIndex = 6
        '
        'LabFrg1
        '
        Me.LabFrg1.BackColor = System.Drawing.SystemColors.Control
        Me.LabFrg1.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabFrg1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabFrg1.Location = New System.Drawing.Point(102, 83)
        Me.LabFrg1.Name = "LabFrg1"
        Me.LabFrg1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabFrg1.Size = New System.Drawing.Size(125, 20)
        Me.LabFrg1.TabIndex = 5
        '
        'LabJj1
        '
        Me.LabJj1.BackColor = System.Drawing.SystemColors.Control
        Me.LabJj1.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabJj1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabJj1.Location = New System.Drawing.Point(102, 46)
        Me.LabJj1.Name = "LabJj1"
        Me.LabJj1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabJj1.Size = New System.Drawing.Size(125, 20)
        Me.LabJj1.TabIndex = 4
        '
        'LabFcl
        '
        Me.LabFcl.BackColor = System.Drawing.SystemColors.Control
        Me.LabFcl.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabFcl.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabFcl.Location = New System.Drawing.Point(10, 120)
        Me.LabFcl.Name = "LabFcl"
        Me.LabFcl.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabFcl.Size = New System.Drawing.Size(73, 20)
        Me.LabFcl.TabIndex = 2
        Me.LabFcl.Text = "材料费："
        '
        'LabFjx
        '
        Me.LabFjx.BackColor = System.Drawing.SystemColors.Control
        Me.LabFjx.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabFjx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabFjx.Location = New System.Drawing.Point(10, 157)
        Me.LabFjx.Name = "LabFjx"
        Me.LabFjx.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabFjx.Size = New System.Drawing.Size(73, 20)
        Me.LabFjx.TabIndex = 3
        Me.LabFjx.Text = "机械费："
        '
        'LabFrg
        '
        Me.LabFrg.BackColor = System.Drawing.SystemColors.Control
        Me.LabFrg.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabFrg.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabFrg.Location = New System.Drawing.Point(10, 83)
        Me.LabFrg.Name = "LabFrg"
        Me.LabFrg.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabFrg.Size = New System.Drawing.Size(73, 20)
        Me.LabFrg.TabIndex = 1
        Me.LabFrg.Text = "人工费："
        '
        'labJj
        '
        Me.labJj.BackColor = System.Drawing.SystemColors.Control
        Me.labJj.Cursor = System.Windows.Forms.Cursors.Default
        Me.labJj.ForeColor = System.Drawing.SystemColors.ControlText
        Me.labJj.Location = New System.Drawing.Point(10, 46)
        Me.labJj.Name = "labJj"
        Me.labJj.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labJj.Size = New System.Drawing.Size(73, 20)
        Me.labJj.TabIndex = 0
        Me.labJj.Text = "基价："
        '
        'frmTzxs
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.ClientSize = New System.Drawing.Size(399, 321)
        Me.Controls.Add(Me.cmdC)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.txtFjx)
        Me.Controls.Add(Me.txtFcl)
        Me.Controls.Add(Me.txtFrg)
        Me.Controls.Add(Me.txtJj)
        Me.Controls.Add(Me.labName)
        Me.Controls.Add(Me.labJG)
        Me.Controls.Add(Me.labTzxs)
        Me.Controls.Add(Me.LabFjx1)
        Me.Controls.Add(Me.LabFcl1)
        Me.Controls.Add(Me.LabFrg1)
        Me.Controls.Add(Me.LabJj1)
        Me.Controls.Add(Me.LabFcl)
        Me.Controls.Add(Me.LabFjx)
        Me.Controls.Add(Me.LabFrg)
        Me.Controls.Add(Me.labJj)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(4, 23)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmTzxs"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "调整系数"
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents cmdC As System.Windows.Forms.Button
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents labName As System.Windows.Forms.Label
    Friend WithEvents labJG As System.Windows.Forms.Label
    Friend WithEvents labTzxs As System.Windows.Forms.Label
    Public WithEvents txtFjx As System.Windows.Forms.TextBox
    Public WithEvents txtFcl As System.Windows.Forms.TextBox
    Public WithEvents txtFrg As System.Windows.Forms.TextBox
    Public WithEvents txtJj As System.Windows.Forms.TextBox
    Public WithEvents LabFjx1 As System.Windows.Forms.Label
    Public WithEvents LabFcl1 As System.Windows.Forms.Label
    Public WithEvents LabFrg1 As System.Windows.Forms.Label
    Public WithEvents LabJj1 As System.Windows.Forms.Label
    Public WithEvents LabFcl As System.Windows.Forms.Label
    Public WithEvents LabFjx As System.Windows.Forms.Label
    Public WithEvents LabFrg As System.Windows.Forms.Label
    Public WithEvents labJj As System.Windows.Forms.Label
#End Region
End Class
