' Plain property classes with no logic: a record of download fields that nests a name-and-file
' object.
Namespace WooCommerce


    Public Class GroupsDownloadFile
        Public Property name As String
        Public Property file As String
    End Class


    Public Class GroupsDownloads
        Public Property download_id As String
        Public Property download_url As String
        ''' <summary>
        ''' Product and order ids are nullable, so a missing value stays Nothing rather than zero;
        ''' the remaining-downloads count and expiry fields are kept as strings.
        ''' </summary>
        Public Property product_id As Integer?
        Public Property product_name As String
        Public Property download_name As String
        Public Property order_id As Integer?
        Public Property order_key As String
        Public Property downloads_remaining As String
        Public Property access_expires As String
        Public Property access_expires_gmt As String
        Public Property [file] As GroupsDownloadFile
    End Class
End Namespace
