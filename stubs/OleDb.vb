' Stand-in for the OLE DB provider, which can't be had off Windows: the few members that
' PelraVel calls, handing every call on to the SQLite database that the connection string's
' Data Source names (Mono.Data.Sqlite).
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb
    Public Class OleDbConnection
        Friend ReadOnly Sqlite As SqliteConnection

        Public Sub New(ByVal connectionString As String)
            Dim settings As New Common.DbConnectionStringBuilder
            settings.ConnectionString = connectionString
            Sqlite = New SqliteConnection(New SqliteConnectionStringBuilder With {.DataSource = settings("Data Source")}.ConnectionString)
        End Sub

        Public ReadOnly Property State As ConnectionState
            Get
                Return Sqlite.State
            End Get
        End Property

        Public Sub Open()
            Sqlite.Open()
        End Sub
    End Class

    Public Class OleDbCommand
        Public Property CommandType As CommandType
        Public Property CommandText As String
        Public Property Connection As OleDbConnection
        Public ReadOnly Property Parameters As New OleDbParameterCollection

        Public Sub New()
        End Sub

        Public Sub New(ByVal sql As String, ByVal connection As OleDbConnection)
            CommandText = sql
            Me.Connection = connection
        End Sub

        Public Function ExecuteReader() As OleDbDataReader
            Return New OleDbDataReader(ToSqlite.ExecuteReader)
        End Function

        Public Function ExecuteNonQuery() As Integer
            Return ToSqlite.ExecuteNonQuery
        End Function

        ' OLE DB binds parameters by position, whatever their names: each @name outside a quoted
        ' string becomes a "?", and the values are handed on in the order they were added.
        Private Function ToSqlite() As SqliteCommand
            Dim Sql As String = Regex.Replace(CommandText, "'[^']*'|@\w+", Function(m) If(m.Value.StartsWith("'"), m.Value, "?"))
            Dim cmd As New SqliteCommand(Sql, Connection.Sqlite)
            For Each value In Parameters.Values
                cmd.Parameters.Add(New SqliteParameter With {.Value = value})
            Next
            Return cmd
        End Function
    End Class

    Public Class OleDbParameterCollection
        Friend ReadOnly Values As New List(Of Object)

        Public Sub AddWithValue(ByVal parameterName As String, ByVal value As Object)
            Values.Add(value)
        End Sub

        Public Sub Clear()
            Values.Clear()
        End Sub
    End Class

    Public Class OleDbDataReader
        Private ReadOnly Reader As SqliteDataReader

        Friend Sub New(ByVal reader As SqliteDataReader)
            Me.Reader = reader
        End Sub

        Public Function Read() As Boolean
            Return Reader.Read
        End Function

        Default Public ReadOnly Property Item(ByVal name As String) As Object
            Get
                Return Reader(name)
            End Get
        End Property

        Public Sub Close()
            Reader.Close()
        End Sub
    End Class
End Namespace
