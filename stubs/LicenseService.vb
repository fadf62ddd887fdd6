'Stand-in for the maker's licence service, which is not rebuilt here: it refuses every request.
Public Class LicenseService
    Public Shared Function Grant(customerGUID As String) As Boolean
        Return False
    End Function
End Class
