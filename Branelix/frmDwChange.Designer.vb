Option Strict Off
Option Explicit On
Partial Class frmDwChange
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
        Me.labStd = New System.Windows.Forms.Label
        Me.txtNum = New System.Windows.Forms.TextBox
        Me.txtDw = New System.Windows.Forms.TextBox
        Me.Option1 = New System.Windows.Forms.RadioButton
        Me.Option2 = New System.Windows.Forms.RadioButton
        Me.cmdOK = New System.Windows.Forms.Button
        Me.cmdC = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'labStd
        '
        Me.labStd.Location = New System.Drawing.Point(12, 16)
        Me.labStd.Name = "labStd"
        Me.labStd.Size = New System.Drawing.Size(100, 20)
        Me.labStd.TabIndex = 0
        '
        'txtNum
        '
        Me.txtNum.Location = New System.Drawing.Point(116, 13)
        Me.txtNum.Name = "txtNum"
        Me.txtNum.Size = New System.Drawing.Size(80, 21)
        Me.txtNum.TabIndex = 1
        '
        'txtDw
        '
        Me.txtDw.Location = New System.Drawing.Point(202, 13)
        Me.txtDw.Name = "txtDw"
        Me.txtDw.Size = New System.Drawing.Size(60, 21)
        Me.txtDw.TabIndex = 2
        '
        'Option1
        '
        Me.Option1.Checked = True
        Me.Option1.Location = New System.Drawing.Point(12, 44)
        Me.Option1.Name = "Option1"
        Me.Option1.Size = New System.Drawing.Size(250, 20)
        Me.Option1.TabIndex = 3
        Me.Option1.TabStop = True
        Me.Option1.Text = "1 标准单位 ＝ 数值 × 市场单位"
        '
        'Option2
        '
        Me.Option2.Location = New System.Drawing.Point(12, 66)
        Me.Option2.Name = "Option2"
        Me.Option2.Size = New System.Drawing.Size(250, 20)
        Me.Option2.TabIndex = 4
        Me.Option2.Text = "1 市场单位 ＝ 数值 × 标准单位"
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(272, 11)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(80, 27)
        Me.cmdOK.TabIndex = 5
        Me.cmdOK.Text = "确定(&O)"
        '
        'cmdC
        '
        Me.cmdC.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdC.Location = New System.Drawing.Point(272, 45)
        Me.cmdC.Name = "cmdC"
        Me.cmdC.Size = New System.Drawing.Size(80, 27)
        Me.cmdC.TabIndex = 6
        Me.cmdC.Text = "取消(&C)"
        '
        'frmDwChange
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.CancelButton = Me.cmdC
        Me.ClientSize = New System.Drawing.Size(364, 96)
        Me.Controls.Add(Me.labStd)
        Me.Controls.Add(Me.txtNum)
        Me.Controls.Add(Me.txtDw)
        Me.Controls.Add(Me.Option1)
        Me.Controls.Add(Me.Option2)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdC)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDwChange"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "单位换算"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents labStd As System.Windows.Forms.Label
    Public WithEvents txtNum As System.Windows.Forms.TextBox
    Public WithEvents txtDw As System.Windows.Forms.TextBox
    Public WithEvents Option1 As System.Windows.Forms.RadioButton
    Public WithEvents Option2 As System.Windows.Forms.RadioButton
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents cmdC As System.Windows.Forms.Button
End Class
