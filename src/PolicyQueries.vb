Imports System.Globalization

Public Module PolicyQueries
    ' Jet binds ? markers by position, so each query takes the policy number as its one parameter.
    Public Const PolicyExistsSql As String = "SELECT COUNT(*) FROM Policy WHERE policyno = ?"
    Public Const ClientsSql As String = "SELECT c.clientno, c.title, c.fname, c.surname, p.policyno, p.policyname, p.premium " &
        "FROM (Client AS c INNER JOIN ClientPolicy AS cp ON c.clientno = cp.clientno) " &
        "INNER JOIN Policy AS p ON cp.policyno = p.policyno WHERE cp.policyno = ? ORDER BY c.clientno"

    Public Function CreateResultsTable() As DataTable
        Dim table As New DataTable("Clients")

        table.Columns.Add("clientno", GetType(Integer))
        table.Columns.Add("title", GetType(String))
        table.Columns.Add("fname", GetType(String))
        table.Columns.Add("surname", GetType(String))
        table.Columns.Add("policyno", GetType(Integer))
        table.Columns.Add("policyname", GetType(String))
        ' Decimal, so that the grid's N2 format applies to the premium.
        table.Columns.Add("premium", GetType(Decimal))
        Return table
    End Function

    Public Function TryParsePolicyNumber(ByVal text As String, ByRef policyNumber As Integer) As Boolean
        ' Only digits and surrounding spaces parse: signs, separators and fractions are refused.
        Return Integer.TryParse(text, NumberStyles.AllowLeadingWhite Or NumberStyles.AllowTrailingWhite, CultureInfo.InvariantCulture, policyNumber) AndAlso policyNumber > 0
    End Function
End Module
