''' <summary>
''' The error body the Xero API sends with a failed request.
''' </summary>
Public Class XeroError
    Public Property Title As String
    Public Property Detail As String
End Class
