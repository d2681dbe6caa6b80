' Stand-in for ComponentOne C1FlexGrid, written from the program's callers: the enums they name.
' TextAlignEnum numbers are saved in sheet files, so they must stay as they are.

Public Enum TextAlignEnum
    LeftTop = 0
    LeftCenter = 1
    LeftBottom = 2
    CenterTop = 3
    CenterCenter = 4
    CenterBottom = 5
    RightTop = 6
    RightCenter = 7
    RightBottom = 8
    ' General: numbers to the right, text to the left.
    GeneralTop = 9
    GeneralCenter = 10
    GeneralBottom = 11
End Enum

Public Enum AllowMergingEnum
    None = 0
    ' Equal neighbours merge: across a row where Row.AllowMerging is set, down a column where
    ' Column.AllowMerging is set.
    Free = 1
    ' As Free, but only among fixed cells.
    FixedOnly = 5
End Enum

Public Enum AllowDraggingEnum
    None = 0
End Enum

<Flags>
Public Enum AllowResizingEnum
    None = 0
    Columns = 1
    Rows = 2
    Both = 3
End Enum

Public Enum AllowFreezingEnum
    None = 0
    Both = 3
End Enum

Public Enum AllowSortingEnum
    None = 0
End Enum

''' <summary>Cell border (CellStyle.Border.Style).</summary>
Public Enum BorderStyleEnum
    None = 0
    Flat = 1
End Enum

Public Enum SelectionModeEnum
    [Default] = 0
    Row = 3
End Enum

Namespace Util.BaseControls
    ''' <summary>The control's own border.</summary>
    Public Enum BorderStyleEnum
        None = 0
        FixedSingle = 1
        Fixed3D = 2
    End Enum
End Namespace
