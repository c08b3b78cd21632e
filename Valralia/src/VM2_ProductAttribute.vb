''' <summary>
''' Sets the table prefix for the inherited attribute handling, while GetAttributeName always
''' returns an empty string and Store always returns False without writing.
''' </summary>
Public Class VM2_ProductAttribute
    Inherits vmProductAttribute

    Public Sub New()
        _JOOMLA_HEADER = VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix

    End Sub

    Public Overrides Function GetAttributeName(ByVal product_id As Integer, ByVal product_attribute As String) As String
        Return ""
    End Function

    ''' <summary>
    '''   Disables the Store Method by overriding it 
    ''' </summary>
    ''' <returns></returns>
    Public Overrides Function Store(Optional ByVal bolUpdateDuplicates As Boolean = False) As Boolean
        Return False
    End Function

End Class
