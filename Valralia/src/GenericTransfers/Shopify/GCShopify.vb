' Adapts the generic cart transfer framework to Shopify. GCShopify is a factory whose properties
' hand out nested transfer classes for customers, departments, items, pricing, sales, stock and
' tax, and it returns Nothing for manufacturers. Customers, products and orders are read through
' the Shopify wrappers on ShopifyConnection and mapped into GECustomerEntity, GEItem and GESale
' records. Departments, stock levels and sale status updates go through the Magento V2 wrappers on
' Magento2Conn. The customer transfer reuses TransferSales.getSalesCriteria, so the
' unfulfilled-order filter decides which customers are pulled when a full sync is off, and each
' list-reading method logs failures through _LogErrors and returns Nothing instead of throwing.
Option Strict Off
Imports RalleBex
Imports RalleBex.Tables
Imports RalleBex.Tables.GenericEntites
Imports IxraVel
Imports UnifiedShoppingCarts.RegOptions
Imports ShopifySharp

Namespace GenericTransfers.Shopify
    Public Class GCShopify
        Inherits GenericCart

        ''' <summary>
        ''' Sets the logo and cart type that the GenericCart base exposes for this cart, so every
        ''' GCShopify instance is identified as the Shopify cart type.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            _cartlogo = My.Resources.cart_shopify
            _carttype = UnifiedShoppingCarts.clsGECartRegistryUpgrades.ShoppingCartTypes.shopify
        End Sub
        ''' <summary>
        ''' Each getter builds a new transfer object on every read, so callers never share state
        ''' such as registry keys or filters between two transfers.
        ''' </summary>
        Public Overrides ReadOnly Property getCustomerClass() As GenericTransfers.TransferCustomers
            Get
                Return New TransferCustomers()
            End Get
        End Property
        Public Overrides ReadOnly Property getDepartmentClass() As GenericTransfers.TransferDepartments
            Get
                Return New TransferDepartments()
            End Get
        End Property
        Public Overrides ReadOnly Property getItemClass() As GenericTransfers.TransferItems
            Get
                Return New TransferItems()
            End Get
        End Property
        Public Overrides ReadOnly Property getManufacturerClass() As TransferManufacturers
            Get
                Return Nothing 'not handled by the API
            End Get
        End Property
        Public Overrides ReadOnly Property getPricingClass() As GenericTransfers.TransferPricing
            Get
                Return New TransferPricing()
            End Get
        End Property
        Public Overrides ReadOnly Property getSaleClass() As GenericTransfers.TransferSales
            Get
                Return New TransferSales()
            End Get
        End Property
        Public Overrides ReadOnly Property getStockClass() As GenericTransfers.TransferStock
            Get
                Return New TransferStock()
            End Get
        End Property
        Public Overrides ReadOnly Property getTaxClass() As GenericTransfers.TransferTax
            Get
                Return New TransferTax()
            End Get
        End Property

        ''' <summary>
        ''' Reads Shopify customers into GECustomerEntity records; writing back to the cart and the
        ''' reverse transfer are not carried out here.
        ''' </summary>
        Public Class TransferCustomers
            Inherits GenericTransfers.TransferCustomers

            Public Sub New()
                ' The registry key must be set in the constructor because the base transfer reads
                ' its settings under this key.
                REGISTRY_KEY = clCommon.RegistryKey
            End Sub

            Public Overrides ReadOnly Property IsEnabled As Boolean
                Get
                    Return VALRALIA_OPTIONS.Transfers.enable_customers
                End Get
            End Property
            ''' <summary>
            ''' Returns Nothing on any failure, so callers can tell a failed read apart from a store
            ''' that simply has no matching customers (an empty list).
            ''' </summary>
            Protected Overrides Function getCustomerList(oCustomerParams As GECustomerParams) As List(Of GECustomerEntity)
                Try
                    Dim api As New UnifiedShoppingCarts.Shopify.Customer.customer() With {._ShopifyConnection = ShopifyConnection}
                    Dim filter As New Dictionary(Of String, String)
                    ' The customer card header wins; the general id header is only used when the
                    ' card header is empty, and it becomes the prefix of every entity_number built
                    ' below.
                    Dim sIDHeader As String = VALRALIA_OPTIONS.Accounting.Current.Customers.card_id_header
                    If sIDHeader = "" Then sIDHeader = VALRALIA_OPTIONS.Accounting.Current.General.id_header

                    Dim colGCCustomers As New List(Of GECustomerEntity)
                    ' Neither the stored sync_all_customers option nor the SyncAllCustomers
                    ' parameter is set, so the request is narrowed to customers who own
                    ' unfulfilled orders. With Option Strict Off, the Boolean result is compared
                    ' to 0, and True (-1) passes that test.
                    If (Not DirectCast(VALRALIA_OPTIONS.ShoppingCart.Shopify.GetCustOpt, ShoppingCartOptions.ShoppingCartOptionsCustomers).sync_all_customers And Not oCustomerParams.SyncAllCustomers) <> 0 Then
                        ''get all customers with one or more unshipped orders
                        Dim api_order As New UnifiedShoppingCarts.Shopify.Order.order() With {._ShopifyConnection = ShopifyConnection}
                        Dim clsSalesTrans As New TransferSales
                        ' Orders are fetched with the same criteria the sales transfer uses, so
                        ' this customer list follows the orders that the sales transfer will pull.
                        Dim ordList = DirectCast(api_order.GetRecords(clsSalesTrans.getSalesCriteria), ShopifySharp.Order())
                        Dim lsCustIDs As New List(Of String)
                        For Each ord In ordList
                            ' At most 20 distinct customer ids are collected. Later orders are
                            ' still walked but add nothing, so a store with 30 customers waiting
                            ' on orders only sends the first 20 found.
                            If lsCustIDs.Count < 20 AndAlso lsCustIDs.Contains(CStr(ord.Customer.Id.Value)) = False Then
                                lsCustIDs.Add(ord.Customer.Id)
                            End If
                            ' Pumps the Windows message loop on each pass so the progress window
                            ' stays responsive during long order lists.
                            Application.DoEvents()
                        Next
                        ' With no unfulfilled orders there are no customers to restrict to, so
                        ' an empty list is returned.
                        If lsCustIDs.Count > 0 Then
                            ' The ids go to the customer API as one comma-joined value. For
                            ' example, ids 7 and 9 give "7,9".
                            filter.Add("ids", String.Join(",", lsCustIDs))
                        Else
                            Return colGCCustomers
                        End If
                    End If

                    ' When a full sync is on, the filter is still empty here, so the request
                    ' carries no id restriction.
                    Dim custList = DirectCast(api.GetRecords(filter), ShopifySharp.Customer())
                    For Each cust In custList
                        Dim oNewCustomer = New GECustomerEntity
                        With oNewCustomer
                            .internal_id = cust.Id
                            ' The number is the header plus the id zero-padded to seven digits, so
                            ' id 42 gives the header followed by "0000042". Ids of eight digits or
                            ' more keep their last 14, so each customer keeps a number of its own.
                            .entity_number = sIDHeader & If(CStr(cust.Id).Length < 8, Right("000000" & cust.Id, 7), Right(CStr(cust.Id), 14))
                            ' changecontrol keeps the raw UpdatedAt text. modifiedDateField is
                            ' only filled when that value reads as a date, and otherwise it keeps
                            ' its default.
                            .changecontrol = cust.UpdatedAt.ToString()
                            If IsDate(cust.UpdatedAt) Then
                                .modifiedDateField = DateTime.Parse(cust.UpdatedAt.ToString())
                            End If
                            .first_name = cust.FirstName
                            .last_name = cust.LastName
                            .shipping_addresses = New List(Of GEAddress)
                            .customer_email = cust.Email
                            .phone1 = cust.Phone
                            ' The address flagged as default becomes the billing address and
                            ' supplies the company name; every other address is appended to
                            ' shipping_addresses. If several are flagged, the last one wins, and
                            ' if none is flagged, billing_address stays unset.
                            For Each add As ShopifySharp.Address In cust.Addresses
                                If add.Default.GetValueOrDefault() Then
                                    .billing_address = ConvertAddressToGEAddress(add)
                                    .company_name = add.Company
                                Else
                                    .shipping_addresses.Add(ConvertAddressToGEAddress(add))
                                End If
                            Next

                            ' A customer is only treated as a business when the default address
                            ' has a company name that is not blank after trimming; a missing or
                            ' all-space name means an individual.
                            If Not IsNothing(.company_name) Then
                                If .company_name.Trim.Length > 0 Then
                                    .is_individual = False
                                Else
                                    .is_individual = True
                                End If
                            Else
                                .is_individual = True
                            End If
                        End With
                        colGCCustomers.Add(oNewCustomer)
                    Next
                    Return colGCCustomers
                Catch ex As Exception
                    _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod().Name, ErrorSeverity.critical, "Unhandled error getting customers", "")
                    Return Nothing
                End Try
            End Function
            ''' <summary>
            ''' Maps one Shopify address field by field, taking the province for the state and
            ''' building the attention name from the address's own first and last names; any
            ''' exception yields Nothing instead of a partial address.
            ''' </summary>
            Protected Function ConvertAddressToGEAddress(clShopifyAddress As ShopifySharp.Address) As GEAddress
                Try
                    Return New GEAddress With { _
                        .address_line_1 = clShopifyAddress.Address1, _
                        .address_line_2 = clShopifyAddress.Address2, _
                        .city_name = clShopifyAddress.City, _
                        .state_name = clShopifyAddress.Province, _
                        .state_code = clShopifyAddress.ProvinceCode, _
                        .post_code = clShopifyAddress.Zip, _
                        .attn_name = GetContactName(clShopifyAddress.FirstName, clShopifyAddress.LastName), _
                        .country_name = clShopifyAddress.CountryName, _
                        .country_code = clShopifyAddress.CountryCode _
                    }
                Catch ex As Exception
                    Return Nothing
                End Try
            End Function
            ''' <summary>
            ''' Always reports success without storing anything, so the base transfer carries on as
            ''' if the id had been saved.
            ''' </summary>
            Protected Overrides Function setCustomerID(ByVal clWebsiteCustomerRecord As GECustomerEntity) As Boolean
                Return True
            End Function
            Protected Overrides Function RunReverseTransfer(ByRef pwProgressWindow As ProgressWindow, _
                                                            ByRef FormProgressBar As System.Windows.Forms.ProgressBar, _
                                                            ByRef lblStatusLabel As System.Windows.Forms.ToolStripStatusLabel, _
                                                            DefaultStatus As TransferStatus) As TransferStatus
                ' The reverse transfer does no work and hands back the status it was given
                ' unchanged.
                Return DefaultStatus
            End Function

            Protected Overrides Function AddDBCustomer(clAccountingCustomer As GECustomerEntity) As Boolean

            End Function

            Protected Function LoadCountryList() As Boolean

            End Function

        End Class
        ''' <summary>
        ''' Builds the department list from a cached category id list when allowed, and otherwise
        ''' from the Magento V2 category API.
        ''' </summary>
        Public Class TransferDepartments
            Inherits GenericTransfers.TransferDepartments
            Public MGConnection As clsMagneto

            Public Overrides ReadOnly Property IsEnabled As Boolean
                Get
                    Return VALRALIA_OPTIONS.Transfers.enable_departments
                End Get
            End Property
            ''' <summary>
            ''' Two stages: the cache stage fills catList only when caching is requested, the cache
            ''' loads and the cached list has entries; the API stage runs whenever catList is still
            ''' Nothing after that.
            ''' </summary>
            Protected Overrides Function GetProductCategoryItems(bUseCategoryCache As Boolean) As List(Of GEDepartment)
                Dim catList As List(Of GEDepartment) = Nothing
                Try
                    If bUseCategoryCache Then
                        If LoadChildrenFromCache(True) Then
                            ' Guards against a never-loaded id list so the Count check below
                            ' cannot fail on Nothing.
                            If IsNothing(varCategoryIDList) Then varCategoryIDList = New ArrayList
                            If varCategoryIDList.Count > 0 Then
                                catList = New List(Of GEDepartment)
                                For Each catItem In varCategoryIDList
                                    Dim catObj As New GEDepartment
                                    ' Each cached entry is a comma-separated pair with semicolons
                                    ' removed. For example, "12,category-34;" gives an internal id
                                    ' of "12" and an external id of "34".
                                    Dim sCatEntries As String() = catItem.replace(";", "").split(",")
                                    ' An entry without a comma is still added, but as a department
                                    ' with no ids set.
                                    If sCatEntries.Count > 1 Then
                                        catObj.internalIdField = sCatEntries(0)
                                        catObj.externalIdField = sCatEntries(1).Replace("category-", "")
                                    End If

                                    catList.Add(catObj)
                                Next
                            End If
                        End If
                    End If

                Catch ex As Exception
                    ' A cache failure is logged at extended severity without the exception, and
                    ' control falls through to the API stage because catList is still Nothing or
                    ' partly built.
                    _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod().Name, ErrorSeverity.extended, "Unable to load children from the cache", "")
                End Try
                Try
                    ' Reached when caching is off, the cache load reports False, or the cached id
                    ' list is empty.
                    If IsNothing(catList) Then
                        Dim api As New UnifiedShoppingCarts.Magento.V2.Category() With {
                            .MGConnection = Magento2Conn,
                            .CategoryIDList = varCategoryIDList
                        }
                        ' The query string asks the category endpoint for records with no search
                        ' conditions, and the id list set above travels with the request.
                        Dim catRecords = api.GetRecords("?searchCriteria")
                        catList = New List(Of GEDepartment)
                        For Each cat As UnifiedShoppingCarts.Magento.V2.Category In catRecords
                            Dim oCatNew As New GEDepartment
                            With oCatNew
                                ' Only fields the API actually returned are copied, so missing
                                ' values keep the GEDepartment defaults instead of raising on
                                ' .Value.
                                If Not IsNothing(cat.id) Then .internalIdField = cat.id.Value
                                If Not IsNothing(cat.name) Then .displayNameField = cat.name
                                If Not IsNothing(cat.parent_id) Then .parent_id = cat.parent_id.Value
                                If Not IsNothing(cat.is_active) Then .isActiveField = cat.is_active.Value
                                If Not IsNothing(cat.external_id) Then .externalIdField = cat.external_id
                            End With
                            catList.Add(oCatNew)
                        Next
                        ' A failed cache save is only logged; the freshly read list is still
                        ' returned.
                        If Not SaveChildrenToCache(catList) Then _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod().Name, ErrorSeverity.extended, "Error saving category cache", "")
                    End If
                    Return catList
                Catch ex As Exception
                    _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod().Name, ErrorSeverity.extended, "Unhandled Error loading Departments", "")
                    Return Nothing
                End Try
            End Function

            Public Function LoadChildrenFromCache(Optional bForce As Boolean = False) As Boolean

            End Function
            Protected Overrides Function SaveChildrenToCache(CategoryList As List(Of GEDepartment)) As Boolean

            End Function

            Protected Overrides Function AddItem(clDepartment As GEDepartment, _
                                                rstRecordset As ADODB.Recordset, _
                                                ByRef MYSQLDB As clsDatabase) As Boolean
                ' Both insert paths end in AddGenericItem, so any change to how a department is
                ' stored belongs there.
                Return AddGenericItem(clDepartment, rstRecordset, MYSQLDB)

            End Function
            Protected Overrides Function AddGenericItem(ByVal clDepartment As GEDepartment, _
                                                       ByVal oldrstRecordset As ADODB.Recordset, _
                                                       ByRef MYSQLDB As clsDatabase) As Boolean

            End Function

        End Class
        ''' <summary>
        ''' Reads Shopify products into GEItem records and saves items back through the Shopify
        ''' product wrapper.
        ''' </summary>
        Public Class TransferItems
            Inherits GenericTransfers.TransferItems
            Public MGConnection As clsMagneto
            Public sCustomerGroups As Dictionary(Of String, Integer)
            Public dCategoryList As Dictionary(Of Integer, Integer)
            ''' <summary>
            ''' The cache file path is read from the profile's Magento2 Items registry settings. Its
            ''' default sits in the temp folder and is prefixed with the profile name, so profile
            ''' "A" gets a file named "Amagento_product_cache.txt".
            ''' </summary>
            Protected MG_PRODUCT_CACHE As String = clCommon.GetRegValue({sProfile, "ShoppingCart", "Magento2", "Items"}, "product_cache_file", VALRALIA_TEMP_PATH & "\" & sProfile & "magento_product_cache.txt")

            Public Sub New()
                ' The registry key must be set before the base transfer reads any of its options.
                REGISTRY_KEY = clCommon.RegistryKey
            End Sub

            Public Overrides ReadOnly Property IsEnabled As Boolean
                Get
                    Return VALRALIA_OPTIONS.Transfers.enable_items
                End Get
            End Property
            ''' <summary>
            ''' Passes straight through to the base property, so overriding it changes no behaviour.
            ''' </summary>
            Public Overrides Property PROFILE_ID As Integer
                Get
                    Return MyBase.PROFILE_ID
                End Get
                Set(value As Integer)
                    MyBase.PROFILE_ID = value
                End Set
            End Property
            ''' <summary>
            ''' Returning Nothing tells the base transfer that this cart supplies no department list
            ''' taken from its items.
            ''' </summary>
            Protected Overrides Function getCartCacheDepartments() As List(Of GEDepartment)
                'not required for shopify - but we could get distinct departments for items
                Return Nothing
            End Function
            Protected Overrides Function GetProductItems() As List(Of GEItem)
                Try
                    Dim api As New UnifiedShoppingCarts.Shopify.Tables.product() With {._ShopifyConnection = ShopifyConnection}
                    ' No filter is passed, so the wrapper is asked for products without
                    ' restriction.
                    Dim prodList = api.GetRecords(Nothing)
                    Dim lsProducts As New List(Of GEItem)
                    For Each prd As ShopifySharp.Product In prodList
                        For Each [Variant] In prd.Variants
                            ' Each variant with a SKU becomes its own item carrying the parent
                            ' product's id, title, description and status, so a product with three
                            ' SKU variants yields three items sharing one internalIdField. A
                            ' variant whose SKU is Nothing is skipped.
                            If Not IsNothing([Variant].SKU) AndAlso [Variant].SKU.Trim.Length > 0 Then
                                Dim oItem As New GEItem
                                With oItem
                                    .internalIdField = prd.Id.Value
                                    .sku = [Variant].SKU
                                    .displayNameField = prd.Title
                                    .webDescriptionField = prd.BodyHtml
                                    ' A product counts as active only when its status is exactly
                                    ' "active"; any other status, such as draft or archived, marks
                                    ' the item inactive.
                                    .isActiveField = (prd.Status = "active")
                                    ' The update timestamp text serves as the item's version, so a
                                    ' product edited in Shopify carries a new version value.
                                    .version = prd.UpdatedAt.ToString
                                End With
                                lsProducts.Add(oItem)
                            End If
                            ' Called once per variant, including skipped ones, so the UI stays
                            ' responsive on catalogues with many variants.
                            Application.DoEvents()
                        Next
                    Next
                    Return lsProducts
                Catch ex As Exception
                    _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod().Name, ErrorSeverity.critical, "Unhandled error getting products", "")
                    ' Nothing signals a failed read, while an empty list means no product had a
                    ' SKU variant.
                    Return Nothing
                End Try
            End Function

            Protected Overrides Function AddGenericItem(clItem As GEItem, _
                                                       ByRef MySQLDB As clsDatabase, _
                                                       ByRef MyFTPControl As clsFTP, _
                                                       oParams As GEItemParams, _
                                                       ByRef FormProgressBar As System.Windows.Forms.ProgressBar, _
                                                       ByRef lblStatusLabel As System.Windows.Forms.ToolStripStatusLabel, _
                                                       Optional ByVal intRunNumber As Integer = 1) As Boolean
                Try
                    ' oParams.NewRecord tells the wrapper whether to create or update, and the
                    ' shared _LogErrors collection is handed in so the wrapper can add its own
                    ' errors.
                    Dim api As New UnifiedShoppingCarts.Shopify.Tables.product() With {._ShopifyConnection = ShopifyConnection}
                    ' An exception is logged and the function returns False.
                    Return api.SaveRecord(clItem, oParams.NewRecord, oParams, _LogErrors)
                Catch ex As Exception
                    _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod().Name, ErrorSeverity.critical, "Unhandled error saving item", "")
                    Return False
                End Try
            End Function

            Public Overrides Function ActivateProducts(oParams As GEItemParams, _
                                                       ByRef pwProgressWindow As ProgressWindow) As Boolean

            End Function
            Public Function LoadChildrenFromCache(Optional bForce As Boolean = False) As Boolean

            End Function
            Protected Overrides Function SaveChildrenToCache(ProductList As List(Of GEItem)) As Boolean

            End Function
            Protected Overrides Function AddItem(gcItem As GEItem, _
                                                rstRecordset As ADODB.Recordset, _
                                                ByRef MYSQLDB As clsDatabase, _
                                                oParams As GEItemParams, _
                                                ByRef MyFTPControl As clsFTP, _
                                                ByRef pwProgressWindow As ProgressWindow, _
                                                ByRef FormProgressBar As System.Windows.Forms.ProgressBar, _
                                                ByRef lblStatusLabel As System.Windows.Forms.ToolStripStatusLabel, _
                                                Optional ByVal intRunNumber As Integer = 1) As Boolean

            End Function

        End Class
        Public Class TransferPricing
            Inherits GenericTransfers.TransferPricing

            Public Overrides ReadOnly Property IsEnabled As Boolean
                Get
                    Return VALRALIA_OPTIONS.Transfers.enable_pricing
                End Get
            End Property
        End Class
        ''' <summary>
        ''' Reads unfulfilled Shopify orders into GESale records and supplies the shared order
        ''' filter.
        ''' </summary>
        Public Class TransferSales
            Inherits GenericTransfers.TransferSales

            Public Overrides ReadOnly Property IsEnabled As Boolean
                Get
                    Return VALRALIA_OPTIONS.Transfers.enable_sales
                End Get
            End Property
            ''' <summary>
            ''' A single condition limits orders to those with an unfulfilled status;
            ''' TransferCustomers calls this too, so changing it changes both transfers.
            ''' </summary>
            Public Function getSalesCriteria() As Dictionary(Of String, String)
                Try
                    Return New Dictionary(Of String, String) From {
                        {"fulfillment_status", "unfulfilled"}
                    }
                Catch ex As Exception
                    Return Nothing
                End Try
            End Function
            ''' <summary>
            ''' Each order is mapped inside its own Try, so an order that fails is logged with its
            ''' id and skipped while the rest still load.
            ''' </summary>
            Protected Overrides Function getSaleList(oSurchargeItemList As List(Of GEItem)) As List(Of GESale)
                Try
                    Dim api As New UnifiedShoppingCarts.Shopify.Order.order() With {._ShopifyConnection = ShopifyConnection}

                    Dim ordList = DirectCast(api.GetRecords(getSalesCriteria), ShopifySharp.Order())

                    ' Sale numbers use only the first character of the general id header,
                    ' upper-cased. For example, a header of "web" gives "W", and an empty header
                    ' gives no prefix.
                    Dim invHeader As String = UCase(Left(VALRALIA_OPTIONS.Accounting.Current.General.id_header, 1))
                    Dim colGCSales As New List(Of GESale)
                    For Each ord In ordList
                        Try
                            Dim clSale As New GESale
                            With clSale
                                .internal_id = ord.Id.Value

                                ' When timezone adjustment is on, the creation time is converted
                                ' from GMT through ConvertToLocalTime; otherwise the parsed value
                                ' is used as it stands.
                                If VALRALIA_OPTIONS.Transfers.adjust_timezone Then
                                    .sale_date = ConvertToLocalTime(CDate(ord.CreatedAt.ToString()), "GMT")
                                Else
                                    .sale_date = CDate(ord.CreatedAt.ToString())
                                End If

                                .customer_entity = New GECustomerEntity
                                With .customer_entity
                                    ' Sale customers are always marked as individuals, unlike the
                                    ' customer transfer, which checks the company name.
                                    .is_individual = True
                                    .internal_id = ord.Customer.Id
                                    ' Pads to seven digits with the single-letter header. For
                                    ' example, id 42 with header "W" gives "W0000042", while ids
                                    ' of eight or more digits keep their last 14.
                                    .entity_number = invHeader & If(CStr(ord.Customer.Id).Length < 8, Right("0000000" & ord.Customer.Id, 7), Right(CStr(ord.Customer.Id), 14))
                                    .first_name = ord.Customer.FirstName
                                    .last_name = ord.Customer.LastName
                                    ' The billing address comes from the customer's default
                                    ' address and carries no state fields, unlike the customer
                                    ' transfer's address mapping.
                                    .billing_address = New GEAddress With {
                                                        .address_line_1 = ord.Customer.DefaultAddress.Address1,
                                                        .address_line_2 = ord.Customer.DefaultAddress.Address2,
                                                        .city_name = ord.Customer.DefaultAddress.City,
                                                        .post_code = ord.Customer.DefaultAddress.Zip,
                                                        .country_code = ord.Customer.DefaultAddress.CountryCode,
                                                        .country_name = ord.Customer.DefaultAddress.CountryName
                                                        }
                                    .phone1 = ord.Customer.DefaultAddress.Phone
                                    .billing_email = ord.Customer.Email
                                End With

                                ' With "C" invoice numbering, the Shopify order number becomes the
                                ' document number. For example, order 1005 with header "W" gives
                                ' "W0001005".
                                If VALRALIA_OPTIONS.Accounting.Current.Sales.invoice_numbers = "C" Then
                                    Select Case DirectCast(VALRALIA_OPTIONS.ShoppingCart.Shopify.GetSaleOpt, ShoppingCartOptions.ShoppingCartOptionsSales).order_po_num
                                        Case OrderPONumberOptions.document_number
                                            'use sync pro invoice number
                                            If IsNothing(.document_number) Then
                                                .document_number = invHeader & Right("0000000" & ord.OrderNumber, 7)
                                            End If
                                        Case Else
                                            ' If building the number raises, the sale keeps no
                                            ' document number and the order still loads.
                                            Try
                                                .document_number = invHeader & Right("0000000" & ord.OrderNumber, 7)
                                            Catch ex As Exception

                                            End Try

                                    End Select
                                Else
                                    ' Without "C" numbering, no document number is sent and the
                                    ' order id fills the PO number instead, keeping only its last
                                    ' seven digits. For example, id 5123456789 gives "W3456789".
                                    .document_number = Nothing
                                    .cust_po_number = invHeader & Right("0000000" & ord.Id, 7)
                                End If

                                .item_list = New List(Of GESaleItem)
                                For Each it As ShopifySharp.LineItem In ord.LineItems
                                    Dim clItem As New GESaleItem With {.sku = it.SKU}
                                    clItem.quantity = it.Quantity.Value
                                    clItem.item_name = it.Name
                                    ' The unit price is read through its text form with Val, while
                                    ' the exclusive total multiplies the price and quantity
                                    ' directly.
                                    clItem.tax_exclusive_price = Val(it.Price.ToString)
                                    clItem.tax_exclusive_total = it.Price * it.Quantity
                                    With clItem
                                        If Not IsNothing(it.TaxLines) Then
                                            Dim dblRate As Double = 0
                                            For Each tax As ShopifySharp.TaxLine In it.TaxLines
                                                ' The rates of all tax lines are added together.
                                                ' Example: price 10 with a single 0.1 rate gives 11.
                                                dblRate += CDbl(tax.Rate)
                                            Next
                                            .tax_inclusive_price = .tax_exclusive_price * (1 + dblRate)
                                        Else
                                            .tax_inclusive_price = .tax_exclusive_price
                                        End If
                                        ' Totals follow from the inclusive unit price. For
                                        ' example, price 10, quantity 2 and rate 0.1 give an
                                        ' exclusive total of 20, an inclusive total of 22 and tax
                                        ' of 2.
                                        .tax_inclusive_total = .tax_inclusive_price * .quantity
                                        .tax_amount = .tax_inclusive_total - .tax_exclusive_total

                                    End With
                                    .item_list.Add(clItem)
                                    Application.DoEvents()
                                Next

                                ' A coupon is attached whenever the discount code list exists, so
                                ' an empty list still yields a coupon with a zero amount.
                                If Not IsNothing(ord.DiscountCodes) Then
                                    Dim dblDiscount As Double = 0
                                    Dim strCode As String = ""
                                    Dim dblTaxAmount As Double = 0
                                    For Each dc As ShopifySharp.DiscountCode In ord.DiscountCodes
                                        dblDiscount += CDbl(dc.Amount)
                                        ' Each code overwrites the previous one, so only the last
                                        ' code's text reaches the coupon while the amounts of all
                                        ' codes are summed.
                                        strCode = dc.Code

                                        ' Every code's tax uses the rate of the order's first tax
                                        ' line. Example: codes of 5 and 10 at rate 0.1 give a
                                        ' discount of 15 and tax of 1.5. An order with no tax
                                        ' lines adds no tax.
                                        If Not IsNothing(ord.TaxLines) AndAlso ord.TaxLines.Count > 0 Then
                                            dblTaxAmount += CDbl(dc.Amount) * ord.TaxLines(0).Rate
                                        End If
                                    Next
                                    If Not IsNothing(ord.DiscountApplications) Then
                                        For Each da As ShopifySharp.DiscountApplication In ord.DiscountApplications
                                            Select Case da.TargetSelection
                                                Case "entitled"
                                            End Select
                                        Next
                                    End If

                                    ' The coupon is flagged as applied before tax, and its tax
                                    ' figure is the sum worked out in the loop above.
                                    .Coupon = New GESaleCoupon With {
                                        .Code = strCode,
                                        .DiscountAmount = dblDiscount,
                                        .BeforeTax = True,
                                        .TaxAmount = dblTaxAmount
                                        }
                                End If
                                ' Only the first shipping line is used. Its discounted price is
                                ' the exclusive freight, and its first tax line's price is the
                                ' freight tax.
                                If ord.ShippingLines.Count > 0 Then
                                    If Not IsNothing(ord.ShippingLines(0).Title) Then
                                        .shipping_method_name = ord.ShippingLines(0).Title
                                    End If
                                    .freight_exclusive_amount = ord.ShippingLines(0).DiscountedPrice
                                    If ord.ShippingLines(0).TaxLines.Count > 0 Then
                                        If Not IsNothing(ord.ShippingLines(0).TaxLines(0).Price) Then
                                            .freight_tax_amount = ord.ShippingLines(0).TaxLines(0).Price
                                            ' The inclusive freight is only filled when a tax
                                            ' price exists. For example, freight 8 with tax 0.8
                                            ' gives 8.8; without tax, the inclusive amount keeps
                                            ' its default.
                                            .freight_inclusive_amount = .freight_exclusive_amount + .freight_tax_amount
                                        End If

                                    End If
                                End If

                                ' The order note becomes the sale comment only when present, so an
                                ' order without a note leaves the comment at its default.
                                If Not IsNothing(ord.Note) Then
                                    .sale_comment = ord.Note
                                End If

                            End With
                            colGCSales.Add(clSale)
                        Catch ex As Exception
                            _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod().Name, ErrorSeverity.critical, "Unable to load invoice for order", "Order ID: " & ord.Id)
                        End Try
                    Next
                    Return colGCSales
                Catch ex As Exception
                    _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod().Name, ErrorSeverity.critical, "Unhandled error getting sales list", "")
                    ' Nothing is returned only when the order fetch itself fails; failures of
                    ' single orders are logged per order inside the loop.
                    Return Nothing
                End Try
            End Function
            ''' <summary>
            ''' Status changes go through the Magento V2 order wrapper and use the sale's
            ''' linked_order_id. If that id has no value, .Value throws, and the method returns
            ''' False like any other failure, without logging.
            ''' </summary>
            Protected Overrides Function UpdateSaleStatus(clSale As GESale, _
                                                         sStatus As String) As Boolean
                Try
                    Dim api As New UnifiedShoppingCarts.Magento.V2.MGOrder() With {
                        .MGConnection = Magento2Conn
                    }
                    Return api.UpdateStatus(clSale.linked_order_id.Value, sStatus)
                Catch ex As Exception
                    Return False
                End Try
            End Function

        End Class
        Public Class TransferStock
            Inherits GenericTransfers.TransferStock
            Public Sub New()
                REGISTRY_KEY = clCommon.RegistryKey
            End Sub
            Public Overrides ReadOnly Property IsEnabled As Boolean
                Get
                    Return VALRALIA_OPTIONS.Transfers.enable_stock
                End Get
            End Property
            ''' <summary>
            ''' Child stock is handled exactly like product stock, so both entry points send the
            ''' same batch.
            ''' </summary>
            Public Overrides Function UpdateChildStockLevels(ByRef pwProgressWindow As ProgressWindow, _
                                                            clProductsToUpdate As List(Of GEItem), _
                                                            ByRef FormProgressBar As System.Windows.Forms.ProgressBar, _
                                                            ByRef lblStatusLabel As System.Windows.Forms.ToolStripStatusLabel) As TransferStatus
                Return UpdateProductStockLevels(pwProgressWindow, clProductsToUpdate, FormProgressBar, lblStatusLabel)
            End Function
            ''' <summary>
            ''' Collects every item into one stock batch and sends it in a single SetStock call
            ''' after the loop, so nothing is sent until all items have been added.
            ''' </summary>
            Public Overrides Function UpdateProductStockLevels(ByRef pwProgressWindow As ProgressWindow, _
                                                              clProductsToUpdate As List(Of GEItem), _
                                                              ByRef FormProgressBar As System.Windows.Forms.ProgressBar, _
                                                              ByRef lblStatusLabel As System.Windows.Forms.ToolStripStatusLabel) As TransferStatus
                Try
                    'update magento 2 stock status
                    pwProgressWindow.ProcessTask.Text = "Updating product stock levels"
                    Application.DoEvents()

                    'return if no records
                    If clProductsToUpdate.Count = 0 Then Return IxraVel.TransferStatus.OK
                    ' Stays -1 unless SetStock reports failure, in which case it becomes Errors;
                    ' that is the value returned on a normal finish.
                    Dim intStatus As TransferStatus = -1
                    Dim api As New UnifiedShoppingCarts.Magento.V2.MGProduct
                    pwProgressWindow.ProcessTask.Text = "Updating product stock levels..." & "(" & clProductsToUpdate.Count & " records)"
                    Application.DoEvents()

                    Dim sitms As New UnifiedShoppingCarts.Magento.V2.MGProduct.MG2StockItems
                    For Each clGCItem As GEItem In clProductsToUpdate
                        Dim sitm As New UnifiedShoppingCarts.Magento.V2.MGProduct.MG2StockItem
                        With sitm
                            .sku = clGCItem.sku
                            ' The always_in_stock item option forces status 1. Otherwise, status
                            ' is 1 only for a positive quantity, so quantity 0 gives 0 and
                            ' quantity 3 gives 1.
                            If DirectCast(VALRALIA_OPTIONS.ShoppingCart.Magento2.GetItemOpt, ShoppingCartOptions.ShoppingCartOptionsItems).always_in_stock Then
                                .status = 1
                            Else
                                .status = 0
                                If clGCItem.quantityAvailableField > 0 Then
                                    .status = 1
                                End If
                            End If
                            .quantity = clGCItem.quantityAvailableField
                            'legacy
                            .source_code = "default"
                        End With
                        ' Appends the stock entry to the batch's sourceItems array, which the
                        ' single SetStock call below sends.
                        clCommon.AddToArray(sitms.sourceItems, sitm)
                        Application.DoEvents()
                        ' A global cancel returns OK before SetStock runs, so no entries from the
                        ' batch are sent.
                        If bolGlobalCancel Then Return IxraVel.TransferStatus.OK
                    Next
                    ' The connection is attached just before the call that uses it, since building
                    ' the batch needs none.
                    api.MGConnection = Magento2Conn
                    If Not api.SetStock(sitms) Then
                        intStatus = TransferStatus.Errors
                    End If
                    pwProgressWindow.ProcessTask.Text = "Updated product stock levels" & " (" & clProductsToUpdate.Count & " records) "
                    ' The task bar is filled to its maximum once the batch has been sent, whatever
                    ' the outcome.
                    pwProgressWindow.ProcessTaskProgressBar.Value = pwProgressWindow.ProcessTaskProgressBar.Maximum
                    Application.DoEvents()

                    Return intStatus
                Catch ex As Exception
                    _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod().Name, ErrorSeverity.critical, "Unhandled error updating stock items", "")
                    ' Any exception, including one raised while building the batch, ends the run
                    ' with Errors after logging.
                    Return TransferStatus.Errors
                End Try
            End Function
            ''' <summary>
            ''' Reads all stock records through the Magento V2 product wrapper and maps each to a
            ''' GEItem holding only its SKU and available quantity.
            ''' </summary>
            Protected Overrides Function GetProductStockItems(clItemList As List(Of GEItem)) As List(Of GEItem)
                Try
                    Dim api As New UnifiedShoppingCarts.Magento.V2.MGProduct() With {
                        .MGConnection = Magento2Conn
                    }
                    Dim stkList = api.GetStock("?searchCriteria")

                    Dim colStock As New List(Of GEItem)
                    If Not IsNothing(stkList) Then
                        For Each stk In stkList
                            Dim clStockItem As New GEItem
                            With clStockItem
                                .sku = stk.sku
                                .quantityAvailableField = stk.quantity
                            End With
                            colStock.Add(clStockItem)
                            Application.DoEvents()
                        Next
                    Else
                        ' A Nothing result from the wrapper is passed on as Nothing instead of an
                        ' empty list, so callers can tell a failed read from a store with no
                        ' stock.
                        Return Nothing
                    End If
                    Return colStock
                Catch ex As Exception
                    _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod().Name, ErrorSeverity.critical, "Unhandled error getting stock items", "")
                    Return Nothing
                End Try
            End Function

        End Class
        Public Class TransferTax
            Inherits GenericTransfers.TransferTax

            ''' <summary>
            ''' Runs the base tax transfer unchanged; this class adds only the enabled check.
            ''' </summary>
            Public Overrides Function RunFunction(ByRef pwProgressWindow As ProgressWindow, _
                                                 ByRef FormProgressBar As System.Windows.Forms.ProgressBar, _
                                                 ByRef lblStatusLabel As System.Windows.Forms.ToolStripStatusLabel) As TransferStatus
                Return MyBase.RunFunction(pwProgressWindow, FormProgressBar, lblStatusLabel)
            End Function
            Public Overrides ReadOnly Property IsEnabled As Boolean
                Get
                    Return VALRALIA_OPTIONS.Transfers.enable_tax
                End Get
            End Property

        End Class

    End Class
End Namespace
