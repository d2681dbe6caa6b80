Option Strict Off
Option Explicit On
Partial Class frmSetWorH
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
        Me.Label1 = New System.Windows.Forms.Label
        Me.Text1 = New System.Windows.Forms.TextBox
        Me.labCm = New System.Windows.Forms.Label
        Me.cmdOK = New System.Windows.Forms.Button
        Me.cmdC = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(64, 20)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "行高 ＝"
        '
        'Text1
        '
        Me.Text1.Location = New System.Drawing.Point(80, 15)
        Me.Text1.Name = "Text1"
        Me.Text1.Size = New System.Drawing.Size(90, 21)
        Me.Text1.TabIndex = 1
        '
        'labCm
        '
        Me.labCm.Location = New System.Drawing.Point(176, 18)
        Me.labCm.Name = "labCm"
        Me.labCm.Size = New System.Drawing.Size(40, 20)
        Me.labCm.TabIndex = 2
        Me.labCm.Text = "厘米"
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(40, 52)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(80, 27)
        Me.cmdOK.TabIndex = 3
        Me.cmdOK.Text = "确定(&O)"
        '
        'cmdC
        '
        Me.cmdC.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdC.Location = New System.Drawing.Point(130, 52)
        Me.cmdC.Name = "cmdC"
        Me.cmdC.Size = New System.Drawing.Size(80, 27)
        Me.cmdC.TabIndex = 4
        Me.cmdC.Text = "取消(&C)"
        '
        'frmSetWorH
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.CancelButton = Me.cmdC
        Me.ClientSize = New System.Drawing.Size(232, 92)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Text1)
        Me.Controls.Add(Me.labCm)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdC)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSetWorH"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "设置行高"
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Text1 As System.Windows.Forms.TextBox
    Friend WithEvents labCm As System.Windows.Forms.Label
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents cmdC As System.Windows.Forms.Button
#End Region
End Class
