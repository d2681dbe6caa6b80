Option Strict Off
Option Explicit On
Partial Class frmSelectSheet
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
        Me.Option1 = New System.Windows.Forms.RadioButton
        Me.Option2 = New System.Windows.Forms.RadioButton
        Me.cmdOK = New System.Windows.Forms.Button
        Me.cmdC = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'Option1
        '
        Me.Option1.Checked = True
        Me.Option1.Location = New System.Drawing.Point(24, 16)
        Me.Option1.Name = "Option1"
        Me.Option1.Size = New System.Drawing.Size(160, 22)
        Me.Option1.TabIndex = 0
        Me.Option1.TabStop = True
        Me.Option1.Text = "材料汇总表"
        '
        'Option2
        '
        Me.Option2.Location = New System.Drawing.Point(24, 44)
        Me.Option2.Name = "Option2"
        Me.Option2.Size = New System.Drawing.Size(160, 22)
        Me.Option2.TabIndex = 1
        Me.Option2.Text = "材料调差表"
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(200, 14)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(80, 27)
        Me.cmdOK.TabIndex = 2
        Me.cmdOK.Text = "确定(&O)"
        '
        'cmdC
        '
        Me.cmdC.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdC.Location = New System.Drawing.Point(200, 48)
        Me.cmdC.Name = "cmdC"
        Me.cmdC.Size = New System.Drawing.Size(80, 27)
        Me.cmdC.TabIndex = 3
        Me.cmdC.Text = "取消(&C)"
        '
        'frmSelectSheet
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.CancelButton = Me.cmdC
        Me.ClientSize = New System.Drawing.Size(296, 90)
        Me.Controls.Add(Me.Option1)
        Me.Controls.Add(Me.Option2)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdC)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSelectSheet"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "选择材料表"
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents Option1 As System.Windows.Forms.RadioButton
    Public WithEvents Option2 As System.Windows.Forms.RadioButton
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents cmdC As System.Windows.Forms.Button
#End Region
End Class
