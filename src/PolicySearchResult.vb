''' <summary>
''' Pairs policy existence with the client rows, since an empty table alone cannot show whether the
''' policy exists.
''' </summary>
Public Class PolicySearchResult
    Public ReadOnly Property PolicyExists As Boolean
    Public ReadOnly Property Clients As DataTable

    Public Sub New(ByVal policyExists As Boolean, ByVal clients As DataTable)
        Me.PolicyExists = policyExists
        Me.Clients = clients
    End Sub
End Class
