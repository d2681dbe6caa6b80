Partial Class frmPageSettings
    Inherits System.Windows.Forms.Form

    'Windows 窗体设计器使用该过程。
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents tabPage As System.Windows.Forms.TabPage
    Friend WithEvents labPaper As System.Windows.Forms.Label
    Friend WithEvents labPrint As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents bttOK As System.Windows.Forms.Button
    Friend WithEvents bttC As System.Windows.Forms.Button
    Friend WithEvents rbH As System.Windows.Forms.RadioButton
    Friend WithEvents rbW As System.Windows.Forms.RadioButton
    Friend WithEvents cboPaper As System.Windows.Forms.ComboBox
    Friend WithEvents cboPrint As System.Windows.Forms.ComboBox
    Friend WithEvents labH As System.Windows.Forms.Label
    Friend WithEvents labW As System.Windows.Forms.Label
    Friend WithEvents txtHeight As System.Windows.Forms.TextBox
    Friend WithEvents txtWidth As System.Windows.Forms.TextBox
    Friend WithEvents labUp As System.Windows.Forms.Label
    Friend WithEvents labDown As System.Windows.Forms.Label
    Friend WithEvents labRight As System.Windows.Forms.Label
    Friend WithEvents labLeft As System.Windows.Forms.Label
    Friend WithEvents cboPaperSource As System.Windows.Forms.ComboBox
    Friend WithEvents labPaperSource As System.Windows.Forms.Label
    Friend WithEvents txtUp As System.Windows.Forms.NumericUpDown
    Friend WithEvents txtDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents txtLeft As System.Windows.Forms.NumericUpDown
    Friend WithEvents txtRight As System.Windows.Forms.NumericUpDown

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.tabPage = New System.Windows.Forms.TabPage
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.txtRight = New System.Windows.Forms.NumericUpDown
        Me.txtLeft = New System.Windows.Forms.NumericUpDown
        Me.txtDown = New System.Windows.Forms.NumericUpDown
        Me.txtUp = New System.Windows.Forms.NumericUpDown
        Me.labLeft = New System.Windows.Forms.Label
        Me.labRight = New System.Windows.Forms.Label
        Me.labDown = New System.Windows.Forms.Label
        Me.labUp = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.rbW = New System.Windows.Forms.RadioButton
        Me.rbH = New System.Windows.Forms.RadioButton
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.txtHeight = New System.Windows.Forms.TextBox
        Me.labW = New System.Windows.Forms.Label
        Me.labH = New System.Windows.Forms.Label
        Me.txtWidth = New System.Windows.Forms.TextBox
        Me.cboPaper = New System.Windows.Forms.ComboBox
        Me.cboPaperSource = New System.Windows.Forms.ComboBox
        Me.cboPrint = New System.Windows.Forms.ComboBox
        Me.labPaperSource = New System.Windows.Forms.Label
        Me.labPaper = New System.Windows.Forms.Label
        Me.labPrint = New System.Windows.Forms.Label
        Me.bttOK = New System.Windows.Forms.Button
        Me.bttC = New System.Windows.Forms.Button
        Me.TabControl1.SuspendLayout()
        Me.tabPage.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.txtRight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.AddRange(New System.Windows.Forms.Control() {Me.tabPage})
        Me.TabControl1.Location = New System.Drawing.Point(8, 8)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(356, 296)
        Me.TabControl1.TabIndex = 0
        '
        'tabPage
        '
        Me.tabPage.Controls.AddRange(New System.Windows.Forms.Control() {Me.GroupBox3, Me.GroupBox2, Me.GroupBox1, Me.cboPaper, Me.cboPaperSource, Me.cboPrint, Me.labPaperSource, Me.labPaper, Me.labPrint})
        Me.tabPage.Location = New System.Drawing.Point(4, 21)
        Me.tabPage.Name = "tabPage"
        Me.tabPage.Size = New System.Drawing.Size(348, 271)
        Me.tabPage.TabIndex = 0
        Me.tabPage.Text = "页面"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.AddRange(New System.Windows.Forms.Control() {Me.txtRight, Me.txtLeft, Me.txtDown, Me.txtUp, Me.labLeft, Me.labRight, Me.labDown, Me.labUp})
        Me.GroupBox3.Location = New System.Drawing.Point(112, 172)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(228, 92)
        Me.GroupBox3.TabIndex = 14
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "边距（厘米）"
        '
        'txtRight
        '
        Me.txtRight.DecimalPlaces = 1
        Me.txtRight.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.txtRight.Location = New System.Drawing.Point(156, 60)
        Me.txtRight.Name = "txtRight"
        Me.txtRight.Size = New System.Drawing.Size(60, 21)
        Me.txtRight.TabIndex = 11
        '
        'txtLeft
        '
        Me.txtLeft.DecimalPlaces = 1
        Me.txtLeft.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.txtLeft.Location = New System.Drawing.Point(40, 60)
        Me.txtLeft.Name = "txtLeft"
        Me.txtLeft.Size = New System.Drawing.Size(60, 21)
        Me.txtLeft.TabIndex = 10
        '
        'txtDown
        '
        Me.txtDown.DecimalPlaces = 1
        Me.txtDown.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.txtDown.Location = New System.Drawing.Point(156, 24)
        Me.txtDown.Name = "txtDown"
        Me.txtDown.Size = New System.Drawing.Size(60, 21)
        Me.txtDown.TabIndex = 9
        '
        'txtUp
        '
        Me.txtUp.DecimalPlaces = 1
        Me.txtUp.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.txtUp.Location = New System.Drawing.Point(40, 24)
        Me.txtUp.Name = "txtUp"
        Me.txtUp.Size = New System.Drawing.Size(60, 21)
        Me.txtUp.TabIndex = 8
        '
        'labLeft
        '
        Me.labLeft.Location = New System.Drawing.Point(8, 64)
        Me.labLeft.Name = "labLeft"
        Me.labLeft.Size = New System.Drawing.Size(36, 20)
        Me.labLeft.TabIndex = 3
        Me.labLeft.Text = "左："
        '
        'labRight
        '
        Me.labRight.Location = New System.Drawing.Point(124, 64)
        Me.labRight.Name = "labRight"
        Me.labRight.Size = New System.Drawing.Size(36, 20)
        Me.labRight.TabIndex = 2
        Me.labRight.Text = "右："
        '
        'labDown
        '
        Me.labDown.Location = New System.Drawing.Point(124, 28)
        Me.labDown.Name = "labDown"
        Me.labDown.Size = New System.Drawing.Size(36, 20)
        Me.labDown.TabIndex = 1
        Me.labDown.Text = "下："
        '
        'labUp
        '
        Me.labUp.Location = New System.Drawing.Point(8, 28)
        Me.labUp.Name = "labUp"
        Me.labUp.Size = New System.Drawing.Size(36, 20)
        Me.labUp.TabIndex = 0
        Me.labUp.Text = "上："
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.AddRange(New System.Windows.Forms.Control() {Me.rbW, Me.rbH})
        Me.GroupBox2.Location = New System.Drawing.Point(12, 172)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(92, 92)
        Me.GroupBox2.TabIndex = 13
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "方向"
        '
        'rbW
        '
        Me.rbW.Location = New System.Drawing.Point(12, 60)
        Me.rbW.Name = "rbW"
        Me.rbW.Size = New System.Drawing.Size(64, 20)
        Me.rbW.TabIndex = 1
        Me.rbW.Text = "横向"
        '
        'rbH
        '
        Me.rbH.Location = New System.Drawing.Point(12, 28)
        Me.rbH.Name = "rbH"
        Me.rbH.Size = New System.Drawing.Size(64, 20)
        Me.rbH.TabIndex = 0
        Me.rbH.Text = "纵向"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.AddRange(New System.Windows.Forms.Control() {Me.txtHeight, Me.labW, Me.labH, Me.txtWidth})
        Me.GroupBox1.Location = New System.Drawing.Point(8, 92)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(332, 68)
        Me.GroupBox1.TabIndex = 12
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "自定义纸型（厘米）"
        '
        'txtHeight
        '
        Me.txtHeight.Location = New System.Drawing.Point(56, 29)
        Me.txtHeight.Name = "txtHeight"
        Me.txtHeight.Size = New System.Drawing.Size(72, 21)
        Me.txtHeight.TabIndex = 2
        Me.txtHeight.Text = ""
        '
        'labW
        '
        Me.labW.Location = New System.Drawing.Point(196, 32)
        Me.labW.Name = "labW"
        Me.labW.Size = New System.Drawing.Size(43, 24)
        Me.labW.TabIndex = 1
        Me.labW.Text = "宽度："
        '
        'labH
        '
        Me.labH.Location = New System.Drawing.Point(15, 32)
        Me.labH.Name = "labH"
        Me.labH.Size = New System.Drawing.Size(44, 24)
        Me.labH.TabIndex = 0
        Me.labH.Text = "高度："
        '
        'txtWidth
        '
        Me.txtWidth.Location = New System.Drawing.Point(239, 30)
        Me.txtWidth.Name = "txtWidth"
        Me.txtWidth.Size = New System.Drawing.Size(72, 21)
        Me.txtWidth.TabIndex = 2
        Me.txtWidth.Text = ""
        '
        'cboPaper
        '
        Me.cboPaper.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPaper.Location = New System.Drawing.Point(94, 64)
        Me.cboPaper.Name = "cboPaper"
        Me.cboPaper.Size = New System.Drawing.Size(248, 20)
        Me.cboPaper.TabIndex = 11
        '
        'cboPaperSource
        '
        Me.cboPaperSource.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPaperSource.Location = New System.Drawing.Point(94, 36)
        Me.cboPaperSource.Name = "cboPaperSource"
        Me.cboPaperSource.Size = New System.Drawing.Size(248, 20)
        Me.cboPaperSource.TabIndex = 10
        '
        'cboPrint
        '
        Me.cboPrint.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPrint.Location = New System.Drawing.Point(94, 12)
        Me.cboPrint.Name = "cboPrint"
        Me.cboPrint.Size = New System.Drawing.Size(248, 20)
        Me.cboPrint.TabIndex = 9
        '
        'labPaperSource
        '
        Me.labPaperSource.Location = New System.Drawing.Point(6, 40)
        Me.labPaperSource.Name = "labPaperSource"
        Me.labPaperSource.Size = New System.Drawing.Size(68, 20)
        Me.labPaperSource.TabIndex = 8
        Me.labPaperSource.Text = "纸张来源："
        '
        'labPaper
        '
        Me.labPaper.Location = New System.Drawing.Point(6, 68)
        Me.labPaper.Name = "labPaper"
        Me.labPaper.Size = New System.Drawing.Size(64, 20)
        Me.labPaper.TabIndex = 7
        Me.labPaper.Text = "纸　型："
        '
        'labPrint
        '
        Me.labPrint.Location = New System.Drawing.Point(6, 12)
        Me.labPrint.Name = "labPrint"
        Me.labPrint.Size = New System.Drawing.Size(64, 20)
        Me.labPrint.TabIndex = 6
        Me.labPrint.Text = "打印机："
        '
        'bttOK
        '
        Me.bttOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.bttOK.Location = New System.Drawing.Point(176, 312)
        Me.bttOK.Name = "bttOK"
        Me.bttOK.Size = New System.Drawing.Size(64, 24)
        Me.bttOK.TabIndex = 1
        Me.bttOK.Text = "确定(&O)"
        '
        'bttC
        '
        Me.bttC.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.bttC.Location = New System.Drawing.Point(264, 312)
        Me.bttC.Name = "bttC"
        Me.bttC.Size = New System.Drawing.Size(64, 24)
        Me.bttC.TabIndex = 2
        Me.bttC.Text = "取消(&C)"
        '
        'frmPageSettings
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.ClientSize = New System.Drawing.Size(370, 344)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.bttC, Me.bttOK, Me.TabControl1})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPageSettings"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "页面设置"
        Me.TabControl1.ResumeLayout(False)
        Me.tabPage.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        CType(Me.txtRight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLeft, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
