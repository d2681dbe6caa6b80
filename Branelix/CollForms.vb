' Wraps a Visual Basic Collection so forms can be added, removed and fetched by one-based position
' or by string key, and hands them back typed as Form.
Option Strict Off
Option Explicit On
Public Class CollForms
	
	Dim collForm As New Collection
	Public Sub Add(ByVal Form As System.Windows.Forms.Form, Optional ByVal index As String = Nothing)
		' Collection.Add throws on a duplicate key, and a Nothing key stores the form without a
		' key.
		collForm.Add(Form, index)
	End Sub
	Public Sub Remove(ByVal index As Integer)
		collForm.Remove(index)
	End Sub
	Public Sub Remove(ByVal index As String)
		collForm.Remove(index)
	End Sub
	Default Public ReadOnly Property Item(ByVal index As Integer) As System.Windows.Forms.Form
		Get 
			Item = collForm.Item(index)
		End Get
	End Property
	Default Public ReadOnly Property Item(ByVal index As String) As System.Windows.Forms.Form
		Get 
			Item = collForm.Item(index)
		End Get
	End Property
	ReadOnly Property Count() As Integer
		Get 
			Count = collForm.Count
		End Get
	End Property
	
End Class
