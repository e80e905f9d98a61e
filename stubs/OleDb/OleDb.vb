' Stand-in for System.Data.OleDb and the Access database engine (Microsoft.ACE.OLEDB.12.0), which
' Mono lacks. Compiled into the program only when it is not built on Windows (see README): the file
' named by "Data Source" is kept as a SQLite database through Mono.Data.Sqlite, created from the
' schema script report.sql when it does not exist yet.
Imports System.IO
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Class OleDbConnection
        Implements IDisposable

        Friend ReadOnly mSqlite As New SqliteConnection

        Public Sub New()
        End Sub

        Public Sub New(connectionString As String)
            Me.ConnectionString = connectionString
        End Sub

        Public Property ConnectionString() As String

        ''' <summary>
        ''' Opens the file of "Data Source", where a backslash is a folder separator and
        ''' |DataDirectory| is the application domain's DataDirectory, by default the program's folder.
        ''' </summary>
        Public Sub Open()
            Dim builder As New Common.DbConnectionStringBuilder With {.ConnectionString = ConnectionString}
            Dim dbPath As String = CStr(builder("Data Source")).Replace("|DataDirectory|", If(AppDomain.CurrentDomain.GetData("DataDirectory"), AppDomain.CurrentDomain.BaseDirectory) & "/").Replace("\"c, "/"c)
            Dim isNew As Boolean = Not File.Exists(dbPath)
            mSqlite.ConnectionString = "Data Source=" & dbPath
            mSqlite.Open()
            If isNew Then
                Using schema As New StreamReader(GetType(OleDbConnection).Assembly.GetManifestResourceStream("report.sql"))
                    Call New SqliteCommand(schema.ReadToEnd, mSqlite).ExecuteNonQuery()
                End Using
            End If
        End Sub

        Public Sub Close()
            mSqlite.Close()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            mSqlite.Dispose()
        End Sub
    End Class

    Public Class OleDbCommand
        Implements IDisposable

        Private ReadOnly mSqlite As SqliteCommand

        Public Sub New(commandText As String, connection As OleDbConnection)
            mSqlite = New SqliteCommand(connection.mSqlite)
            Me.CommandText = commandText
        End Sub

        ''' <summary>
        ''' Access SQL; what SQLite lacks is translated when the command runs: @@Identity is the
        ''' key of the row last inserted on the connection.
        ''' </summary>
        Public Property CommandText() As String

        ''' <summary>
        ''' Bound in order to the ? marks of CommandText.
        ''' </summary>
        Public ReadOnly Property Parameters() As SqliteParameterCollection
            Get
                Return mSqlite.Parameters
            End Get
        End Property

        Private Function translated() As SqliteCommand
            mSqlite.CommandText = Regex.Replace(CommandText, "@@Identity", "last_insert_rowid()", RegexOptions.IgnoreCase)
            Return mSqlite
        End Function

        Public Function ExecuteNonQuery() As Integer
            Return translated().ExecuteNonQuery()
        End Function

        Public Function ExecuteScalar() As Object
            Return translated().ExecuteScalar()
        End Function

        Public Function ExecuteReader() As SqliteDataReader
            Return translated().ExecuteReader()
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            mSqlite.Dispose()
        End Sub
    End Class
End Namespace
