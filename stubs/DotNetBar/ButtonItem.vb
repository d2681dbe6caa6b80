' A stand-in for DevComponents DotNetBar's ButtonItem, written from the program's callers: a menu
' command (WinForms ToolStripMenuItem), a toolbar button (ToolStripButton), or the root of a
' context menu (a ContextMenuStrip) whose SubItems PopupMenu shows at a screen point.

''' <summary>
''' A command item. In a menu it is a ToolStripMenuItem; placed directly on a toolbar without sub
''' items it becomes a ToolStripButton; as a context-menu root its SubItems sit in a ContextMenuStrip.
''' </summary>
Public Class ButtonItem
    Inherits BaseItem

    Private mItem As ToolStripItem
    Private mPopup As ContextMenuStrip

    Public Sub New(ByVal name As String, ByVal text As String)
        MyBase.New(name)
        mItem = New ToolStripMenuItem(text)
        mItem.Name = name
        AddHandler mItem.Click, AddressOf Item_Click
    End Sub

    Friend Overrides ReadOnly Property StripItem() As ToolStripItem
        Get
            Return mItem
        End Get
    End Property

    Public Property Checked() As Boolean
        Get
            If TypeOf mItem Is ToolStripButton Then Return DirectCast(mItem, ToolStripButton).Checked
            Return DirectCast(mItem, ToolStripMenuItem).Checked
        End Get
        Set(ByVal value As Boolean)
            If TypeOf mItem Is ToolStripButton Then
                DirectCast(mItem, ToolStripButton).Checked = value
            Else
                DirectCast(mItem, ToolStripMenuItem).Checked = value
            End If
        End Set
    End Property

    Public Property Tooltip() As String
        Get
            Return mItem.ToolTipText
        End Get
        Set(ByVal value As String)
            mItem.ToolTipText = value
        End Set
    End Property

    ''' <summary>
    ''' Whether the item's pop-up menu or drop-down, or else the item itself, is on screen now.
    ''' Setting False closes an open pop-up or drop-down, so that PopupMenu shows it afresh.
    ''' </summary>
    Public Property Displayed() As Boolean
        Get
            If mPopup IsNot Nothing Then Return mPopup.Visible
            Dim m As ToolStripMenuItem = TryCast(mItem, ToolStripMenuItem)
            If m IsNot Nothing AndAlso m.HasDropDownItems AndAlso m.DropDown.Visible Then Return True
            Return mItem.Visible
        End Get
        Set(ByVal value As Boolean)
            If value Then Exit Property
            If mPopup IsNot Nothing AndAlso mPopup.Visible Then mPopup.Close()
            Dim m As ToolStripMenuItem = TryCast(mItem, ToolStripMenuItem)
            If m IsNot Nothing AndAlso m.DropDown.Visible Then m.DropDown.Close()
        End Set
    End Property

    ''' <summary>Shows the SubItems as a pop-up menu at pt (screen coordinates).</summary>
    Public Sub PopupMenu(ByVal pt As Point)
        If mPopup IsNot Nothing Then
            mPopup.Show(pt)
        Else
            DirectCast(mItem, ToolStripMenuItem).DropDown.Show(pt)
        End If
    End Sub

    ''' <summary>
    ''' Makes the item a context-menu root: its SubItems move to a ContextMenuStrip of their own.
    ''' </summary>
    Friend Sub MakeRoot()
        If mPopup IsNot Nothing Then Exit Sub
        mPopup = New ContextMenuStrip()
        mPopup.Name = Name
        Dim m As ToolStripMenuItem = DirectCast(mItem, ToolStripMenuItem)
        Dim it As ToolStripItem
        Do While m.DropDownItems.Count > 0
            it = m.DropDownItems(0)
            m.DropDownItems.RemoveAt(0)
            mPopup.Items.Add(it)
        Loop
    End Sub

    Friend Overrides Sub PlaceIn(ByVal items As ToolStripItemCollection, ByVal onToolbar As Boolean)
        If onToolbar AndAlso SubItems.Count = 0 AndAlso TypeOf mItem Is ToolStripMenuItem Then
            Dim old As ToolStripMenuItem = DirectCast(mItem, ToolStripMenuItem)
            Dim btn As New ToolStripButton(old.Text)
            btn.Name = old.Name
            btn.Enabled = old.Enabled
            btn.Checked = old.Checked
            btn.ToolTipText = old.ToolTipText
            RemoveHandler old.Click, AddressOf Item_Click
            AddHandler btn.Click, AddressOf Item_Click
            mItem = btn
        End If
        MyBase.PlaceIn(items, onToolbar)
    End Sub

    Friend Overrides Function ChildItems() As ToolStripItemCollection
        If mPopup IsNot Nothing Then Return mPopup.Items
        If TypeOf mItem Is ToolStripMenuItem Then Return DirectCast(mItem, ToolStripMenuItem).DropDownItems
        Return MyBase.ChildItems()
    End Function

    Private Sub Item_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' An item that opens a menu is not a command.
        If SubItems.Count = 0 Then OnClick()
    End Sub
End Class
