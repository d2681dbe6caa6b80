Option Strict Off
Option Explicit On
Partial Class FrmAddCl
    Inherits System.Windows.Forms.Form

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
        Me.lstCl = New System.Windows.Forms.ListBox
        Me.labName = New System.Windows.Forms.Label
        Me.labDw = New System.Windows.Forms.Label
        Me.labDj = New System.Windows.Forms.Label
        Me.labSl = New System.Windows.Forms.Label
        Me.labLx = New System.Windows.Forms.Label
        Me.labJj = New System.Windows.Forms.Label
        Me.labFl = New System.Windows.Forms.Label
        Me.txtName = New System.Windows.Forms.TextBox
        Me.txtDw = New System.Windows.Forms.TextBox
        Me.txtDj = New System.Windows.Forms.TextBox
        Me.txtSl = New System.Windows.Forms.TextBox
        Me.cboLx = New System.Windows.Forms.ComboBox
        Me.cboJj = New System.Windows.Forms.ComboBox
        Me.cboFl = New System.Windows.Forms.ComboBox
        Me.cmdOK = New System.Windows.Forms.Button
        Me.cmdC = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lstCl
        '
        Me.lstCl.Location = New System.Drawing.Point(8, 8)
        Me.lstCl.Name = "lstCl"
        Me.lstCl.Size = New System.Drawing.Size(260, 228)
        Me.lstCl.TabIndex = 0
        '
        'labels and fields, one row each
        '
        Me.labName.Location = New System.Drawing.Point(280, 12)
        Me.labName.Size = New System.Drawing.Size(70, 20)
        Me.labName.Text = "材料名称："
        Me.labDw.Location = New System.Drawing.Point(280, 42)
        Me.labDw.Size = New System.Drawing.Size(70, 20)
        Me.labDw.Text = "单位："
        Me.labDj.Location = New System.Drawing.Point(280, 72)
        Me.labDj.Size = New System.Drawing.Size(70, 20)
        Me.labDj.Text = "单价："
        Me.labSl.Location = New System.Drawing.Point(280, 102)
        Me.labSl.Size = New System.Drawing.Size(70, 20)
        Me.labSl.Text = "数量："
        Me.labLx.Location = New System.Drawing.Point(280, 132)
        Me.labLx.Size = New System.Drawing.Size(70, 20)
        Me.labLx.Text = "类型："
        Me.labJj.Location = New System.Drawing.Point(280, 162)
        Me.labJj.Size = New System.Drawing.Size(70, 20)
        Me.labJj.Text = "计价方式："
        Me.labFl.Location = New System.Drawing.Point(280, 192)
        Me.labFl.Size = New System.Drawing.Size(70, 20)
        Me.labFl.Text = "分类："
        Me.txtName.Location = New System.Drawing.Point(352, 9)
        Me.txtName.Size = New System.Drawing.Size(160, 21)
        Me.txtName.TabIndex = 1
        Me.txtDw.Location = New System.Drawing.Point(352, 39)
        Me.txtDw.Size = New System.Drawing.Size(160, 21)
        Me.txtDw.TabIndex = 2
        Me.txtDj.Location = New System.Drawing.Point(352, 69)
        Me.txtDj.Size = New System.Drawing.Size(160, 21)
        Me.txtDj.TabIndex = 3
        Me.txtSl.Location = New System.Drawing.Point(352, 99)
        Me.txtSl.Size = New System.Drawing.Size(160, 21)
        Me.txtSl.TabIndex = 4
        Me.cboLx.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLx.Items.AddRange(New Object() {"人工", "材料", "机械"})
        Me.cboLx.Location = New System.Drawing.Point(352, 129)
        Me.cboLx.Size = New System.Drawing.Size(160, 21)
        Me.cboLx.TabIndex = 5
        Me.cboJj.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboJj.Items.AddRange(New Object() {"计价", "未计价"})
        Me.cboJj.Location = New System.Drawing.Point(352, 159)
        Me.cboJj.Size = New System.Drawing.Size(160, 21)
        Me.cboJj.TabIndex = 6
        Me.cboFl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFl.Items.AddRange(New Object() {"", "钢材", "木材", "圆木", "水泥"})
        Me.cboFl.Location = New System.Drawing.Point(352, 189)
        Me.cboFl.Size = New System.Drawing.Size(160, 21)
        Me.cboFl.TabIndex = 7
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(340, 224)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(80, 27)
        Me.cmdOK.TabIndex = 8
        Me.cmdOK.Text = "确定(&O)"
        '
        'cmdC
        '
        Me.cmdC.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdC.Location = New System.Drawing.Point(432, 224)
        Me.cmdC.Name = "cmdC"
        Me.cmdC.Size = New System.Drawing.Size(80, 27)
        Me.cmdC.TabIndex = 9
        Me.cmdC.Text = "取消(&C)"
        '
        'FrmAddCl
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.CancelButton = Me.cmdC
        Me.ClientSize = New System.Drawing.Size(524, 262)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lstCl, Me.labName, Me.labDw, Me.labDj, Me.labSl, Me.labLx, Me.labJj, Me.labFl, Me.txtName, Me.txtDw, Me.txtDj, Me.txtSl, Me.cboLx, Me.cboJj, Me.cboFl, Me.cmdOK, Me.cmdC})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmAddCl"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "材料"
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents lstCl As System.Windows.Forms.ListBox
    Friend WithEvents labName As System.Windows.Forms.Label
    Friend WithEvents labDw As System.Windows.Forms.Label
    Friend WithEvents labDj As System.Windows.Forms.Label
    Friend WithEvents labSl As System.Windows.Forms.Label
    Friend WithEvents labLx As System.Windows.Forms.Label
    Friend WithEvents labJj As System.Windows.Forms.Label
    Friend WithEvents labFl As System.Windows.Forms.Label
    Public WithEvents txtName As System.Windows.Forms.TextBox
    Public WithEvents txtDw As System.Windows.Forms.TextBox
    Public WithEvents txtDj As System.Windows.Forms.TextBox
    Public WithEvents txtSl As System.Windows.Forms.TextBox
    Public WithEvents cboLx As System.Windows.Forms.ComboBox
    Public WithEvents cboJj As System.Windows.Forms.ComboBox
    Public WithEvents cboFl As System.Windows.Forms.ComboBox
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents cmdC As System.Windows.Forms.Button
End Class
