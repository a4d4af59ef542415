' Stand-in for SQL Server Compact (System.Data.SqlServerCe), which no registry serves for this host.
' It holds only the members that 001_SqlSrCe calls and keeps the database in an
' SQLite file through Mono.Data.Sqlite. The Password keyword is not handed on (Debian's SQLite has no
' encryption), and a column's nvarchar(n) length is checked as the engine checks it.
Imports System.IO
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.System.Data.SqlServerCe

    Friend Module SqliteFile
        ' The SQLite form of a "Data Source=...;Password=..." string; a missing file is not created.
        Function Builder(ByVal connectionString As String) As SqliteConnectionStringBuilder
            Dim sqlite As New SqliteConnectionStringBuilder(connectionString)
            sqlite.Remove("Password")
            sqlite.FailIfMissing = True
            Return sqlite
        End Function
    End Module

    Public Class SqlCeEngine
        Private ReadOnly connectionString As String

        Public Sub New(ByVal connectionString As String)
            Me.connectionString = connectionString
        End Sub

        Public Sub CreateDatabase()
            Dim path As String = Builder(connectionString).DataSource
            If File.Exists(path) Then Throw New IOException("The database file already exists: " + path)
            SqliteConnection.CreateFile(path)
        End Sub
    End Class

    Public Class SqlCeConnection
        Friend sqlite As SqliteConnection

        Public Property ConnectionString As String

        Public Sub New()
        End Sub

        Public Sub New(ByVal connectionString As String)
            Me.ConnectionString = connectionString
        End Sub

        Public ReadOnly Property State As ConnectionState
            Get
                If sqlite Is Nothing Then Return ConnectionState.Closed
                Return sqlite.State
            End Get
        End Property

        Public Sub Open()
            sqlite = New SqliteConnection(Builder(ConnectionString).ConnectionString)
            sqlite.Open()
        End Sub

        Public Sub Close()
            If sqlite IsNot Nothing Then sqlite.Close()
        End Sub
    End Class

    Public Class SqlCeParameter
        Public ReadOnly ParameterName As String
        Public ReadOnly Value As Object

        Public Sub New(ByVal parameterName As String, ByVal value As Object)
            Me.ParameterName = parameterName
            Me.Value = value
        End Sub
    End Class

    Public Class SqlCeCommand
        Public Property Connection As SqlCeConnection
        Public Property CommandText As String
        Public ReadOnly Property Parameters As New List(Of SqlCeParameter)

        ' Each "name nvarchar(n)" column declaration gets CHECK(length(name)<=n), which SQLite holds to.
        Private Function Prepare() As SqliteCommand
            Dim text As String = Regex.Replace(CommandText, "(?<=[(,]\s*)(\w+)\s+nvarchar\((\d+)\)", "$0 CHECK(length($1)<=$2)", RegexOptions.IgnoreCase)
            Dim command As New SqliteCommand(text, Connection.sqlite)
            For Each parameter As SqlCeParameter In Parameters
                command.Parameters.AddWithValue(parameter.ParameterName, parameter.Value)
            Next
            Return command
        End Function

        Public Function ExecuteNonQuery() As Integer
            Using command As SqliteCommand = Prepare()
                Return command.ExecuteNonQuery()
            End Using
        End Function

        Public Function ExecuteReader() As SqlCeDataReader
            Return New SqlCeDataReader(Prepare().ExecuteReader())
        End Function
    End Class

    Public Class SqlCeDataReader
        Private ReadOnly reader As SqliteDataReader

        Friend Sub New(ByVal reader As SqliteDataReader)
            Me.reader = reader
        End Sub

        Public Function Read() As Boolean
            Return reader.Read()
        End Function

        Default Public ReadOnly Property Item(ByVal name As String) As Object
            Get
                Return reader(name)
            End Get
        End Property

        Public Sub Close()
            reader.Close()
        End Sub
    End Class

End Namespace
