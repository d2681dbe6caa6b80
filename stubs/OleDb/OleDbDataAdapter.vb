' Stand-in for the Jet OLE DB provider's OleDbDataAdapter and OleDbCommandBuilder, written from
' the program's callers (DataADO); they hand on to Mono.Data.Sqlite's adapter and builder.
Imports Mono.Data.Sqlite

''' <summary>Fills tables from SelectCommand and writes changed rows back.</summary>
Public Class OleDbDataAdapter
    Friend ReadOnly Inner As New SqliteDataAdapter()
    Private mSelectCommand As OleDbCommand

    Public Sub New()
    End Sub

    Public Sub New(ByVal selectCommand As OleDbCommand)
        Me.SelectCommand = selectCommand
    End Sub

    Public Property SelectCommand() As OleDbCommand
        Get
            Return mSelectCommand
        End Get
        Set(ByVal value As OleDbCommand)
            mSelectCommand = value
            Inner.SelectCommand = If(value Is Nothing, Nothing, value.Inner)
        End Set
    End Property

    Public Function Fill(ByVal dataSet As DataSet) As Integer
        Try
            Return Inner.Fill(dataSet)
        Catch ex As SqliteException
            Throw New OleDbException(ex.Message, ex)
        End Try
    End Function

    Public Function Fill(ByVal dataSet As DataSet, ByVal srcTable As String) As Integer
        Try
            Return Inner.Fill(dataSet, srcTable)
        Catch ex As SqliteException
            Throw New OleDbException(ex.Message, ex)
        End Try
    End Function

    Public Function FillSchema(ByVal dataTable As DataTable, ByVal schemaType As SchemaType) As DataTable
        Try
            Return Inner.FillSchema(dataTable, schemaType)
        Catch ex As SqliteException
            Throw New OleDbException(ex.Message, ex)
        End Try
    End Function

    Public Function Update(ByVal dataTable As DataTable) As Integer
        Try
            Return Inner.Update(dataTable)
        Catch ex As SqliteException
            Throw New OleDbException(ex.Message, ex)
        End Try
    End Function

    Public Function Update(ByVal dataSet As DataSet, ByVal srcTable As String) As Integer
        Try
            Return Inner.Update(dataSet, srcTable)
        Catch ex As SqliteException
            Throw New OleDbException(ex.Message, ex)
        End Try
    End Function
End Class

''' <summary>
''' Gives the adapter the INSERT, UPDATE and DELETE commands derived from its select text, which
''' must return the table's primary key.
''' </summary>
Public Class OleDbCommandBuilder
    Private ReadOnly mInner As SqliteCommandBuilder

    Public Sub New(ByVal adapter As OleDbDataAdapter)
        mInner = New SqliteCommandBuilder(adapter.Inner)
    End Sub
End Class
