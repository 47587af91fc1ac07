' Stand-in for System.Data.OleDb and its Jet provider, which Mono lacks. Compiled into Policies
' only off Windows, these classes take the place of System.Data's. Open loads the Access file's
' tables into an in-memory SQLite database with mdbtools; commands then run on Mono.Data.Sqlite.
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Class OleDbConnection
        Implements IDisposable

        Friend ReadOnly sqlite As New SqliteConnection("Data Source=:memory:")
        Private ReadOnly databasePath As String

        ''' <summary>
        ''' Only Data Source is read from the connection string in this stub, and the Provider key
        ''' is ignored, unlike System.Data.OleDb, which uses Provider to choose the provider.
        ''' </summary>
        Public Sub New(ByVal connectionString As String)
            Dim builder As New Common.DbConnectionStringBuilder()
            builder.ConnectionString = connectionString
            databasePath = CStr(builder("Data Source"))
        End Sub

        Public Sub Open()
            ' mdb-schema prints the tables and mdb-export their rows, both as SQLite statements.
            Dim script As String = MdbTools("mdb-schema", "", " sqlite")
            For Each table As String In MdbTools("mdb-tables", "-1 ", "").Split(New Char() {ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
                script &= MdbTools("mdb-export", "-I sqlite ", " """ & table & """")
            Next
            sqlite.Open()
            Using command As New SqliteCommand(script, sqlite)
                command.ExecuteNonQuery()
            End Using
        End Sub

        Private Function MdbTools(ByVal tool As String, ByVal options As String, ByVal operands As String) As String
            Dim start As New ProcessStartInfo(tool, options & """" & databasePath & """" & operands)
            start.UseShellExecute = False
            start.RedirectStandardOutput = True
            start.RedirectStandardError = True
            Dim run As Process
            Try
                run = Process.Start(start)
            Catch ex As ComponentModel.Win32Exception
                ' As a missing provider does on Windows.
                Throw New InvalidOperationException("The database cannot be opened without mdbtools. Install it with: apt-get install mdbtools")
            End Try
            Using run
                Dim output As String = run.StandardOutput.ReadToEnd()
                Dim errors As String = run.StandardError.ReadToEnd()
                run.WaitForExit()
                If run.ExitCode <> 0 Then
                    Throw New OleDbException(errors.Trim())
                End If
                Return output
            End Using
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            sqlite.Dispose()
        End Sub
    End Class

    Public Class OleDbCommand
        Implements IDisposable

        Private ReadOnly command As SqliteCommand

        Public Sub New(ByVal commandText As String, ByVal connection As OleDbConnection)
            command = New SqliteCommand(commandText, connection.sqlite)
        End Sub

        Public ReadOnly Property Parameters As SqliteParameterCollection
            Get
                Return command.Parameters
            End Get
        End Property

        Public Function ExecuteScalar() As Object
            Return command.ExecuteScalar()
        End Function

        Public Function ExecuteReader() As IDataReader
            Return command.ExecuteReader()
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            command.Dispose()
        End Sub
    End Class

    ''' <summary>
    ''' System.Data.OleDb's OleDbException is sealed and has no public constructor, while this stub
    ''' can be inherited and takes just a message.
    ''' </summary>
    Public Class OleDbException
        Inherits Common.DbException

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub
    End Class

End Namespace
