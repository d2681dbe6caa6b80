' Stand-in for the Jet OLE DB provider's OleDbCommand and OleDbDataReader, written from the
' program's callers (DataADO); they hand on to Mono.Data.Sqlite.
Imports Mono.Data.Sqlite

''' <summary>
''' One SQL text on a connection. Parameters are bound by position to the ? marks, as Jet does;
''' their names are not used.
''' </summary>
Public Class OleDbCommand
    Friend ReadOnly Inner As SqliteCommand
    Private ReadOnly mParameters As OleDbParameterCollection

    Public Sub New(ByVal cmdText As String, ByVal connection As OleDbConnection)
        Inner = connection.Inner.CreateCommand()
        Inner.CommandText = cmdText
        mParameters = New OleDbParameterCollection(Inner)
    End Sub

    Public Property CommandText() As String
        Get
            Return Inner.CommandText
        End Get
        Set(ByVal value As String)
            Inner.CommandText = value
        End Set
    End Property

    Public ReadOnly Property Parameters() As OleDbParameterCollection
        Get
            Return mParameters
        End Get
    End Property

    Public Function ExecuteReader() As OleDbDataReader
        Try
            Return New OleDbDataReader(Inner.ExecuteReader())
        Catch ex As SqliteException
            Throw New OleDbException(ex.Message, ex)
        End Try
    End Function

    Public Function ExecuteNonQuery() As Integer
        Try
            Return Inner.ExecuteNonQuery()
        Catch ex As SqliteException
            Throw New OleDbException(ex.Message, ex)
        End Try
    End Function
End Class

Public Class OleDbParameterCollection
    Private ReadOnly mCommand As SqliteCommand

    Friend Sub New(ByVal command As SqliteCommand)
        mCommand = command
    End Sub

    ''' <summary>Adds the next positional value; the name is kept out of the SQLite binding.</summary>
    Public Sub AddWithValue(ByVal parameterName As String, ByVal value As Object)
        Dim p As New SqliteParameter()
        p.Value = value
        mCommand.Parameters.Add(p)
    End Sub
End Class

''' <summary>Forward-only rows of ExecuteReader.</summary>
Public Class OleDbDataReader
    Private ReadOnly mReader As SqliteDataReader

    Friend Sub New(ByVal reader As SqliteDataReader)
        mReader = reader
    End Sub

    Public Function Read() As Boolean
        Try
            Return mReader.Read()
        Catch ex As SqliteException
            Throw New OleDbException(ex.Message, ex)
        End Try
    End Function

    Public ReadOnly Property FieldCount() As Integer
        Get
            Return mReader.FieldCount
        End Get
    End Property

    Public Function IsDBNull(ByVal ordinal As Integer) As Boolean
        Return mReader.IsDBNull(ordinal)
    End Function

    Default Public ReadOnly Property Item(ByVal ordinal As Integer) As Object
        Get
            Return mReader.GetValue(ordinal)
        End Get
    End Property

    Public Sub Close()
        mReader.Close()
    End Sub
End Class
