Imports System.IO

Public Class PolicyRepository
    Private ReadOnly databasePath As String

    Public Sub New(ByVal databasePath As String)
        Me.databasePath = databasePath
    End Sub

    Public Function FindClients(ByVal policyNumber As Integer) As PolicySearchResult
        ' Jet reports a missing file as a general OleDbException, so it is checked here and
        ' Form1 can say that the supplied database is missing.
        If Not File.Exists(databasePath) Then
            Throw New FileNotFoundException("The policy database was not found.", databasePath)
        End If

        Dim clients As DataTable = PolicyQueries.CreateResultsTable()
        Dim policyExists As Boolean

        Using connection As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & databasePath)
            connection.Open()
            Using command As New OleDb.OleDbCommand(PolicyQueries.PolicyExistsSql, connection)
                command.Parameters.AddWithValue("policyno", policyNumber)
                policyExists = CInt(command.ExecuteScalar()) > 0
            End Using
            Using command As New OleDb.OleDbCommand(PolicyQueries.ClientsSql, connection)
                command.Parameters.AddWithValue("policyno", policyNumber)
                ' Load converts the values to the results table's column types.
                Using reader As IDataReader = command.ExecuteReader()
                    clients.Load(reader)
                End Using
            End Using
        End Using

        Return New PolicySearchResult(policyExists, clients)
    End Function
End Class
