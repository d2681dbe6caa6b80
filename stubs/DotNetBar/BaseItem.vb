' A stand-in for DevComponents DotNetBar's BaseItem and its item collection, written from the
' program's callers. Each item shows as one WinForms ToolStripItem; its SubItems are the items of
' its drop-down menu.

''' <summary>
''' An item of a bar, a menu or a context menu, known by Name.
''' </summary>
Public MustInherit Class BaseItem
    Private ReadOnly mName As String
    Private ReadOnly mSubItems As ItemCollection
    Private mParent As Object
    Private mBeginGroup As Boolean
    Private mSeparator As ToolStripSeparator

    Protected Sub New(ByVal name As String)
        mName = name
        mSubItems = New ItemCollection(Me)
    End Sub

    ''' <summary>The WinForms item that shows this item.</summary>
    Friend MustOverride ReadOnly Property StripItem() As ToolStripItem

    Public ReadOnly Property Name() As String
        Get
            Return mName
        End Get
    End Property

    Public Property Text() As String
        Get
            Return StripItem.Text
        End Get
        Set(ByVal value As String)
            StripItem.Text = value
        End Set
    End Property

    Public Property Enabled() As Boolean
        Get
            Return StripItem.Enabled
        End Get
        Set(ByVal value As Boolean)
            StripItem.Enabled = value
        End Set
    End Property

    ''' <summary>A separator goes before the item when it is placed after other items.</summary>
    Public Property BeginGroup() As Boolean
        Get
            Return mBeginGroup
        End Get
        Set(ByVal value As Boolean)
            mBeginGroup = value
        End Set
    End Property

    Public ReadOnly Property SubItems() As ItemCollection
        Get
            Return mSubItems
        End Get
    End Property

    ''' <summary>The item whose SubItems hold this one, or Nothing on a bar or as a menu root.</summary>
    Public ReadOnly Property Parent() As BaseItem
        Get
            Return TryCast(mParent, BaseItem)
        End Get
    End Property

    Friend Sub SetParent(ByVal parent As Object)
        mParent = parent
    End Sub

    Friend Function Manager() As DotNetBarManager
        If TypeOf mParent Is DotNetBarManager Then Return DirectCast(mParent, DotNetBarManager)
        If TypeOf mParent Is Bar Then Return DirectCast(mParent, Bar).Manager
        If TypeOf mParent Is BaseItem Then Return DirectCast(mParent, BaseItem).Manager()
        Return Nothing
    End Function

    ''' <summary>Tells the manager (if the item is under one) that the item was clicked.</summary>
    Protected Sub OnClick()
        Dim m As DotNetBarManager = Manager()
        If m IsNot Nothing Then m.OnItemClick(Me)
    End Sub

    ''' <summary>This item if it has the name (case-insensitive), else the first in its menus.</summary>
    Friend Function Find(ByVal name As String) As BaseItem
        If String.Equals(mName, name, StringComparison.OrdinalIgnoreCase) Then Return Me
        Return mSubItems.Find(name)
    End Function

    Friend Overridable Sub PlaceIn(ByVal items As ToolStripItemCollection, ByVal onToolbar As Boolean)
        If mBeginGroup AndAlso items.Count > 0 Then
            mSeparator = New ToolStripSeparator()
            items.Add(mSeparator)
        End If
        items.Add(StripItem)
    End Sub

    Friend Sub RemoveFromStrip()
        If mSeparator IsNot Nothing AndAlso mSeparator.Owner IsNot Nothing Then mSeparator.Owner.Items.Remove(mSeparator)
        mSeparator = Nothing
        If StripItem.Owner IsNot Nothing Then StripItem.Owner.Items.Remove(StripItem)
    End Sub

    ''' <summary>Where the WinForms items of the SubItems go.</summary>
    Friend Overridable Function ChildItems() As ToolStripItemCollection
        Throw New NotSupportedException(mName & " cannot hold sub items.")
    End Function
End Class

''' <summary>
''' The items of a bar, of a menu (SubItems) or the context-menu roots, in order, by name or index.
''' </summary>
Public Class ItemCollection
    Implements IEnumerable(Of BaseItem)

    Private ReadOnly mOwner As Object
    Private ReadOnly mList As New List(Of BaseItem)

    Friend Sub New(ByVal owner As Object)
        mOwner = owner
    End Sub

    Public Sub Add(ByVal item As BaseItem)
        mList.Add(item)
        item.SetParent(mOwner)
        If TypeOf mOwner Is Bar Then
            Dim b As Bar = DirectCast(mOwner, Bar)
            item.PlaceIn(b.Strip.Items, Not b.IsMenuBar)
        ElseIf TypeOf mOwner Is BaseItem Then
            item.PlaceIn(DirectCast(mOwner, BaseItem).ChildItems(), False)
        ElseIf TypeOf item Is ButtonItem Then
            ' A context-menu root is on no strip: PopupMenu shows its own pop-up menu.
            DirectCast(item, ButtonItem).MakeRoot()
        End If
    End Sub

    Public Sub AddRange(ByVal items() As BaseItem)
        For Each it As BaseItem In items
            Add(it)
        Next
    End Sub

    Public Sub Remove(ByVal item As BaseItem)
        If mList.Remove(item) Then
            item.RemoveFromStrip()
            item.SetParent(Nothing)
        End If
    End Sub

    Public Sub Clear()
        For Each it As BaseItem In mList.ToArray()
            Remove(it)
        Next
    End Sub

    Public ReadOnly Property Count() As Integer
        Get
            Return mList.Count
        End Get
    End Property

    ''' <summary>The direct item with this name (case-insensitive), or Nothing.</summary>
    Default Public ReadOnly Property Item(ByVal name As String) As BaseItem
        Get
            For Each it As BaseItem In mList
                If String.Equals(it.Name, name, StringComparison.OrdinalIgnoreCase) Then Return it
            Next
            Return Nothing
        End Get
    End Property

    Default Public ReadOnly Property Item(ByVal index As Integer) As BaseItem
        Get
            Return mList(index)
        End Get
    End Property

    ''' <summary>Depth first through these items and their menus.</summary>
    Friend Function Find(ByVal name As String) As BaseItem
        Dim found As BaseItem
        For Each it As BaseItem In mList
            found = it.Find(name)
            If found IsNot Nothing Then Return found
        Next
        Return Nothing
    End Function

    Public Function GetEnumerator() As IEnumerator(Of BaseItem) Implements IEnumerable(Of BaseItem).GetEnumerator
        Return mList.GetEnumerator()
    End Function

    Private Function GetEnumerator1() As Collections.IEnumerator Implements Collections.IEnumerable.GetEnumerator
        Return mList.GetEnumerator()
    End Function
End Class
