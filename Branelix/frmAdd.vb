' A Windows form for adding quotas and their material lists. A quota is typed into seven boxes.
' Enter on the last box switches the form to material mode, where each material typed is collected
' in the msgCl grid. OpenTable loads the DE, CL and DATA tables into one DataSet and styles the
' grids. The current row of dgDe drives BindCl, which fills mrsClData for dgTheCl and msgDisp.
' CmdClEnd saves the quota through AddNewDe, adds to CL any material it lacks, and writes one DATA
' row per material linking the quota's debh to the material's clid. ClEnabled switches between the
' two modes, and AddFlag, CldispSp and miChange carry state between the key handlers.
Option Strict Off
Option Explicit On 
Public Class frmAdd

    Public Sub New()
        MyBase.New()

        '此調用是 Windows Form Designer 所必須的。
        InitializeComponent()

        '在 InitializeComponent() 呼叫之後加入任何初始設定
    End Sub

    ''' <summary>
    ''' DeFieldNum is the last index of txtDe and sDe (seven quota boxes, 0 to 6). ClFieldNum is the
    ''' last column index of msCl and msCl1 (eight material fields). ClTextNum is the upper bound of
    ''' txtCl, of which only indices 0 to 4 are filled in Load.
    ''' </summary>
    Const DeFieldNum As Short = 6
    Const ClFieldNum As Short = 7
    Const ClTextNum As Short = 5
    ''' <summary>
    ''' Indexes into txtDe. AddNewDe writes the DE row and dgDe_CurrentCellChanged reads the grid by
    ''' these positions, so the DE table's column order must match them.
    ''' </summary>
    Const mDE_Debh As Short = 0
    Const mDE_Xmmc As Short = 1
    Const mDE_Jj As Short = 2
    Const mDE_Frg As Short = 3
    Const mDE_Fcl As Short = 4
    Const mDE_Fjx As Short = 5
    Const mDE_Dw As Short = 6
    ''' <summary>
    ''' Indexes into txtCl; the material key handlers derive the same positions 0 to 3 from tab
    ''' order.
    ''' </summary>
    Const mCL_Xmname As Short = 0
    Const mCL_Dw As Short = 1
    Const mCL_Dj As Short = 2
    Const mCL_Data As Short = 3
    Const mCL_YY As Short = 4

    Dim mSQL_De As String       '定额表SQL语句
    Dim mSQL_Cl As String       '材料表SQL语句
    Dim mSQL_Data As String     '数据表SQL语句
    Dim mrsClData As DataTable    '显示定额用量的材料的内存记录集
    Dim mDataSet As New DataSet

    ''' <summary>
    ''' msCl holds the last material accepted by ClFormat, eight fields in msgCl column order 1 to
    ''' 8. F4 in a material box copies it back into the boxes.
    ''' </summary>
    Dim msCl(7) As String
    ''' <summary>
    ''' msCl1 holds the existing materials of the current quota, one row each with the same eight
    ''' fields. SetmsCl1 builds it, and SetText(1) reads it at the 1-based position CldispSp.
    ''' </summary>
    Dim msCl1(,) As String
    Dim miNclNum As Integer        '=Num(Cl)
    ''' <summary>
    ''' miClJx is the material type picked with cmdRg, cmdCl or cmdJx (0, 1 or 2). It also indexes
    ''' cmdClJx, so the previously picked button can be reset later.
    ''' </summary>
    Dim miClJx As Short         '=line(人工、材料、机械)
    ''' <summary>
    ''' miThisText is the box being entered: 0 to 6 for quota boxes and 10 to 13 for material boxes,
    ''' since txtCl_Enter adds 10.
    ''' </summary>
    Dim miPrevText As Integer
    Dim miThisText As Integer

    Dim CldispSp As Integer      'msCl1数组小标
    ''' <summary>
    ''' sDe keeps the quota values last saved, or shown when the form opened. SetText(0) uses them
    ''' to prefill or auto-number the next quota.
    ''' </summary>
    Dim sDe(DeFieldNum) As String     '记录上一个定额表值
    ''' <summary>
    ''' AddFlag is the msgCl row that receives the next material. It is set to 1 when material entry
    ''' starts, so after n materials it is n+1.
    ''' </summary>
    Dim AddFlag As Integer       '用来记录添加了几种材料

    Dim mbNewRec As Boolean     '材料记录是否为系统指定主键
    Dim mbMoveFlag As Boolean
    ''' <summary>
    ''' mlClID starts at the highest clid in CL and is raised by one after each successful CL save.
    ''' </summary>
    Dim mlClID As Long

    ''' <summary>
    ''' miChange is 1 while msgDisp is being rebound, so msgDisp_AfterRowColChange ignores the row
    ''' changes that rebinding raises.
    ''' </summary>
    Public miChange As Short

    Private mTableName As DeTableName

    ''' <summary>
    ''' Control arrays, filled in Load, so the handlers can address boxes and buttons by index.
    ''' </summary>
    Private txtDe(DeFieldNum) As TextBox
    Private txtCl(ClTextNum) As TextBox
    Private cmdClJx(2) As Button

    ''' <summary>
    ''' Load wires the control arrays, builds the SQL for the three tables named by mTableName and
    ''' opens them. It then lays out msgCl, msgDisp and cboDw over other controls; they stay hidden
    ''' until needed.
    ''' </summary>
    Private Sub frmAdd_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error GoTo ErrorHandler
        Dim bReturn As Integer
        Dim sCaption As String, tbname As String

        sCaption = Me.Text
        ' The table key is the form title without its last seven characters, and gData.Tables must
        ' hold an entry under that key.
        tbname = Strings.Left(sCaption, Len(sCaption) - 7)
        mTableName = gData.Tables.Item(tbname)

        PublicFunc.IsXP(Me)

        cboDw.Visible = False
        CmdOK.Visible = False
        CmdCancel.Visible = False
        cmdOption.Visible = False

        frmM.DotNetBar1.Bars.Item("toolbarJs").Visible = False

        txtDe(mDE_Debh) = txtDebh
        txtDe(mDE_Xmmc) = txtXmmc
        txtDe(mDE_Jj) = txtJJ
        txtDe(mDE_Frg) = txtFrg
        txtDe(mDE_Fcl) = txtFcl
        txtDe(mDE_Fjx) = txtFjx
        txtDe(mDE_Dw) = txtDw
        txtCl(mCL_Xmname) = txtClName
        txtCl(mCL_Dw) = txtClDw
        txtCl(mCL_Dj) = txtClDj
        txtCl(mCL_Data) = txtClData
        txtCl(mCL_YY) = txtClYY

        cmdClJx(0) = cmdRg
        cmdClJx(1) = cmdCl
        cmdClJx(2) = cmdJx

        AddFlag = 0

        mSQL_De = "SELECT * FROM " & mTableName.DeTable
        mSQL_Cl = "SELECT * FROM " & mTableName.ClTable & " ORDER BY xmname ASC"
        mSQL_Data = "SELECT * FROM " & mTableName.DataTable

        ' When giAddCljj is non-zero the check box is hidden, because ClFormat then derives the
        ' cljj flag from the price. Otherwise its starting state comes from gbAddClDj0.
        If giAddCljj <> 0 Then
            CheckCljj.Visible = False
        Else
            If gbAddClDj0 Then
                CheckCljj.CheckState = System.Windows.Forms.CheckState.Checked
            Else
                CheckCljj.CheckState = System.Windows.Forms.CheckState.Unchecked
            End If
        End If

        ' Type 1 with cmdCl in bold is the state cmdCl_Click leaves, so the first type click
        ' resets cmdCl's font.
        miClJx = 1      ' 输入材料类型（初始化为材料）
        cmdCl.Font = New Font(cmdCl.Font, FontStyle.Bold Or FontStyle.Underline)

        ' OpenTable returns a Boolean. Stored in the Integer bReturn, True becomes -1 and False
        ' becomes 0, so only a failure jumps to the error handler.
        bReturn = OpenTable()   'OpenTable =0代表没有记录，=-1代表成功打开表

        If bReturn = 0 Then '不能打开表
            GoTo ErrorHandler
        End If

        ' Start in quota mode, with the quota boxes cleared or prefilled.
        ClEnabled(False)
        SetText(0)

        With dgTheCl
            .Left = dgCl.Left
            .Top = dgCl.Top
            .Width = dgCl.Width
            .Height = dgCl.Height
        End With
        ' msgCl collects materials as they are typed: column 0 holds row numbers and columns 1 to
        ' 8 hold the fields in msCl order. It takes the lower half of dgDe's area and msgDisp the
        ' upper half; both stay hidden until SetClDisp.
        With msgCl
            .Visible = False
            .Cols.Count = 9
            .Left = dgDe.Left
            .Top = dgDe.Height / 2 + 4
            .Width = dgDe.Width
            .Height = dgDe.Height / 2 + 4
            .Cols(0).Width = .Cols(0).Width / 2
            .Item(0, 1) = "材料名称"
            .Item(0, 2) = "单位"
            .Item(0, 3) = "单价"
            .Item(0, 4) = "数量"
            .Item(0, 5) = "类型"
            .Item(0, 6) = "计价方式"
            .Item(0, 7) = "引用定额"
            .Item(0, 8) = "所属四大材"
            .Cols(8).ComboList = " |钢材|木材|圆木|水泥"
            ToolTip1.SetToolTip(msgCl, "当前输入的材料和数量")
        End With
        With msgDisp
            .Visible = False
            .Left = dgDe.Left
            .Top = dgDe.Top
            .Width = dgDe.Width
            .Height = dgDe.Height / 2
        End With

        With cboDw
            .Left = txtClDw.Left + txtClDw.Width + 4
            .Top = txtClDw.Top
            .Width = txtClDw.Width
        End With
        Exit Sub
' Any error here, including a failed OpenTable, shows the message and disposes of the form.
ErrorHandler:
        ShowErrMsg()
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Fills mDataSet with the DE, CL and DATA tables and builds a table style for each grid from
    ''' the schema. Column MaxLength values are copied to the matching boxes. clid and auid are
    ''' seeded to auto-increment, so rows added in CmdClEnd get ids above the current maximum.
    ''' Returns True on success, or False after showing the error.
    ''' </summary>
    Private Function OpenTable() As Boolean
        On Error GoTo ErrorHandler

        Dim dgColumn As DataGridTextBoxColumn
        Dim i As Integer
        Dim sColName As String
        Dim sSQL As String
        Dim sData() As String
        Dim rsDe As DataTable
        Dim rsCl As DataTable

        rsDe = New DataTable
        rsCl = New DataTable           '打开表
        gData.OpenQueryT(mSQL_De, mDataSet, "DE")
        ' The schema is read apart from the loaded table. It is what supplies the column MaxLength
        ' values copied to the boxes below.
        rsDe = gData.GetTableSchema(mSQL_De)        '为得到表结构
        gData.OpenQueryT(mSQL_Cl, mDataSet, "CL")
        rsCl = gData.GetTableSchema(mSQL_Cl)        '为得到表结构
        gData.OpenQueryT(mSQL_Data, mDataSet, "DATA")

        '定额
        dgDe.DataSource = mDataSet.Tables("DE")
        dgDe.CaptionText = "定额列表"
        Dim tstyle As New DataGridTableStyle
        tstyle.MappingName = mDataSet.Tables("DE").TableName
        tstyle.AllowSorting = False

        With rsDe
            ' Every column gets a grid column. Only the known names get a header, and only debh,
            ' xmmc and dy also limit the length of their box.
            For i = 0 To .Columns.Count - 1
                sColName = .Columns(i).ColumnName
                dgColumn = New DataGridTextBoxColumn
                Select Case LCase(sColName)
                    Case "debh"
                        txtDe(mDE_Debh).MaxLength = .Columns(i).MaxLength
                        dgColumn.HeaderText = "定额编号"
                    Case "xmmc"
                        txtDe(mDE_Xmmc).MaxLength = .Columns(i).MaxLength
                        dgColumn.HeaderText = "项目名称"
                    Case "jj"
                        dgColumn.HeaderText = "基价"
                    Case "frg"
                        dgColumn.HeaderText = "人工费"
                    Case "fcl"
                        dgColumn.HeaderText = "材料费"
                    Case "fjx"
                        dgColumn.HeaderText = "机械费"
                    Case "dy"
                        txtDe(mDE_Dw).MaxLength = .Columns(i).MaxLength
                        dgColumn.HeaderText = "主单位"
                End Select
                dgColumn.MappingName = .Columns(i).ColumnName
                tstyle.GridColumnStyles.Add(dgColumn)
            Next
            tstyle.AlternatingBackColor = Color.LightGray
            dgDe.TableStyles.Add(tstyle)
        End With

        '为使定额记录集指向第一条记录
        dgDe.CurrentCell = New DataGridCell(mDataSet.Tables("DE").Rows.Count - 1, 0)
        ' A single quota, current already, or none raises no cell change: the one is shown here; for
        ' none the materials of a blank code, an empty list, are bound.
        If mrsClData Is Nothing And mDataSet.Tables("DE").Rows.Count > 0 Then dgDe_CurrentCellChanged(dgDe, New System.EventArgs)
        If mrsClData Is Nothing Then BindCl(" ") : msgDisp.DataSource = mrsClData
        mbMoveFlag = True
        ' A snapshot of the quota now shown, used as the base for auto-numbering in SetText(0).
        For i = mDE_Debh To DeFieldNum
            sDe(i) = txtDe(i).Text
        Next i

        '材料显示定额用量
        tstyle = New DataGridTableStyle
        ' mrsClData exists by this point, set by BindCl from either call above, and its TableName
        ' maps the dgTheCl style.
        tstyle.MappingName = mrsClData.TableName
        tstyle.AllowSorting = False

        With mrsClData
            For i = 0 To .Columns.Count - 1
                sColName = .Columns(i).ColumnName
                dgColumn = New DataGridTextBoxColumn
                Select Case LCase(sColName)
                    Case "xmname"
                        dgColumn.HeaderText = "材料名称"
                    Case "dy"
                        dgColumn.HeaderText = "单位"
                    Case "dj"
                        dgColumn.HeaderText = "单价"
                    Case "data"
                        dgColumn.HeaderText = "数量"
                    Case "type"
                        dgColumn.HeaderText = "类型"
                    Case "cljj"
                        dgColumn.HeaderText = "计价方式"
                    Case "deyy"
                        dgColumn.HeaderText = "引用定额"
                    Case "lx"
                        dgColumn.HeaderText = "所属四大材"
                End Select
                dgColumn.MappingName = .Columns(i).ColumnName
                tstyle.GridColumnStyles.Add(dgColumn)
            Next
            tstyle.AlternatingBackColor = Color.LightSeaGreen
            dgTheCl.TableStyles.Add(tstyle)
        End With

        '材料
        dgCl.DataSource = mDataSet.Tables("CL")
        dgCl.CaptionText = "材料列表"
        tstyle = New DataGridTableStyle
        tstyle.MappingName = mDataSet.Tables("CL").TableName
        tstyle.AllowSorting = False

        ' If max(clid) returns a value, clid auto-increments from one above it. A CL row added
        ' locally therefore already holds the id its DATA row needs before anything is saved.
        sSQL = "select max(clid) from " & mTableName.ClTable
        sData = gData.OpenQuery(sSQL, "|")
        If sData.Length > 0 Then
            mlClID = CLng(sData(0))
            mDataSet.Tables("CL").Columns("clid").AutoIncrement = True
            mDataSet.Tables("CL").Columns("clid").AutoIncrementSeed = mlClID + 1
            mDataSet.Tables("CL").Columns("clid").AutoIncrementStep = 1
        End If

        With rsCl
            For i = 0 To .Columns.Count - 1
                sColName = .Columns(i).ColumnName
                dgColumn = New DataGridTextBoxColumn
                Select Case LCase(sColName)
                    ' clid is mapped with no header text.
                    Case "clid"
                    Case "xmname"
                        txtCl(mCL_Xmname).MaxLength = .Columns(i).MaxLength
                        dgColumn.HeaderText = "材料名称"
                    Case "dy"
                        txtCl(mCL_Dw).MaxLength = .Columns(i).MaxLength
                        dgColumn.HeaderText = "单位"
                    Case "dj"
                        dgColumn.HeaderText = "单价"
                    Case "deyy"
                        dgColumn.HeaderText = "引用定额"
                    Case "lx"
                        dgColumn.HeaderText = "所属四大材"
                End Select
                dgColumn.MappingName = .Columns(i).ColumnName
                tstyle.GridColumnStyles.Add(dgColumn)
            Next
            tstyle.AlternatingBackColor = Color.LightGoldenrodYellow
            dgCl.TableStyles.Add(tstyle)
        End With

        ' The same seeding for the auid column of the DATA table.
        sSQL = "select max(auid) from " & mTableName.DataTable
        sData = gData.OpenQuery(sSQL, "|")

        If sData.Length > 0 Then
            mDataSet.Tables("DATA").Columns("auid").AutoIncrement = True
            mDataSet.Tables("DATA").Columns("auid").AutoIncrementSeed = CLng(sData(0)) + 1
            mDataSet.Tables("DATA").Columns("auid").AutoIncrementStep = 1
        End If

        rsDe = Nothing
        rsCl = Nothing
        OpenTable = True
        Exit Function
ErrorHandler:
        ShowErrMsg()
        OpenTable = False
    End Function

    ''' <summary>
    ''' ClEnabled(True) is material mode: the quota grid and code box are locked, dgCl (all
    ''' materials) replaces dgTheCl (this quota's materials), and the material controls are enabled.
    ''' False reverses this. The check box is toggled only when giAddCljj is 0, because Load hides
    ''' it otherwise.
    ''' </summary>
    Private Sub ClEnabled(ByVal w As Boolean)
        Dim i As Integer
        '值为True时显示材料，False显示定额
        If w Then
            dgDe.Enabled = False
            txtDe(mDE_Debh).Enabled = False
            CmdNextDe.Enabled = False
            dgCl.Visible = True
            dgTheCl.Visible = False

            Frame2.Enabled = True
            cmdRg.Enabled = True                        ' 参数框有效
            cmdCl.Enabled = True
            cmdJx.Enabled = True
            CmdClEnd.Enabled = True
            Frame3.Enabled = True

            labClName.Enabled = True
            labClDj.Enabled = True
            labClDw.Enabled = True
            labClData.Enabled = True
            labClYY.Enabled = True
            labClLx.Enabled = True
            cboClLx.Enabled = True
            ' UBound(txtCl) is ClTextNum, which is 5, so the loop covers indices 0 to 4, the boxes
            ' filled in Load.
            For i = 0 To UBound(txtCl) - 1
                txtCl(i).Enabled = True
            Next
            If giAddCljj = 0 Then
                CheckCljj.Enabled = True
            End If
        Else
            dgDe.Enabled = True
            txtDe(mDE_Debh).Enabled = True
            CmdNextDe.Enabled = True
            dgCl.Visible = False
            dgTheCl.Visible = True

            Frame2.Enabled = False
            cmdRg.Enabled = False
            cmdCl.Enabled = False
            cmdJx.Enabled = False
            CmdClEnd.Enabled = False
            Frame3.Enabled = False

            labClName.Enabled = False
            labClDj.Enabled = False
            labClDw.Enabled = False
            labClData.Enabled = False
            labClYY.Enabled = False
            labClLx.Enabled = False
            cboClLx.Enabled = False
            For i = 0 To UBound(txtCl) - 1
                txtCl(i).Enabled = False
            Next
            If giAddCljj = 0 Then
                CheckCljj.Enabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' SetText(0) prepares the quota boxes for the next entry and SetText(1) prepares the material
    ''' boxes. With giAddMode 0, both just clear their boxes (quota boxes 0 to 5, material boxes 0
    ''' to 3). Otherwise the quota boxes copy sDe and the material boxes copy row CldispSp of msCl1.
    ''' </summary>
    Private Sub SetText(ByVal w As Integer)
        Dim sData As String, i As Integer
        Dim istart As Integer
        Dim ip As Integer, iText As Integer, isum As Integer
        Dim sChar As String
        If w = 0 Then
            If giAddMode = 0 Then
                For i = 0 To 5
                    txtDe(i).Text = ""
                Next
            Else
                ' Auto-numbering keeps the text before the last run of digits, counted from that
                ' run's first non-zero digit, and adds one to the run. Example "A-12": istart ends
                ' at 3, iText is 2 and isum is 13, giving "A-13". For "A-09" the run starts at the
                ' 9, so "A-0" is kept and "10" is appended, giving "A-010". A code ending in a
                ' non-digit, or whose final run is all zeros, is copied unchanged.
                If gbAddAutoDebh Then
                    sData = sDe(mDE_Debh)
                    istart = 0
                    For i = 1 To Len(sData)
                        sChar = Mid(sData, i, 1)
                        '如果这个字符为数字
                        If sChar <= "9" And sChar >= "0" Then
                            '如果没有记录起始位置并且这个数字不为零
                            If istart = 0 And sChar <> "0" Then
                                '记住数字的起始位置
                                istart = i     '记住起始位置
                            End If
                        Else
                            '只要碰到一个不是数字的字符都要清除原纪录
                            istart = 0
                        End If
                    Next i
                    If istart <> 0 Then
                        iText = Len(sData) - istart + 1
                        isum = CInt(Strings.Right(sData, iText)) + 1
                        If Len(sChar) > iText Then
                            istart = istart - 1
                        End If
                        sData = Strings.Left(sData, istart - 1) & CStr(isum)
                    End If
                    txtDe(mDE_Debh).Text = sData
                Else
                    txtDe(mDE_Debh).Text = sDe(mDE_Debh)
                End If

                ' The name, prices and unit are carried over from the last quota whether or not
                ' the code is auto-numbered.
                For i = mDE_Xmmc To DeFieldNum
                    txtDe(i).Text = sDe(i)
                Next i
            End If
        Else
            If giAddMode = 0 Then
                For i = 0 To 3
                    txtCl(i).Text = ""
                Next i
            Else
                ' CldispSp is clamped to the number of existing materials, so past the last one,
                ' Enter keeps offering the last row.
                If CldispSp > miNclNum Then
                    CldispSp = miNclNum
                End If
                For i = 0 To 3
                    txtCl(i).Text = msCl1(CldispSp - 1, i)
                Next i
                ' Column 4 is the type: 0 clicks cmdRg, 1 clicks cmdCl and anything else clicks
                ' cmdJx. Each click updates miClJx.
                ip = CInt(Val(msCl1(CldispSp - 1, 4)))
                If ip = 0 Then
                    cmdRg.PerformClick()
                ElseIf ip = 1 Then
                    cmdCl.PerformClick()
                Else
                    cmdJx.PerformClick()
                End If
                ' The cljj flag is capped at 1 before it sets the check box.
                iText = CInt(Val(msCl1(CldispSp - 1, 5)))
                If iText > 1 Then
                    iText = 1
                End If
                CheckCljj.Checked = CBool(Val(iText))
                txtCl(mCL_YY).Text = msCl1(CldispSp - 1, 6)
                ' Column 7 becomes a combo index through Val, so text that is not a number selects
                ' index 0.
                cboClLx.SelectedIndex = CInt(Val(msCl1(CldispSp - 1, 7)))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Loads the materials of one quota code. It joins CL and DATA on clID and keeps the rows whose
    ''' DATA debh equals sDebh, with single quotes doubled for the SQL literal. The result goes to
    ''' mrsClData and dgTheCl. An empty code leaves both untouched.
    ''' </summary>
    Private Sub BindCl(ByVal sDebh As String)
        If sDebh <> "" Then
            Dim mySQL As String

            mySQL = "SELECT " & mTableName.ClTable & ".xmname, " & mTableName.ClTable & ".dy, " & mTableName.ClTable & ".dj, " & mTableName.DataTable & ".data, " & mTableName.DataTable & ".type, " & mTableName.DataTable & ".CLjj, " & mTableName.ClTable & ".deyy, " & mTableName.ClTable & ".lx FROM " & mTableName.ClTable & "," & mTableName.DataTable & " WHERE(" & mTableName.ClTable & ".clID=" & mTableName.DataTable & ".clID AND " & mTableName.DataTable & ".debh='" & Replace(sDebh, "'", "''") & "')"

            mrsClData = gData.OpenQueryT(mySQL)

            dgTheCl.DataSource = mrsClData
            dgTheCl.CaptionText = "定额 " & sDebh & " 的材料及用量"
        End If
    End Sub

    ''' <summary>
    ''' Shows the selected quota. It loads the quota's materials into mrsClData, copies grid columns
    ''' 0 to 6 into the quota boxes by position, and rebinds msgDisp to the same material table.
    ''' </summary>
    Private Sub dgDe_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDe.CurrentCellChanged
        Dim sTempDebh As String
        Dim i As Integer
        Dim rowSp As Integer

        rowSp = dgDe.CurrentCell.RowNumber
        ' The grid's row for a new entry holds no quota.
        If rowSp >= mDataSet.Tables("DE").Rows.Count Then Exit Sub
        ' Column 0 of the grid is taken as the quota code.
        sTempDebh = CStr(dgDe.Item(rowSp, 0))
        BindCl(sTempDebh)

        For i = mDE_Debh To DeFieldNum
            txtDe(i).Text = CStr(dgDe.Item(rowSp, i))   '将grid中的值赋给定额输入框
        Next
        With msgDisp
            ' miChange brackets the rebinding, so msgDisp_AfterRowColChange does not copy a
            ' material into the boxes meanwhile.
            miChange = 1
            .DataSource = mrsClData
            .Item(0, 1) = "材料名称"
            .Item(0, 2) = "单位"
            .Item(0, 3) = "单价"
            .Item(0, 4) = "数量"
            .Item(0, 5) = "类型"
            .Item(0, 6) = "计价方式"
            .Item(0, 7) = "引用定额"
            .Item(0, 8) = "所属四大材"
            .Cols(0).Width = .Cols.DefaultSize / 2
            ' Column 0 of msgDisp shows row numbers, starting at 1 for the first data row.
            For i = .Cols.Fixed To .Rows.Count - 1
                .Item(i, 0) = i
            Next
            miChange = 0
        End With
        ToolTip1.SetToolTip(msgDisp, "定额" & sTempDebh & "的材料和数量")
    End Sub

    ''' <summary>
    ''' Enter is marked handled, so no character reaches the box; the move itself is done in
    ''' txtDe_KeyDown.
    ''' </summary>
    Private Sub txtDe_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDebh.KeyPress, txtXmmc.KeyPress, txtDw.KeyPress, txtJJ.KeyPress, txtFrg.KeyPress, txtFcl.KeyPress, txtFjx.KeyPress
        If e.KeyChar = Chr(13) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Drives quota entry from the keyboard. RowP assumes the boxes' TabIndex values step by 2 from
    ''' txtDebh in txtDe order.
    ''' </summary>
    Private Sub txtDe_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDebh.KeyDown, txtXmmc.KeyDown, txtDw.KeyDown, txtJJ.KeyDown, txtFrg.KeyDown, txtFcl.KeyDown, txtFjx.KeyDown
        Dim RowP As Integer
        Dim bReturn As Integer
        Dim iNext As Integer, inx As Integer
        ' The / operator yields a Double, which Option Strict Off rounds into the Integer.
        RowP = (CType(sender, TextBox).TabIndex - txtDebh.TabIndex) / 2

        If Not e.Shift Then
            If e.KeyCode = Keys.Enter Then
                ' The last box in Enter order is RowP 5 when gbAddDy is set and RowP 6 otherwise.
                ' Enter there first asks for a unit until one is given, then calls DeFormat. A
                ' result of 0 switches to material mode, -1 saves the quota without materials
                ' through CmdNextDe, and any other value (2 from the price check) is the box to
                ' focus.
                If RowP = 5 + IIf(gbAddDy, 0, 1) Then
                    Do While txtDe(mDE_Dw).Text = ""
                        txtDe(mDE_Dw).Text = InputBox("您还没有输入主单位！" & vbCrLf & "请输入：", "主单位", "")
                    Loop
                    bReturn = DeFormat()
                    If bReturn = 0 Then
                        Call ClEnabled(True)
                        AddFlag = 1
                        ' Material entry starts at msgCl row 1 and preload row 1, with the grids
                        ' shown by SetClDisp.
                        CldispSp = 1
                        Call SetClDisp()
                        labInputDisp.Text = "第" & Str(AddFlag) & " 个材料"
                        Call SetText(1)
                        ' giAddRow chooses which material box receives focus first.
                        txtCl(giAddRow).Focus()
                        Exit Sub
                    ElseIf bReturn = -1 Then
                        CmdNextDe.PerformClick()
                        Exit Sub
                    Else
                        inx = bReturn
                    End If
                ElseIf RowP = 5 + 1 + IIf(gbAddDy, 0, 1) Then
                    inx = 0
                Else
                    inx = RowP + 1
                End If
                txtDe(inx).Focus()
            ElseIf e.KeyCode = Keys.Up Then
                ' Up from the first box wraps to the last box in Enter order.
                If RowP = 0 Then
                    iNext = IIf(gbAddDy, 5, 6)
                ElseIf RowP = 13 Then
                    iNext = 5
                Else
                    iNext = RowP - 1
                End If
                If txtDe(iNext).Enabled = True Then
                    txtDe(iNext).Focus()
                End If
            ElseIf e.KeyCode = Keys.Down Then
                ' And binds tighter than Or, so this reads (gbAddDy And RowP = 5) Or RowP = 6.
                ' RowP 6 always wraps to the first box, and RowP 5 wraps only when gbAddDy is set.
                If gbAddDy And RowP = 5 Or RowP = 6 Then
                    iNext = 0
                Else
                    iNext = RowP + 1
                End If
                If txtDe(iNext).Enabled = True Then
                    txtDe(iNext).Focus()
                End If
            ElseIf e.KeyCode = Keys.F3 Then
                ' F3 copies the previous box's text; the code and name boxes (0 and 1) are
                ' excluded.
                If RowP > 1 Then
                    txtDe(RowP).Text = txtDe(RowP - 1).Text
                End If
            End If
        End If
    End Sub

    Private Sub txtDe_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDebh.Enter, txtXmmc.Enter, txtDw.Enter, txtJJ.Enter, txtFrg.Enter, txtFcl.Enter, txtFjx.Enter
        Dim RowP As Integer

        RowP = (CType(sender, TextBox).TabIndex - txtDebh.TabIndex) / 2

        miThisText = RowP

        txtAuto(txtDe(RowP), -1)

    End Sub

    ''' <summary>
    ''' miPrevText records the quota box just left, with the same RowP numbering.
    ''' </summary>
    Private Sub txtDe_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDebh.Leave, txtXmmc.Leave, txtDw.Leave, txtJJ.Leave, txtFrg.Leave, txtFcl.Leave, txtFjx.Leave
        Dim RowP As Integer

        RowP = (CType(sender, TextBox).TabIndex - txtDebh.TabIndex) / 2
        miPrevText = RowP

    End Sub

    ''' <summary>
    ''' As for the quota boxes: Enter is consumed here and acted on in txtCl_KeyDown.
    ''' </summary>
    Private Sub txtCl_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtClName.KeyPress, txtClDw.KeyPress, txtClDj.KeyPress, txtClData.KeyPress
        If e.KeyChar = Chr(13) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Ctrl+X flips the pricing check box, and Ctrl+R, Ctrl+L and Ctrl+J pick the type. Enter, Up
    ''' and Down move round the four material boxes. F2, F3 and F4 fill the boxes from dgCl, the
    ''' previous box or the last material.
    ''' </summary>
    Private Sub txtCl_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtClName.KeyDown, txtClDw.KeyDown, txtClDj.KeyDown, txtClData.KeyDown
        Dim RowP As Integer
        Dim bReturn As Integer
        Dim i As Integer, inx As Integer
        Dim iMove As Integer
        Dim ip As Integer
        RowP = (CType(sender, TextBox).TabIndex - txtClName.TabIndex) / 2

        If e.Control Then
            Select Case e.KeyCode
                Case Keys.X
                    CheckCljj.Checked = Not (CheckCljj.Checked)

                Case Keys.R
                    Call cmdRg.PerformClick()

                Case Keys.L
                    cmdCl.PerformClick()

                Case Keys.J
                    cmdJx.PerformClick()
            End Select
        Else
            iMove = 0
            If e.KeyCode = Keys.Enter Then  '回车
                If RowP = 3 Then  '最后一行
                    bReturn = ClFormat()
                    ' ClFormat returns 2 only when the quantity box holds two or three spaces.
                    ' That ends material entry, and CmdClEnd saves everything. Any other result
                    ' means the material went into msgCl, and the next preload row is shown.
                    If bReturn = 2 Then
                        '材料录入完成
                        CmdClEnd.PerformClick()
                        Exit Sub
                    Else
                        CldispSp = CldispSp + 1
                        SetText(1)
                        inx = giAddRow
                    End If
                Else
                    inx = RowP + 1
                End If
                ' With gbAddClDj0 set, the price box (2) is skipped when moving forward.
                If gbAddClDj0 Then
                    If inx = 2 Then
                        inx = 3
                    End If
                End If

                ' When the quantity box was current and giAddRow is 3, focus stays in that box and
                ' txtCl_Enter does not run, so its txtAuto call is repeated here.
                If miThisText = 13 And giAddRow = 3 Then txtAuto(txtCl(mCL_Data), -1)
                iMove = 1
            ElseIf e.KeyCode = Keys.Up Then   '上键
                If RowP = 0 Then
                    inx = 3
                Else
                    inx = RowP - 1
                End If
                iMove = 1
            ElseIf e.KeyCode = Keys.Down Then  '下键
                If RowP = 3 Then
                    inx = 0
                Else
                    inx = RowP + 1
                End If
                iMove = 1
            ElseIf e.KeyCode = Keys.F2 Then
                Call dgCl_CurrentCellChanged(New Object, New System.EventArgs())
                txtCl(mCL_Data).Focus()
            ElseIf e.KeyCode = Keys.F3 Then
                If RowP > 1 Then
                    txtCl(RowP).Text = txtCl(RowP - 1).Text
                End If
            ElseIf e.KeyCode = Keys.F4 Then
                For i = 0 To 3
                    txtCl(i).Text = msCl(i)
                Next i
                ip = CInt(Val(msCl(4)))
                If ip = 0 Then
                    cmdRg.PerformClick()
                ElseIf ip = 1 Then
                    cmdCl.PerformClick()
                Else
                    cmdJx.PerformClick()
                End If
                CheckCljj.Checked = CBool(Val(msCl(5)))
                txtCl(mCL_YY).Text = msCl(6)
                cboClLx.Text = msCl(7)
            End If
            If iMove = 1 Then
                ' Moving to position 1 (unit) shows cboDw in place of the unit box. cboDw_KeyPress
                ' writes the choice back and moves on.
                If inx = 1 Then
                    With cboDw
                        .Visible = True
                        .Focus()
                    End With
                Else
                    txtCl(inx).Focus()
                End If
            End If
        End If

    End Sub

    Private Sub txtCl_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtClName.Enter, txtClDw.Enter, txtClDj.Enter, txtClData.Enter
        Dim RowP As Integer
        RowP = (CType(sender, TextBox).TabIndex - txtClName.TabIndex) / 2
        miThisText = RowP + 10
        txtAuto(txtCl(RowP), -1)
    End Sub

    ''' <summary>
    ''' Leaving the unit box with "元" in it fixes the price at 1.00 and jumps to the quantity box,
    ''' as cboDw_KeyPress does.
    ''' </summary>
    Private Sub txtCl_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtClName.Leave, txtClDw.Leave, txtClDj.Leave, txtClData.Leave
        Dim RowP As Integer
        RowP = (CType(sender, TextBox).TabIndex - txtClName.TabIndex) / 2
        miThisText = RowP + 10
        If RowP = 1 Then
            If txtCl(mCL_Dw).Text = "元" Then
                txtCl(mCL_Dj).Text = "1.00"
                txtCl(mCL_Data).Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Checks a finished quota and returns 2 on a price mismatch, -1 when Fjx ended with ".", and 0
    ''' otherwise (the function's default). The code is upper-cased unless 2 is returned.
    ''' </summary>
    Private Function DeFormat() As Integer
        Dim sLastChar As String, iLen As Integer
        If gbAddJc Then
            '定额项目校对
            Dim djj As Double = Format(Val(txtDe(mDE_Frg).Text) + Val(txtDe(mDE_Fcl).Text) + Val(txtDe(mDE_Fjx).Text), "0.00")
            Dim ddj As Double = Format(Val(txtDe(mDE_Jj).Text), "0.00")
            If djj <> ddj Then
                Call Beep()
                MsgBox("您所输入的人工费+材料费+机械费<>基价!", vbOKOnly, "输入数据错误")
                Return (2)
            End If
        End If
        ' A trailing "." on Fjx is trimmed, a lone "." becomes "0", and -1 is returned.
        sLastChar = Strings.Right(txtDe(mDE_Fjx).Text, 1)
        If sLastChar = "." Then
            iLen = Len(txtDe(mDE_Fjx).Text)
            DeFormat = -1
            If iLen = 1 Then
                txtDe(mDE_Fjx).Text = "0"
            Else
                txtDe(mDE_Fjx).Text = Strings.Left(txtDe(mDE_Fjx).Text, iLen - 1)
            End If
        End If
        txtDe(mDE_Debh).Text = UCase(txtDe(mDE_Debh).Text)
    End Function

    ''' <summary>
    ''' Takes the material boxes into msCl, inserts them as row AddFlag of msgCl and advances
    ''' AddFlag. Two or three spaces in the quantity box mean no more materials, which returns 2;
    ''' every other path returns 0. On Error Resume Next skips any failing statement.
    ''' </summary>
    Private Function ClFormat() As Integer
        On Error Resume Next

        If txtCl(mCL_Data).Text = "  " Or txtCl(mCL_Data).Text = "   " Then
            ClFormat = 2
        Else
            msCl(0) = txtCl(mCL_Xmname).Text
            msCl(1) = txtCl(mCL_Dw).Text
            msCl(2) = txtCl(mCL_Dj).Text
            msCl(3) = txtCl(mCL_Data).Text
            msCl(4) = CStr(miClJx)
            ' With giAddCljj 0, cljj is the check box state. Otherwise it is 1 when the price is 0
            ' or not numeric, and 0 otherwise.
            If giAddCljj = 0 Then
                msCl(5) = CStr(CInt(CheckCljj.CheckState))
            Else
                If Val(msCl(2)) = 0 Then
                    msCl(5) = CStr(1)
                Else
                    msCl(5) = CStr(0)
                End If
            End If
            msCl(6) = txtCl(mCL_YY).Text
            msCl(7) = cboClLx.Text
            With msgCl
                Dim i As Short
                ' AddItem inserts above the blank row that SetClDisp left, so the typed materials
                ' fill rows 1 to AddFlag-1 and the blank row stays last.
                .AddItem("", AddFlag)
                For i = 0 To 7
                    .Item(AddFlag, i + 1) = msCl(i)
                Next i
                AddFlag = AddFlag + 1
                labInputDisp.Text = "第" & Str(AddFlag) & " 个材料"

            End With
        End If

    End Function

    ''' <summary>
    ''' Builds msCl1 from msgDisp, shows msgDisp, and resets msgCl to its header plus one blank row
    ''' ready for ClFormat's inserts.
    ''' </summary>
    Private Sub SetClDisp()
        Dim i As Integer
        SetmsCl1(0)

        With msgDisp
            .Visible = True
        End With

        With msgCl
            .Rows.Count = 2
            For i = 1 To .Cols.Count - 1
                .Item(1, i) = ""
            Next i
            .Visible = True
        End With

    End Sub
    ''' <summary>
    ''' An iNum of 0 means every data row of msgDisp. With no rows, one default row (type 1, cljj 0)
    ''' is made, so SetText(1) always has row 0 to read. For each copied row, a blank type becomes
    ''' 1, the type is capped at 2 and cljj at 1; a type of "5" is stored as "2" and so selects
    ''' cmdJx.
    ''' </summary>
    Private Sub SetmsCl1(Optional ByVal iNum As Integer = 0)
        Dim i As Integer, ic As Integer
        Dim iCljj As Integer
        Dim ms As C1.Win.C1FlexGrid.C1FlexGrid

        If iNum = 0 Then
            iNum = msgDisp.Rows.Count - 1
        End If
        If iNum = 0 Then
            miNclNum = 1
        Else
            miNclNum = iNum
        End If
        ReDim msCl1(miNclNum - 1, ClFieldNum)
        If iNum = 0 Then
            msCl1(0, 4) = CStr(1)       '默认为材料
            msCl1(0, 5) = CStr(0)       '默认为计价
        Else
            ms = msgDisp
            For i = 1 To iNum
                msCl1(i - 1, 0) = CStr(ms.Item(i, 1))  '名称
                msCl1(i - 1, 1) = CStr(ms.Item(i, 2))  '单位
                msCl1(i - 1, 2) = CStr(ms.Item(i, 3))  '单价
                msCl1(i - 1, 3) = CStr(ms.Item(i, 4))  '数量
                If CStr(ms.Item(i, 5)) = "" Then       '类型
                    ic = 1
                Else
                    ic = CInt(Val(ms.Item(i, 5)))
                End If
                If ic > 2 Then
                    ic = 2
                End If
                msCl1(i - 1, 4) = CStr(ic)
                iCljj = CInt(Val(ms.Item(i, 6)))
                If iCljj > 1 Then
                    iCljj = 1
                End If
                msCl1(i - 1, 5) = CStr(iCljj)
                msCl1(i - 1, 6) = ms.Item(i, 7).ToString    '引用定额
                msCl1(i - 1, 7) = ms.Item(i, 8).ToString    '所属四大材
            Next i
        End If
    End Sub

    ''' <summary>
    ''' Picking a row in msgDisp loads that material into the boxes and sets CldispSp to it. The
    ''' next Enter on the quantity box then preloads the row after it.
    ''' </summary>
    Private Sub msgDisp_AfterRowColChange(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RangeEventArgs) Handles msgDisp.AfterRowColChange
        Dim i As Integer, iCljj As Integer
        Dim ms As C1.Win.C1FlexGrid.C1FlexGrid, j As Integer

        If miChange <> 0 Then Exit Sub
        ms = msgDisp
        j = ms.Row
        txtCl(mCL_Xmname).Text = CStr(ms.Item(j, 1))       '名称
        txtCl(mCL_Dw).Text = CStr(ms.Item(j, 2))       '单位
        txtCl(mCL_Dj).Text = CStr(ms.Item(j, 3))       '单价
        txtCl(mCL_Data).Text = CStr(ms.Item(j, 4))       '数量
        If CStr(ms.Item(j, 5)) = "" Then          '类型
            i = 1
        Else
            i = CInt(Val(ms.Item(j, 5)))
        End If
        If i = 0 Then
            Call cmdRg.PerformClick()
        ElseIf i = 1 Then
            Call cmdCl.PerformClick()
        Else
            Call cmdJx.PerformClick()
        End If
        iCljj = CInt(Val(ms.Item(j, 6)))
        If iCljj > 1 Then
            iCljj = 1
        End If
        CheckCljj.Checked = CBool(Val(iCljj))
        CldispSp = j
        txtCl(mCL_YY).Text = ms.Item(j, 7).ToString    '引用定额
        ' A null lx value selects index 0.
        If Not IsDBNull(ms.Item(j, 8)) Then
            cboClLx.SelectedIndex = CInt(Val(ms.Item(j, 8)))
        Else
            cboClLx.SelectedIndex = 0
        End If
    End Sub

    Private Sub cmdCl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCl.Click
        ' cmdClJx is indexed by miClJx, so the previous button must be reset before miClJx
        ' changes.
        cmdClJx(miClJx).Font = New Font(cmdClJx(miClJx).Font, FontStyle.Regular)
        cmdCl.Font = New Font(cmdCl.Font, FontStyle.Bold Or FontStyle.Underline)
        miClJx = 1
        Frame3.Text = "输入" & cmdClJx(miClJx).Text
    End Sub

    ''' <summary>
    ''' Same pattern as cmdCl_Click. The new font is built from cmdCl.Font.
    ''' </summary>
    Private Sub cmdRG_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRg.Click
        cmdClJx(miClJx).Font = New Font(cmdClJx(miClJx).Font, FontStyle.Regular)
        cmdRg.Font = New Font(cmdCl.Font, FontStyle.Bold Or FontStyle.Underline)
        miClJx = 0
        Frame3.Text = "输入" & cmdClJx(miClJx).Text
    End Sub

    Private Sub cmdJx_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdJx.Click
        cmdClJx(miClJx).Font = New Font(cmdClJx(miClJx).Font, FontStyle.Regular)
        cmdJx.Font = New Font(cmdCl.Font, FontStyle.Bold Or FontStyle.Underline)
        miClJx = 2
        Frame3.Text = "输入" & cmdClJx(miClJx).Text
    End Sub

    ''' <summary>
    ''' Enter takes the chosen unit. The unit "元" fixes the price at 1.00 and skips to the quantity
    ''' box.
    ''' </summary>
    Private Sub cboDw_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cboDw.KeyPress
        If e.KeyChar = Chr(13) Then
            txtCl(mCL_Dw).Text = cboDw.Text
            If txtCl(mCL_Dw).Text = "元" Then
                txtCl(mCL_Dj).Text = "1.00"
                txtCl(mCL_Data).Focus()
            Else
                txtCl(mCL_Dj).Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Hidden again on leaving, so the unit box shows through.
    ''' </summary>
    Private Sub cboDw_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboDw.Leave
        cboDw.Visible = False
    End Sub

    ''' <summary>
    ''' Saves the quota and its collected materials, then returns to quota mode if everything
    ''' succeeded.
    ''' </summary>
    Private Sub CmdClEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdClEnd.Click
        Dim bReturn As Boolean
        Dim iCode As Integer, ic As Integer, rTemp As DataRow
        Dim rFoundCl() As DataRow
        Dim clID As Long
        Dim ms As C1.Win.C1FlexGrid.C1FlexGrid, jjje As Double, rJj As Double
        Dim inx As Integer

        Try
            '计价材料
            If gbAddJc Then
                ms = msgCl
                For inx = 1 To AddFlag - 1
                    ic = CInt(Val(ms.Item(inx, 6)))
                    If ic = 0 Then
                        jjje = jjje + Val(ms.Item(inx, 3)) * Val(ms.Item(inx, 4))
                    End If
                Next inx
                ms = Nothing
                rJj = Val(txtDe(mDE_Fcl).Text)
                If Math.Abs(rJj - jjje) > 0.02 Then
                    Call Beep()
                    MsgBox("您所输入的材料可能存在错误，请检查修改后单击结束按钮。", vbOKOnly, "输入数据错误")
                    Exit Sub
                End If
            End If
            ' The quota row is saved first. AddNewDe also moves the grid and resets the quota
            ' boxes, which is why debh is read from the last DE row below.
            bReturn = AddNewDe()
            If bReturn = False Then
                MsgBox("定额添加失败！", MsgBoxStyle.Exclamation, "错误")
                txtDe(mDE_Debh).Enabled = True
                Exit Sub
            End If

            ' AddFlag now equals the number of materials, held in msgCl rows 1 to AddFlag. Enter
            ' on the next quota's last box sets it back to 1.
            AddFlag = AddFlag - 1
            ms = msgCl
            For inx = 1 To AddFlag
                If mDataSet.Tables("CL").Rows.Count > 0 Then
                    ' A material is matched on name and unit together, with quotes doubled. If
                    ' several rows match, the first one's clid is used.
                    rFoundCl = mDataSet.Tables("CL").Select("xmname='" & Replace(CStr(ms.Item(inx, 1)), "'", "''") & "' and dy='" & Replace(CStr(ms.Item(inx, 2)), "'", "''") & "'")
                    If rFoundCl.Length = 0 Then '无此材料，添加此材料到材料数据库
                        bReturn = True
                    Else
                        '已有此材料
                        bReturn = False
                        clID = CLng(rFoundCl(0).Item("clid"))
                    End If
                Else
                    '无记录
                    bReturn = True
                End If
                If bReturn = True Then
                    With mDataSet.Tables("CL")
                        rTemp = .NewRow
                        rTemp.Item("xmname") = msgCl.Item(inx, 1)
                        rTemp.Item("Dy") = msgCl.Item(inx, 2)
                        rTemp.Item("Dj") = msgCl.Item(inx, 3)
                        rTemp.Item("deyy") = msgCl.Item(inx, 7)
                        iCode = DataADO.IntCLLx(CStr(msgCl.Item(inx, 8)))
                        rTemp.Item("lx") = iCode
                        .Rows.Add(rTemp)
                    End With
                    ' The auto-increment value the new CL row received from the seed set in
                    ' OpenTable.
                    clID = rTemp.Item("clid")
                End If
                '添加数据
                With mDataSet.Tables("DATA")
                    rTemp = .NewRow
                    ' The code of the row AddNewDe saved, the last of DE: by now its box is cleared or
                    ' refilled for the next quota.
                    rTemp.Item("debh") = mDataSet.Tables("DE").Rows(mDataSet.Tables("DE").Rows.Count - 1).Item("debh")
                    rTemp.Item("clID") = clID
                    rTemp.Item("Data") = msgCl.Item(inx, 4)
                    iCode = CInt(Val(msgCl.Item(inx, 5)))
                    If iCode > 2 Then iCode = 2
                    rTemp.Item("Type") = iCode
                    iCode = CInt(Val(msgCl.Item(inx, 6)))
                    If iCode > 1 Then iCode = 1
                    rTemp.Item("cljj") = iCode
                    .Rows.Add(rTemp)
                End With
                ' CL and DATA are saved after each material. A failed CL save rejects the unsaved
                ' CL rows. Any failure rejects the unsaved DATA rows and ends the loop, leaving
                ' the quota and earlier materials saved.
                bReturn = gData.UpDateData(mSQL_Cl, mDataSet, "CL")
                If bReturn = True Then
                    ' mlClID advances after each successful CL save, whether or not a CL row was
                    ' added.
                    mlClID = mlClID + 1
                    bReturn = gData.UpDateData(mSQL_Data, mDataSet, "DATA")
                Else
                    mDataSet.Tables("CL").RejectChanges()
                End If
                If bReturn = False Then
                    MsgBox("材料和数量添加失败！", MsgBoxStyle.Exclamation, "错误")
                    mDataSet.Tables("DATA").RejectChanges()
                    Exit For
                End If
            Next inx
            ms = Nothing
        Catch
            MsgBox("材料添加失败！", vbExclamation + vbOKOnly, "错误")
            bReturn = False
        End Try

        ' bReturn holds the last step's result. It is True when every material saved, or when
        ' there were none, and only then does the form return to quota mode and hide the material
        ' grids.
        If bReturn = True Then
            Call ClEnabled(False)
            If gbAddAutoDebh Then
                txtDe(mDE_Xmmc).Focus()
            Else
                txtDe(mDE_Debh).Focus()
            End If
            msgDisp.Visible = False
            msgCl.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Saves the quota without materials. With auto-numbering, focus goes to the name box because
    ''' SetText(0) has already filled the code.
    ''' </summary>
    Private Sub CmdNextDe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdNextDe.Click
        Dim bReturn As Boolean
        bReturn = AddNewDe()
        If bReturn = False Then
            MsgBox("定额添加失败！", MsgBoxStyle.Exclamation, "错误")
        End If
        If gbAddAutoDebh Then
            txtXmmc.Focus()
        Else
            txtDebh.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Builds a DE row from the boxes by column position, first setting any empty box to "0". On a
    ''' failed save the unsaved row is rejected and False is returned. On success the grid moves on,
    ''' sDe takes the saved values and SetText(0) prepares the next quota. A runtime error shows a
    ''' message and returns False.
    ''' </summary>
    Private Function AddNewDe() As Boolean
        On Error GoTo ErrorHandler
        Dim r As DataRow, i As Integer
        With mDataSet.Tables("DE")
            r = .NewRow
            For i = mDE_Debh To DeFieldNum
                If txtDe(i).Text = "" Then
                    txtDe(i).Text = "0"
                End If
                r(i) = txtDe(i).Text
            Next i
            .Rows.Add(r)
        End With

        If gData.UpDateData(mSQL_De, mDataSet, "DE") = False Then
            AddNewDe = False
            mDataSet.Tables("DE").RejectChanges()
            Exit Function
        Else
            AddNewDe = True
        End If
        Call NextRecord()      '为使记录集指向以后的添加记录
        For i = mDE_Debh To DeFieldNum
            sDe(i) = txtDe(i).Text
        Next i
        Call SetText(0)
        Exit Function
ErrorHandler:
        Call ShowErrMsg()
        Exit Function
    End Function

    ''' <summary>
    ''' Copies the selected material by grid position: columns 1 to 3 go to the name, unit and price
    ''' boxes, column 4 to YY, and column 5 becomes the cboClLx index. A null in column 5 selects
    ''' index 0.
    ''' </summary>
    Private Sub dgCl_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgCl.CurrentCellChanged
        Dim i As Integer
        Dim ms As DataGrid

        ms = dgCl

        For i = 1 To 3
            If Not IsDBNull(ms.Item(ms.CurrentCell.RowNumber, i)) Then
                txtCl(i - 1).Text = CStr(ms.Item(ms.CurrentCell.RowNumber, i))   '将grid中的值赋给材料输入框
            End If
        Next i

        If Not IsDBNull(ms.Item(ms.CurrentCell.RowNumber, 4)) Then
            txtCl(mCL_YY).Text = CStr(ms.Item(ms.CurrentCell.RowNumber, 4))
        Else
            txtCl(mCL_YY).Text = ""
        End If

        If Not IsDBNull(ms.Item(ms.CurrentCell.RowNumber, 5)) Then
            cboClLx.SelectedIndex = CInt(ms.Item(ms.CurrentCell.RowNumber, 5))
        Else
            cboClLx.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Moves dgDe one row down and selects it. The resulting cell change runs
    ''' dgDe_CurrentCellChanged, which refills the quota boxes and material grids from that row.
    ''' </summary>
    Private Sub NextRecord()
        dgDe.UnSelect(dgDe.CurrentRowIndex)
        dgDe.CurrentRowIndex += 1
        dgDe.Select(dgDe.CurrentRowIndex)
    End Sub

    ''' <summary>
    ''' Moves dgDe one row up, staying on row 0 when already there.
    ''' </summary>
    Private Sub PreviousRecord()
        dgDe.UnSelect(dgDe.CurrentRowIndex)
        If dgDe.CurrentRowIndex > 0 Then
            dgDe.CurrentRowIndex -= 1
        End If
        dgDe.Select(dgDe.CurrentRowIndex)
    End Sub

    ''' <summary>
    ''' Releases the form's entry by its Tag and lowers giAddNum without going below 0. The shared
    ''' database is closed once the add, Js and display counters all reach 0.
    ''' </summary>
    Private Sub frmAdd_Closed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        UNForm(CStr(Me.Tag))
        If giAddNum > 0 Then
            giAddNum = giAddNum - 1
        End If
        If giAddNum = 0 And giJsNum = 0 And giDisplayNum = 0 Then
            If gData.DataOpenFlag Then
                gData.CloseDataBase()
            End If
        End If
    End Sub
End Class
