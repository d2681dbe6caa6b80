' Stand-in for ComponentOne C1FlexGrid, written from the program's callers: the grid control.
' Cells are addressed by absolute index (fixed rows and columns included); an empty cell is
' Nothing. The control draws its cells, keeps a cursor and a selection, scrolls by whole rows and
' columns, resizes on header borders, and edits in place with a TextBox (or a drop-down list for
' ComboList columns). Selection events fire for code moves as well as for the user's.
Imports System.ComponentModel
Imports System.Data
Imports Microsoft.VisualBasic.CompilerServices

Public Class C1FlexGrid
    Inherits Control
    Implements ISupportInitialize

    Private ReadOnly mRows As RowCollection
    Private mCols As ColumnCollection
    Private mStyles As CellStyleCollection
    Private mRow, mCol, mRowSel, mColSel As Integer
    Private mTop, mLeft As Integer
    Private mRedraw As Boolean = True
    Private mInit, mDirty As Boolean
    Private mMouseRow As Integer = -1, mMouseCol As Integer = -1
    Private mDataSource As Object
    Private ReadOnly mVS As New VScrollBar
    Private ReadOnly mHS As New HScrollBar
    Private mSyncing As Boolean
    ' Layout of the last ComputeLayout: top/left and size of every row and column.
    Private mRowY(), mRowH(), mColX(), mColW() As Integer
    Private mFixedH, mFixedW As Integer
    ' Mouse state.
    Private mResizeCol As Integer = -1, mResizeRow As Integer = -1, mResizeFrom, mResizeSize As Integer
    Private mDragSel As Boolean
    ' Editor state.
    Private mEditor As Control
    Private mEditRow, mEditCol As Integer
    Private mEnding As Boolean
    Private mSwallowKeyUp As Keys = Keys.None

    Public Event StartEdit As EventHandler(Of RowColEventArgs)
    Public Event ValidateEdit As EventHandler(Of ValidateEditEventArgs)
    Public Event AfterEdit As EventHandler(Of RowColEventArgs)
    Public Event LeaveCell As EventHandler
    Public Event BeforeSelChange As EventHandler(Of RangeEventArgs)
    Public Event AfterSelChange As EventHandler(Of RangeEventArgs)
    Public Event AfterRowColChange As EventHandler(Of RangeEventArgs)
    Public Event RowColChange As EventHandler
    Public Event AfterScroll As EventHandler(Of RangeEventArgs)
    Public Event AfterResizeColumn As EventHandler(Of RowColEventArgs)
    Public Event AfterResizeRow As EventHandler(Of RowColEventArgs)
    Public Event ComboCloseUp As EventHandler(Of RowColEventArgs)

    ''' <summary>An empty grid of 50 rows by 10 columns, one of each fixed, cursor on (1, 1).</summary>
    Public Sub New()
        SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.UserPaint Or
                 ControlStyles.ResizeRedraw Or ControlStyles.Selectable, True)
        mStyles = New CellStyleCollection("") With {.Grid = Me}
        mRows = New RowCollection(Me)
        Cols = New ColumnCollection(10, 1, 0, 0, 0, 75, "")
        mRows.Count = 50
        mRow = 1 : mCol = 1 : mRowSel = 1 : mColSel = 1 : mTop = 1 : mLeft = 1
        mVS.Visible = False
        mHS.Visible = False
        AddHandler mVS.ValueChanged, AddressOf ScrollBarMoved
        AddHandler mHS.ValueChanged, AddressOf ScrollBarMoved
        Controls.Add(mVS)
        Controls.Add(mHS)
        PrintParameters = New GridPrinter()
        BackColor = SystemColors.Window
    End Sub

    Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        mInit = True
    End Sub

    Public Sub EndInit() Implements ISupportInitialize.EndInit
        mInit = False
        StructureChanged()
    End Sub

#Region "Settings"
    Public Property AllowDragging As AllowDraggingEnum
    Public Property AllowFreezing As AllowFreezingEnum
    Public Property AllowSorting As AllowSortingEnum
    Public Property AllowResizing As AllowResizingEnum = AllowResizingEnum.Columns
    Public Property AllowEditing As Boolean = True
    Public Property SelectionMode As SelectionModeEnum

    Private mBorder As Util.BaseControls.BorderStyleEnum = Util.BaseControls.BorderStyleEnum.Fixed3D
    Public Property BorderStyle As Util.BaseControls.BorderStyleEnum
        Get
            Return mBorder
        End Get
        Set(value As Util.BaseControls.BorderStyleEnum)
            mBorder = value
            LayoutChanged()
        End Set
    End Property

    Private mShowCursor As Boolean
    ''' <summary>Draws a marker in column 0 of the cursor row.</summary>
    Public Property ShowCursor As Boolean
        Get
            Return mShowCursor
        End Get
        Set(value As Boolean)
            mShowCursor = value
            Repaint()
        End Set
    End Property

    Private mMerging As AllowMergingEnum
    Public Property AllowMerging As AllowMergingEnum
        Get
            Return mMerging
        End Get
        Set(value As AllowMergingEnum)
            mMerging = value
            Repaint()
        End Set
    End Property

    ''' <summary>"count,fixed,_,_,_,defaultWidth,Columns:..."; only count, fixed and width are used.</summary>
    Public Property ColumnInfo As String
        Get
            Return String.Format("{0},{1},0,0,0,{2},Columns:", mCols.Count, mCols.Fixed, mCols.DefaultSize)
        End Get
        Set(value As String)
            Dim p = value.Split(","c)
            mCols.Count = CInt(p(0))
            mCols.Fixed = CInt(p(1))
            mCols.DefaultSize = CInt(p(5))
        End Set
    End Property

    Public ReadOnly Property Rows As RowCollection
        Get
            Return mRows
        End Get
    End Property

    Public Property Cols As ColumnCollection
        Get
            Return mCols
        End Get
        Set(value As ColumnCollection)
            mCols = value
            value.Attach(Me)
            StructureChanged()
        End Set
    End Property

    Public Property Styles As CellStyleCollection
        Get
            Return mStyles
        End Get
        Set(value As CellStyleCollection)
            mStyles = value
            value.Grid = Me
            LayoutChanged()
        End Set
    End Property

    ''' <summary>False stops repainting during bulk changes; True repaints.</summary>
    Public Property Redraw As Boolean
        Get
            Return mRedraw
        End Get
        Set(value As Boolean)
            mRedraw = value
            LayoutChanged()
        End Set
    End Property

    Protected Overrides Sub OnFontChanged(e As EventArgs)
        MyBase.OnFontChanged(e)
        mStyles.Normal.Font = Font
        LayoutChanged()
    End Sub
#End Region

#Region "Cell data"
    Default Public Property Item(row As Integer, col As Integer) As Object
        Get
            Dim r = mRows.List(row)
            Dim c = mCols.List(col)
            If r.DataRow IsNot Nothing AndAlso c.BoundField IsNot Nothing Then Return r.DataRow(c.BoundField)
            Dim v As Object = Nothing
            r.Values.TryGetValue(c, v)
            Return v
        End Get
        Set(value As Object)
            Dim r = mRows.List(row)
            Dim c = mCols.List(col)
            If r.DataRow IsNot Nothing AndAlso c.BoundField IsNot Nothing Then
                r.DataRow(c.BoundField) = If(value, DBNull.Value)
            Else
                If row >= mRows.Fixed AndAlso col >= mCols.Fixed Then value = Coerce(value, c.DataType, Nothing)
                If value Is Nothing Then r.Values.Remove(c) Else r.Values(c) = value
            End If
            Repaint()
        End Set
    End Property

    ''' <summary>The cell of the column whose Name is given.</summary>
    Default Public Property Item(row As Integer, colName As String) As Object
        Get
            Return Me(row, mCols(colName).Index)
        End Get
        Set(value As Object)
            Me(row, mCols(colName).Index) = value
        End Set
    End Property

    ''' <summary>
    ''' Converts a value to the column's DataType. Empty text and DBNull give Nothing (an empty
    ''' cell); a value that does not convert is kept as it is and ok is False.
    ''' </summary>
    Private Shared Function Coerce(value As Object, type As Type, ByRef ok As Boolean) As Object
        ok = True
        If value Is Nothing OrElse type Is Nothing Then Return value
        If TypeOf value Is DBNull Then Return Nothing
        If type.IsInstanceOfType(value) Then Return value
        If TypeOf value Is String AndAlso CStr(value).Trim() = "" Then Return Nothing
        Try
            Return Conversions.ChangeType(value, type)
        Catch ex As Exception When TypeOf ex Is InvalidCastException OrElse TypeOf ex Is FormatException OrElse TypeOf ex Is OverflowException
            ok = False
            Return value
        End Try
    End Function

    ''' <summary>Adds a row at the end; tab-separated text fills its cells from column 0.</summary>
    Public Sub AddItem(text As String)
        AddItem(text, mRows.Count)
    End Sub

    ''' <summary>Inserts a row at index; tab-separated text fills its cells from column 0.</summary>
    Public Sub AddItem(text As String, index As Integer)
        mRows.InsertRange(index, 1)
        Dim parts = If(text, "").Split(ControlChars.Tab)
        For c = 0 To Math.Min(parts.Length, mCols.Count) - 1
            If parts(c) <> "" Then Me(index, c) = parts(c)
        Next
    End Sub

    ''' <summary>Empties every cell and drops the cells' own styles; counts stay.</summary>
    Public Sub Clear()
        For Each r In mRows.List
            r.Values.Clear()
            r.Styles.Clear()
        Next
        Repaint()
    End Sub

    ''' <summary>Binding to a DataTable: one row per DataRow, columns after the fixed ones in table order.</summary>
    Public Property DataSource As Object
        Get
            Return mDataSource
        End Get
        Set(value As Object)
            FinishEdit(False)
            mDataSource = value
            Dim dt = TryCast(value, DataTable)
            Dim fr = mRows.Fixed, fc = mCols.Fixed
            mRows.Count = fr
            For Each c In mCols.List
                c.BoundField = Nothing
            Next
            If dt IsNot Nothing Then
                mCols.Count = fc + dt.Columns.Count
                For i = 0 To dt.Columns.Count - 1
                    mCols.List(fc + i).BoundField = dt.Columns(i).ColumnName
                    mCols.List(fc + i).DataType = dt.Columns(i).DataType
                    If fr > 0 Then Me(0, fc + i) = dt.Columns(i).Caption
                Next
                mRows.Count = fr + dt.Rows.Count
                For i = 0 To dt.Rows.Count - 1
                    mRows.List(fr + i).DataRow = dt.Rows(i)
                Next
            End If
            ' Moving the cursor from "nowhere" raises the selection events, as binding does.
            mRow = -1 : mCol = -1 : mRowSel = -1 : mColSel = -1
            If mRows.Count > fr AndAlso mCols.Count > fc Then MoveTo(fr, fc, fr, fc)
        End Set
    End Property

    ''' <summary>The text of the selection: tabs between columns, CR LF between rows.</summary>
    Public ReadOnly Property Clip As String
        Get
            If mRow < 0 OrElse mCol < 0 Then Return ""
            Dim sb As New System.Text.StringBuilder
            For r = Math.Min(mRow, mRowSel) To Math.Max(mRow, mRowSel)
                If r > Math.Min(mRow, mRowSel) Then sb.Append(vbCrLf)
                For c = Math.Min(mCol, mColSel) To Math.Max(mCol, mColSel)
                    If c > Math.Min(mCol, mColSel) Then sb.Append(vbTab)
                    sb.Append(DisplayText(r, c))
                Next
            Next
            Return sb.ToString()
        End Get
    End Property

    ''' <summary>The cell's text as drawn: numbers in scrollable cells through the column's Format.</summary>
    Friend Function DisplayText(r As Integer, c As Integer) As String
        Dim v = Me(r, c)
        If v Is Nothing OrElse TypeOf v Is DBNull Then Return ""
        Dim f = mCols.List(c).Format
        If r >= mRows.Fixed AndAlso c >= mCols.Fixed AndAlso Not String.IsNullOrEmpty(f) AndAlso TypeOf v Is IFormattable Then
            Return DirectCast(v, IFormattable).ToString(f, Nothing)
        End If
        Return v.ToString()
    End Function

    ''' <summary>Sets each row's height so its text fits (font, word wrap, margins, column width).</summary>
    Public Sub AutoSizeRows()
        Using bmp As New Bitmap(1, 1), g = Graphics.FromImage(bmp)
            For r = 0 To mRows.Count - 1
                Dim h = 0
                For c = 0 To mCols.Count - 1
                    If Not mCols.List(c).Visible Then Continue For
                    Dim m = GetMergedRange(r, c)
                    If m.r1 <> m.r2 OrElse m.c1 <> c Then Continue For
                    Dim text = DisplayText(r, c)
                    If text = "" Then Continue For
                    Dim s = GetCellStyleDisplay(r, c)
                    Dim w = 0
                    For i = m.c1 To m.c2
                        w += mCols.List(i).Size
                    Next
                    Dim mg = s.EffectiveMargins
                    Dim bw = If(s.Border.Style = BorderStyleEnum.None, 0, s.Border.Width)
                    Dim size = If(s.WordWrap, g.MeasureString(text, s.Font, Math.Max(1, w - mg.Left - mg.Right - bw)), g.MeasureString(text, s.Font))
                    h = Math.Max(h, CInt(Math.Ceiling(size.Height)) + mg.Top + mg.Bottom + bw)
                Next
                mRows.List(r).Height = If(h > mRows.DefaultSize, h, -1)
            Next
        End Using
    End Sub
#End Region

#Region "Structure changes"
    Friend Sub Repaint()
        If mRedraw AndAlso Not mInit AndAlso IsHandleCreated Then Invalidate()
    End Sub

    Friend Sub LayoutChanged()
        mDirty = True
        Repaint()
    End Sub

    ''' <summary>After rows are inserted (count > 0) or one removed (count = -1) at index.</summary>
    Friend Sub RowsMoved(index As Integer, count As Integer)
        If count > 0 Then
            If mRow >= index Then mRow += count
            If mRowSel >= index Then mRowSel += count
            If mEditor IsNot Nothing AndAlso mEditRow >= index Then mEditRow += count
        Else
            If mRow > index Then mRow -= 1
            If mRowSel > index Then mRowSel -= 1
            If mEditor IsNot Nothing AndAlso mEditRow = index Then FinishEdit(False)
            If mEditor IsNot Nothing AndAlso mEditRow > index Then mEditRow -= 1
        End If
        StructureChanged()
    End Sub

    ''' <summary>Keeps cursor, selection and scroll position inside the grid after a size change.</summary>
    Friend Sub StructureChanged()
        If mCols Is Nothing Then Return
        If mEditor IsNot Nothing AndAlso (mEditRow >= mRows.Count OrElse mEditCol >= mCols.Count) Then FinishEdit(False)
        mRow = Clamp(mRow, mRows.Count, mRows.Fixed)
        mRowSel = Clamp(mRowSel, mRows.Count, mRows.Fixed)
        mCol = Clamp(mCol, mCols.Count, mCols.Fixed)
        mColSel = Clamp(mColSel, mCols.Count, mCols.Fixed)
        mTop = Math.Max(mRows.Fixed, Math.Min(mTop, mRows.Count - 1))
        mLeft = Math.Max(mCols.Fixed, Math.Min(mLeft, mCols.Count - 1))
        LayoutChanged()
    End Sub

    Private Shared Function Clamp(v As Integer, count As Integer, fixedCount As Integer) As Integer
        If count > fixedCount Then Return Math.Max(fixedCount, Math.Min(v, count - 1))
        Return Math.Min(v, count - 1)
    End Function
#End Region

#Region "Cursor and selection"
    Public Property Row As Integer
        Get
            Return mRow
        End Get
        Set(value As Integer)
            MoveTo(value, mCol, value, mCol)
        End Set
    End Property

    Public Property Col As Integer
        Get
            Return mCol
        End Get
        Set(value As Integer)
            MoveTo(mRow, value, mRow, value)
        End Set
    End Property

    Public ReadOnly Property RowSel As Integer
        Get
            Return mRowSel
        End Get
    End Property

    Public ReadOnly Property ColSel As Integer
        Get
            Return mColSel
        End Get
    End Property

    ''' <summary>Puts the cursor on a cell (fixed cells allowed) and collapses the selection to it.</summary>
    Public Overloads Sub [Select](row As Integer, col As Integer)
        MoveTo(row, col, row, col)
    End Sub

    Public ReadOnly Property MouseRow As Integer
        Get
            Return mMouseRow
        End Get
    End Property

    Public ReadOnly Property MouseCol As Integer
        Get
            Return mMouseCol
        End Get
    End Property

    ''' <summary>
    ''' Moves cursor (r, c) and selection end (rs, cs), raising LeaveCell, BeforeSelChange,
    ''' AfterRowColChange and RowColChange (when the cursor cell changes) and AfterSelChange.
    ''' </summary>
    Private Sub MoveTo(r As Integer, c As Integer, rs As Integer, cs As Integer, Optional show As Boolean = True)
        If r = mRow AndAlso c = mCol AndAlso rs = mRowSel AndAlso cs = mColSel Then Return
        For Each i In {r, rs}
            If i < -1 OrElse i >= mRows.Count Then Throw New ArgumentOutOfRangeException("row")
        Next
        For Each i In {c, cs}
            If i < -1 OrElse i >= mCols.Count Then Throw New ArgumentOutOfRangeException("col")
        Next
        FinishEdit(True)
        Dim cellChange = r <> mRow OrElse c <> mCol
        If cellChange Then RaiseEvent LeaveCell(Me, EventArgs.Empty)
        Dim e As New RangeEventArgs(New CellRange(Me, mRow, mCol, mRowSel, mColSel), New CellRange(Me, r, c, rs, cs))
        RaiseEvent BeforeSelChange(Me, e)
        mRow = r : mCol = c : mRowSel = rs : mColSel = cs
        If show Then EnsureVisible(rs, cs)
        Repaint()
        If cellChange Then
            RaiseEvent AfterRowColChange(Me, e)
            RaiseEvent RowColChange(Me, EventArgs.Empty)
        End If
        RaiseEvent AfterSelChange(Me, e)
    End Sub

    Public Function GetCellRange(row As Integer, col As Integer) As CellRange
        Return New CellRange(Me, row, col, row, col)
    End Function

    Public Function GetCellRange(row1 As Integer, col1 As Integer, row2 As Integer, col2 As Integer) As CellRange
        Return New CellRange(Me, row1, col1, row2, col2)
    End Function

    ''' <summary>
    ''' The block of equal, non-empty cells merged with this one (normalized), or the cell alone.
    ''' Cells merge across a row when Row.AllowMerging is set and down a column when
    ''' Column.AllowMerging is set; never across the fixed/scrollable boundary.
    ''' </summary>
    Public Function GetMergedRange(row As Integer, col As Integer) As CellRange
        Dim res As New CellRange(Me, row, col, row, col)
        If Not Mergeable(row, col) Then Return res
        Dim t = DisplayText(row, col)
        If t = "" Then Return res
        HSpan(row, col, t, res.c1, res.c2)
        If mCols.List(col).AllowMerging Then
            Dim lo = If(row < mRows.Fixed, 0, mRows.Fixed), hi = If(row < mRows.Fixed, mRows.Fixed, mRows.Count) - 1
            While res.r1 > lo AndAlso SameBlock(res.r1 - 1, col, t, res.c1, res.c2)
                res.r1 -= 1
            End While
            While res.r2 < hi AndAlso SameBlock(res.r2 + 1, col, t, res.c1, res.c2)
                res.r2 += 1
            End While
        End If
        Return res
    End Function

    Private Function Mergeable(r As Integer, c As Integer) As Boolean
        If mMerging = AllowMergingEnum.FixedOnly Then Return r < mRows.Fixed OrElse c < mCols.Fixed
        Return mMerging <> AllowMergingEnum.None
    End Function

    Private Sub HSpan(r As Integer, c As Integer, t As String, ByRef c1 As Integer, ByRef c2 As Integer)
        c1 = c : c2 = c
        If Not mRows.List(r).AllowMerging Then Return
        Dim lo = If(c < mCols.Fixed, 0, mCols.Fixed), hi = If(c < mCols.Fixed, mCols.Fixed, mCols.Count) - 1
        While c1 > lo AndAlso Mergeable(r, c1 - 1) AndAlso DisplayText(r, c1 - 1) = t
            c1 -= 1
        End While
        While c2 < hi AndAlso Mergeable(r, c2 + 1) AndAlso DisplayText(r, c2 + 1) = t
            c2 += 1
        End While
    End Sub

    Private Function SameBlock(r As Integer, c As Integer, t As String, c1 As Integer, c2 As Integer) As Boolean
        If Not Mergeable(r, c) OrElse DisplayText(r, c) <> t Then Return False
        Dim a, b As Integer
        HSpan(r, c, t, a, b)
        Return a = c1 AndAlso b = c2
    End Function
#End Region

#Region "Cell styles"
    ''' <summary>The cell's own style (from StyleNew), or Nothing.</summary>
    Public Function GetCellStyle(row As Integer, col As Integer) As CellStyle
        Dim s As CellStyle = Nothing
        mRows.List(row).Styles.TryGetValue(mCols.List(col), s)
        Return s
    End Function

    ''' <summary>The style the cell is drawn with: its own settings over the column's alignment over Fixed or Normal.</summary>
    Public Function GetCellStyleDisplay(row As Integer, col As Integer) As CellStyle
        Dim isFixed = row < mRows.Fixed OrElse col < mCols.Fixed
        Dim base = If(isFixed, mStyles.Fixed, mStyles.Normal)
        Dim own = GetCellStyle(row, col)
        Dim d As New CellStyle(Nothing, Nothing)
        d.mFont = base.Font
        d.mFore = base.ForeColor
        d.mBack = base.BackColor
        d.mAlign = base.TextAlign
        If Not isFixed AndAlso mCols.List(col).mAlign.HasValue Then d.mAlign = mCols.List(col).mAlign
        d.mWrap = base.WordWrap
        d.mMargins = base.EffectiveMargins
        If own IsNot Nothing Then
            If own.mFont IsNot Nothing Then d.mFont = own.mFont
            If Not own.mFore.IsEmpty Then d.mFore = own.mFore
            If Not own.mBack.IsEmpty Then d.mBack = own.mBack
            If own.mAlign.HasValue Then d.mAlign = own.mAlign
            If own.mWrap.HasValue Then d.mWrap = own.mWrap
            If own.mMargins IsNot Nothing Then d.mMargins = own.mMargins
        End If
        d.Border.Style = base.Border.Style
        d.Border.Width = base.Border.Width
        d.Border.Color = base.Border.Color
        Return d
    End Function

    ''' <summary>CellRange.StyleNew: the style every cell of the range shares, made if they do not share one.</summary>
    Friend Function RangeStyleNew(rg As CellRange) As CellStyle
        Dim ra = Math.Min(rg.r1, rg.r2), rb = Math.Max(rg.r1, rg.r2)
        Dim ca = Math.Min(rg.c1, rg.c2), cb = Math.Max(rg.c1, rg.c2)
        Dim first = GetCellStyle(ra, ca)
        Dim same = first IsNot Nothing
        For r = ra To rb
            For c = ca To cb
                If same AndAlso GetCellStyle(r, c) IsNot first Then same = False
            Next
        Next
        If same Then Return first
        Dim s As New CellStyle(If(ra < mRows.Fixed OrElse ca < mCols.Fixed, mStyles.Fixed, mStyles.Normal), mStyles)
        If first IsNot Nothing Then
            s.mFont = first.mFont : s.mFore = first.mFore : s.mBack = first.mBack
            s.mAlign = first.mAlign : s.mWrap = first.mWrap : s.mMargins = first.mMargins
        End If
        For r = ra To rb
            For c = ca To cb
                mRows.List(r).Styles(mCols.List(c)) = s
            Next
        Next
        Repaint()
        Return s
    End Function
#End Region

#Region "Scrolling and layout"
    Public Property TopRow As Integer
        Get
            Return mTop
        End Get
        Set(value As Integer)
            SetScroll(value, mLeft)
        End Set
    End Property

    Public Property LeftCol As Integer
        Get
            Return mLeft
        End Get
        Set(value As Integer)
            SetScroll(mTop, value)
        End Set
    End Property

    Private ReadOnly Property BorderSize As Integer
        Get
            Return CInt(mBorder)
        End Get
    End Property

    ''' <summary>The rectangle the cells are drawn in, and whether scroll bars are needed.</summary>
    Private Function DataArea(Optional ByRef needV As Boolean = False, Optional ByRef needH As Boolean = False) As Rectangle
        Dim b = BorderSize
        Dim full As New Rectangle(b, b, Math.Max(0, ClientSize.Width - 2 * b), Math.Max(0, ClientSize.Height - 2 * b))
        Dim th = 0, tw = 0
        For Each r In mRows.List
            th += r.Size
        Next
        For Each c In mCols.List
            tw += c.Size
        Next
        Dim vw = SystemInformation.VerticalScrollBarWidth, hh = SystemInformation.HorizontalScrollBarHeight
        needV = False : needH = False
        For pass = 1 To 2
            needV = th > full.Height - If(needH, hh, 0)
            needH = tw > full.Width - If(needV, vw, 0)
        Next
        Return New Rectangle(full.X, full.Y, Math.Max(0, full.Width - If(needV, vw, 0)), Math.Max(0, full.Height - If(needH, hh, 0)))
    End Function

    Private Function FixedSize(rows As Boolean) As Integer
        Dim s = 0
        If rows Then
            For i = 0 To Math.Min(mRows.Fixed, mRows.Count) - 1
                s += mRows.List(i).Size
            Next
        Else
            For i = 0 To Math.Min(mCols.Fixed, mCols.Count) - 1
                s += mCols.List(i).Size
            Next
        End If
        Return s
    End Function

    ''' <summary>The last first-row (or first-column) that still leaves no empty space at the end.</summary>
    Private Function MaxStart(rows As Boolean, area As Rectangle) As Integer
        Dim avail = If(rows, area.Height, area.Width) - FixedSize(rows)
        Dim fixedCount = If(rows, mRows.Fixed, mCols.Fixed)
        Dim count = If(rows, mRows.Count, mCols.Count)
        Dim i = count - 1, used = 0
        While i >= fixedCount
            used += If(rows, mRows.List(i).Size, mCols.List(i).Size)
            If used > avail Then Exit While
            i -= 1
        End While
        Return Math.Max(fixedCount, Math.Min(i + 1, count - 1))
    End Function

    ''' <summary>Scrolls; AfterScroll fires only when the first row or column really changes.</summary>
    Private Sub SetScroll(top As Integer, left As Integer)
        Dim area = DataArea()
        top = Math.Max(mRows.Fixed, Math.Min(top, MaxStart(True, area)))
        left = Math.Max(mCols.Fixed, Math.Min(left, MaxStart(False, area)))
        If top = mTop AndAlso left = mLeft Then Return
        FinishEdit(True)
        Dim old As New CellRange(Me, mTop, mLeft, mTop, mLeft)
        mTop = top : mLeft = left
        SyncScrollBars()
        Repaint()
        RaiseEvent AfterScroll(Me, New RangeEventArgs(old, New CellRange(Me, mTop, mLeft, mTop, mLeft)))
    End Sub

    Private Sub EnsureVisible(r As Integer, c As Integer)
        If mInit Then Return
        Dim area = DataArea()
        Dim top = mTop, left = mLeft
        If r >= mRows.Fixed AndAlso r < mRows.Count Then
            If r < top Then
                top = r
            Else
                Dim avail = area.Height - FixedSize(True), used = 0
                For i = top To r
                    used += mRows.List(i).Size
                Next
                While used > avail AndAlso top < r
                    used -= mRows.List(top).Size
                    top += 1
                End While
            End If
        End If
        If c >= mCols.Fixed AndAlso c < mCols.Count Then
            If c < left Then
                left = c
            Else
                Dim avail = area.Width - FixedSize(False), used = 0
                For i = left To c
                    used += mCols.List(i).Size
                Next
                While used > avail AndAlso left < c
                    used -= mCols.List(left).Size
                    left += 1
                End While
            End If
        End If
        SetScroll(top, left)
    End Sub

    Private Sub SyncScrollBars()
        Dim needV, needH As Boolean
        Dim area = DataArea(needV, needH)
        mTop = Math.Max(mRows.Fixed, Math.Min(mTop, MaxStart(True, area)))
        mLeft = Math.Max(mCols.Fixed, Math.Min(mLeft, MaxStart(False, area)))
        mSyncing = True
        Try
            SetBar(mVS, needV, New Rectangle(area.Right, area.Top, SystemInformation.VerticalScrollBarWidth, area.Height), mRows.Fixed, MaxStart(True, area), mRows.Count, mTop)
            SetBar(mHS, needH, New Rectangle(area.Left, area.Bottom, area.Width, SystemInformation.HorizontalScrollBarHeight), mCols.Fixed, MaxStart(False, area), mCols.Count, mLeft)
        Finally
            mSyncing = False
        End Try
    End Sub

    Private Shared Sub SetBar(bar As ScrollBar, needed As Boolean, bounds As Rectangle, min As Integer, max As Integer, count As Integer, value As Integer)
        bar.Visible = needed
        If Not needed Then Return
        bar.Bounds = bounds
        bar.Value = bar.Minimum
        bar.Minimum = min
        bar.LargeChange = Math.Max(1, count - max)
        bar.Maximum = max + bar.LargeChange - 1
        bar.SmallChange = 1
        bar.Value = Math.Max(min, Math.Min(value, max))
    End Sub

    Private Sub ScrollBarMoved(sender As Object, e As EventArgs)
        If Not mSyncing Then SetScroll(mVS.Value, mHS.Value)
    End Sub

    ''' <summary>Fills mRowY/mRowH/mColX/mColW for the given origin and first scrollable row and column.</summary>
    Private Sub ComputeLayout(x0 As Integer, y0 As Integer, top As Integer, left As Integer)
        Dim n = mRows.Count, m = mCols.Count
        ReDim mRowY(n), mRowH(n), mColX(m), mColW(m)
        For i = 0 To n - 1
            mRowH(i) = mRows.List(i).Size
        Next
        For i = 0 To m - 1
            mColW(i) = mCols.List(i).Size
        Next
        mFixedH = Place(mRowY, mRowH, n, Math.Min(mRows.Fixed, n), y0, top)
        mFixedW = Place(mColX, mColW, m, Math.Min(mCols.Fixed, m), x0, left)
    End Sub

    Private Shared Function Place(pos() As Integer, size() As Integer, n As Integer, fixedCount As Integer, origin As Integer, first As Integer) As Integer
        Dim p = origin
        For i = 0 To fixedCount - 1
            pos(i) = p : p += size(i)
        Next
        Dim fixedSize = p - origin
        For i = first To n - 1
            pos(i) = p : p += size(i)
        Next
        p = origin + fixedSize
        For i = Math.Min(first, n) - 1 To fixedCount Step -1
            p -= size(i) : pos(i) = p
        Next
        Return fixedSize
    End Function

    Private Function SpanRect(m As CellRange) As Rectangle
        Return New Rectangle(mColX(m.c1), mRowY(m.r1), mColX(m.c2) + mColW(m.c2) - mColX(m.c1), mRowY(m.r2) + mRowH(m.r2) - mRowY(m.r1))
    End Function

    ''' <summary>The cell's rectangle in client coordinates, after scrolling it into view when show is True.</summary>
    Public Function GetCellRect(row As Integer, col As Integer, show As Boolean) As Rectangle
        If show Then EnsureVisible(row, col)
        Dim area = DataArea()
        ComputeLayout(area.X, area.Y, mTop, mLeft)
        Return New Rectangle(mColX(col), mRowY(row), mColW(col), mRowH(row))
    End Function

    ''' <summary>The cell under a client point, or -1.</summary>
    Private Sub HitTest(x As Integer, y As Integer, ByRef row As Integer, ByRef col As Integer)
        Dim area = DataArea()
        ComputeLayout(area.X, area.Y, mTop, mLeft)
        row = -1 : col = -1
        If Not area.Contains(x, y) Then Return
        row = Find(mRowY, mRowH, mRows.Count, mRows.Fixed, mTop, y, area.Y + mFixedH)
        col = Find(mColX, mColW, mCols.Count, mCols.Fixed, mLeft, x, area.X + mFixedW)
    End Sub

    Private Shared Function Find(pos() As Integer, size() As Integer, n As Integer, fixedCount As Integer, first As Integer, p As Integer, scrollStart As Integer) As Integer
        If p < scrollStart Then
            For i = 0 To Math.Min(fixedCount, n) - 1
                If size(i) > 0 AndAlso p >= pos(i) AndAlso p < pos(i) + size(i) Then Return i
            Next
        Else
            For i = first To n - 1
                If size(i) > 0 AndAlso p >= pos(i) AndAlso p < pos(i) + size(i) Then Return i
            Next
        End If
        Return -1
    End Function

    Protected Overrides Sub OnResize(e As EventArgs)
        MyBase.OnResize(e)
        mDirty = True
    End Sub
#End Region

#Region "Drawing"
    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        If mDirty Then
            mDirty = False
            SyncScrollBars()
        End If
        Dim g = e.Graphics
        Dim area = DataArea()
        Dim empty = mStyles.Find("EmptyArea")
        g.Clear(If(empty IsNot Nothing, empty.BackColor, BackColor))
        ComputeLayout(area.X, area.Y, mTop, mLeft)
        DrawCells(g, area, mTop, mLeft, mRows.Count, False)
        If mVS.Visible AndAlso mHS.Visible Then g.FillRectangle(SystemBrushes.Control, area.Right, area.Bottom, mVS.Width, mHS.Height)
        If mBorder = Util.BaseControls.BorderStyleEnum.FixedSingle Then
            g.DrawRectangle(SystemPens.ControlDark, 0, 0, Width - 1, Height - 1)
        ElseIf mBorder = Util.BaseControls.BorderStyleEnum.Fixed3D Then
            ControlPaint.DrawBorder3D(g, ClientRectangle, Border3DStyle.Sunken)
        End If
        MyBase.OnPaint(e)
    End Sub

    ''' <summary>Draws the cells of the four areas (scrollable, fixed rows, fixed columns, corner) inside area.</summary>
    Friend Sub DrawCells(g As Graphics, area As Rectangle, top As Integer, left As Integer, rowEnd As Integer, print As Boolean)
        Dim fr = Math.Min(mRows.Fixed, mRows.Count), fc = Math.Min(mCols.Fixed, mCols.Count)
        Dim sx = area.X + mFixedW, sy = area.Y + mFixedH
        Dim drawn As New HashSet(Of Long)
        DrawZone(g, Rectangle.FromLTRB(sx, sy, area.Right, area.Bottom), top, rowEnd, left, mCols.Count, drawn, print)
        DrawZone(g, Rectangle.FromLTRB(sx, area.Y, area.Right, sy), 0, fr, left, mCols.Count, drawn, print)
        DrawZone(g, Rectangle.FromLTRB(area.X, sy, sx, area.Bottom), top, rowEnd, 0, fc, drawn, print)
        DrawZone(g, Rectangle.FromLTRB(area.X, area.Y, sx, sy), 0, fr, 0, fc, drawn, print)
        If print OrElse mRow < fr OrElse mCol < fc Then Return
        ' The cursor cell gets a focus frame; ShowCursor adds a marker in the fixed column.
        g.SetClip(Rectangle.FromLTRB(sx, sy, area.Right, area.Bottom))
        Dim rc = SpanRect(GetMergedRange(mRow, mCol))
        rc.Inflate(-1, -1)
        If rc.Width > 1 AndAlso rc.Height > 1 Then
            Using p As New Pen(SystemColors.Highlight, 2)
                g.DrawRectangle(p, rc.X, rc.Y, rc.Width - 1, rc.Height - 1)
            End Using
        End If
        If mShowCursor AndAlso fc > 0 AndAlso mRowH(mRow) > 0 Then
            g.SetClip(Rectangle.FromLTRB(area.X, sy, sx, area.Bottom))
            Dim cy = mRowY(mRow) + mRowH(mRow) \ 2, cx = mColX(0) + 4
            g.FillPolygon(Brushes.Black, {New Point(cx, cy - 4), New Point(cx + 4, cy), New Point(cx, cy + 4)})
        End If
        g.ResetClip()
    End Sub

    Private Sub DrawZone(g As Graphics, clip As Rectangle, r0 As Integer, r1 As Integer, c0 As Integer, c1 As Integer, drawn As HashSet(Of Long), print As Boolean)
        If clip.Width <= 0 OrElse clip.Height <= 0 Then Return
        g.SetClip(clip)
        For r = r0 To r1 - 1
            If mRowY(r) >= clip.Bottom Then Exit For
            If mRowH(r) = 0 OrElse mRowY(r) + mRowH(r) <= clip.Top Then Continue For
            For c = c0 To c1 - 1
                If mColX(c) >= clip.Right Then Exit For
                If mColW(c) = 0 OrElse mColX(c) + mColW(c) <= clip.Left Then Continue For
                Dim m = GetMergedRange(r, c)
                If Not m.IsSingleCell AndAlso Not drawn.Add((CLng(m.r1) << 32) Or m.c1) Then Continue For
                PaintCell(g, m.r1, m.c1, SpanRect(m), Not print AndAlso Highlighted(m.r1, m.c1))
            Next
        Next
        g.ResetClip()
    End Sub

    Private Function Highlighted(r As Integer, c As Integer) As Boolean
        If r < mRows.Fixed OrElse c < mCols.Fixed OrElse mRow < 0 Then Return False
        Dim inRows = r >= Math.Min(mRow, mRowSel) AndAlso r <= Math.Max(mRow, mRowSel)
        If SelectionMode = SelectionModeEnum.Row Then Return inRows
        If r = mRow AndAlso c = mCol Then Return False
        Return inRows AndAlso c >= Math.Min(mCol, mColSel) AndAlso c <= Math.Max(mCol, mColSel)
    End Function

    Private Sub PaintCell(g As Graphics, r As Integer, c As Integer, rc As Rectangle, highlight As Boolean)
        Dim s = GetCellStyleDisplay(r, c)
        Dim back = s.BackColor, fore = s.ForeColor
        If highlight Then
            Dim h = mStyles.Find("Highlight")
            back = h.BackColor : fore = h.ForeColor
        End If
        Using b As New SolidBrush(back)
            g.FillRectangle(b, rc)
        End Using
        Dim bw = If(s.Border.Style = BorderStyleEnum.None, 0, Math.Max(0, s.Border.Width))
        If bw > 0 Then
            Using b As New SolidBrush(s.Border.Color)
                g.FillRectangle(b, rc.Right - bw, rc.Y, bw, rc.Height)
                g.FillRectangle(b, rc.X, rc.Bottom - bw, rc.Width, bw)
            End Using
        End If
        Dim text = DisplayText(r, c)
        If text = "" Then Return
        Dim mg = s.EffectiveMargins
        Dim tr As New RectangleF(rc.X + mg.Left, rc.Y + mg.Top, rc.Width - bw - mg.Left - mg.Right, rc.Height - bw - mg.Top - mg.Bottom)
        Using sf = TextFormat(s.TextAlign, s.WordWrap, IsNumber(Me(r, c))), b As New SolidBrush(fore)
            g.DrawString(text, s.Font, b, tr, sf)
        End Using
    End Sub

    Private Shared Function IsNumber(v As Object) As Boolean
        Return TypeOf v Is Double OrElse TypeOf v Is Single OrElse TypeOf v Is Decimal OrElse TypeOf v Is Integer OrElse
               TypeOf v Is Long OrElse TypeOf v Is Short OrElse TypeOf v Is Byte
    End Function

    ''' <summary>Alignment: 0-8 are Left/Center/Right x Top/Center/Bottom; 9-11 General (numbers right).</summary>
    Friend Shared Function TextFormat(align As TextAlignEnum, wrap As Boolean, numeric As Boolean) As StringFormat
        Dim a = CInt(align), h, v As Integer
        If a >= 9 Then
            h = If(numeric, 2, 0) : v = a - 9
        Else
            h = a \ 3 : v = a Mod 3
        End If
        Dim ways = {StringAlignment.Near, StringAlignment.Center, StringAlignment.Far}
        Dim sf As New StringFormat With {.Alignment = ways(h), .LineAlignment = ways(v)}
        If Not wrap Then sf.FormatFlags = StringFormatFlags.NoWrap
        Return sf
    End Function

    Protected Overrides Sub OnGotFocus(e As EventArgs)
        MyBase.OnGotFocus(e)
        Repaint()
    End Sub

    Protected Overrides Sub OnLostFocus(e As EventArgs)
        MyBase.OnLostFocus(e)
        Repaint()
    End Sub
#End Region

#Region "Mouse and keyboard"
    ''' <summary>The column (or row) whose right (bottom) header border is under the point, or -1.</summary>
    Private Function ResizeHit(x As Integer, y As Integer, rows As Boolean) As Integer
        Dim area = DataArea()
        ComputeLayout(area.X, area.Y, mTop, mLeft)
        If Not area.Contains(x, y) Then Return -1
        If rows Then
            If (AllowResizing And AllowResizingEnum.Rows) = 0 OrElse x >= area.X + mFixedW Then Return -1
            For i = 0 To mRows.Count - 1
                If (i < mRows.Fixed OrElse i >= mTop) AndAlso mRowH(i) > 0 AndAlso Math.Abs(mRowY(i) + mRowH(i) - y) <= 2 Then Return i
            Next
        Else
            If (AllowResizing And AllowResizingEnum.Columns) = 0 OrElse y >= area.Y + mFixedH Then Return -1
            For i = 0 To mCols.Count - 1
                If (i < mCols.Fixed OrElse i >= mLeft) AndAlso mColW(i) > 0 AndAlso Math.Abs(mColX(i) + mColW(i) - x) <= 2 Then Return i
            Next
        End If
        Return -1
    End Function

    Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
        FinishEdit(True)
        If CanFocus AndAlso Not Focused Then Focus()
        MyBase.OnMouseDown(e)
        HitTest(e.X, e.Y, mMouseRow, mMouseCol)
        If e.Button <> MouseButtons.Left Then Return
        mResizeCol = ResizeHit(e.X, e.Y, False)
        If mResizeCol < 0 Then mResizeRow = ResizeHit(e.X, e.Y, True)
        If mResizeCol >= 0 Then
            mResizeFrom = e.X : mResizeSize = mColW(mResizeCol)
            Return
        ElseIf mResizeRow >= 0 Then
            mResizeFrom = e.Y : mResizeSize = mRowH(mResizeRow)
            Return
        End If
        Dim r = mMouseRow, c = mMouseCol
        If r < 0 OrElse c < 0 Then Return
        If r >= mRows.Fixed AndAlso c >= mCols.Fixed Then
            If (ModifierKeys And Keys.Shift) <> 0 AndAlso mRow >= mRows.Fixed Then MoveTo(mRow, mCol, r, c) Else MoveTo(r, c, r, c)
            mDragSel = True
        ElseIf r < mRows.Fixed AndAlso c >= mCols.Fixed AndAlso mRows.Count > mRows.Fixed Then
            MoveTo(mRows.Fixed, c, mRows.Count - 1, c, False)
        ElseIf c < mCols.Fixed AndAlso r >= mRows.Fixed AndAlso mCols.Count > mCols.Fixed Then
            MoveTo(r, mCols.Fixed, r, mCols.Count - 1, False)
        End If
    End Sub

    Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
        MyBase.OnMouseMove(e)
        If mResizeCol >= 0 Then
            mCols.List(mResizeCol).Width = Math.Max(0, mResizeSize + e.X - mResizeFrom)
            Return
        ElseIf mResizeRow >= 0 Then
            mRows.List(mResizeRow).Height = Math.Max(0, mResizeSize + e.Y - mResizeFrom)
            Return
        End If
        HitTest(e.X, e.Y, mMouseRow, mMouseCol)
        If mDragSel AndAlso e.Button = MouseButtons.Left Then
            If mMouseRow >= mRows.Fixed AndAlso mMouseCol >= mCols.Fixed Then MoveTo(mRow, mCol, mMouseRow, mMouseCol)
        ElseIf e.Button = MouseButtons.None Then
            Cursor = If(ResizeHit(e.X, e.Y, False) >= 0, Cursors.VSplit, If(ResizeHit(e.X, e.Y, True) >= 0, Cursors.HSplit, Cursors.Default))
        End If
    End Sub

    ''' <summary>Ends a header drag: AfterResizeColumn/AfterResizeRow fire only for these user resizes.</summary>
    Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
        mDragSel = False
        If mResizeCol >= 0 Then
            Dim c = mResizeCol
            mResizeCol = -1
            RaiseEvent AfterResizeColumn(Me, New RowColEventArgs(-1, c))
        ElseIf mResizeRow >= 0 Then
            Dim r = mResizeRow
            mResizeRow = -1
            RaiseEvent AfterResizeRow(Me, New RowColEventArgs(r, -1))
        End If
        MyBase.OnMouseUp(e)
    End Sub

    Protected Overrides Sub OnMouseDoubleClick(e As MouseEventArgs)
        MyBase.OnMouseDoubleClick(e)
        If e.Button = MouseButtons.Left AndAlso mMouseRow = mRow AndAlso mMouseCol = mCol Then StartEditing()
    End Sub

    Protected Overrides Sub OnMouseWheel(e As MouseEventArgs)
        MyBase.OnMouseWheel(e)
        SetScroll(mTop - Math.Sign(e.Delta) * 3, mLeft)
    End Sub

    Protected Overrides Sub OnMouseLeave(e As EventArgs)
        MyBase.OnMouseLeave(e)
        mMouseRow = -1 : mMouseCol = -1
    End Sub

    Protected Overrides Function IsInputKey(keyData As Keys) As Boolean
        Select Case keyData And Keys.KeyCode
            Case Keys.Up, Keys.Down, Keys.Left, Keys.Right, Keys.Enter, Keys.Escape, Keys.PageUp, Keys.PageDown, Keys.Home, Keys.End
                Return True
        End Select
        Return MyBase.IsInputKey(keyData)
    End Function

    ''' <summary>The next visible row (or column) from i in direction d, or i when there is none.</summary>
    Private Function NextIndex(i As Integer, d As Integer, rows As Boolean) As Integer
        Dim fixedCount = If(rows, mRows.Fixed, mCols.Fixed), count = If(rows, mRows.Count, mCols.Count)
        Dim j = i + d
        While j >= fixedCount AndAlso j < count
            If If(rows, mRows.List(j).Visible, mCols.List(j).Visible) Then Return j
            j += d
        End While
        Return i
    End Function

    Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
        MyBase.OnKeyDown(e)
        If e.Handled OrElse mRow < 0 OrElse mCol < 0 Then Return
        Dim extend = e.Shift AndAlso e.KeyCode <> Keys.Enter
        Dim r = If(extend, mRowSel, mRow), c = If(extend, mColSel, mCol)
        Dim page = Math.Max(1, DataArea().Height \ Math.Max(1, mRows.DefaultSize) - mRows.Fixed)
        Select Case e.KeyCode
            Case Keys.Up : r = NextIndex(r, -1, True)
            Case Keys.Down, Keys.Enter : r = NextIndex(r, 1, True)
            Case Keys.Left : c = NextIndex(c, -1, False)
            Case Keys.Right : c = NextIndex(c, 1, False)
            Case Keys.PageUp : r = Math.Max(mRows.Fixed, r - page)
            Case Keys.PageDown : r = Math.Min(mRows.Count - 1, r + page)
            Case Keys.Home : If e.Control Then r = NextIndex(mRows.Fixed - 1, 1, True) Else c = NextIndex(mCols.Fixed - 1, 1, False)
            Case Keys.End : If e.Control Then r = NextIndex(mRows.Count, -1, True) Else c = NextIndex(mCols.Count, -1, False)
            Case Keys.F2 : StartEditing() : Return
            Case Else : Return
        End Select
        e.Handled = True
        If r < 0 OrElse c < 0 OrElse r >= mRows.Count OrElse c >= mCols.Count Then Return
        If extend Then MoveTo(mRow, mCol, r, c) Else MoveTo(r, c, r, c)
    End Sub

    Protected Overrides Sub OnKeyPress(e As KeyPressEventArgs)
        MyBase.OnKeyPress(e)
        If Not e.Handled AndAlso Not Char.IsControl(e.KeyChar) AndAlso mEditor Is Nothing Then
            If BeginEdit(e.KeyChar) Then e.Handled = True
        End If
    End Sub

    ''' <summary>The key that closed the editor does not reach the KeyUp handlers once more.</summary>
    Protected Overrides Sub OnKeyUp(e As KeyEventArgs)
        If e.KeyCode = mSwallowKeyUp Then
            mSwallowKeyUp = Keys.None
            Return
        End If
        mSwallowKeyUp = Keys.None
        MyBase.OnKeyUp(e)
    End Sub
#End Region

#Region "Editing"
    ''' <summary>The open editor (TextBox or ComboBox), or Nothing.</summary>
    Public ReadOnly Property Editor As Control
        Get
            Return mEditor
        End Get
    End Property

    ''' <summary>Opens the editor on the cursor cell unless editing is off there or StartEdit cancels.</summary>
    Public Sub StartEditing()
        BeginEdit(Nothing)
    End Sub

    Private Function BeginEdit(first As Char?) As Boolean
        Dim r = mRow, c = mCol
        If mEditor IsNot Nothing OrElse Not AllowEditing Then Return False
        If r < mRows.Fixed OrElse c < mCols.Fixed OrElse r >= mRows.Count OrElse c >= mCols.Count Then Return False
        Dim col = mCols.List(c)
        If Not col.AllowEditing Then Return False
        Dim e As New RowColEventArgs(r, c)
        RaiseEvent StartEdit(Me, e)
        If e.Cancel OrElse mEditor IsNot Nothing Then Return False
        EnsureVisible(r, c)
        Dim area = DataArea()
        ComputeLayout(area.X, area.Y, mTop, mLeft)
        Dim rc = SpanRect(GetMergedRange(r, c))
        Dim st = GetCellStyleDisplay(r, c)
        Dim bw = If(st.Border.Style = BorderStyleEnum.None, 0, st.Border.Width)
        rc.Width -= bw : rc.Height -= bw
        Dim v = Me(r, c)
        Dim text = If(v Is Nothing OrElse TypeOf v Is DBNull, "", v.ToString())
        If Not String.IsNullOrEmpty(col.ComboList) Then
            Dim cb As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Font = st.Font}
            cb.Items.AddRange(col.ComboList.Split("|"c))
            cb.SelectedIndex = cb.Items.IndexOf(text)
            AddHandler cb.DropDownClosed, AddressOf ComboClosed
            mEditor = cb
        Else
            Dim a = CInt(st.TextAlign), h = If(a >= 9, If(IsNumber(v), 2, 0), a \ 3)
            mEditor = New EditBox With {.BorderStyle = Windows.Forms.BorderStyle.None, .Font = st.Font,
                .BackColor = st.BackColor, .ForeColor = st.ForeColor,
                .TextAlign = {HorizontalAlignment.Left, HorizontalAlignment.Center, HorizontalAlignment.Right}(h),
                .Text = If(first.HasValue, first.Value.ToString(), text)}
        End If
        mEditRow = r : mEditCol = c
        mEditor.Bounds = rc
        AddHandler mEditor.KeyDown, AddressOf EditorKeyDown
        AddHandler mEditor.Leave, AddressOf EditorLeave
        Controls.Add(mEditor)
        mEditor.BringToFront()
        mEditor.Focus()
        Dim tb = TryCast(mEditor, TextBox)
        If tb IsNot Nothing Then
            If first.HasValue Then tb.SelectionStart = tb.TextLength Else tb.SelectAll()
        ElseIf IsHandleCreated Then
            Dim cb = mEditor
            BeginInvoke(New MethodInvoker(Sub() If mEditor Is cb Then DirectCast(cb, ComboBox).DroppedDown = True))
        End If
        Return True
    End Function

    ''' <summary>
    ''' Closes the editor. Committing raises ValidateEdit (whose handler may rewrite Editor.Text),
    ''' stores the editor's text, then raises AfterEdit. Returns False when nothing was closed.
    ''' </summary>
    Private Function FinishEdit(commit As Boolean) As Boolean
        If mEditor Is Nothing OrElse mEnding Then Return False
        mEnding = True
        Try
            Dim r = mEditRow, c = mEditCol
            If commit Then
                Dim ve As New ValidateEditEventArgs(r, c)
                RaiseEvent ValidateEdit(Me, ve)
                If ve.Cancel Then Return False
                If r < mRows.Count AndAlso c < mCols.Count Then
                    Dim ok As Boolean
                    Dim v = Coerce(mEditor.Text, mCols.List(c).DataType, ok)
                    If ok Then Me(r, c) = v
                End If
            End If
            Dim ed = mEditor
            If ed.ContainsFocus Then Focus()
            mEditor = Nothing
            RemoveHandler ed.KeyDown, AddressOf EditorKeyDown
            RemoveHandler ed.Leave, AddressOf EditorLeave
            Controls.Remove(ed)
            ed.Dispose()
            If commit Then RaiseEvent AfterEdit(Me, New RowColEventArgs(r, c))
            Return True
        Finally
            mEnding = False
        End Try
    End Function

    Private Sub EditorKeyDown(sender As Object, e As KeyEventArgs)
        If sender IsNot mEditor Then Return
        Dim isText = TypeOf sender Is TextBox
        Select Case e.KeyCode
            Case Keys.Enter, Keys.Escape
            Case Keys.Up, Keys.Down
                If Not isText Then Return
            Case Else
                Return
        End Select
        e.Handled = True
        e.SuppressKeyPress = True
        mSwallowKeyUp = e.KeyCode
        If Not FinishEdit(e.KeyCode <> Keys.Escape) OrElse e.KeyCode = Keys.Escape Then Return
        ' Enter moves the cursor down, as the arrows move it up or down.
        Dim r = NextIndex(mRow, If(e.KeyCode = Keys.Up, -1, 1), True)
        If r <> mRow Then MoveTo(r, mCol, r, mCol)
    End Sub

    Private Sub EditorLeave(sender As Object, e As EventArgs)
        If sender Is mEditor Then FinishEdit(True)
    End Sub

    Private Sub ComboClosed(sender As Object, e As EventArgs)
        If sender IsNot mEditor Then Return
        RaiseEvent ComboCloseUp(Me, New RowColEventArgs(mEditRow, mEditCol))
        FinishEdit(True)
    End Sub

    ''' <summary>The TextBox editor; it takes Enter, Escape and the up/down arrows itself.</summary>
    Private Class EditBox
        Inherits TextBox

        Protected Overrides Function IsInputKey(keyData As Keys) As Boolean
            Select Case keyData And Keys.KeyCode
                Case Keys.Enter, Keys.Escape, Keys.Up, Keys.Down
                    Return True
            End Select
            Return MyBase.IsInputKey(keyData)
        End Function
    End Class
#End Region
End Class
