Option Strict Off
Option Explicit On
Partial Class frmDispFuLu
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
        Me.lstFuLu = New System.Windows.Forms.ListBox
        Me.cmdOK = New System.Windows.Forms.Button
        Me.cmdC = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lstFuLu
        '
        Me.lstFuLu.Location = New System.Drawing.Point(8, 8)
        Me.lstFuLu.Name = "lstFuLu"
        Me.lstFuLu.Size = New System.Drawing.Size(360, 228)
        Me.lstFuLu.TabIndex = 0
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(196, 244)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(80, 27)
        Me.cmdOK.TabIndex = 1
        Me.cmdOK.Text = "确定(&O)"
        '
        'cmdC
        '
        Me.cmdC.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdC.Location = New System.Drawing.Point(288, 244)
        Me.cmdC.Name = "cmdC"
        Me.cmdC.Size = New System.Drawing.Size(80, 27)
        Me.cmdC.TabIndex = 2
        Me.cmdC.Text = "取消(&C)"
        '
        'frmDispFuLu
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.CancelButton = Me.cmdC
        Me.ClientSize = New System.Drawing.Size(376, 280)
        Me.Controls.Add(Me.lstFuLu)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdC)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDispFuLu"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "附录换算"
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents lstFuLu As System.Windows.Forms.ListBox
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents cmdC As System.Windows.Forms.Button
End Class
