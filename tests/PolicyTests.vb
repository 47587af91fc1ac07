Imports System.IO
Imports System.Windows.Forms
Imports Xunit

Public Class PolicyTests
    ''' <summary>
    ''' Every fact that opens the database expects this file in a Database folder beside the test
    ''' binaries.
    ''' </summary>
    Private ReadOnly databasePath As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Database", "PolicyValidation.mdb")

    <Fact>
    Public Sub ListsClientsOfPolicyThroughForm()
        Using form As New Form1()
            form.Show()
            ' The status label is the one control that Form1 adds without a name.
            Dim status As Label = form.Controls.OfType(Of Label)().Single(Function(label) label.Name = "")

            form.txtPolicyNo.Text = "20001"
            form.btnListClients.PerformClick()

            ' The status line carries both the row count and the number that was searched for.
            Assert.Equal("3 clients found for policy 20001.", status.Text)
            ' ClientsSql ends with ORDER BY c.clientno, so the rows must match this sequence in
            ' exactly this order.
            Assert.Equal({"10001 Thabo Nkosi", "10002 Anna van der Merwe", "10003 Lerato Mokoena"},
                form.DataGridView1.Rows.Cast(Of DataGridViewRow)().Select(Function(row) row.Cells("clientno").Value & " " & row.Cells("fname").Value & " " & row.Cells("surname").Value))
            ' 85D is a Decimal, and the cell value is an Object, so Equals passes only if the
            ' premium column holds a Decimal, as CreateResultsTable makes it.
            Assert.Equal(85D, form.DataGridView1.Rows(0).Cells("premium").Value)

            ' Editing the number drops the results.
            form.txtPolicyNo.Text = "2000"
            ' Four digits would still parse as a policy number, so the grid is cleared by the edit
            ' itself and not by a failed parse.
            Assert.Equal(0, form.DataGridView1.Rows.Count)
        End Using
    End Sub

    <Fact>
    Public Sub TryParsePolicyNumberAcceptsOnlyPositiveWholeNumbers()
        Dim policyNumber As Integer

        Assert.True(PolicyQueries.TryParsePolicyNumber(" 20001 ", policyNumber))
        Assert.Equal(20001, policyNumber)
        ' Each text fails for its own reason: the empty string and letters don't parse, 0 fails
        ' the greater-than-zero check, the number styles refuse the sign in -5 and the point in
        ' 1.5, and 2147483648 is Integer.MaxValue + 1, so it overflows.
        For Each text As String In New String() {"", "abc", "0", "-5", "1.5", "2147483648"}
            Assert.False(PolicyQueries.TryParsePolicyNumber(text, policyNumber), text)
        Next
    End Sub

    <Fact>
    Public Sub FindClientsTellsMissingPolicyFromPolicyWithoutClients()
        Dim repository As New PolicyRepository(databasePath)

        ' Both searches return an empty table, so only PolicyExists separates an unknown policy
        ' from 20005, a policy that has no linked clients.
        Dim notFound As PolicySearchResult = repository.FindClients(99999)
        Assert.False(notFound.PolicyExists)
        Assert.Equal(0, notFound.Clients.Rows.Count)

        Dim noClients As PolicySearchResult = repository.FindClients(20005)
        Assert.True(noClients.PolicyExists)
        Assert.Equal(0, noClients.Clients.Rows.Count)
    End Sub

    <Fact>
    Public Sub FindClientsRaisesFileNotFoundForMissingDatabase()
        ' A fresh GUID name makes the file almost surely absent, so the File.Exists check in
        ' FindClients throws before any connection is made.
        Dim missingPath As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString() & ".mdb")
        Assert.Throws(Of FileNotFoundException)(Function() New PolicyRepository(missingPath).FindClients(20001))
    End Sub
End Class
