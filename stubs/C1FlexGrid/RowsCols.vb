' Stand-in for ComponentOne C1FlexGrid, written from the program's callers: rows, columns, cell
' ranges and event arguments. Indexes are absolute: the fixed (header) rows and columns come first.
' A row keeps its cells' values and own styles keyed by Column, so they move with the row and
' the column on every insert and remove.
Imports System.Data

Public Class Row
    Friend Grid As C1FlexGrid
    Friend ReadOnly Values As New Dictionary(Of Column, Object)
    Friend ReadOnly Styles As New Dictionary(Of Column, CellStyle)
    Friend DataRow As DataRow
    Private mHeight As Integer = -1
    Private mVisible As Boolean = True

    Friend Sub New(grid As C1FlexGrid)
        Me.Grid = grid
    End Sub

    Public Property UserData As Object
    Public Property AllowMerging As Boolean

    ''' <summary>Height in pixels; -1 means the default (Rows.DefaultSize).</summary>
    Public Property Height As Integer
        Get
            Return mHeight
        End Get
        Set(value As Integer)
            mHeight = If(value < 0, -1, value)
            If Grid IsNot Nothing Then Grid.LayoutChanged()
        End Set
    End Property

    Public Property Visible As Boolean
        Get
            Return mVisible
        End Get
        Set(value As Boolean)
            mVisible = value
            If Grid IsNot Nothing Then Grid.LayoutChanged()
        End Set
    End Property

    ''' <summary>The height drawn: 0 when hidden.</summary>
    Friend ReadOnly Property Size As Integer
        Get
            If Not mVisible Then Return 0
            If mHeight < 0 Then Return Grid.Rows.DefaultSize
            Return mHeight
        End Get
    End Property
End Class

Public Class RowCollection
    Private ReadOnly mGrid As C1FlexGrid
    Friend ReadOnly List As New List(Of Row)
    Private mFixed As Integer = 1

    Friend Sub New(grid As C1FlexGrid)
        mGrid = grid
    End Sub

    Default Public ReadOnly Property Item(index As Integer) As Row
        Get
            Return List(index)
        End Get
    End Property

    ''' <summary>Growing adds empty rows at the end; shrinking drops the last rows.</summary>
    Public Property Count As Integer
        Get
            Return List.Count
        End Get
        Set(value As Integer)
            If value < 0 Then Throw New ArgumentOutOfRangeException(NameOf(Count))
            While List.Count < value
                List.Add(New Row(mGrid))
            End While
            If List.Count > value Then List.RemoveRange(value, List.Count - value)
            If mFixed > value Then mFixed = value
            mGrid.StructureChanged()
        End Set
    End Property

    Public Property Fixed As Integer
        Get
            Return mFixed
        End Get
        Set(value As Integer)
            If value < 0 Then Throw New ArgumentOutOfRangeException(NameOf(Fixed))
            mFixed = value
            If List.Count < value Then Count = value Else mGrid.StructureChanged()
        End Set
    End Property

    Private mSizeFont As Font
    Private mSize As Integer

    ''' <summary>Pixel height of rows whose Height is -1: the Normal font's height plus room.</summary>
    Public ReadOnly Property DefaultSize As Integer
        Get
            Dim f = mGrid.Styles.Normal.Font
            If f IsNot mSizeFont Then
                mSizeFont = f
                mSize = f.Height + 4
            End If
            Return mSize
        End Get
    End Property

    Public Sub InsertRange(index As Integer, count As Integer)
        If index < 0 OrElse index > List.Count Then Throw New ArgumentOutOfRangeException(NameOf(index))
        For i = 1 To count
            List.Insert(index, New Row(mGrid))
        Next
        mGrid.RowsMoved(index, count)
    End Sub

    Public Sub Remove(index As Integer)
        List.RemoveAt(index)
        mGrid.RowsMoved(index, -1)
    End Sub
End Class

Public Class Column
    Friend Grid As C1FlexGrid
    Friend Owner As ColumnCollection
    Friend BoundField As String
    Private mWidth As Integer = -1
    Private mVisible As Boolean = True
    Friend mAlign As TextAlignEnum?

    Friend Sub New(owner As ColumnCollection)
        Me.Owner = owner
        Grid = owner.Grid
    End Sub

    Public Property Name As String
    ''' <summary>Values written to the column's scrollable cells are converted to this type.</summary>
    Public Property DataType As Type
    ''' <summary>.NET format string used to draw and print numbers.</summary>
    Public Property Format As String
    Public Property AllowEditing As Boolean = True
    ''' <summary>Pipe-separated choices; the cells are then edited with a drop-down list.</summary>
    Public Property ComboList As String
    Public Property UserData As Object
    Public Property AllowMerging As Boolean

    ''' <summary>Width in pixels; -1 means the default (Cols.DefaultSize).</summary>
    Public Property Width As Integer
        Get
            Return mWidth
        End Get
        Set(value As Integer)
            mWidth = If(value < 0, -1, value)
            If Grid IsNot Nothing Then Grid.LayoutChanged()
        End Set
    End Property

    Public Property Visible As Boolean
        Get
            Return mVisible
        End Get
        Set(value As Boolean)
            mVisible = value
            If Grid IsNot Nothing Then Grid.LayoutChanged()
        End Set
    End Property

    ''' <summary>Alignment of the column's scrollable cells.</summary>
    Public Property TextAlign As TextAlignEnum
        Get
            If mAlign.HasValue Then Return mAlign.Value
            Return TextAlignEnum.GeneralCenter
        End Get
        Set(value As TextAlignEnum)
            mAlign = value
            If Grid IsNot Nothing Then Grid.Repaint()
        End Set
    End Property

    Public ReadOnly Property Index As Integer
        Get
            Return Owner.List.IndexOf(Me)
        End Get
    End Property

    Friend ReadOnly Property Size As Integer
        Get
            If Not mVisible Then Return 0
            If mWidth < 0 Then Return Owner.DefaultSize
            Return mWidth
        End Get
    End Property
End Class

Public Class ColumnCollection
    Friend Grid As C1FlexGrid
    Friend ReadOnly List As New List(Of Column)
    Private mFixed As Integer
    Private mDefault As Integer = 75

    ''' <summary>count, fixed, (three unused), default width, column info (unused).</summary>
    Public Sub New(count As Integer, fixedCount As Integer, unused1 As Integer, unused2 As Integer, unused3 As Integer, defaultSize As Integer, info As String)
        mDefault = defaultSize
        Me.Count = count
        mFixed = fixedCount
    End Sub

    Friend Sub Attach(grid As C1FlexGrid)
        Me.Grid = grid
        For Each c In List
            c.Grid = grid
        Next
    End Sub

    Default Public ReadOnly Property Item(index As Integer) As Column
        Get
            Return List(index)
        End Get
    End Property

    ''' <summary>The column whose Name is given; an unknown name throws.</summary>
    Default Public ReadOnly Property Item(name As String) As Column
        Get
            For Each c In List
                If String.Equals(c.Name, name, StringComparison.OrdinalIgnoreCase) Then Return c
            Next
            Throw New ArgumentException("No column named " & name)
        End Get
    End Property

    Public Property Count As Integer
        Get
            Return List.Count
        End Get
        Set(value As Integer)
            If value < 0 Then Throw New ArgumentOutOfRangeException(NameOf(Count))
            While List.Count < value
                List.Add(New Column(Me))
            End While
            If List.Count > value Then List.RemoveRange(value, List.Count - value)
            If mFixed > value Then mFixed = value
            Changed()
        End Set
    End Property

    Public Property Fixed As Integer
        Get
            Return mFixed
        End Get
        Set(value As Integer)
            If value < 0 Then Throw New ArgumentOutOfRangeException(NameOf(Fixed))
            mFixed = value
            If List.Count < value Then Count = value Else Changed()
        End Set
    End Property

    Public Property DefaultSize As Integer
        Get
            Return mDefault
        End Get
        Friend Set(value As Integer)
            mDefault = value
            Changed()
        End Set
    End Property

    Public Sub Insert(index As Integer)
        List.Insert(index, New Column(Me))
        Changed()
    End Sub

    Public Sub Remove(index As Integer)
        List.RemoveAt(index)
        Changed()
    End Sub

    Private Sub Changed()
        If Grid IsNot Nothing Then Grid.StructureChanged()
    End Sub
End Class

''' <summary>A block of cells; r1/c1 is the cursor (anchor) corner of a selection.</summary>
Public Structure CellRange
    Public r1 As Integer
    Public c1 As Integer
    Public r2 As Integer
    Public c2 As Integer
    Friend Grid As C1FlexGrid

    Friend Sub New(grid As C1FlexGrid, r1 As Integer, c1 As Integer, r2 As Integer, c2 As Integer)
        Me.Grid = grid
        Me.r1 = r1 : Me.c1 = c1 : Me.r2 = r2 : Me.c2 = c2
    End Sub

    Public ReadOnly Property LeftCol As Integer
        Get
            Return Math.Min(c1, c2)
        End Get
    End Property

    Friend ReadOnly Property IsSingleCell As Boolean
        Get
            Return r1 = r2 AndAlso c1 = c2
        End Get
    End Property

    ''' <summary>The style shared by all cells of the range, created (and given to them) if they have none.</summary>
    Public ReadOnly Property StyleNew As CellStyle
        Get
            Return Grid.RangeStyleNew(Me)
        End Get
    End Property

    ''' <summary>The own style of the range's first cell, or Nothing.</summary>
    Public ReadOnly Property Style As CellStyle
        Get
            Return Grid.GetCellStyle(Math.Min(r1, r2), Math.Min(c1, c2))
        End Get
    End Property

    ''' <summary>Reads the first cell; writing sets every cell of the range.</summary>
    Public Property Data As Object
        Get
            Return Grid(Math.Min(r1, r2), Math.Min(c1, c2))
        End Get
        Set(value As Object)
            For r = Math.Min(r1, r2) To Math.Max(r1, r2)
                For c = Math.Min(c1, c2) To Math.Max(c1, c2)
                    Grid(r, c) = value
                Next
            Next
        End Set
    End Property
End Structure

Public Class RowColEventArgs
    Inherits EventArgs
    Public ReadOnly Property Row As Integer
    Public ReadOnly Property Col As Integer
    Public Property Cancel As Boolean

    Friend Sub New(row As Integer, col As Integer)
        Me.Row = row
        Me.Col = col
    End Sub
End Class

Public Class ValidateEditEventArgs
    Inherits RowColEventArgs

    Friend Sub New(row As Integer, col As Integer)
        MyBase.New(row, col)
    End Sub
End Class

Public Class RangeEventArgs
    Inherits EventArgs
    Public ReadOnly Property OldRange As CellRange
    Public ReadOnly Property NewRange As CellRange

    Friend Sub New(oldRange As CellRange, newRange As CellRange)
        Me.OldRange = oldRange
        Me.NewRange = newRange
    End Sub
End Class
