' Holds one product record as protected fields behind plain get/set properties: identity and sku,
' descriptions, status flags, pricing tiers, dimensions, manufacturer, web categories, images,
' stock quantities, costs and tax codes. Every field can hold Nothing, and no getter substitutes a
' default, so callers must expect missing values throughout. Loading from an ADODB Recordset is
' handed straight to GEBase. getStockLevel is the one calculation: it turns the quantity fields
' into a single stock figure chosen by a QuantityStockOnHandOptions value, and writes zeros into
' missing quantities as it goes.
Imports System
Imports System.Xml.Serialization
Imports Newtonsoft
Imports RestSharp
Imports ADODB
Imports System.Math
Imports Newtonsoft.Json
Imports System.Web

Namespace Tables.GenericEntites


    ''' <summary>
    ''' Only getStockLevel carries logic and LoadRecordset adds nothing to GEBase; every other
    ''' member here is stored state.
    ''' </summary>
    Public Class GEItem
        Inherits GEBase


        ''' <summary>
        ''' The two identifiers are kept side by side; nothing in this class links them or checks
        ''' one against the other.
        ''' </summary>
        Protected _internalIdField As String
        Protected _externalIdField As String
        ''' <summary>
        ''' sku and parent_sku are independent strings; no code here checks that parent_sku names
        ''' another item or differs from sku.
        ''' </summary>
        Protected _sku As String
        Protected _parent_sku As String
        ''' <summary>
        ''' These are nullable, so an unknown creation or modification time stays Nothing instead of
        ''' becoming the default DateTime.
        ''' </summary>
        Protected _createdDateField As Nullable(Of DateTime)
        Protected _lastModifiedDateField As Nullable(Of DateTime)
        Protected _version As String
        Protected _displayNameField As String
        Protected _salesDescriptionField As String
        Protected _webDescriptionField As String
        Protected _stockDescriptionField As String
        ''' <summary>
        ''' These flags have three states: True, False or Nothing. Reading .Value while a flag is
        ''' Nothing throws, so test HasValue first.
        ''' </summary>
        Protected _isOnlineField As Nullable(Of Boolean)
        Protected _isActiveField As Nullable(Of Boolean)
        Protected _isModified As Nullable(Of Boolean)
        ''' <summary>
        ''' The class has no constructor, so the list stays Nothing until a caller assigns one; an
        ''' item with no tiers may therefore hold Nothing rather than an empty list.
        ''' </summary>
        Protected _pricing As List(Of GEItemPrice)
        ''' <summary>
        ''' No property exposes _costField, so only this class and its subclasses can read or set
        ''' it.
        ''' </summary>
        Protected _costField As Nullable(Of Double)
        Protected _shippingCostField As Nullable(Of Double)
        Protected _handlingCostField As Nullable(Of Double)
        Protected _lastPurchasePriceField As Nullable(Of Double)
        ''' <summary>
        ''' Weight and the three dimensions are stored exactly as assigned; no unit conversion or
        ''' range check happens here.
        ''' </summary>
        Protected _weightField As Nullable(Of Double)
        Protected _lengthField As Nullable(Of Double)
        Protected _heightField As Nullable(Of Double)
        Protected _widthField As Nullable(Of Double)
        Protected _manufacturer As GEManufacturer
        Protected _mpnField As String
        Protected _upcCodeField As String
        ''' <summary>
        ''' The array holds GEDepartment objects rather than plain identifiers, whatever the field
        ''' name says.
        ''' </summary>
        Protected _WebCategoryIDs() As GEDepartment
        Protected _pageTitleField As String
        Protected _metaTagHtmlField As String
        Protected _metaKeywords As String
        ''' <summary>
        ''' Separate objects for the main and thumbnail image; either may be Nothing on its own.
        ''' </summary>
        Protected _mainImage As GEItemImage
        Protected _thumbImage As GEItemImage
        ''' <summary>
        ''' Most quantity fields are Nullable(Of Double), but _quantityUnsellableField is
        ''' Nullable(Of Integer). Their properties all expose Nullable(Of Integer), so values go
        ''' through an implicit numeric conversion on every get and set.
        ''' </summary>
        Protected _quantityOnHandField As Nullable(Of Double)
        Protected _quantityOnOrderField As Nullable(Of Double)
        Protected _quantityCommittedField As Nullable(Of Double)
        Protected _quantityAvailableField As Nullable(Of Double)
        Protected _quantityBackOrderedField As Nullable(Of Double)
        Protected _quantityUnsellableField As Nullable(Of Integer)
        Protected _onSpecialField As Nullable(Of Boolean)
        Protected _manufacturer_url As String
        ''' <summary>
        ''' This field is a String, but its property reads and writes Nullable(Of Integer), so each
        ''' access converts between text and number.
        ''' </summary>
        Protected _quantityToReorderField As String
        Protected _minStockLevel As Nullable(Of Double)
        Protected _valueOnHandField As Nullable(Of Double)
        Protected _valueAvailableField As Nullable(Of Double)
        ''' <summary>
        ''' Costs come in pairs, exclusive and inclusive, set independently; neither is derived from
        ''' the other here.
        ''' </summary>
        Protected _exclusiveStandardCostField As Nullable(Of Double)
        Protected _inclusiveStandardCostField As Nullable(Of Double)
        Protected _exclusiveLastCostField As Nullable(Of Double)
        Protected _inclusiveLastCostField As Nullable(Of Double)
        ''' <summary>
        ''' Nullable so a source that does not say whether the item is sold, bought or stocked can
        ''' leave the flag as Nothing.
        ''' </summary>
        Protected _is_sold As Nullable(Of Boolean)
        Protected _is_bought As Nullable(Of Boolean)
        Protected _is_inventoried As Nullable(Of Boolean)
        ''' <summary>
        ''' Each tax code is kept twice, as a code and as an id, for both buying and selling;
        ''' nothing keeps the pair in step.
        ''' </summary>
        Protected _buy_tax_code As String
        Protected _buy_tax_code_id As String
        Protected _sell_tax_code As String
        Protected _sell_tax_code_id As String
        Protected _selling_margin As Nullable(Of Double)

        ''' <summary>
        ''' Site names for the item. The array is stored and returned by reference, never copied.
        ''' </summary>
        Protected _websites() As String

        Public Property internalIdField As String
            Get
                Return Me._internalIdField
            End Get

            Set(value As String)
                Me._internalIdField = value
            End Set
        End Property

        Public Property externalIdField As String
            Get
                Return Me._externalIdField
            End Get

            Set(value As String)
                Me._externalIdField = value
            End Set
        End Property

        Public Property sku As String
            Get
                Return Me._sku
            End Get

            Set(value As String)
                Me._sku = value
            End Set
        End Property

        Public Property parent_sku As String
            Get
                Return Me._parent_sku
            End Get

            Set(value As String)
                Me._parent_sku = value
            End Set
        End Property

        Public Property createdDateField As Nullable(Of Date)
            Get
                Return Me._createdDateField
            End Get
            Set(value As Nullable(Of Date))
                Me._createdDateField = value
            End Set

        End Property

        Public Property lastModifiedDateField As Nullable(Of Date)
            Get
                Return Me._lastModifiedDateField
            End Get
            Set(value As Nullable(Of Date))
                Me._lastModifiedDateField = value
            End Set
        End Property


        Public Property version As String
            Get
                Return Me._version
            End Get
            Set(value As String)
                Me._version = value
            End Set
        End Property

        Public Property displayNameField As String
            Get
                Return Me._displayNameField
            End Get
            Set(value As String)
                Me._displayNameField = value
            End Set
        End Property

        Public Property salesDescriptionField As String
            Get
                Return Me._salesDescriptionField
            End Get
            Set(value As String)
                Me._salesDescriptionField = value
            End Set
        End Property

        Public Property webDescriptionField As String
            Get
                Return Me._webDescriptionField
            End Get
            Set(value As String)
                Me._webDescriptionField = value
            End Set
        End Property

        Public Property stockDescriptionField As String
            Get
                Return Me._stockDescriptionField
            End Get
            Set(value As String)
                Me._stockDescriptionField = value
            End Set
        End Property


        Public Property isOnlineField As Nullable(Of Boolean)
            Get
                Return Me._isOnlineField
            End Get
            Set(value As Nullable(Of Boolean))
                Me._isOnlineField = value
            End Set
        End Property

        Public Property isActiveField As Nullable(Of Boolean)
            Get
                Return Me._isActiveField
            End Get
            Set(value As Nullable(Of Boolean))
                Me._isActiveField = value
            End Set
        End Property

        ''' <summary>
        ''' No setter in this class touches isModified, so it changes only when a caller assigns it
        ''' directly.
        ''' </summary>
        Public Property isModified As Nullable(Of Boolean)
            Get
                Return Me._isModified
            End Get
            Set(value As Nullable(Of Boolean))
                Me._isModified = value
            End Set
        End Property

        Public Property is_bought As Nullable(Of Boolean)
            Get
                Return Me._is_bought
            End Get
            Set(value As Nullable(Of Boolean))
                Me._is_bought = value
            End Set
        End Property
        Public Property is_sold As Nullable(Of Boolean)
            Get
                Return Me._is_sold
            End Get
            Set(value As Nullable(Of Boolean))
                Me._is_sold = value
            End Set
        End Property
        Public Property is_inventoried As Nullable(Of Boolean)
            Get
                Return Me._is_inventoried
            End Get
            Set(value As Nullable(Of Boolean))
                Me._is_inventoried = value
            End Set
        End Property
        Public Property buy_tax_code As String
            Get
                Return Me._buy_tax_code
            End Get
            Set(value As String)
                Me._buy_tax_code = value
            End Set
        End Property

        Public Property buy_tax_code_id As String
            Get
                Return Me._buy_tax_code_id
            End Get
            Set(value As String)
                Me._buy_tax_code_id = value
            End Set
        End Property

        Public Property sell_tax_code_id As String
            Get
                Return Me._sell_tax_code_id
            End Get
            Set(value As String)
                Me._sell_tax_code_id = value
            End Set
        End Property

        Public Property sell_tax_code As String
            Get
                Return Me._sell_tax_code
            End Get
            Set(value As String)
                Me._sell_tax_code = value
            End Set
        End Property
        ''' <summary>
        ''' The getter returns the stored list itself, so a caller who adds or removes tiers changes
        ''' this item's pricing.
        ''' </summary>
        Public Property pricing As List(Of GEItemPrice)
            Get
                Return Me._pricing
            End Get
            Set(value As List(Of GEItemPrice))
                Me._pricing = value
            End Set
        End Property

        Public Property shippingCostField As Nullable(Of Double)
            Get
                Return Me._shippingCostField
            End Get
            Set(value As Nullable(Of Double))
                Me._shippingCostField = value
            End Set
        End Property

        Public Property handlingCostField As Nullable(Of Double)
            Get
                Return Me._handlingCostField
            End Get
            Set(value As Nullable(Of Double))
                Me._handlingCostField = value
            End Set
        End Property

        Public Property lastPurchasePriceField As Nullable(Of Double)
            Get
                Return Me._lastPurchasePriceField
            End Get
            Set(value As Nullable(Of Double))
                Me._lastPurchasePriceField = value
            End Set
        End Property

        Public Property weightField As Nullable(Of Double)

            Get
                Return Me._weightField
            End Get
            Set(value As Nullable(Of Double))
                Me._weightField = value
            End Set

        End Property

        Public Property lengthField As Nullable(Of Double)
            Get
                Return Me._lengthField
            End Get
            Set(value As Nullable(Of Double))
                Me._lengthField = value
            End Set
        End Property

        Public Property heightField As Nullable(Of Double)
            Get
                Return Me._heightField
            End Get
            Set(value As Nullable(Of Double))
                Me._heightField = value
            End Set
        End Property

        Public Property widthField As Nullable(Of Double)
            Get
                Return Me._widthField
            End Get
            Set(value As Nullable(Of Double))
                Me._widthField = value
            End Set
        End Property

        Public Property manufacturer As GEManufacturer
            Get
                Return Me._manufacturer
            End Get
            Set(value As GEManufacturer)
                Me._manufacturer = value
            End Set
        End Property

        Public Property mpnField As String
            Get
                Return Me._mpnField
            End Get
            Set(value As String)
                Me._mpnField = value
            End Set
        End Property

        Public Property upcCodeField As String
            Get
                Return Me._upcCodeField
            End Get
            Set(value As String)
                Me._upcCodeField = value
            End Set
        End Property

        ''' <summary>
        ''' Like pricing, the array reference is shared with the caller rather than copied.
        ''' </summary>
        Public Property webCategoryIDs As GEDepartment()
            Get
                Return Me._WebCategoryIDs
            End Get
            Set(value As GEDepartment())
                Me._WebCategoryIDs = value
            End Set
        End Property

        Public Property pageTitleField As String
            Get
                Return Me._pageTitleField
            End Get
            Set(value As String)
                Me._pageTitleField = value
            End Set
        End Property

        Public Property metaTagHtmlField As String
            Get
                Return Me._metaTagHtmlField
            End Get
            Set(value As String)
                Me._metaTagHtmlField = value
            End Set
        End Property

        Public Property metaKeywords As String
            Get
                Return Me._metaKeywords
            End Get
            Set(value As String)
                Me._metaKeywords = value
            End Set
        End Property

        Public Property mainImage As GEItemImage
            Get
                Return Me._mainImage
            End Get
            Set(value As GEItemImage)
                Me._mainImage = value
            End Set
        End Property

        Public Property thumbImage As GEItemImage
            Get
                Return Me._thumbImage
            End Get
            Set(value As GEItemImage)
                Me._thumbImage = value
            End Set
        End Property

        ''' <summary>
        ''' The field is a Double, so the value is converted to Integer on read and widened back on
        ''' write. getStockLevel may overwrite a Nothing here with 0.
        ''' </summary>
        Public Property quantityOnHandField As Nullable(Of Integer)
            Get
                Return Me._quantityOnHandField
            End Get
            Set(value As Nullable(Of Integer))
                Me._quantityOnHandField = value
            End Set
        End Property

        Public Property quantityOnOrderField As Nullable(Of Integer)
            Get
                Return Me._quantityOnOrderField
            End Get
            Set(value As Nullable(Of Integer))
                Me._quantityOnOrderField = value
            End Set
        End Property

        ''' <summary>
        ''' getStockLevel replaces a Nothing here with 0 before subtracting it.
        ''' </summary>
        Public Property quantityCommittedField As Nullable(Of Integer)
            Get
                Return Me._quantityCommittedField
            End Get
            Set(value As Nullable(Of Integer))
                Me._quantityCommittedField = value
            End Set
        End Property

        ''' <summary>
        ''' This quantity is stored exactly as supplied. getStockLevel returns it unchanged and
        ''' never fills it with 0.
        ''' </summary>
        Public Property quantityAvailableField As Nullable(Of Integer)
            Get
                Return Me._quantityAvailableField
            End Get
            Set(value As Nullable(Of Integer))
                Me._quantityAvailableField = value
            End Set
        End Property

        Public Property quantityBackOrderedField As Nullable(Of Integer)
            Get
                Return Me._quantityBackOrderedField
            End Get
            Set(value As Nullable(Of Integer))
                Me._quantityBackOrderedField = value
            End Set
        End Property

        ''' <summary>
        ''' Unlike the other quantities, the field already has the property's Integer type, so no
        ''' conversion takes place.
        ''' </summary>
        Public Property quantityUnsellableField As Nullable(Of Integer)
            Get
                Return Me._quantityUnsellableField
            End Get
            Set(value As Nullable(Of Integer))
                Me._quantityUnsellableField = value
            End Set
        End Property

        ''' <summary>
        ''' Both value properties expose Integer over a Double field, so the conversion on read and
        ''' write applies here too.
        ''' </summary>
        Public Property valueOnHandField As Nullable(Of Integer)
            Get
                Return Me._valueOnHandField
            End Get
            Set(value As Nullable(Of Integer))
                Me._valueOnHandField = value
            End Set
        End Property

        Public Property valueAvailableField As Nullable(Of Integer)
            Get
                Return Me._valueAvailableField
            End Get
            Set(value As Nullable(Of Integer))
                Me._valueAvailableField = value
            End Set
        End Property

        Public Property onSpecialField As Nullable(Of Boolean)
            Get
                Return Me._onSpecialField
            End Get
            Set(value As Nullable(Of Boolean))
                Me._onSpecialField = value
            End Set
        End Property

        Public Property manufacturer_url As String
            Get
                Return Me._manufacturer_url
            End Get
            Set(value As String)
                Me._manufacturer_url = value
            End Set
        End Property

        ''' <summary>
        ''' The getter converts the stored text to a number. Text that is not numeric raises an
        ''' InvalidCastException on read, and a set stores the number's text form.
        ''' </summary>
        Public Property quantityToReorderField As Nullable(Of Integer)
            Get
                Return Me._quantityToReorderField
            End Get
            Set(value As Nullable(Of Integer))
                Me._quantityToReorderField = value
            End Set
        End Property

        ''' <summary>
        ''' Exposed as Integer over a Double field, the same as the quantity properties.
        ''' </summary>
        Public Property minStockLevel As Nullable(Of Integer)
            Get
                Return Me._minStockLevel
            End Get
            Set(value As Nullable(Of Integer))
                Me._minStockLevel = value
            End Set
        End Property

        Public Property exclusiveStandardCostField As Nullable(Of Double)
            Get
                Return Me._exclusiveStandardCostField
            End Get
            Set(value As Nullable(Of Double))
                Me._exclusiveStandardCostField = value
            End Set
        End Property

        Public Property inclusiveStandardCostField As Nullable(Of Double)
            Get
                Return Me._inclusiveStandardCostField
            End Get
            Set(value As Nullable(Of Double))
                Me._inclusiveStandardCostField = value
            End Set
        End Property

        Public Property exclusiveLastCostField As Nullable(Of Double)
            Get
                Return Me._exclusiveLastCostField
            End Get
            Set(value As Nullable(Of Double))
                Me._exclusiveLastCostField = value
            End Set
        End Property

        Public Property inclusiveLastCostField As Nullable(Of Double)
            Get
                Return Me._inclusiveLastCostField
            End Get
            Set(value As Nullable(Of Double))
                Me._inclusiveLastCostField = value
            End Set
        End Property

        Public Property selling_margin As Nullable(Of Double)
            Get
                Return Me._selling_margin
            End Get
            Set(value As Nullable(Of Double))
                Me._selling_margin = value
            End Set
        End Property


        ''' <summary>
        ''' The caller and the item share the same array, so changing an element through either is
        ''' visible to both.
        ''' </summary>
        Public Property websites As String()
            Get
                Return Me._websites
            End Get
            Set(value As String())
                Me._websites = value
            End Set
        End Property


        ''' <summary>
        ''' Recordset reading is delegated entirely to GEBase; this class adds no column mapping of
        ''' its own.
        ''' </summary>
        Public Overrides Function LoadRecordset(ByVal rstRecordset As Recordset) As Boolean
            Return MyBase.LoadRecordset(rstRecordset)
        End Function

        ''' <summary>
        ''' Returns one stock figure from the quantity fields, chosen by clStockSetting. The result
        ''' is Nothing when the setting is not one of the four cases handled, or when
        ''' stock_available is chosen and quantityAvailableField is Nothing.
        ''' </summary>
        Public Overridable Function getStockLevel(clStockSetting As QuantityStockOnHandOptions) As Nullable(Of Integer)

            ' Missing quantities are written back as 0 through the properties, so the subtractions
            ' below never meet Nothing. This changes the item: once the call returns, these
            ' properties read 0 rather than Nothing.
            If IsNothing(quantityOnHandField) Then quantityOnHandField = 0
            If IsNothing(quantityCommittedField) Then quantityCommittedField = 0
            If IsNothing(quantityUnsellableField) Then quantityUnsellableField = 0

            ' The four cases are independent readings of the same fields. Nothing clamps the
            ' result, so committed stock larger than on-hand stock gives a negative number.
            Select Case clStockSetting
                Case QuantityStockOnHandOptions.stock_on_hand
                    Return quantityOnHandField
                Case QuantityStockOnHandOptions.stock_available
                    ' This value was not defaulted above, so the call can still return Nothing on
                    ' this path.
                    Return quantityAvailableField
                Case QuantityStockOnHandOptions.stock_on_hand_less_committed
                    ' Example: on hand 10 and committed 3 gives 7. On hand 2 and committed 5 gives
                    ' -3.
                    Return quantityOnHandField - quantityCommittedField
                Case QuantityStockOnHandOptions.stock_on_hand_less_committed_less_unsellable
                    ' Example: on hand 10, committed 3 and unsellable 2 gives (10 - 3) - 2 = 5.
                    Return (quantityOnHandField - quantityCommittedField) - quantityUnsellableField
                Case Else
                    ' Any other setting gives Nothing rather than 0, so callers can tell it apart
                    ' from a real zero stock level.
                    Return Nothing
            End Select

        End Function


    End Class
End Namespace
