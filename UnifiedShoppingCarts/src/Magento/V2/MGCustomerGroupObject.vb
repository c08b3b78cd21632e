' Holds the fields of one Magento customer group, used in request and response JSON.
Namespace Magento.V2
    Public Class MGCustomerGroupObject
        Public id As Integer?
        Public code As String
        Public tax_class_id As Integer?
        Public tax_class_name As String
    End Class

End Namespace
