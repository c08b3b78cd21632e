' Shapes for deserializing a source-item search: the items list, with sku, source, quantity and
' status per entry.
Namespace Magento.V2
Public Class MGStock
    Public items() As MGStockObject
End Class
Public Class MGStockObject

    Public Property sku As String
    Public Property source_code As String
    Public Property quantity As Integer
    Public Property status As Integer

End Class
End Namespace
