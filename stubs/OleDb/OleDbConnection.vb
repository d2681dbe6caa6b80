' Stand-in for the Jet OLE DB provider's OleDbConnection, written from the program's callers
' (DataADO); it hands on to a Mono.Data.Sqlite connection over the system's libsqlite3.
Imports System.IO
Imports Mono.Data.Sqlite

''' <summary>
''' Opens the file named by Data Source in a Jet connection string as an SQLite database.
''' Provider and the password clause are ignored: no password is set, stored or checked.
''' </summary>
Public Class OleDbConnection
    Private ReadOnly mFile As String
    Friend ReadOnly Inner As SqliteConnection

    Public Sub New(ByVal connectionString As String)
        For Each part As String In connectionString.Split(";"c)
            Dim eq As Integer = part.IndexOf("="c)
            If eq > 0 AndAlso String.Equals(part.Substring(0, eq).Trim(), "Data Source", StringComparison.OrdinalIgnoreCase) Then
                mFile = part.Substring(eq + 1).Trim().Replace("\"c, "/"c)
            End If
        Next
        Inner = New SqliteConnection("Data Source=" & mFile)
    End Sub

    ''' <summary>
    ''' Like Jet, fails with an OleDbException on a missing file or one that is not a database
    ''' (SQLite would create the first and notice the second only at the first query).
    ''' </summary>
    Public Sub Open()
        If String.IsNullOrEmpty(mFile) OrElse Not File.Exists(mFile) Then
            Throw New OleDbException("Could not find file '" & mFile & "'.", Nothing)
        End If
        Try
            Inner.Open()
            Using check As SqliteCommand = Inner.CreateCommand()
                check.CommandText = "select count(*) from sqlite_master"
                check.ExecuteScalar()
            End Using
        Catch ex As SqliteException
            Inner.Close()
            Throw New OleDbException(ex.Message, ex)
        End Try
    End Sub

    Public Sub Close()
        Inner.Close()
    End Sub

    Public Function CreateCommand() As OleDbCommand
        Return New OleDbCommand("", Me)
    End Function

    ''' <summary>
    ''' Only OleDbSchemaGuid.Tables: one row per table (TABLE_NAME, TABLE_TYPE "TABLE") or view
    ''' ("VIEW"), SQLite's own tables left out. Restrictions are catalog, schema, name, type;
    ''' Nothing matches anything.
    ''' </summary>
    Public Function GetOleDbSchemaTable(ByVal schema As Guid, ByVal restrictions As Object()) As DataTable
        If schema <> OleDbSchemaGuid.Tables Then Throw New NotSupportedException("Only OleDbSchemaGuid.Tables is supported.")
        Dim result As New DataTable("Tables")
        result.Columns.Add("TABLE_CATALOG", GetType(String))
        result.Columns.Add("TABLE_SCHEMA", GetType(String))
        result.Columns.Add("TABLE_NAME", GetType(String))
        result.Columns.Add("TABLE_TYPE", GetType(String))
        Using cmd As SqliteCommand = Inner.CreateCommand()
            cmd.CommandText = "select name, upper(type) from sqlite_master where type in ('table','view') and name not like 'sqlite\_%' escape '\' order by name"
            Try
                Using reader As SqliteDataReader = cmd.ExecuteReader()
                    While reader.Read()
                        If Matches(restrictions, 2, reader.GetString(0)) AndAlso Matches(restrictions, 3, reader.GetString(1)) Then
                            result.Rows.Add(Nothing, Nothing, reader.GetString(0), reader.GetString(1))
                        End If
                    End While
                End Using
            Catch ex As SqliteException
                Throw New OleDbException(ex.Message, ex)
            End Try
        End Using
        Return result
    End Function

    Private Shared Function Matches(ByVal restrictions As Object(), ByVal index As Integer, ByVal value As String) As Boolean
        If restrictions Is Nothing OrElse restrictions.Length <= index OrElse restrictions(index) Is Nothing Then Return True
        Return String.Equals(CStr(restrictions(index)), value, StringComparison.OrdinalIgnoreCase)
    End Function
End Class

''' <summary>Schema identifiers for GetOleDbSchemaTable.</summary>
Public NotInheritable Class OleDbSchemaGuid
    Public Shared ReadOnly Tables As New Guid("c8b52229-5cf3-11ce-ade5-00aa0044773d")
End Class

''' <summary>Thrown where Jet would fail: a missing file, bad SQL, a failing update.</summary>
Public Class OleDbException
    Inherits System.Data.Common.DbException

    Public Sub New(ByVal message As String, ByVal inner As Exception)
        MyBase.New(message, inner)
    End Sub
End Class
