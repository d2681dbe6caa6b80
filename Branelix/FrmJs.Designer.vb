Partial Public Class FrmJs
    Inherits System.Windows.Forms.Form

#Region " Windows 窗体设计器生成的代码 "

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.TabJs = New System.Windows.Forms.TabControl
        Me.TabPageDe = New System.Windows.Forms.TabPage
        Me.msgPrint = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.fgCl = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.Splitter1 = New System.Windows.Forms.Splitter
        Me.msgDe = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.TabPageCl = New System.Windows.Forms.TabPage
        Me.fgLy = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.Splitter2 = New System.Windows.Forms.Splitter
        Me.msgCl = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.TabPageFy = New System.Windows.Forms.TabPage
        Me.msgFy = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.TabPageGc = New System.Windows.Forms.TabPage
        Me.msgZb = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.timerAutoSave = New System.Windows.Forms.Timer(Me.components)
        Me.TabJs.SuspendLayout()
        Me.TabPageDe.SuspendLayout()
        CType(Me.msgPrint, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fgCl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.msgDe, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageCl.SuspendLayout()
        CType(Me.fgLy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.msgCl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageFy.SuspendLayout()
        CType(Me.msgFy, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageGc.SuspendLayout()
        CType(Me.msgZb, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TabJs
        '
        Me.TabJs.Controls.Add(Me.TabPageDe)
        Me.TabJs.Controls.Add(Me.TabPageCl)
        Me.TabJs.Controls.Add(Me.TabPageFy)
        Me.TabJs.Controls.Add(Me.TabPageGc)
        Me.TabJs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabJs.Location = New System.Drawing.Point(0, 0)
        Me.TabJs.Name = "TabJs"
        Me.TabJs.SelectedIndex = 0
        Me.TabJs.Size = New System.Drawing.Size(632, 317)
        Me.TabJs.TabIndex = 3
        '
        'TabPageDe
        '
        Me.TabPageDe.Controls.Add(Me.msgPrint)
        Me.TabPageDe.Controls.Add(Me.fgCl)
        Me.TabPageDe.Controls.Add(Me.Splitter1)
        Me.TabPageDe.Controls.Add(Me.msgDe)
        Me.TabPageDe.Location = New System.Drawing.Point(4, 21)
        Me.TabPageDe.Name = "TabPageDe"
        Me.TabPageDe.Size = New System.Drawing.Size(624, 292)
        Me.TabPageDe.TabIndex = 0
        Me.TabPageDe.Text = "定额表"
        '
        'msgPrint
        '
        Me.msgPrint.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.msgPrint.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.Both
        Me.msgPrint.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.msgPrint.BackColor = System.Drawing.SystemColors.Window
        Me.msgPrint.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.msgPrint.ColumnInfo = "2,1,0,0,0,75,Columns:"
        Me.msgPrint.ForeColor = System.Drawing.SystemColors.WindowText
        Me.msgPrint.Location = New System.Drawing.Point(204, 76)
        Me.msgPrint.Name = "msgPrint"
        Me.msgPrint.Rows.Count = 2
        Me.msgPrint.Size = New System.Drawing.Size(280, 108)
        Me.msgPrint.Styles = New C1.Win.C1FlexGrid.CellStyleCollection("Fixed{BackColor:Control;ForeColor:ControlText;Border:Flat,1,ControlDark,Both;}" & vbTab & _
            "Highlight{BackColor:Highlight;ForeColor:HighlightText;}" & vbTab & "Search{BackColor:Highlight;ForeColor:HighlightText;}" & vbTab & _
            "Frozen{BackColor:Beige;}" & vbTab & "EmptyArea{BackColor:AppWorkspace;Border:Flat,1,ControlDarkDark,Both;}" & vbTab & _
            "GrandTotal{BackColor:Black;ForeColor:White;}" & vbTab & "Subtotal0{BackColor:ControlDarkDark;ForeColor:White;}" & vbTab & _
            "Subtotal1{BackColor:ControlDarkDark;ForeColor:White;}" & vbTab & "Subtotal2{BackColor:ControlDarkDark;ForeColor:White;}" & vbTab & _
            "Subtotal3{BackColor:ControlDarkDark;ForeColor:White;}" & vbTab & "Subtotal4{BackColor:ControlDarkDark;ForeColor:White;}" & vbTab & _
            "Subtotal5{BackColor:ControlDarkDark;ForeColor:White;}" & vbTab)
        Me.msgPrint.TabIndex = 4
        Me.msgPrint.Visible = False
        '
        'fgCl
        '
        Me.fgCl.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.fgCl.AllowFreezing = C1.Win.C1FlexGrid.AllowFreezingEnum.Both
        Me.fgCl.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.Both
        Me.fgCl.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.fgCl.BackColor = System.Drawing.SystemColors.Window
        Me.fgCl.ColumnInfo = "2,1,0,0,0,75,Columns:"
        Me.fgCl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.fgCl.Location = New System.Drawing.Point(0, 264)
        Me.fgCl.Name = "fgCl"
        Me.fgCl.Rows.Count = 2
        Me.fgCl.Size = New System.Drawing.Size(624, 28)
        Me.fgCl.Styles = New C1.Win.C1FlexGrid.CellStyleCollection("Fixed{BackColor:Control;ForeColor:ControlText;Border:Flat,1,ControlDark,Both;}" & vbTab & _
            "Highlight{BackColor:Highlight;ForeColor:HighlightText;}" & vbTab & "Search{BackColor:Highlight;ForeColor:HighlightText;}" & vbTab & _
            "Frozen{BackColor:Beige;}" & vbTab & "EmptyArea{BackColor:AppWorkspace;Border:Flat,1,ControlDarkDark,Both;}" & vbTab & _
            "GrandTotal{BackColor:Black;ForeColor:White;}" & vbTab & "Subtotal0{BackColor:ControlDarkDark;ForeColor:White;}" & vbTab & _
            "Subtotal1{BackColor:ControlDarkDark;ForeColor:White;}" & vbTab & "Subtotal2{BackColor:ControlDarkDark;ForeColor:White;}" & vbTab & _
            "Subtotal3{BackColor:ControlDarkDark;ForeColor:White;}" & vbTab & "Subtotal4{BackColor:ControlDarkDark;ForeColor:White;}" & vbTab & _
            "Subtotal5{BackColor:ControlDarkDark;ForeColor:White;}" & vbTab)
        Me.fgCl.TabIndex = 2
        '
        'Splitter1
        '
        Me.Splitter1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Splitter1.Location = New System.Drawing.Point(0, 260)
        Me.Splitter1.MinExtra = 80
        Me.Splitter1.MinSize = 80
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(624, 4)
        Me.Splitter1.TabIndex = 1
        Me.Splitter1.TabStop = False
        '
        'msgDe
        '
        Me.msgDe.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.msgDe.AllowFreezing = C1.Win.C1FlexGrid.AllowFreezingEnum.Both
        Me.msgDe.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.Both
        Me.msgDe.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.msgDe.BackColor = System.Drawing.SystemColors.Window
        Me.msgDe.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.msgDe.ColumnInfo = "2,1,0,0,0,75,Columns:"
        Me.msgDe.Dock = System.Windows.Forms.DockStyle.Top
        Me.msgDe.Location = New System.Drawing.Point(0, 0)
        Me.msgDe.Name = "msgDe"
        Me.msgDe.Rows.Count = 3
        Me.msgDe.Rows.Fixed = 2
        Me.msgDe.ShowCursor = True
        Me.msgDe.Size = New System.Drawing.Size(624, 260)
        Me.msgDe.Styles = New C1.Win.C1FlexGrid.CellStyleCollection("Fixed{BackColor:Control;ForeColor:ControlText;Border:Flat,1,ControlDark,Both;}" & vbTab & _
            "Highlight{BackColor:Highlight;ForeColor:HighlightText;}" & vbTab & "Search{BackColor:Highlight;ForeColor:HighlightText;}" & vbTab & _
            "Frozen{BackColor:Beige;}" & vbTab & "EmptyArea{BackColor:AppWorkspace;Border:Flat,1,ControlDarkDark,Both;}" & vbTab & _
            "GrandTotal{BackColor:Black;ForeColor:White;}" & vbTab & "Subtotal0{BackColor:ControlDarkDark;ForeColor:White;}" & vbTab & _
            "Subtotal1{BackColor:ControlDarkDark;ForeColor:White;}" & vbTab & "Subtotal2{BackColor:ControlDarkDark;ForeColor:White;}" & vbTab & _
            "Subtotal3{BackColor:ControlDarkDark;ForeColor:White;}" & vbTab & "Subtotal4{BackColor:ControlDarkDark;ForeColor:White;}" & vbTab & _
            "Subtotal5{BackColor:ControlDarkDark;ForeColor:White;}" & vbTab)
        Me.msgDe.TabIndex = 0
        '
        'TabPageCl
        '
        Me.TabPageCl.Controls.Add(Me.fgLy)
        Me.TabPageCl.Controls.Add(Me.Splitter2)
        Me.TabPageCl.Controls.Add(Me.msgCl)
        Me.TabPageCl.Location = New System.Drawing.Point(4, 21)
        Me.TabPageCl.Name = "TabPageCl"
        Me.TabPageCl.Size = New System.Drawing.Size(624, 292)
        Me.TabPageCl.TabIndex = 1
        Me.TabPageCl.Text = "材料表"
        Me.TabPageCl.Visible = False
        '
        'fgLy
        '
        Me.fgLy.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.fgLy.AllowEditing = False
        Me.fgLy.AllowFreezing = C1.Win.C1FlexGrid.AllowFreezingEnum.Both
        Me.fgLy.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.Both
        Me.fgLy.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.fgLy.BackColor = System.Drawing.SystemColors.Window
        Me.fgLy.ColumnInfo = "2,1,0,0,0,75,Columns:"
        Me.fgLy.Dock = System.Windows.Forms.DockStyle.Fill
        Me.fgLy.Location = New System.Drawing.Point(0, 259)
        Me.fgLy.Name = "fgLy"
        Me.fgLy.Rows.Count = 2
        Me.fgLy.Size = New System.Drawing.Size(624, 33)
        Me.fgLy.Styles = New C1.Win.C1FlexGrid.CellStyleCollection("Fixed{BackColor:Control;ForeColor:ControlText;Border:Flat,1,ControlDark,Both;}" & vbTab & _
            "Highlight{BackColor:Highlight;ForeColor:HighlightText;}" & vbTab & "Search{BackColor:Highlight;ForeColor:HighlightText;}" & vbTab & _
            "Frozen{BackColor:Beige;}" & vbTab & "EmptyArea{BackColor:AppWorkspace;Border:Flat,1,ControlDarkDark,Both;}" & vbTab & _
            "GrandTotal{BackColor:Black;ForeColor:White;}" & vbTab & "Subtotal0{BackColor:ControlDarkDark;ForeColor:White;}" & vbTab & _
            "Subtotal1{BackColor:ControlDarkDark;ForeColor:White;}" & vbTab & "Subtotal2{BackColor:ControlDarkDark;ForeColor:White;}" & vbTab & _
            "Subtotal3{BackColor:ControlDarkDark;ForeColor:White;}" & vbTab & "Subtotal4{BackColor:ControlDarkDark;ForeColor:White;}" & vbTab & _
            "Subtotal5{BackColor:ControlDarkDark;ForeColor:White;}" & vbTab)
        Me.fgLy.TabIndex = 2
        '
        'Splitter2
        '
        Me.Splitter2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Splitter2.Location = New System.Drawing.Point(0, 256)
        Me.Splitter2.MinExtra = 80
        Me.Splitter2.MinSize = 80
        Me.Splitter2.Name = "Splitter2"
        Me.Splitter2.Size = New System.Drawing.Size(624, 3)
        Me.Splitter2.TabIndex = 1
        Me.Splitter2.TabStop = False
        '
        'msgCl
        '
        Me.msgCl.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.msgCl.AllowFreezing = C1.Win.C1FlexGrid.AllowFreezingEnum.Both
        Me.msgCl.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.Both
        Me.msgCl.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.msgCl.BackColor = System.Drawing.SystemColors.Window
        Me.msgCl.ColumnInfo = "2,1,0,0,0,75,Columns:"
        Me.msgCl.Dock = System.Windows.Forms.DockStyle.Top
        Me.msgCl.Location = New System.Drawing.Point(0, 0)
        Me.msgCl.Name = "msgCl"
        Me.msgCl.Rows.Count = 3
        Me.msgCl.Rows.Fixed = 2
        Me.msgCl.Size = New System.Drawing.Size(624, 256)
        Me.msgCl.Styles = New C1.Win.C1FlexGrid.CellStyleCollection("Fixed{BackColor:Control;ForeColor:ControlText;Border:Flat,1,ControlDark,Both;}" & vbTab & _
            "Highlight{BackColor:Highlight;ForeColor:HighlightText;}" & vbTab & "Search{BackColor:Highlight;ForeColor:HighlightText;}" & vbTab & _
            "Frozen{BackColor:Beige;}" & vbTab & "EmptyArea{BackColor:AppWorkspace;Border:Flat,1,ControlDarkDark,Both;}" & vbTab & _
            "GrandTotal{BackColor:Black;ForeColor:White;}" & vbTab & "Subtotal0{BackColor:ControlDarkDark;ForeColor:White;}" & vbTab & _
            "Subtotal1{BackColor:ControlDarkDark;ForeColor:White;}" & vbTab & "Subtotal2{BackColor:ControlDarkDark;ForeColor:White;}" & vbTab & _
            "Subtotal3{BackColor:ControlDarkDark;ForeColor:White;}" & vbTab & "Subtotal4{BackColor:ControlDarkDark;ForeColor:White;}" & vbTab & _
            "Subtotal5{BackColor:ControlDarkDark;ForeColor:White;}" & vbTab)
        Me.msgCl.TabIndex = 0
        '
        'TabPageFy
        '
        Me.TabPageFy.Controls.Add(Me.msgFy)
        Me.TabPageFy.Location = New System.Drawing.Point(4, 21)
        Me.TabPageFy.Name = "TabPageFy"
        Me.TabPageFy.Size = New System.Drawing.Size(624, 292)
        Me.TabPageFy.TabIndex = 2
        Me.TabPageFy.Text = "费用表"
        Me.TabPageFy.Visible = False
        '
        'msgFy
        '
        Me.msgFy.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.msgFy.AllowFreezing = C1.Win.C1FlexGrid.AllowFreezingEnum.Both
        Me.msgFy.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.Both
        Me.msgFy.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.msgFy.BackColor = System.Drawing.SystemColors.Window
        Me.msgFy.ColumnInfo = "2,1,0,0,0,75,Columns:"
        Me.msgFy.Dock = System.Windows.Forms.DockStyle.Fill
        Me.msgFy.Location = New System.Drawing.Point(0, 0)
        Me.msgFy.Name = "msgFy"
        Me.msgFy.Rows.Count = 3
        Me.msgFy.Rows.Fixed = 2
        Me.msgFy.Size = New System.Drawing.Size(624, 292)
        Me.msgFy.Styles = New C1.Win.C1FlexGrid.CellStyleCollection("Fixed{BackColor:Control;ForeColor:ControlText;Border:Flat,1,ControlDark,Both;}" & vbTab & _
            "Highlight{BackColor:Highlight;ForeColor:HighlightText;}" & vbTab & "Search{BackColor:Highlight;ForeColor:HighlightText;}" & vbTab & _
            "Frozen{BackColor:Beige;}" & vbTab & "EmptyArea{BackColor:AppWorkspace;Border:Flat,1,ControlDarkDark,Both;}" & vbTab & _
            "GrandTotal{BackColor:Black;ForeColor:White;}" & vbTab & "Subtotal0{BackColor:ControlDarkDark;ForeColor:White;}" & vbTab & _
            "Subtotal1{BackColor:ControlDarkDark;ForeColor:White;}" & vbTab & "Subtotal2{BackColor:ControlDarkDark;ForeColor:White;}" & vbTab & _
            "Subtotal3{BackColor:ControlDarkDark;ForeColor:White;}" & vbTab & "Subtotal4{BackColor:ControlDarkDark;ForeColor:White;}" & vbTab & _
            "Subtotal5{BackColor:ControlDarkDark;ForeColor:White;}" & vbTab)
        Me.msgFy.TabIndex = 0
        '
        'TabPageGc
        '
        Me.TabPageGc.Controls.Add(Me.msgZb)
        Me.TabPageGc.Location = New System.Drawing.Point(4, 21)
        Me.TabPageGc.Name = "TabPageGc"
        Me.TabPageGc.Size = New System.Drawing.Size(624, 292)
        Me.TabPageGc.TabIndex = 3
        Me.TabPageGc.Text = "工程表"
        Me.TabPageGc.Visible = False
        '
        'msgZb
        '
        Me.msgZb.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.msgZb.AllowFreezing = C1.Win.C1FlexGrid.AllowFreezingEnum.Both
        Me.msgZb.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.Both
        Me.msgZb.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.msgZb.BackColor = System.Drawing.SystemColors.Window
        Me.msgZb.ColumnInfo = "2,1,0,0,0,75,Columns:"
        Me.msgZb.Dock = System.Windows.Forms.DockStyle.Fill
        Me.msgZb.Location = New System.Drawing.Point(0, 0)
        Me.msgZb.Name = "msgZb"
        Me.msgZb.Rows.Count = 2
        Me.msgZb.Size = New System.Drawing.Size(624, 292)
        Me.msgZb.Styles = New C1.Win.C1FlexGrid.CellStyleCollection("Fixed{BackColor:Control;ForeColor:ControlText;Border:Flat,1,ControlDark,Both;}" & vbTab & _
            "Highlight{BackColor:Highlight;ForeColor:HighlightText;}" & vbTab & "Search{BackColor:Highlight;ForeColor:HighlightText;}" & vbTab & _
            "Frozen{BackColor:Beige;}" & vbTab & "EmptyArea{BackColor:AppWorkspace;Border:Flat,1,ControlDarkDark,Both;}" & vbTab & _
            "GrandTotal{BackColor:Black;ForeColor:White;}" & vbTab & "Subtotal0{BackColor:ControlDarkDark;ForeColor:White;}" & vbTab & _
            "Subtotal1{BackColor:ControlDarkDark;ForeColor:White;}" & vbTab & "Subtotal2{BackColor:ControlDarkDark;ForeColor:White;}" & vbTab & _
            "Subtotal3{BackColor:ControlDarkDark;ForeColor:White;}" & vbTab & "Subtotal4{BackColor:ControlDarkDark;ForeColor:White;}" & vbTab & _
            "Subtotal5{BackColor:ControlDarkDark;ForeColor:White;}" & vbTab)
        Me.msgZb.TabIndex = 0
        '
        'timerAutoSave
        '
        Me.timerAutoSave.Interval = 60000
        '
        'FrmJs
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(632, 317)
        Me.Controls.Add(Me.TabJs)
        Me.Name = "FrmJs"
        Me.Text = "FrmJs"
        Me.TabJs.ResumeLayout(False)
        Me.TabPageDe.ResumeLayout(False)
        CType(Me.msgPrint, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fgCl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.msgDe, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPageCl.ResumeLayout(False)
        CType(Me.fgLy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.msgCl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPageFy.ResumeLayout(False)
        CType(Me.msgFy, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPageGc.ResumeLayout(False)
        CType(Me.msgZb, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region

#Region "面板控件"
    '定义报价表面板
    Friend WithEvents TabJs As System.Windows.Forms.TabControl
    '定义定额表单
    Friend WithEvents TabPageDe As System.Windows.Forms.TabPage
    '定义材料表单
    Friend WithEvents TabPageCl As System.Windows.Forms.TabPage
    '定义费用表单
    Friend WithEvents TabPageFy As System.Windows.Forms.TabPage
    '定义工程表单
    Friend WithEvents TabPageGc As System.Windows.Forms.TabPage
#End Region
#Region "G"

    Friend WithEvents msgDe As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents fgCl As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents msgCl As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents Splitter2 As System.Windows.Forms.Splitter
    Friend WithEvents msgFy As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents msgZb As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents fgLy As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents msgPrint As C1.Win.C1FlexGrid.C1FlexGrid
#End Region
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents timerAutoSave As System.Windows.Forms.Timer
    Private Sub FrmJs_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' 窗体关闭时询问是否要更新数据
        If Err.Number <> 0 Then
            '进入错误处理陷阱后不作判别
        Else
            If WriteData(0) = 2 Then
                'cancel表示不更新资料要求关闭窗口,e.cancel=true ,则不关闭窗口,返回用户窗口
                e.Cancel = True
            End If
        End If
    End Sub

End Class
