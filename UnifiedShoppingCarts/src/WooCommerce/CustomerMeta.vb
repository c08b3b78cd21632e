' Declares an empty class in the WooCommerce namespace, holding no members.
Namespace WooCommerce

    Public Class CustomerMeta

    End Class
End Namespace
