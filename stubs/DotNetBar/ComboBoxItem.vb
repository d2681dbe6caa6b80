' A stand-in for DevComponents DotNetBar's ComboBoxItem, written from the program's callers: a
' WinForms ToolStripComboBox whose ControlText the program sets and reads.

''' <summary>
''' A combo box on a toolbar. Choosing from its list, or pressing Enter in it, counts as a click.
''' </summary>
Public Class ComboBoxItem
    Inherits BaseItem

    Private ReadOnly mBox As ToolStripComboBox

    ''' <param name="text">Shown as the tool tip.</param>
    ''' <param name="width">Width in pixels.</param>
    Public Sub New(ByVal name As String, ByVal text As String, ByVal width As Integer)
        MyBase.New(name)
        mBox = New ToolStripComboBox(name)
        mBox.AutoSize = False
        mBox.Size = New Size(width, mBox.Height)
        mBox.ToolTipText = text
        AddHandler mBox.ComboBox.SelectionChangeCommitted, AddressOf Box_SelectionChangeCommitted
        AddHandler mBox.KeyDown, AddressOf Box_KeyDown
    End Sub

    Friend Overrides ReadOnly Property StripItem() As ToolStripItem
        Get
            Return mBox
        End Get
    End Property

    ''' <summary>The text in the box.</summary>
    Public Property ControlText() As String
        Get
            Return mBox.Text
        End Get
        Set(ByVal value As String)
            mBox.Text = value
        End Set
    End Property

    ''' <summary>The list of the box.</summary>
    Public ReadOnly Property Items() As ComboBox.ObjectCollection
        Get
            Return mBox.Items
        End Get
    End Property

    Private Sub Box_SelectionChangeCommitted(ByVal sender As Object, ByVal e As EventArgs)
        ' The text follows the chosen entry only after this event, so it is set here first.
        If mBox.SelectedItem IsNot Nothing Then mBox.Text = mBox.SelectedItem.ToString()
        OnClick()
    End Sub

    Private Sub Box_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            OnClick()
        End If
    End Sub
End Class
