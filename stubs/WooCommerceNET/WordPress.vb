' Stand-in for the WooCommerceNET library (not served by any registry here): the WordPress
' REST API v2 users endpoint, beside the shop's API (.../wp-json/wp/v2/ for .../wp-json/wc/v3/).
Imports System.Text.RegularExpressions
Imports WooCommerceNET.Base

Namespace Global.WooCommerce.NET.WordPress.v2

    Public Class Users
        Public Property id As Integer?
        Public Property roles As List(Of Object)
    End Class

    Public Class WPObject
        Public ReadOnly Users As WCItem(Of Users)

        Public Sub New(api As Global.WooCommerceNET.RestAPI)
            Users = New WCItem(Of Users)(api, "users", Regex.Replace(api.Url, "wc/v\d+/", "wp/v2/", RegexOptions.IgnoreCase))
        End Sub
    End Class
End Namespace
