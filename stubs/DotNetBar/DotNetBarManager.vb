' A stand-in for the DevComponents DotNetBar manager, written from the program's callers.
' It keeps the bars (menu bar and toolbars, built on WinForms MenuStrip and ToolStrip) and the
' context menus of a form, finds items by name and raises ItemClick for every click.

''' <summary>
''' Holds the bars and context menus of ParentForm. Bars(name), ContextMenus(name), Items(name) and
''' GetItem(name) look items up by name; ItemClick is raised with the clicked item as sender.
''' </summary>
Public Class DotNetBarManager
    Inherits System.ComponentModel.Component

    Private ReadOnly mBars As BarCollection
    Private ReadOnly mContextMenus As ItemCollection
    Private ReadOnly mItems As ItemLookup
    Private mParentForm As Form
    Private mLastHosted As Control

    ''' <summary>
    ''' Raised when a button item without sub items is clicked, or when a combo box item gets a
    ''' choice from its list or Enter in its text. The sender is the BaseItem.
    ''' </summary>
    Public Event ItemClick As EventHandler

    Public Sub New()
        mBars = New BarCollection(Me)
        mContextMenus = New ItemCollection(Me)
        mItems = New ItemLookup(Me)
    End Sub

    Public Sub New(ByVal container As System.ComponentModel.IContainer)
        Me.New()
        container.Add(Me)
    End Sub

    ''' <summary>
    ''' The form the bars are docked on, top to bottom in the order they were added. The menu bar
    ''' becomes the form's MainMenuStrip.
    ''' </summary>
    Public Property ParentForm() As Form
        Get
            Return mParentForm
        End Get
        Set(ByVal value As Form)
            mParentForm = value
            For Each b As Bar In mBars
                Host(b)
            Next
        End Set
    End Property

    Public ReadOnly Property Bars() As BarCollection
        Get
            Return mBars
        End Get
    End Property

    ''' <summary>
    ''' The roots of the context menus: button items whose SubItems are shown by PopupMenu.
    ''' </summary>
    Public ReadOnly Property ContextMenus() As ItemCollection
        Get
            Return mContextMenus
        End Get
    End Property

    ''' <summary>
    ''' Every item by name, wherever it sits: on a bar, inside a menu, or in a context menu.
    ''' </summary>
    Public ReadOnly Property Items() As ItemLookup
        Get
            Return mItems
        End Get
    End Property

    ''' <summary>
    ''' The first item with this name on the bars (in their order, menus searched depth first),
    ''' then in the context menus; Nothing if there is none.
    ''' </summary>
    Public Function GetItem(ByVal name As String) As BaseItem
        Dim found As BaseItem
        For Each b As Bar In mBars
            found = b.Items.Find(name)
            If found IsNot Nothing Then Return found
        Next
        Return mContextMenus.Find(name)
    End Function

    Friend Sub Host(ByVal b As Bar)
        If mParentForm Is Nothing Then Exit Sub
        If b.Strip.Parent Is mParentForm Then Exit Sub
        b.Strip.Dock = DockStyle.Top
        ' Docked controls are laid out from the back of the z-order, so each bar goes just in front
        ' of the one hosted before it and lands under it; a Fill control in front stays last.
        mParentForm.Controls.Add(b.Strip)
        If mLastHosted IsNot Nothing AndAlso mLastHosted.Parent Is mParentForm Then
            mParentForm.Controls.SetChildIndex(b.Strip, mParentForm.Controls.GetChildIndex(mLastHosted))
        End If
        mLastHosted = b.Strip
        If TypeOf b.Strip Is MenuStrip Then mParentForm.MainMenuStrip = DirectCast(b.Strip, MenuStrip)
    End Sub

    Friend Sub OnItemClick(ByVal item As BaseItem)
        RaiseEvent ItemClick(item, EventArgs.Empty)
    End Sub
End Class

''' <summary>
''' Manager.Items: finds an item by name anywhere (see DotNetBarManager.GetItem).
''' </summary>
Public Class ItemLookup
    Private ReadOnly mManager As DotNetBarManager

    Friend Sub New(ByVal manager As DotNetBarManager)
        mManager = manager
    End Sub

    Default Public ReadOnly Property Item(ByVal name As String) As BaseItem
        Get
            Return mManager.GetItem(name)
        End Get
    End Property
End Class

''' <summary>
''' Manager.Bars: the bars in the order they were added, by name or index.
''' </summary>
Public Class BarCollection
    Implements IEnumerable(Of Bar)

    Private ReadOnly mManager As DotNetBarManager
    Private ReadOnly mList As New List(Of Bar)

    Friend Sub New(ByVal manager As DotNetBarManager)
        mManager = manager
    End Sub

    Public Sub Add(ByVal b As Bar)
        mList.Add(b)
        b.Manager = mManager
        mManager.Host(b)
    End Sub

    Public ReadOnly Property Count() As Integer
        Get
            Return mList.Count
        End Get
    End Property

    ''' <summary>The bar with this name (case-insensitive), or Nothing.</summary>
    Default Public ReadOnly Property Item(ByVal name As String) As Bar
        Get
            For Each b As Bar In mList
                If String.Equals(b.Name, name, StringComparison.OrdinalIgnoreCase) Then Return b
            Next
            Return Nothing
        End Get
    End Property

    Default Public ReadOnly Property Item(ByVal index As Integer) As Bar
        Get
            Return mList(index)
        End Get
    End Property

    Public Function GetEnumerator() As IEnumerator(Of Bar) Implements IEnumerable(Of Bar).GetEnumerator
        Return mList.GetEnumerator()
    End Function

    Private Function GetEnumerator1() As Collections.IEnumerator Implements Collections.IEnumerable.GetEnumerator
        Return mList.GetEnumerator()
    End Function
End Class
