Partial Class frmAdd
    Inherits System.Windows.Forms.Form

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    '為 Windows Form Designer 的必要項
    Private components As System.ComponentModel.IContainer

    '注意: 以下為 Windows Form Designer 所必須的程序
    '可以使用 Windows Form Designer 進行修改。
    '請不要使用程式碼編輯器進行修改。
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents CmdNextDe As System.Windows.Forms.Button
    Public WithEvents txtDebh As System.Windows.Forms.TextBox
    Public WithEvents txtXmmc As System.Windows.Forms.TextBox
    Public WithEvents txtJJ As System.Windows.Forms.TextBox
    Public WithEvents txtDw As System.Windows.Forms.TextBox
    Public WithEvents labDebh As System.Windows.Forms.Label
    Public WithEvents labXmmc As System.Windows.Forms.Label
    Public WithEvents labJj As System.Windows.Forms.Label
    Public WithEvents labRg As System.Windows.Forms.Label
    Public WithEvents labCl As System.Windows.Forms.Label
    Public WithEvents labJx As System.Windows.Forms.Label
    Public WithEvents labDw As System.Windows.Forms.Label
    Friend WithEvents dgDe As System.Windows.Forms.DataGrid
    Friend WithEvents dgCl As System.Windows.Forms.DataGrid
    Public WithEvents cmdDel As System.Windows.Forms.Button
    Public WithEvents cmdOption As System.Windows.Forms.Button
    Public WithEvents CmdCancel As System.Windows.Forms.Button
    Public WithEvents CmdOK As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents txtFrg As System.Windows.Forms.TextBox
    Public WithEvents txtFcl As System.Windows.Forms.TextBox
    Public WithEvents txtFjx As System.Windows.Forms.TextBox
    Friend WithEvents dgTheCl As System.Windows.Forms.DataGrid
    Friend WithEvents msgDisp As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents msgCl As C1.Win.C1FlexGrid.C1FlexGrid
    Public WithEvents cboDw As System.Windows.Forms.ComboBox
    Public WithEvents CheckCljj As System.Windows.Forms.CheckBox
    Public WithEvents CmdClEnd As System.Windows.Forms.Button
    Public WithEvents txtClData As System.Windows.Forms.TextBox
    Public WithEvents txtClDj As System.Windows.Forms.TextBox
    Public WithEvents txtClDw As System.Windows.Forms.TextBox
    Public WithEvents txtClName As System.Windows.Forms.TextBox
    Public WithEvents Frame3 As System.Windows.Forms.GroupBox
    Public WithEvents cmdJx As System.Windows.Forms.Button
    Public WithEvents cmdCl As System.Windows.Forms.Button
    Public WithEvents cmdRg As System.Windows.Forms.Button
    Public WithEvents labInputDisp As System.Windows.Forms.Label
    Public WithEvents labClData As System.Windows.Forms.Label
    Public WithEvents labClDj As System.Windows.Forms.Label
    Public WithEvents labClDw As System.Windows.Forms.Label
    Public WithEvents labClName As System.Windows.Forms.Label
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Friend WithEvents labClLx As System.Windows.Forms.Label
    Public WithEvents labClYY As System.Windows.Forms.Label
    Friend WithEvents cboClLx As System.Windows.Forms.ComboBox
    Public WithEvents txtClYY As System.Windows.Forms.TextBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.CmdNextDe = New System.Windows.Forms.Button
        Me.txtDebh = New System.Windows.Forms.TextBox
        Me.txtXmmc = New System.Windows.Forms.TextBox
        Me.txtJJ = New System.Windows.Forms.TextBox
        Me.txtFrg = New System.Windows.Forms.TextBox
        Me.txtFcl = New System.Windows.Forms.TextBox
        Me.txtFjx = New System.Windows.Forms.TextBox
        Me.txtDw = New System.Windows.Forms.TextBox
        Me.labDebh = New System.Windows.Forms.Label
        Me.labXmmc = New System.Windows.Forms.Label
        Me.labJj = New System.Windows.Forms.Label
        Me.labRg = New System.Windows.Forms.Label
        Me.labCl = New System.Windows.Forms.Label
        Me.labJx = New System.Windows.Forms.Label
        Me.labDw = New System.Windows.Forms.Label
        Me.dgDe = New System.Windows.Forms.DataGrid
        Me.dgCl = New System.Windows.Forms.DataGrid
        Me.cmdDel = New System.Windows.Forms.Button
        Me.cmdOption = New System.Windows.Forms.Button
        Me.CmdCancel = New System.Windows.Forms.Button
        Me.CmdOK = New System.Windows.Forms.Button
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.dgTheCl = New System.Windows.Forms.DataGrid
        Me.msgDisp = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.msgCl = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.labClLx = New System.Windows.Forms.Label
        Me.cboDw = New System.Windows.Forms.ComboBox
        Me.CheckCljj = New System.Windows.Forms.CheckBox
        Me.CmdClEnd = New System.Windows.Forms.Button
        Me.txtClData = New System.Windows.Forms.TextBox
        Me.txtClDj = New System.Windows.Forms.TextBox
        Me.txtClDw = New System.Windows.Forms.TextBox
        Me.txtClName = New System.Windows.Forms.TextBox
        Me.Frame3 = New System.Windows.Forms.GroupBox
        Me.cmdJx = New System.Windows.Forms.Button
        Me.cmdCl = New System.Windows.Forms.Button
        Me.cmdRg = New System.Windows.Forms.Button
        Me.labInputDisp = New System.Windows.Forms.Label
        Me.labClData = New System.Windows.Forms.Label
        Me.labClDj = New System.Windows.Forms.Label
        Me.labClDw = New System.Windows.Forms.Label
        Me.labClName = New System.Windows.Forms.Label
        Me.Frame2 = New System.Windows.Forms.GroupBox
        Me.cboClLx = New System.Windows.Forms.ComboBox
        Me.txtClYY = New System.Windows.Forms.TextBox
        Me.labClYY = New System.Windows.Forms.Label
        Me.Frame1.SuspendLayout()
        CType(Me.dgDe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgCl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgTheCl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.msgDisp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.msgCl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame3.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Frame1
        '
        Me.Frame1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.AddRange(New System.Windows.Forms.Control() {Me.CmdNextDe, Me.txtDebh, Me.txtXmmc, Me.txtJJ, Me.txtFrg, Me.txtFcl, Me.txtFjx, Me.txtDw, Me.labDebh, Me.labXmmc, Me.labJj, Me.labRg, Me.labCl, Me.labJx, Me.labDw})
        Me.Frame1.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(8, 188)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(456, 280)
        Me.Frame1.TabIndex = 9
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "输入定额"
        '
        'CmdNextDe
        '
        Me.CmdNextDe.BackColor = System.Drawing.SystemColors.Control
        Me.CmdNextDe.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmdNextDe.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.CmdNextDe.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CmdNextDe.Location = New System.Drawing.Point(344, 208)
        Me.CmdNextDe.Name = "CmdNextDe"
        Me.CmdNextDe.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdNextDe.Size = New System.Drawing.Size(100, 33)
        Me.CmdNextDe.TabIndex = 14
        Me.CmdNextDe.Text = "下一个定额(&N)"
        '
        'txtDebh
        '
        Me.txtDebh.AcceptsReturn = True
        Me.txtDebh.AutoSize = False
        Me.txtDebh.BackColor = System.Drawing.SystemColors.Window
        Me.txtDebh.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDebh.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.txtDebh.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDebh.Location = New System.Drawing.Point(102, 28)
        Me.txtDebh.MaxLength = 0
        Me.txtDebh.Name = "txtDebh"
        Me.txtDebh.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDebh.Size = New System.Drawing.Size(104, 25)
        Me.txtDebh.TabIndex = 1
        Me.txtDebh.Text = ""
        '
        'txtXmmc
        '
        Me.txtXmmc.AcceptsReturn = True
        Me.txtXmmc.AutoSize = False
        Me.txtXmmc.BackColor = System.Drawing.SystemColors.Window
        Me.txtXmmc.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtXmmc.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.txtXmmc.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtXmmc.Location = New System.Drawing.Point(102, 65)
        Me.txtXmmc.MaxLength = 0
        Me.txtXmmc.Name = "txtXmmc"
        Me.txtXmmc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtXmmc.Size = New System.Drawing.Size(346, 24)
        Me.txtXmmc.TabIndex = 3
        Me.txtXmmc.Text = ""
        '
        'txtJJ
        '
        Me.txtJJ.AcceptsReturn = True
        Me.txtJJ.AutoSize = False
        Me.txtJJ.BackColor = System.Drawing.SystemColors.Window
        Me.txtJJ.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtJJ.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.txtJJ.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtJJ.Location = New System.Drawing.Point(102, 102)
        Me.txtJJ.MaxLength = 0
        Me.txtJJ.Name = "txtJJ"
        Me.txtJJ.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtJJ.Size = New System.Drawing.Size(104, 23)
        Me.txtJJ.TabIndex = 5
        Me.txtJJ.Text = ""
        '
        'txtFrg
        '
        Me.txtFrg.AcceptsReturn = True
        Me.txtFrg.AutoSize = False
        Me.txtFrg.BackColor = System.Drawing.SystemColors.Window
        Me.txtFrg.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtFrg.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.txtFrg.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtFrg.Location = New System.Drawing.Point(102, 139)
        Me.txtFrg.MaxLength = 0
        Me.txtFrg.Name = "txtFrg"
        Me.txtFrg.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtFrg.Size = New System.Drawing.Size(104, 23)
        Me.txtFrg.TabIndex = 7
        Me.txtFrg.Text = ""
        '
        'txtFcl
        '
        Me.txtFcl.AcceptsReturn = True
        Me.txtFcl.AutoSize = False
        Me.txtFcl.BackColor = System.Drawing.SystemColors.Window
        Me.txtFcl.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtFcl.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.txtFcl.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtFcl.Location = New System.Drawing.Point(102, 176)
        Me.txtFcl.MaxLength = 0
        Me.txtFcl.Name = "txtFcl"
        Me.txtFcl.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtFcl.Size = New System.Drawing.Size(104, 23)
        Me.txtFcl.TabIndex = 9
        Me.txtFcl.Text = ""
        '
        'txtFjx
        '
        Me.txtFjx.AcceptsReturn = True
        Me.txtFjx.AutoSize = False
        Me.txtFjx.BackColor = System.Drawing.SystemColors.Window
        Me.txtFjx.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtFjx.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.txtFjx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtFjx.Location = New System.Drawing.Point(102, 213)
        Me.txtFjx.MaxLength = 0
        Me.txtFjx.Name = "txtFjx"
        Me.txtFjx.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtFjx.Size = New System.Drawing.Size(104, 23)
        Me.txtFjx.TabIndex = 11
        Me.txtFjx.Text = ""
        '
        'txtDw
        '
        Me.txtDw.AcceptsReturn = True
        Me.txtDw.AutoSize = False
        Me.txtDw.BackColor = System.Drawing.SystemColors.Window
        Me.txtDw.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDw.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.txtDw.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDw.Location = New System.Drawing.Point(102, 250)
        Me.txtDw.MaxLength = 0
        Me.txtDw.Name = "txtDw"
        Me.txtDw.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDw.Size = New System.Drawing.Size(105, 24)
        Me.txtDw.TabIndex = 13
        Me.txtDw.Text = ""
        '
        'labDebh
        '
        Me.labDebh.AutoSize = True
        Me.labDebh.BackColor = System.Drawing.SystemColors.Control
        Me.labDebh.Cursor = System.Windows.Forms.Cursors.Default
        Me.labDebh.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.labDebh.ForeColor = System.Drawing.SystemColors.ControlText
        Me.labDebh.Location = New System.Drawing.Point(10, 35)
        Me.labDebh.Name = "labDebh"
        Me.labDebh.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labDebh.Size = New System.Drawing.Size(79, 14)
        Me.labDebh.TabIndex = 0
        Me.labDebh.Text = "定额编号(&D):"
        '
        'labXmmc
        '
        Me.labXmmc.AutoSize = True
        Me.labXmmc.BackColor = System.Drawing.SystemColors.Control
        Me.labXmmc.Cursor = System.Windows.Forms.Cursors.Default
        Me.labXmmc.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.labXmmc.ForeColor = System.Drawing.SystemColors.ControlText
        Me.labXmmc.Location = New System.Drawing.Point(10, 73)
        Me.labXmmc.Name = "labXmmc"
        Me.labXmmc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labXmmc.Size = New System.Drawing.Size(79, 14)
        Me.labXmmc.TabIndex = 2
        Me.labXmmc.Text = "项目名称(&H):"
        '
        'labJj
        '
        Me.labJj.AutoSize = True
        Me.labJj.BackColor = System.Drawing.SystemColors.Control
        Me.labJj.Cursor = System.Windows.Forms.Cursors.Default
        Me.labJj.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.labJj.ForeColor = System.Drawing.SystemColors.ControlText
        Me.labJj.Location = New System.Drawing.Point(10, 110)
        Me.labJj.Name = "labJj"
        Me.labJj.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labJj.Size = New System.Drawing.Size(66, 14)
        Me.labJj.TabIndex = 4
        Me.labJj.Text = "基  价(&J):"
        '
        'labRg
        '
        Me.labRg.AutoSize = True
        Me.labRg.BackColor = System.Drawing.SystemColors.Control
        Me.labRg.Cursor = System.Windows.Forms.Cursors.Default
        Me.labRg.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.labRg.ForeColor = System.Drawing.SystemColors.ControlText
        Me.labRg.Location = New System.Drawing.Point(10, 146)
        Me.labRg.Name = "labRg"
        Me.labRg.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labRg.Size = New System.Drawing.Size(66, 14)
        Me.labRg.TabIndex = 6
        Me.labRg.Text = "人工费(&R):"
        '
        'labCl
        '
        Me.labCl.AutoSize = True
        Me.labCl.BackColor = System.Drawing.SystemColors.Control
        Me.labCl.Cursor = System.Windows.Forms.Cursors.Default
        Me.labCl.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.labCl.ForeColor = System.Drawing.SystemColors.ControlText
        Me.labCl.Location = New System.Drawing.Point(10, 183)
        Me.labCl.Name = "labCl"
        Me.labCl.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labCl.Size = New System.Drawing.Size(66, 14)
        Me.labCl.TabIndex = 8
        Me.labCl.Text = "材料费(&C):"
        '
        'labJx
        '
        Me.labJx.AutoSize = True
        Me.labJx.BackColor = System.Drawing.SystemColors.Control
        Me.labJx.Cursor = System.Windows.Forms.Cursors.Default
        Me.labJx.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.labJx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.labJx.Location = New System.Drawing.Point(10, 220)
        Me.labJx.Name = "labJx"
        Me.labJx.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labJx.Size = New System.Drawing.Size(66, 14)
        Me.labJx.TabIndex = 10
        Me.labJx.Text = "机械费(&X):"
        '
        'labDw
        '
        Me.labDw.AutoSize = True
        Me.labDw.BackColor = System.Drawing.SystemColors.Control
        Me.labDw.Cursor = System.Windows.Forms.Cursors.Default
        Me.labDw.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.labDw.ForeColor = System.Drawing.SystemColors.ControlText
        Me.labDw.Location = New System.Drawing.Point(10, 256)
        Me.labDw.Name = "labDw"
        Me.labDw.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labDw.Size = New System.Drawing.Size(72, 14)
        Me.labDw.TabIndex = 12
        Me.labDw.Text = "主单位(&Z) ="
        '
        'dgDe
        '
        Me.dgDe.DataMember = ""
        Me.dgDe.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dgDe.Location = New System.Drawing.Point(8, 4)
        Me.dgDe.Name = "dgDe"
        Me.dgDe.Size = New System.Drawing.Size(456, 180)
        Me.dgDe.TabIndex = 11
        '
        'dgCl
        '
        Me.dgCl.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgCl.DataMember = ""
        Me.dgCl.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dgCl.Location = New System.Drawing.Point(468, 4)
        Me.dgCl.Name = "dgCl"
        Me.dgCl.Size = New System.Drawing.Size(312, 156)
        Me.dgCl.TabIndex = 12
        '
        'cmdDel
        '
        Me.cmdDel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdDel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdDel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdDel.Location = New System.Drawing.Point(636, 161)
        Me.cmdDel.Name = "cmdDel"
        Me.cmdDel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdDel.Size = New System.Drawing.Size(64, 24)
        Me.cmdDel.TabIndex = 28
        Me.cmdDel.Text = "删除"
        '
        'cmdOption
        '
        Me.cmdOption.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOption.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOption.Enabled = False
        Me.cmdOption.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOption.Location = New System.Drawing.Point(716, 161)
        Me.cmdOption.Name = "cmdOption"
        Me.cmdOption.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOption.Size = New System.Drawing.Size(63, 24)
        Me.cmdOption.TabIndex = 27
        '
        'CmdCancel
        '
        Me.CmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.CmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CmdCancel.Location = New System.Drawing.Point(552, 161)
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdCancel.Size = New System.Drawing.Size(67, 24)
        Me.CmdCancel.TabIndex = 26
        Me.CmdCancel.Text = "取消"
        '
        'CmdOK
        '
        Me.CmdOK.BackColor = System.Drawing.SystemColors.Control
        Me.CmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CmdOK.Location = New System.Drawing.Point(472, 161)
        Me.CmdOK.Name = "CmdOK"
        Me.CmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdOK.Size = New System.Drawing.Size(68, 24)
        Me.CmdOK.TabIndex = 25
        Me.CmdOK.Text = "确定"
        '
        'dgTheCl
        '
        Me.dgTheCl.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgTheCl.DataMember = ""
        Me.dgTheCl.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dgTheCl.Location = New System.Drawing.Point(216, 84)
        Me.dgTheCl.Name = "dgTheCl"
        Me.dgTheCl.Size = New System.Drawing.Size(156, 92)
        Me.dgTheCl.TabIndex = 30
        '
        'msgDisp
        '
        Me.msgDisp.AllowEditing = False
        Me.msgDisp.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.msgDisp.Cols = New C1.Win.C1FlexGrid.ColumnCollection(10, 1, 0, 0, 0, 75, "")
        Me.msgDisp.Location = New System.Drawing.Point(16, 32)
        Me.msgDisp.Name = "msgDisp"
        Me.msgDisp.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.msgDisp.Size = New System.Drawing.Size(188, 108)
        Me.msgDisp.Styles = New C1.Win.C1FlexGrid.CellStyleCollection("Fixed{BackColor:Control;ForeColor:ControlText;Border:Flat,1,ControlDark,Both;}" & vbTab & _
                "Highlight{BackColor:Highlight;ForeColor:HighlightText;}" & vbTab & "Search{BackColor:Highlight;ForeColor:HighlightText;}" & vbTab & _
                "Frozen{BackColor:Beige;}" & vbTab & "EmptyArea{BackColor:AppWorkspace;Border:Flat,1,ControlDarkDark,Both;}" & vbTab & _
                "GrandTotal{BackColor:Black;ForeColor:White;}" & vbTab & "Subtotal0{BackColor:ControlDarkDark;ForeColor:White;}" & vbTab & _
                "Subtotal1{BackColor:ControlDarkDark;ForeColor:White;}" & vbTab & "Subtotal2{BackColor:ControlDarkDark;ForeColor:White;}" & vbTab & _
                "Subtotal3{BackColor:ControlDarkDark;ForeColor:White;}" & vbTab & "Subtotal4{BackColor:ControlDarkDark;ForeColor:White;}" & vbTab & _
                "Subtotal5{BackColor:ControlDarkDark;ForeColor:White;}" & vbTab)
        Me.msgDisp.TabIndex = 32
        '
        'msgCl
        '
        Me.msgCl.Cols = New C1.Win.C1FlexGrid.ColumnCollection(10, 1, 0, 0, 0, 75, "")
        Me.msgCl.Location = New System.Drawing.Point(396, 36)
        Me.msgCl.Name = "msgCl"
        Me.msgCl.Size = New System.Drawing.Size(172, 104)
        Me.msgCl.Styles = New C1.Win.C1FlexGrid.CellStyleCollection("Fixed{BackColor:Control;ForeColor:ControlText;Border:Flat,1,ControlDark,Both;}" & vbTab & _
                "Highlight{BackColor:Highlight;ForeColor:HighlightText;}" & vbTab & "Search{BackColor:Highlight;ForeColor:HighlightText;}" & vbTab & _
                "Frozen{BackColor:Beige;}" & vbTab & "EmptyArea{BackColor:AppWorkspace;Border:Flat,1,ControlDarkDark,Both;}" & vbTab & _
                "GrandTotal{BackColor:Black;ForeColor:White;}" & vbTab & "Subtotal0{BackColor:ControlDarkDark;ForeColor:White;}" & vbTab & _
                "Subtotal1{BackColor:ControlDarkDark;ForeColor:White;}" & vbTab & "Subtotal2{BackColor:ControlDarkDark;ForeColor:White;}" & vbTab & _
                "Subtotal3{BackColor:ControlDarkDark;ForeColor:White;}" & vbTab & "Subtotal4{BackColor:ControlDarkDark;ForeColor:White;}" & vbTab & _
                "Subtotal5{BackColor:ControlDarkDark;ForeColor:White;}" & vbTab)
        Me.msgCl.TabIndex = 33
        '
        'labClLx
        '
        Me.labClLx.AutoSize = True
        Me.labClLx.BackColor = System.Drawing.SystemColors.Control
        Me.labClLx.Cursor = System.Windows.Forms.Cursors.Default
        Me.labClLx.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.labClLx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.labClLx.Location = New System.Drawing.Point(200, 147)
        Me.labClLx.Name = "labClLx"
        Me.labClLx.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labClLx.Size = New System.Drawing.Size(91, 14)
        Me.labClLx.TabIndex = 4
        Me.labClLx.Text = "所属四大材(&T):"
        '
        'cboDw
        '
        Me.cboDw.BackColor = System.Drawing.SystemColors.Window
        Me.cboDw.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboDw.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me.cboDw.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.cboDw.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboDw.Items.AddRange(New Object() {"kg", "m", "m2", "m3", "t", "付", "个", "根", "块", "套", "条", "元", "只", "匹"})
        Me.cboDw.Location = New System.Drawing.Point(116, 16)
        Me.cboDw.Name = "cboDw"
        Me.cboDw.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboDw.Size = New System.Drawing.Size(86, 139)
        Me.cboDw.TabIndex = 37
        '
        'CheckCljj
        '
        Me.CheckCljj.BackColor = System.Drawing.SystemColors.Control
        Me.CheckCljj.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckCljj.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.CheckCljj.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckCljj.Location = New System.Drawing.Point(196, 101)
        Me.CheckCljj.Name = "CheckCljj"
        Me.CheckCljj.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckCljj.Size = New System.Drawing.Size(105, 29)
        Me.CheckCljj.TabIndex = 29
        Me.CheckCljj.Text = "材料不计价"
        '
        'CmdClEnd
        '
        Me.CmdClEnd.BackColor = System.Drawing.SystemColors.Control
        Me.CmdClEnd.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmdClEnd.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.CmdClEnd.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CmdClEnd.Location = New System.Drawing.Point(230, 215)
        Me.CmdClEnd.Name = "CmdClEnd"
        Me.CmdClEnd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdClEnd.Size = New System.Drawing.Size(71, 31)
        Me.CmdClEnd.TabIndex = 3
        Me.CmdClEnd.Text = "结束(&O)"
        '
        'txtClData
        '
        Me.txtClData.AcceptsReturn = True
        Me.txtClData.AutoSize = False
        Me.txtClData.BackColor = System.Drawing.SystemColors.Window
        Me.txtClData.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtClData.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.txtClData.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtClData.Location = New System.Drawing.Point(102, 140)
        Me.txtClData.MaxLength = 0
        Me.txtClData.Name = "txtClData"
        Me.txtClData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtClData.Size = New System.Drawing.Size(89, 25)
        Me.txtClData.TabIndex = 17
        Me.txtClData.Text = ""
        '
        'txtClDj
        '
        Me.txtClDj.AcceptsReturn = True
        Me.txtClDj.AutoSize = False
        Me.txtClDj.BackColor = System.Drawing.SystemColors.Window
        Me.txtClDj.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtClDj.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.txtClDj.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtClDj.Location = New System.Drawing.Point(102, 103)
        Me.txtClDj.MaxLength = 0
        Me.txtClDj.Name = "txtClDj"
        Me.txtClDj.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtClDj.Size = New System.Drawing.Size(89, 24)
        Me.txtClDj.TabIndex = 15
        Me.txtClDj.Text = ""
        '
        'txtClDw
        '
        Me.txtClDw.AcceptsReturn = True
        Me.txtClDw.AutoSize = False
        Me.txtClDw.BackColor = System.Drawing.SystemColors.Window
        Me.txtClDw.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtClDw.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.txtClDw.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtClDw.Location = New System.Drawing.Point(102, 66)
        Me.txtClDw.MaxLength = 0
        Me.txtClDw.Name = "txtClDw"
        Me.txtClDw.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtClDw.Size = New System.Drawing.Size(89, 24)
        Me.txtClDw.TabIndex = 13
        Me.txtClDw.Text = ""
        '
        'txtClName
        '
        Me.txtClName.AcceptsReturn = True
        Me.txtClName.AutoSize = False
        Me.txtClName.BackColor = System.Drawing.SystemColors.Window
        Me.txtClName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtClName.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.txtClName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtClName.Location = New System.Drawing.Point(102, 28)
        Me.txtClName.MaxLength = 0
        Me.txtClName.Name = "txtClName"
        Me.txtClName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtClName.Size = New System.Drawing.Size(199, 25)
        Me.txtClName.TabIndex = 11
        Me.txtClName.Text = ""
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3.Controls.AddRange(New System.Windows.Forms.Control() {Me.cmdJx, Me.cmdCl, Me.cmdRg})
        Me.Frame3.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3.Location = New System.Drawing.Point(8, 219)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(156, 52)
        Me.Frame3.TabIndex = 38
        Me.Frame3.TabStop = False
        Me.Frame3.Text = "类型"
        '
        'cmdJx
        '
        Me.cmdJx.BackColor = System.Drawing.SystemColors.Control
        Me.cmdJx.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdJx.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.cmdJx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdJx.Location = New System.Drawing.Point(104, 20)
        Me.cmdJx.Name = "cmdJx"
        Me.cmdJx.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdJx.Size = New System.Drawing.Size(41, 24)
        Me.cmdJx.TabIndex = 2
        Me.cmdJx.Text = "机械"
        '
        'cmdCl
        '
        Me.cmdCl.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCl.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCl.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.cmdCl.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCl.Location = New System.Drawing.Point(57, 20)
        Me.cmdCl.Name = "cmdCl"
        Me.cmdCl.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCl.Size = New System.Drawing.Size(41, 24)
        Me.cmdCl.TabIndex = 1
        Me.cmdCl.Text = "材料"
        '
        'cmdRg
        '
        Me.cmdRg.BackColor = System.Drawing.SystemColors.Control
        Me.cmdRg.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdRg.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.cmdRg.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdRg.Location = New System.Drawing.Point(10, 20)
        Me.cmdRg.Name = "cmdRg"
        Me.cmdRg.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdRg.Size = New System.Drawing.Size(41, 24)
        Me.cmdRg.TabIndex = 0
        Me.cmdRg.Text = "人工"
        '
        'labInputDisp
        '
        Me.labInputDisp.BackColor = System.Drawing.SystemColors.Control
        Me.labInputDisp.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.labInputDisp.Cursor = System.Windows.Forms.Cursors.Default
        Me.labInputDisp.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.labInputDisp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.labInputDisp.Location = New System.Drawing.Point(177, 252)
        Me.labInputDisp.Name = "labInputDisp"
        Me.labInputDisp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labInputDisp.Size = New System.Drawing.Size(125, 18)
        Me.labInputDisp.TabIndex = 2
        '
        'labClData
        '
        Me.labClData.AutoSize = True
        Me.labClData.BackColor = System.Drawing.SystemColors.Control
        Me.labClData.Cursor = System.Windows.Forms.Cursors.Default
        Me.labClData.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.labClData.ForeColor = System.Drawing.SystemColors.ControlText
        Me.labClData.Location = New System.Drawing.Point(10, 147)
        Me.labClData.Name = "labClData"
        Me.labClData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labClData.Size = New System.Drawing.Size(54, 14)
        Me.labClData.TabIndex = 16
        Me.labClData.Text = "用量(&Y):"
        '
        'labClDj
        '
        Me.labClDj.AutoSize = True
        Me.labClDj.BackColor = System.Drawing.SystemColors.Control
        Me.labClDj.Cursor = System.Windows.Forms.Cursors.Default
        Me.labClDj.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.labClDj.ForeColor = System.Drawing.SystemColors.ControlText
        Me.labClDj.Location = New System.Drawing.Point(10, 110)
        Me.labClDj.Name = "labClDj"
        Me.labClDj.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labClDj.Size = New System.Drawing.Size(54, 14)
        Me.labClDj.TabIndex = 14
        Me.labClDj.Text = "价格(&G):"
        '
        'labClDw
        '
        Me.labClDw.AutoSize = True
        Me.labClDw.BackColor = System.Drawing.SystemColors.Control
        Me.labClDw.Cursor = System.Windows.Forms.Cursors.Default
        Me.labClDw.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.labClDw.ForeColor = System.Drawing.SystemColors.ControlText
        Me.labClDw.Location = New System.Drawing.Point(10, 73)
        Me.labClDw.Name = "labClDw"
        Me.labClDw.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labClDw.Size = New System.Drawing.Size(54, 14)
        Me.labClDw.TabIndex = 12
        Me.labClDw.Text = "单位(&W):"
        '
        'labClName
        '
        Me.labClName.AutoSize = True
        Me.labClName.BackColor = System.Drawing.SystemColors.Control
        Me.labClName.Cursor = System.Windows.Forms.Cursors.Default
        Me.labClName.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.labClName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.labClName.Location = New System.Drawing.Point(10, 36)
        Me.labClName.Name = "labClName"
        Me.labClName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labClName.Size = New System.Drawing.Size(79, 14)
        Me.labClName.TabIndex = 10
        Me.labClName.Text = "材料名称(&L):"
        '
        'Frame2
        '
        Me.Frame2.Anchor = (CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles))
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.Controls.AddRange(New System.Windows.Forms.Control() {Me.cboDw, Me.cboClLx, Me.txtClYY, Me.labClYY, Me.labClLx, Me.CheckCljj, Me.CmdClEnd, Me.txtClData, Me.txtClDj, Me.txtClDw, Me.txtClName, Me.Frame3, Me.labInputDisp, Me.labClData, Me.labClDj, Me.labClDw, Me.labClName})
        Me.Frame2.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(472, 188)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(310, 280)
        Me.Frame2.TabIndex = 10
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "输入材料"
        '
        'cboClLx
        '
        Me.cboClLx.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboClLx.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.cboClLx.Items.AddRange(New Object() {"", "钢材", "木材", "圆木", "水泥"})
        Me.cboClLx.Location = New System.Drawing.Point(200, 180)
        Me.cboClLx.Name = "cboClLx"
        Me.cboClLx.Size = New System.Drawing.Size(104, 20)
        Me.cboClLx.TabIndex = 5
        '
        'txtClYY
        '
        Me.txtClYY.AcceptsReturn = True
        Me.txtClYY.AutoSize = False
        Me.txtClYY.BackColor = System.Drawing.SystemColors.Window
        Me.txtClYY.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtClYY.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.txtClYY.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtClYY.Location = New System.Drawing.Point(102, 178)
        Me.txtClYY.MaxLength = 0
        Me.txtClYY.Name = "txtClYY"
        Me.txtClYY.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtClYY.Size = New System.Drawing.Size(89, 25)
        Me.txtClYY.TabIndex = 19
        Me.txtClYY.Text = ""
        '
        'labClYY
        '
        Me.labClYY.AutoSize = True
        Me.labClYY.BackColor = System.Drawing.SystemColors.Control
        Me.labClYY.Cursor = System.Windows.Forms.Cursors.Default
        Me.labClYY.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.labClYY.ForeColor = System.Drawing.SystemColors.ControlText
        Me.labClYY.Location = New System.Drawing.Point(10, 180)
        Me.labClYY.Name = "labClYY"
        Me.labClYY.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labClYY.Size = New System.Drawing.Size(54, 14)
        Me.labClYY.TabIndex = 18
        Me.labClYY.Text = "引用(&I):"
        '
        'frmAdd
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.ClientSize = New System.Drawing.Size(784, 470)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.msgCl, Me.msgDisp, Me.dgTheCl, Me.cmdDel, Me.cmdOption, Me.CmdCancel, Me.CmdOK, Me.dgCl, Me.Frame2, Me.Frame1, Me.dgDe})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmAdd"
        Me.Text = "frmAdd"
        Me.Frame1.ResumeLayout(False)
        CType(Me.dgDe, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgCl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgTheCl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.msgDisp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.msgCl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame3.ResumeLayout(False)
        Me.Frame2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
