Imports CookComputing.XmlRpc

Namespace Magento.V1

''' <summary>
''' A catalog category (catalog_category.create, .level and .info). Members left Nothing are not
''' sent.
''' </summary>
<XmlRpcMissingMapping(MappingAction.Ignore)>
Public Class MGCategoryObject
    Public Interface ICategory
        Inherits IXmlRpcProxy

        <XmlRpcMethod("call")>
        Function Create(ByVal sessionId As String, ByVal method As String, ByVal args() As Object) As Integer

        <XmlRpcMethod("call")>
        Function CurrentLevel(ByVal sessionId As String, ByVal method As String, ByVal args() As Object) As MGCategoryObject()

        <XmlRpcMethod("call")>
        Function Info(ByVal sessionId As String, ByVal method As String, ByVal args() As Object) As MGCategoryObject
    End Interface

    Public category_id As String
    Public increment_id As String
    Public parent_id As String
    Public name As String
    Public description As String
    Public is_active As String
    Public position As String
    Public level As String
    Public children As MGCategoryObject()
    Public all_children As String
    Public display_mode As String
    Public available_sort_by As Object
    Public default_sort_by As String
    Public include_in_menu As String
    Public groupscatalog_hide_group As String
    Public meta_keywords As String

    ''' <summary>
    ''' args: parent ID, category data. Returns the new category's ID.
    ''' </summary>
    Public Shared Function Create(apiUrl As String, sessionId As String, args As Object()) As Integer
        Return mg_object.Proxy(Of ICategory)(apiUrl).Create(sessionId, "catalog_category.create", args)
    End Function

    ''' <summary>
    ''' args: website, store view, parent category. Returns the categories of that level.
    ''' </summary>
    Public Shared Function CurrentLevel(apiUrl As String, sessionId As String, args As Object()) As MGCategoryObject()
        Return mg_object.Proxy(Of ICategory)(apiUrl).CurrentLevel(sessionId, "catalog_category.level", args)
    End Function

    ''' <summary>
    ''' args: the category ID.
    ''' </summary>
    Public Shared Function Info(apiUrl As String, sessionId As String, args As Object()) As MGCategoryObject
        Return mg_object.Proxy(Of ICategory)(apiUrl).Info(sessionId, "catalog_category.info", args)
    End Function
End Class

''' <summary>
''' A catalog product (catalog_product.create, .update and .list). Members left Nothing are not
''' sent.
''' </summary>
<XmlRpcMissingMapping(MappingAction.Ignore)>
Public Class MGProductObject
    Public Interface IProduct
        Inherits IXmlRpcProxy

        <XmlRpcMethod("call")>
        Function Create(ByVal sessionId As String, ByVal method As String, ByVal args() As Object) As Integer

        <XmlRpcMethod("call")>
        Function Update(ByVal sessionId As String, ByVal method As String, ByVal args() As Object) As Boolean

        <XmlRpcMethod("call")>
        Function List(ByVal sessionId As String, ByVal method As String, ByVal args() As Object) As MGProductObject()
    End Interface

    Public product_id As String
    Public sku As String
    Public name As String
    Public description As String
    Public short_description As String
    Public category_ids As String()
    Public websites As String()
    Public cost As String
    Public price As String
    Public weight As String
    Public status As String
    Public visibility As String
    Public tax_class_id As String
    Public groupscatalog_hide_group As String

    ''' <summary>
    ''' args: type, attribute set, SKU, product data[, store, identifier type]. Returns the new
    ''' product's ID.
    ''' </summary>
    Public Shared Function Create(apiUrl As String, sessionId As String, args As Object()) As Integer
        Return mg_object.Proxy(Of IProduct)(apiUrl).Create(sessionId, "catalog_product.create", args)
    End Function

    ''' <summary>
    ''' args: SKU or ID, product data[, store, identifier type].
    ''' </summary>
    Public Shared Function Update(apiUrl As String, sessionId As String, args As Object()) As Boolean
        Return mg_object.Proxy(Of IProduct)(apiUrl).Update(sessionId, "catalog_product.update", args)
    End Function

    ''' <summary>
    ''' Every product, or those matching the filter struct in args.
    ''' </summary>
    Public Shared Function List(apiUrl As String, sessionId As String, Optional args As Object() = Nothing) As MGProductObject()
        Return mg_object.Proxy(Of IProduct)(apiUrl).List(sessionId, "catalog_product.list", If(args, New Object() {}))
    End Function
End Class

''' <summary>
''' A product's gallery image (catalog_product_attribute_media.list, .create and .remove).
''' </summary>
<XmlRpcMissingMapping(MappingAction.Ignore)>
Public Class ProductImage
    Public Interface IProductImage
        Inherits IXmlRpcProxy

        <XmlRpcMethod("call")>
        Function List(ByVal sessionId As String, ByVal method As String, ByVal args() As Object) As ProductImage()

        <XmlRpcMethod("call")>
        Function Create(ByVal sessionId As String, ByVal method As String, ByVal args() As Object) As String

        <XmlRpcMethod("call")>
        Function Remove(ByVal sessionId As String, ByVal method As String, ByVal args() As Object) As Boolean
    End Interface

    Public file As String

    Public Shared Function List(apiUrl As String, sessionId As String, args As Object()) As ProductImage()
        Return mg_object.Proxy(Of IProductImage)(apiUrl).List(sessionId, "catalog_product_attribute_media.list", args)
    End Function

    ''' <summary>
    ''' args: product, image data[, store, identifier type]. Returns the stored file's name.
    ''' </summary>
    Public Shared Function Create(apiUrl As String, sessionId As String, args As Object()) As String
        Return mg_object.Proxy(Of IProductImage)(apiUrl).Create(sessionId, "catalog_product_attribute_media.create", args)
    End Function

    ''' <summary>
    ''' args: product, file name[, store, identifier type].
    ''' </summary>
    Public Shared Function Remove(apiUrl As String, sessionId As String, args As Object()) As Boolean
        Return mg_object.Proxy(Of IProductImage)(apiUrl).Remove(sessionId, "catalog_product_attribute_media.remove", args)
    End Function
End Class

''' <summary>
''' A product's tier prices (catalog_product_attribute_tier_price.update).
''' </summary>
Public Class ProductAttributeTierPrice
    Public Interface ITierPrice
        Inherits IXmlRpcProxy

        <XmlRpcMethod("call")>
        Function Update(ByVal sessionId As String, ByVal method As String, ByVal args() As Object) As Boolean
    End Interface

    ''' <summary>
    ''' args: product, tier price entries[, identifier type]. The entries replace the product's
    ''' tier prices.
    ''' </summary>
    Public Shared Function Update(apiUrl As String, sessionId As String, args As Object()) As Boolean
        Return mg_object.Proxy(Of ITierPrice)(apiUrl).Update(sessionId, "catalog_product_attribute_tier_price.update", args)
    End Function
End Class

''' <summary>
''' A product's stock (cataloginventory_stock_item.list and .update). Members left Nothing are not
''' sent.
''' </summary>
<XmlRpcMissingMapping(MappingAction.Ignore)>
Public Class ProductStock
    Public Interface IProductStock
        Inherits IXmlRpcProxy

        <XmlRpcMethod("call")>
        Function List(ByVal sessionId As String, ByVal method As String, ByVal args() As Object) As ProductStock()

        <XmlRpcMethod("call")>
        Function Update(ByVal sessionId As String, ByVal method As String, ByVal args() As Object) As Boolean
    End Interface

    Public product_id As String
    Public sku As String
    Public qty As String
    Public is_in_stock As String
    Public use_config_backorders As String
    Public use_config_manage_stock As String

    ''' <summary>
    ''' args: the array of SKUs or IDs.
    ''' </summary>
    Public Shared Function List(apiUrl As String, sessionId As String, args As Object()) As ProductStock()
        Return mg_object.Proxy(Of IProductStock)(apiUrl).List(sessionId, "cataloginventory_stock_item.list", args)
    End Function

    ''' <summary>
    ''' args: SKU or ID, stock data; given as one array or one by one.
    ''' </summary>
    Public Shared Function Update(apiUrl As String, sessionId As String, ParamArray args As Object()) As Boolean
        Return mg_object.Proxy(Of IProductStock)(apiUrl).Update(sessionId, "cataloginventory_stock_item.update", args)
    End Function
End Class

End Namespace
