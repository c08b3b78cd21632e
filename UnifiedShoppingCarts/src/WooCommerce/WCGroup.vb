Namespace WooCommerce
    ''' <summary>
    ''' A customer group as the shop's REST API returns it; Group lists them by slug.
    ''' </summary>
    Public Class WCGroup
        Public Property id As Integer?
        Public Property slug As String
    End Class
End Namespace
