Option Strict Off
Option Explicit On
''' <summary>
''' The other part of MainModule: the kinds of window, the window slots and the switch of the main
''' window's commands that LoadNewD and UNForm call.
''' </summary>
Partial Module MainModule
    ''' <summary>
    ''' The kinds of window by LoadNewD's iType: 2 a calculation, 3 adding quota, 4 a sheet; any
    ''' other value opens a display window. A freed slot has type 0 (UNForm).
    ''' </summary>
    Public Enum FormType As Short
        Js = 2
        Add = 3
        Sheet = 4
        Display = 5
    End Enum

    ''' <summary>
    ''' Called with True before the first window opens (LoadNewD) and with False after the last one
    ''' closes (UNForm): enables or disables the main window's commands that act on a window.
    ''' </summary>
    Public Sub SetWindowCommands(ByVal bFlag As Boolean)
        frmM.EnableWindowCommands(bFlag)
    End Sub

    ''' <summary>
    ''' The lowest free window slot from 1: one never used, or one UNForm has freed. FState is grown
    ''' to reach it and the slot is marked used, so its number is not handed out twice.
    ''' </summary>
    Public Function FindFreeIndex() As Integer
        Dim i As Integer
        If FState Is Nothing Then ReDim FState(0)
        For i = 1 To UBound(FState)
            If FState(i).Deleted Then Exit For
        Next
        If i > UBound(FState) Then ReDim Preserve FState(i)
        FState(i).Deleted = False
        FindFreeIndex = i
    End Function
End Module
