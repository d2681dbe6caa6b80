' A stand-in for DevComponents DotNetBar's Bar, written from the program's callers: a menu bar
' (a WinForms MenuStrip) or a toolbar (a ToolStrip) whose Items are its direct items.

''' <summary>
''' A menu bar or toolbar. Its items are placed on the strip as they are added; Visible shows or
''' hides the whole bar.
''' </summary>
Public Class Bar
    Private ReadOnly mName As String
    Private ReadOnly mStrip As ToolStrip
    Private ReadOnly mItems As ItemCollection
    Private ReadOnly mMenuBar As Boolean
    Private mVisible As Boolean = True
    Friend Manager As DotNetBarManager

    ''' <param name="menuBar">True for the form's menu bar, False for a toolbar.</param>
    Public Sub New(ByVal name As String, ByVal text As String, ByVal menuBar As Boolean)
        mName = name
        mMenuBar = menuBar
        If menuBar Then
            mStrip = New MenuStrip()
        Else
            mStrip = New ToolStrip()
        End If
        mStrip.Name = name
        mStrip.Text = text
        mItems = New ItemCollection(Me)
    End Sub

    Public ReadOnly Property Name() As String
        Get
            Return mName
        End Get
    End Property

    Public Property Text() As String
        Get
            Return mStrip.Text
        End Get
        Set(ByVal value As String)
            mStrip.Text = value
        End Set
    End Property

    ''' <summary>
    ''' What was last set, even while the form itself is not shown.
    ''' </summary>
    Public Property Visible() As Boolean
        Get
            Return mVisible
        End Get
        Set(ByVal value As Boolean)
            mVisible = value
            mStrip.Visible = value
        End Set
    End Property

    ''' <summary>The bar's own items (not the items inside their menus).</summary>
    Public ReadOnly Property Items() As ItemCollection
        Get
            Return mItems
        End Get
    End Property

    Friend ReadOnly Property IsMenuBar() As Boolean
        Get
            Return mMenuBar
        End Get
    End Property

    Friend ReadOnly Property Strip() As ToolStrip
        Get
            Return mStrip
        End Get
    End Property
End Class
