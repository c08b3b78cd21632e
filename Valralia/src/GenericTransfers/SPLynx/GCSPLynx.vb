' Connects the generic cart transfer framework to a SPLynx billing platform. The outer class
' reports which transfer classes exist, and nested classes turn SPLynx customers and invoices into
' generic entities. Customers and sales share one invoice query from getSalesCriteria, so the
' customer pull can limit itself to customers found on those invoices. Payments flow the other way
' in the sales reverse transfer: accounting payments are matched to SPLynx payments by receipt
' number, missing ones are created in SPLynx, and matched ones get the SPLynx id written into the
' accounting memo. The item class reads and saves products through a Shopify connection.
Imports Valralia.GenericTransfers
Imports RalleBex
Imports UnifiedShoppingCarts.RegOptions

Namespace GenericTransfers.SPLynx
    ''' <summary>
    ''' Cart descriptor for SPLynx. The framework asks it for one transfer object per data kind;
    ''' kinds this cart does not handle return Nothing or throw.
    ''' </summary>
    Public Class GCSPLynx
        Inherits Valralia.GenericTransfers.GenericCart

        Public Overrides ReadOnly Property getCustomerClass() As Valralia.GenericTransfers.TransferCustomers
            Get
                ' Inside this class the name TransferCustomers resolves to the nested class below,
                ' not to the base type named in the return type. The same holds for the items and
                ' sales getters.
                Return New TransferCustomers
            End Get
        End Property

        Public Overrides ReadOnly Property getDepartmentClass() As TransferDepartments
            Get
                ' No department transfer exists for this cart, so callers get Nothing here rather
                ' than an object.
                Return Nothing
            End Get
        End Property

        Public Overrides ReadOnly Property getItemClass() As Valralia.GenericTransfers.TransferItems
            Get
                Return New TransferItems
            End Get
        End Property

        Public Overrides ReadOnly Property getManufacturerClass() As TransferManufacturers
            Get
                Return Nothing
            End Get
        End Property

        Public Overrides ReadOnly Property getPricingClass() As TransferPricing
            Get
                ' Pricing, stock and tax transfers throw when requested, so callers must not ask
                ' for them for this cart.
                Throw New NotImplementedException
            End Get
        End Property

        Public Overrides ReadOnly Property getSaleClass() As Valralia.GenericTransfers.TransferSales
            Get
                Return New TransferSales
            End Get
        End Property

        Public Overrides ReadOnly Property getStockClass() As TransferStock
            Get
                Throw New NotImplementedException
            End Get
        End Property

        Public Overrides ReadOnly Property getTaxClass() As TransferTax
            Get
                Throw New NotImplementedException
            End Get
        End Property

        ''' <summary>
        ''' Sets the logo and cart type that the base class uses to identify this cart.
        ''' </summary>
        Public Sub New()
            _cartlogo = My.Resources.cart_splynx
            _carttype = UnifiedShoppingCarts.clsGECartRegistryUpgrades.ShoppingCartTypes.SPLynx
        End Sub

        ''' <summary>
        ''' Pulls SPLynx customers into generic customer entities and writes external ids back.
        ''' Reverse transfer and database add are no-ops here.
        ''' </summary>
        Public Class TransferCustomers
            Inherits Valralia.GenericTransfers.TransferCustomers

            Public Sub New()
                ' The registry key must be set before the base class reads or writes any
                ' per-profile settings.
                REGISTRY_KEY = clCommon.RegistryKey
            End Sub

            Public Overrides ReadOnly Property IsEnabled As Boolean
                Get
                    Return VALRALIA_OPTIONS.Transfers.enable_customers
                End Get
            End Property

            ''' <summary>
            ''' Builds the customer list from SPLynx. It is either every customer or, unless full
            ''' sync is asked for, only those on invoices matched by the sales criteria. On any
            ''' exception it logs a fatal error and returns Nothing instead of a partial list.
            ''' </summary>
            Protected Overrides Function getCustomerList(oCustomerParams As RalleBex.GECustomerParams) As List(Of Tables.GenericEntites.GECustomerEntity)
                Try
                    Dim customerClass As New UnifiedShoppingCarts.Splynx.Tables.customer
                    customerClass._SPLynxConnection = SPLynxConnection
                    Dim params = New UnifiedShoppingCarts.Splynx.SPLynxObject.QueryCriteria

                    ' The customer card prefix falls back to the general id prefix when blank. The
                    ' full string is used here, while the sales side keeps only its first letter.
                    Dim customerID_header = VALRALIA_OPTIONS.Accounting.Current.Customers.card_id_header
                    If customerID_header = "" Then customerID_header = VALRALIA_OPTIONS.Accounting.Current.General.id_header

                    Dim geList As New List(Of RalleBex.Tables.GenericEntites.GECustomerEntity)

                    ' The invoice filter applies only when both the stored cart option and the
                    ' call parameters leave full sync off. If either asks for all customers,
                    ' params stays unfiltered.
                    If Not CType(VALRALIA_OPTIONS.ShoppingCart.SPLynx.GetCustOpt, ShoppingCartOptions.ShoppingCartOptionsCustomers).sync_all_customers And oCustomerParams.SyncAllCustomers = False Then
                        Dim invoiceClass = New UnifiedShoppingCarts.Splynx.Tables.invoice
                        invoiceClass._SPLynxConnection = SPLynxConnection

                        ' A TransferSales instance is created only to reuse its invoice criteria.
                        ' The customer pull then looks at the same invoices the sales transfer
                        ' will send.
                        Dim saleClass = New TransferSales
                        Dim orders = CType(invoiceClass.GetRecords(saleClass.getSalesCriteria), UnifiedShoppingCarts.Splynx.Tables.invoice.InvoiceObject())

                        Dim customerNumbers As New List(Of String)

                        ' Collects distinct customer ids as strings, stopping at 20. With 30
                        ' invoices from 25 customers, only the first 20 distinct ids found in
                        ' invoice order are kept, and the rest wait for a later run.
                        For Each order In orders
                            If customerNumbers.Count < 20 AndAlso Not customerNumbers.Contains(CStr(order.customer_id.Value)) Then customerNumbers.Add(CStr(order.customer_id.Value))
                            Application.DoEvents()
                        Next

                        ' With no matching invoices the list is empty and params gets no filter at
                        ' all.
                        If customerNumbers.Count > 0 Then
                            params.Params = New UnifiedShoppingCarts.Splynx.SPLynxObject.QueryCriteria.QueryParamaters
                            params.Params.main_attributes = New List(Of UnifiedShoppingCarts.Splynx.SPLynxObject.QueryCriteria.QueryParamaters.QueryValues)
                            ' One IN condition on the customer id field carries the whole id list
                            ' in a single query.
                            params.Params.main_attributes.Add(New UnifiedShoppingCarts.Splynx.SPLynxObject.QueryCriteria.QueryParamaters.QueryValues With
                                {.field = "id",
                                .operand = "IN",
                                .values = customerNumbers})
                        End If
                    End If

                    ' Each SPLynx record becomes one entity, so the output has as many entries as
                    ' GetRecords returns.
                    For Each account As UnifiedShoppingCarts.Splynx.Tables.customer.CustomerObject In customerClass.GetRecords(params)
                        Dim customer As New RalleBex.Tables.GenericEntites.GECustomerEntity

                        With customer
                            .internal_id = CStr(account.id.Value)
                            ' The external id is read only when additional attributes came back;
                            ' otherwise the entity's external id is left unset.
                            If Not IsNothing(account.additional_attributes) Then .external_id = account.additional_attributes.external_id
                            ' The number is the header plus the id padded to seven digits. Header
                            ' "C" with id 42 gives "C0000042". The six-zero pad still yields seven
                            ' digits for any id of one to seven digits.
                            .entity_number = customerID_header & Microsoft.VisualBasic.Right("000000" & account.id, 7)
                            .changecontrol = account.last_update.ToString
                            ' modifiedDateField is set only when last_update parses as a date,
                            ' while changecontrol always takes its text form.
                            If IsDate(account.last_update) Then .modifiedDateField = Date.Parse(account.last_update.ToString)
                            .shipping_addresses = New List(Of RalleBex.Tables.GenericEntites.GEAddress)
                            .customer_email = account.email
                            .phone1 = account.phone

                            ' Person names are read as "Last, First". "Smith, John" gives last
                            ' name "Smith" and first name "John". A name with no comma fills only
                            ' the last name.
                            If account.category = "person" Then 'This might not be reliable, but it seems accurate
                                Dim names = account.name.Split(","c)
                                .last_name = names(0).Trim
                                If names.Count > 1 Then .first_name = names(1).Trim
                                .is_individual = True
                            Else
                                .company_name = account.name
                                .is_individual = False
                            End If

                            ' A billing address is built only when the first street line is not
                            ' empty, and it carries just street, city and postcode.
                            If account.street_1 <> "" Then .billing_address = New RalleBex.Tables.GenericEntites.GEAddress() With {
                                            .address_line_1 = account.street_1,
                                            .city_name = account.city,
                                            .post_code = account.zip_code}

                            ' This recomputes is_individual from company_name and so overrides the
                            ' category branch above. A company whose name is blank or whitespace
                            ' ends up marked as an individual.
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
                        geList.Add(customer)
                    Next

                    Return geList
                Catch ex As Exception
                    _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, RalleBex.ErrorSeverity.Fatal, "Unhandled error getting customers")
                    Return Nothing
                End Try
            End Function

            ''' <summary>
            ''' Writes the accounting side's external id onto the SPLynx customer. It sends an
            ''' entity holding only the internal and external ids, with the flag True and fresh
            ''' default parameters.
            ''' </summary>
            Protected Overrides Function setCustomerID(clWebsiteCustomerRecord As Tables.GenericEntites.GECustomerEntity) As Boolean
                Try
                    Dim customerClass As New UnifiedShoppingCarts.Splynx.Tables.customer
                    customerClass._SPLynxConnection = SPLynxConnection
                    Dim params As New Dictionary(Of String, String)

                    Return customerClass.SaveRecord(New RalleBex.Tables.GenericEntites.GECustomerEntity With
                                                    {
                                                        .internal_id = clWebsiteCustomerRecord.internal_id,
                                                        .external_id = clWebsiteCustomerRecord.external_id
                                                    }, True, New RalleBex.GECustomerParams, _LogErrors)
                Catch ex As Exception
                    _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, RalleBex.ErrorSeverity.Fatal, "Unhandled error setting Customer External ID", clWebsiteCustomerRecord.internal_id)
                    ' Returning Nothing from a Boolean function yields False, so a failed save and
                    ' an exception look the same to the caller.
                    Return Nothing
                End Try
            End Function

            ''' <summary>
            ''' Maps a Shopify address field by field into a generic address, with the contact name
            ''' built from first and last name. Any exception, such as a Nothing address, returns
            ''' Nothing.
            ''' </summary>
            Protected Function ConvertAddressToGEAddress(clShopifyAddress As ShopifySharp.Address) As RalleBex.Tables.GenericEntites.GEAddress
                Try
                    Return New RalleBex.Tables.GenericEntites.GEAddress With
                            {
                                .address_line_1 = clShopifyAddress.Address1,
                                .address_line_2 = clShopifyAddress.Address2,
                                .city_name = clShopifyAddress.City,
                                .state_name = clShopifyAddress.Province,
                                .state_code = clShopifyAddress.ProvinceCode,
                                .post_code = clShopifyAddress.Zip,
                                .attn_name = GetContactName(clShopifyAddress.FirstName, clShopifyAddress.LastName),
                                .country_name = clShopifyAddress.CountryName,
                                .country_code = clShopifyAddress.CountryCode
                            }
                Catch ex As Exception
                    Return Nothing
                End Try
            End Function

            ''' <summary>
            ''' Loading a customer card from a data row is not supported for this cart and throws.
            ''' </summary>
            Public Overrides Function LoadCardFromRow(drRow As DataRow, ByRef clMYOBCustomerCard As Tables.CYMELIA.BaseCustomerCard, bNewCard As Boolean) As Boolean
                Throw New NotImplementedException()
            End Function

            ''' <summary>
            ''' Customer reverse transfer does no work and passes the caller's status straight back.
            ''' </summary>
            Protected Overrides Function RunReverseTransfer(ByRef pwProgressWindow As RalleBex.ProgressWindow, ByRef FormProgressBar As ProgressBar, ByRef lblStatusLabel As ToolStripStatusLabel, DefaultStatus As IxraVel.TransferStatus) As IxraVel.TransferStatus
                Return DefaultStatus
            End Function

            ''' <summary>
            ''' Adding a customer to the local database is not done for this cart; it always reports
            ''' False.
            ''' </summary>
            Protected Overrides Function AddDBCustomer(clAccountingCustomer As Tables.GenericEntites.GECustomerEntity) As Boolean
                Return False
            End Function

            Protected Function LoadCountryList() As Boolean
                Return False
            End Function

        End Class

        ''' <summary>
        ''' Item transfer for this cart. It reads products through a Shopify connection and saves
        ''' generic items back through it. Cache, activation and database add members return False.
        ''' </summary>
        Public Class TransferItems
            Inherits Valralia.GenericTransfers.TransferItems

            Public MGConnection As clsMagneto
            Public sCustomerGroups As Dictionary(Of String, Integer)
            Public dCategoryList As Dictionary(Of Integer, Integer)
            ''' <summary>
            ''' Path of a product cache file, read from the profile's registry settings. It defaults
            ''' to a profile-named file in the temp folder.
            ''' </summary>
            Protected MG_PRODUCT_CACHE As String = clCommon.GetRegValue({sProfile, "ShoppingCart", "Magento2", "Items"}, "product_cache_file", VALRALIA_TEMP_PATH & "\" & sProfile & "magento_product_cache.txt")

            Public Sub New()
                REGISTRY_KEY = clCommon.RegistryKey
            End Sub

            Public Overrides ReadOnly Property IsEnabled As Boolean
                Get
                    Return VALRALIA_OPTIONS.Transfers.enable_items
                End Get
            End Property

            ''' <summary>
            ''' Overrides the profile id only to pass both get and set straight through to the base.
            ''' </summary>
            Overrides Property PROFILE_ID As Integer
                Set(value As Integer)
                    MyBase.PROFILE_ID = value

                End Set
                Get
                    Return MyBase.PROFILE_ID
                End Get
            End Property

            Protected Overrides Function getCartCacheDepartments() As List(Of Tables.GenericEntites.GEDepartment)
                Return Nothing
            End Function

            ''' <summary>
            ''' Flattens products into one generic item per variant that has a non-blank SKU.
            ''' Variants of one product therefore share its id, title, description, active flag and
            ''' version. A product with three SKU variants gives three items with the same internal
            ''' id. On any exception it logs and returns Nothing.
            ''' </summary>
            Protected Overrides Function GetProductItems() As List(Of Tables.GenericEntites.GEItem)
                Try

                    Dim productClass As New UnifiedShoppingCarts.Shopify.Tables.product
                    productClass._ShopifyConnection = ShopifyConnection

                    Dim liProducts = productClass.GetRecords(Nothing)

                    Dim geList As New List(Of RalleBex.Tables.GenericEntites.GEItem)

                    For Each prod As ShopifySharp.Product In liProducts

                        For Each [variant] In prod.Variants
                            If Not IsNothing([variant].SKU) AndAlso [variant].SKU.Trim.Length > 0 Then  'Skip items without SKUs
                                Dim geItem As New RalleBex.Tables.GenericEntites.GEItem

                                With geItem
                                    .internalIdField = prod.Id.Value
                                    .sku = [variant].SKU
                                    .displayNameField = prod.Title
                                    .webDescriptionField = prod.BodyHtml
                                    ' Active is true only when the status text is exactly
                                    ' "active".
                                    .isActiveField = prod.Status = "active"
                                    ' The product's update time serves as the version text for
                                    ' change detection.
                                    .version = prod.UpdatedAt.ToString
                                End With
                                geList.Add(geItem)
                            End If
                            Application.DoEvents()
                        Next
                    Next
                    Return geList
                Catch ex As Exception
                    _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, RalleBex.ErrorSeverity.Fatal, "Unhandled error getting items")
                    Return Nothing
                End Try
            End Function

            ''' <summary>
            ''' Saves one generic item as a Shopify product. The new-record flag is taken from the
            ''' item parameters.
            ''' </summary>
            Protected Overrides Function AddGenericItem(clItem As RalleBex.Tables.GenericEntites.GEItem, ByRef MySQLDB As RalleBex.Tables.clsDatabase, ByRef MyFTPControl As RalleBex.clsFTP, oParams As RalleBex.GEItemParams, ByRef FormProgressBar As ProgressBar, ByRef lblStatusLabel As ToolStripStatusLabel, Optional intRunNumber As Integer = 1) As Boolean
                Try
                    Dim productClass As New UnifiedShoppingCarts.Shopify.Tables.product
                    productClass._ShopifyConnection = ShopifyConnection
                    Return productClass.SaveRecord(clItem, oParams.NewRecord, oParams, _LogErrors)

                Catch ex As Exception
                    ' After logging, the function ends without Return, so VB gives the default
                    ' Boolean, False.
                    _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, RalleBex.ErrorSeverity.Fatal, "Unhandled error saving item", clItem.sku)
                End Try
            End Function

            ''' <summary>
            ''' Adding an item from the accounting inventory SDK type is not supported here and
            ''' throws.
            ''' </summary>
            Protected Overrides Function AddBrivodexItem(oitem As MYOB.AccountRight.SDK.Contracts.Version2.Inventory.Item, ByRef MySQLDB As RalleBex.Tables.clsDatabase, ByRef MyFTPControl As RalleBex.clsFTP, ByRef FormProgressBar As ProgressBar, ByRef lblStatusLabel As ToolStripStatusLabel, Optional intRunNumber As Integer = 1) As Boolean
                Throw New NotImplementedException()
            End Function

            ''' <summary>
            ''' Product activation, child cache load and save, and recordset-based add all report
            ''' False without doing any work.
            ''' </summary>
            Public Overrides Function ActivateProducts(oParams As RalleBex.GEItemParams, ByRef pwProgressWindow As RalleBex.ProgressWindow) As Boolean
                Return False
            End Function

            Public Function LoadChildrenFromCache(Optional bForce As Boolean = False) As Boolean
                Return False
            End Function

            Protected Overrides Function SaveChildrenToCache(ProductList As List(Of RalleBex.Tables.GenericEntites.GEItem)) As Boolean
                Return False
            End Function

            Protected Overrides Function AddItem(gcItem As RalleBex.Tables.GenericEntites.GEItem, rstRecordset As ADODB.Recordset, ByRef MySQLDB As RalleBex.Tables.clsDatabase, oParams As RalleBex.GEItemParams, ByRef MyFTPControl As RalleBex.clsFTP, ByRef pwProgressWindow As RalleBex.ProgressWindow, ByRef FormProgressBar As ProgressBar, ByRef lblStatusLabel As ToolStripStatusLabel, Optional intRunNumber As Integer = 1) As Boolean
                Return False
            End Function


        End Class

        ''' <summary>
        ''' Sales transfer for this cart. It reads SPLynx invoices into generic sales, and its
        ''' reverse transfer sends accounting payments back to SPLynx.
        ''' </summary>
        Public Class TransferSales
            Inherits Valralia.GenericTransfers.TransferSales

            Public Sub New()
            End Sub

            Overrides ReadOnly Property IsEnabled As Boolean
                Get
                    Return VALRALIA_OPTIONS.Transfers.enable_sales
                End Get
            End Property

            ''' <summary>
            ''' Builds the invoice query used by both getSaleList and the customer pull. It holds
            ''' one additional-attribute condition comparing external_id with "=" against a
            ''' one-element value list. Any exception returns Nothing.
            ''' </summary>
            Public Function getSalesCriteria() As UnifiedShoppingCarts.Splynx.SPLynxObject.QueryCriteria
                Try
                    Dim qpParams As New UnifiedShoppingCarts.Splynx.SPLynxObject.QueryCriteria

                    Dim value As New List(Of UnifiedShoppingCarts.Splynx.SPLynxObject.QueryCriteria.QueryParamaters.QueryValues)
                    qpParams.Params.additional_attributes = value
                    qpParams.Params.additional_attributes.Add(New UnifiedShoppingCarts.Splynx.SPLynxObject.QueryCriteria.QueryParamaters.QueryValues With {
                    .operand = "=",
                    .field = "external_id",
                    .values = New List(Of String)({""})
                    })

                    Return qpParams
                Catch ex As Exception
                    Return Nothing
                End Try
            End Function

            ''' <summary>
            ''' Converts each SPLynx invoice matched by getSalesCriteria into a generic sale with
            ''' its customer stub and SKU-bearing lines. Errors on a single invoice are logged and
            ''' that invoice is skipped. Only an error outside the loop returns Nothing.
            ''' </summary>
            Protected Overrides Function getSaleList(oSurchargeItemList As List(Of Tables.GenericEntites.GEItem)) As List(Of Tables.GenericEntites.GESale)
                Try
                    Dim ordersClass As New UnifiedShoppingCarts.Splynx.Tables.invoice
                    ordersClass._SPLynxConnection = SPLynxConnection
                    Dim liOrders = CType(ordersClass.GetRecords(getSalesCriteria), UnifiedShoppingCarts.Splynx.Tables.invoice.InvoiceObject())
                    ' Only the first letter of each header is kept, upper-cased. Header "inv"
                    ' gives "I". A blank customer header falls back to the general letter.
                    Dim idHeaderLetter As String = UCase(Left(VALRALIA_OPTIONS.Accounting.Current.General.id_header, 1))
                    Dim customerHeaderLetter = UCase(Left(VALRALIA_OPTIONS.Accounting.Current.Customers.card_id_header, 1))
                    If customerHeaderLetter = "" Then customerHeaderLetter = idHeaderLetter

                    'Load Invoices
                    Dim geList As New List(Of RalleBex.Tables.GenericEntites.GESale)
                    For Each invoice In liOrders

                        ' Per-invoice try block, so one malformed invoice, such as an unparseable
                        ' date, does not stop the rest.
                        Try
                            Dim geSale As New RalleBex.Tables.GenericEntites.GESale
                            With geSale
                                .internal_id = CStr(invoice.id.Value)
                                If VALRALIA_OPTIONS.Transfers.adjust_timezone Then
                                    ' With timezone adjustment on, the created date is treated as
                                    ' GMT and converted to local time; otherwise it is used as
                                    ' given.
                                    .sale_date = ConvertToLocalTime(CDate(invoice.date_created), "GMT")
                                Else
                                    .sale_date = CDate(invoice.date_created)
                                End If
                                ' The sale carries only a customer stub: SPLynx id, a padded
                                ' number and the individual flag. Customer 42 with letter "C"
                                ' becomes "C0000042".
                                .customer_entity = New RalleBex.Tables.GenericEntites.GECustomerEntity
                                With .customer_entity
                                    .is_individual = True
                                    .internal_id = CStr(invoice.customer_id.Value)
                                    .entity_number = customerHeaderLetter & Microsoft.VisualBasic.Right("0000000" & invoice.customer_id, 7)
                                End With


                                ' When invoice numbers come from the cart ("C"), the document
                                ' number is the id letter plus the SPLynx invoice number padded to
                                ' seven characters, in either PO option. Otherwise the document
                                ' number is left empty and the SPLynx invoice id goes into the
                                ' customer PO instead.
                                If VALRALIA_OPTIONS.Accounting.Current.Sales.invoice_numbers = "C" Then
                                    Select Case CType(VALRALIA_OPTIONS.ShoppingCart.SPLynx.GetSaleOpt, ShoppingCartOptions.ShoppingCartOptionsSales).order_po_num
                                        Case OrderPONumberOptions.Invoice_Number
                                            ' document_number is still Nothing on a freshly built
                                            ' sale, so this check passes and the number is
                                            ' assigned.
                                            If IsNothing(.document_number) Then .document_number = idHeaderLetter & Microsoft.VisualBasic.Right("0000000" & invoice.number, 7)
                                        Case Else
                                            'Allocate document number from Cart Order number
                                            Try
                                                .document_number = idHeaderLetter & Microsoft.VisualBasic.Right("0000000" & invoice.number, 7)
                                            Catch ex As Exception

                                            End Try

                                    End Select
                                Else
                                    .document_number = Nothing
                                    .cust_po_number = idHeaderLetter & Microsoft.VisualBasic.Right("0000000" & invoice.id, 7)
                                End If

                                .item_list = New List(Of RalleBex.Tables.GenericEntites.GESaleItem)
                                ' Each invoice line becomes a sale line. Lines whose description
                                ' yields no bracketed SKU are dropped at the end of the loop.
                                For Each item In invoice.items
                                    'Load Sale Items
                                    Dim sku = ""
                                    ' The SKU is the text between the first "[" and the first "]".
                                    ' "[FIB100] Fibre plan" gives "FIB100". A description with "]"
                                    ' but no "[" before it gives an empty SKU.
                                    If item.description.Contains("]") Then
                                        sku = item.description.Split("]"c)(0)
                                        If sku.Contains("[") Then sku = sku.Split("["c)(1).Trim Else sku = ""
                                    End If
                                    Dim geSaleItem As RalleBex.Tables.GenericEntites.GESaleItem
                                    ' The item name gets the billing period appended as dd/MM/yyyy
                                    ' dates, so unparseable period dates throw and skip the whole
                                    ' invoice. Price 10, tax 10 and quantity 2 give exclusive
                                    ' total 20, tax 2, inclusive price 11 and inclusive total 22.
                                    ' The inclusive price is rounded to two places before it is
                                    ' multiplied, while the tax amount is not rounded.
                                    geSaleItem = New RalleBex.Tables.GenericEntites.GESaleItem With
                                            {
                                                .sku = sku,
                                                .quantity = item.quantity.Value,
                                                .item_name = item.description & " (" & Date.Parse(item.period_from).ToString("dd/MM/yyyy") & "-" & Date.Parse(item.period_to).ToString("dd/MM/yyyy") & ")",
                                                .tax_exclusive_price = Microsoft.VisualBasic.Val(item.price.ToString),
                                                .tax_exclusive_total = item.price * item.quantity,
                                                .tax_amount = Microsoft.VisualBasic.Val(item.price.ToString) * (item.tax / 100) * item.quantity,
                                                .tax_inclusive_price = CDbl(FormatNumber(item.price * (1 + (item.tax / 100)), 2)),
                                                .tax_inclusive_total = .tax_inclusive_price * .quantity
                                            }
                                    If geSaleItem.sku <> "" Then .item_list.Add(geSaleItem)
                                    Application.DoEvents()
                                Next
                            End With
                            geList.Add(geSale)
                        Catch ex As Exception
                            _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, RalleBex.ErrorSeverity.Fatal, "Unable to load invoice for order", "Order ID: " & invoice.id)
                        End Try
                    Next

                    Return geList
                Catch ex As Exception
                    _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, RalleBex.ErrorSeverity.Fatal, "Unhandled error getting sales list")
                    Return Nothing
                End Try
            End Function

            ''' <summary>
            ''' Updating sale status in SPLynx is not supported and throws.
            ''' </summary>
            Protected Overrides Function UpdateSaleStatus(clSale As Tables.GenericEntites.GESale, sStatus As String) As Boolean
                Throw New NotImplementedException()
            End Function

            ''' <summary>
            ''' Sends payments from accounting to SPLynx for the last 60 days. Payments whose
            ''' document number has no SPLynx receipt are created; matched ones get the SPLynx id
            ''' tagged in their accounting memo. Failed creations only raise the failure count,
            ''' while a failed memo update also turns the returned status into Failed.
            ''' </summary>
            Protected Overrides Function RunReverseTransfer(ByRef pwProgressWindow As RalleBex.ProgressWindow, ByRef FormProgressBar As ProgressBar, ByRef lblStatusLabel As ToolStripStatusLabel, DefaultStatus As IxraVel.TransferStatus) As IxraVel.TransferStatus
                Try
                    pwProgressWindow.Reset()
                    pwProgressWindow.ProcessName.Text = "Transferring Payments"
                    pwProgressWindow.ProcessImage.Image = My.Resources.transfer_invoice
                    pwProgressWindow.TransferDirectionImage.Image = My.Resources.transfer_direction_left
                    Application.DoEvents()
                    ' Cancellation is checked once, before any loading, so a cancel during the
                    ' loop below does not stop it.
                    Application.DoEvents()

                    If bolGlobalCancel = True Then
                        Return IxraVel.TransferStatus.Cancelled
                    End If

                    Dim oParams As New RalleBex.GEPaymentParams
                    With oParams
                        .StartDate = Now.AddDays(-60)
                    End With

                    Dim acctPaymentList = getAccountingPayments(pwProgressWindow, oParams)
                    ' Nothing means the accounting read failed, which counts as a failed transfer.
                    ' An empty dictionary simply means there is nothing to send.
                    If IsNothing(acctPaymentList) Then
                        _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, RalleBex.ErrorSeverity.Severe, "Unable to get list of payments from MYOB")
                        Return IxraVel.TransferStatus.Failed
                    ElseIf acctPaymentList.Count = 0 Then
                        Return DefaultStatus
                    End If

                    ' If this returns Nothing, the ContainsKey call below throws and the outer
                    ' catch reports Failed.
                    Dim sPayList = getSplynxPayments(pwProgressWindow, oParams)

                    pwProgressWindow.ProcessTaskProgressBar.Maximum = acctPaymentList.Count

                    For Each ipay In acctPaymentList
                        ' Matching is by key only: the accounting document number against the
                        ' SPLynx receipt number.
                        If Not sPayList.ContainsKey(ipay.Key) Then
                            If Not addPaymentToSplynx(ipay.Value) Then
                                pwProgressWindow.Failed += 1
                            Else
                                pwProgressWindow.Succeeded += 1
                            End If
                        ElseIf Not setIDOnPayment(ipay.Value, sPayList(ipay.Key)) Then
                            _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, RalleBex.ErrorSeverity.Fatal, "Unable to set ID on Accounting Payment", sPayList(ipay.Key).document_number)
                            DefaultStatus = IxraVel.TransferStatus.Failed
                            pwProgressWindow.Failed += 1
                        End If
                    Next

                    Return DefaultStatus
                Catch ex As Exception
                    _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, RalleBex.ErrorSeverity.Severe, "Unhandled error transfering payments")
                    Return IxraVel.TransferStatus.Failed
                End Try
            End Function

            ''' <summary>
            ''' Loads accounting payments from the connected accounting product into a dictionary
            ''' keyed by document number. Blank numbers are skipped, and for duplicates the first
            ''' payment wins. A Nothing list or an exception logs and returns Nothing.
            ''' </summary>
            Protected Overridable Function getAccountingPayments(ByRef pwProgressWindow As RalleBex.ProgressWindow, ByRef oParams As RalleBex.GEPaymentParams) As Dictionary(Of String, RalleBex.Tables.GenericEntites.GEPayment)
                Dim dicPayList As New Dictionary(Of String, RalleBex.Tables.GenericEntites.GEPayment)
                Try
                    pwProgressWindow.ProcessTask.Text = "Loading Payments from " & _ConnectedAccountingProduct.AccountingName

                    Dim oGEPayList As List(Of RalleBex.Tables.GenericEntites.GEPayment) = _ConnectedAccountingProduct.GetPayments(oParams)
                    If IsNothing(oGEPayList) = False Then
                        For Each iPay In oGEPayList
                            If Not IsNothing(iPay.document_number) AndAlso iPay.document_number.Trim.Length > 0 Then
                                If dicPayList.ContainsKey(iPay.document_number) = False Then dicPayList.Add(iPay.document_number, iPay)
                            End If
                            Application.DoEvents()
                        Next
                    Else
                        _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, RalleBex.ErrorSeverity.Severe, "Unable To retrieve list Of sales from " & _ConnectedAccountingProduct.AccountingName)
                        Return Nothing
                    End If

                    Application.DoEvents()
                    Return dicPayList
                Catch ex As Exception
                    _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, RalleBex.ErrorSeverity.Severe, "Unhandled Error: Unable to retrieve list of sales from " & _ConnectedAccountingProduct.AccountingName)
                    Return Nothing
                End Try
            End Function

            ''' <summary>
            ''' Tags the accounting payment, found by its GUID internal id, with the SPLynx payment
            ''' id in the memo and stores it. A non-GUID id or a Nothing memo throws and yields
            ''' False.
            ''' </summary>
            Protected Function setIDOnPayment(clAccountingPayment As RalleBex.Tables.GenericEntites.GEPayment, clSplynxPayment As RalleBex.Tables.GenericEntites.GEPayment) As Boolean
                Try
                    Dim accountingPayClass As New RalleBex.Tables.CYMELIA.CustomerPayment("MYOB.CustomerPayment", "AccountNumber", "MYOB.Import_Categories")
                    accountingPayClass._ConnectedDatabase = MyBase.MYOBDB

                    accountingPayClass.UID = Guid.Parse(clAccountingPayment.internal_id)

                    ' The platform payment ID is appended in brackets to the trimmed memo, unless
                    ' the memo already ends with it. Memo
                    ' "Direct debit" with ID 123 becomes "Direct debit [123]".
                    Dim sIDTag As String = "[" & clSplynxPayment.internal_id & "]"
                    If clAccountingPayment.payment_memo.Trim.EndsWith(sIDTag) Then Return True
                    accountingPayClass.Memo = clAccountingPayment.payment_memo.Trim & " " & sIDTag
                    Return accountingPayClass.Store(True)


                Catch ex As Exception
                    Return False
                End Try
            End Function

            ''' <summary>
            ''' Creates the payment in SPLynx. The accounting id moves to external_id and
            ''' internal_id is cleared, so SaveRecord is called with the new-record flag.
            ''' </summary>
            Protected Function addPaymentToSplynx(clAccountingPayment As RalleBex.Tables.GenericEntites.GEPayment) As Boolean
                Try
                    Dim pmClass As New UnifiedShoppingCarts.Splynx.Tables.payment
                    pmClass._SPLynxConnection = SPLynxConnection
                    clAccountingPayment.external_id = clAccountingPayment.internal_id
                    clAccountingPayment.internal_id = Nothing
                    ' Customer ids swap sides: the customer's external id, which is taken as the
                    ' SPLynx id, becomes the internal id for the SPLynx save, and the accounting
                    ' id becomes external.
                    clAccountingPayment.customer_entity = New RalleBex.Tables.GenericEntites.GECustomerEntity With {
                        .internal_id = clAccountingPayment.customer_entity.external_id,
                        .external_id = clAccountingPayment.customer_entity.internal_id,
                        .entity_number = clAccountingPayment.customer_entity.entity_number
                    }

                    Return pmClass.SaveRecord(clAccountingPayment, True, New RalleBex.GEPaymentParams, _LogErrors)
                Catch ex As Exception
                    Return False
                End Try
            End Function

            ''' <summary>
            ''' Reads every SPLynx payment with no criteria and keys it by receipt number. Each
            ''' becomes a generic payment linked to one sale whose document number is the SPLynx
            ''' invoice id and whose total is the full payment amount.
            ''' </summary>
            Protected Function getSplynxPayments(ByRef pwProgressWindow As RalleBex.ProgressWindow, oParams As RalleBex.GEPaymentParams) As Dictionary(Of String, RalleBex.Tables.GenericEntites.GEPayment)
                Try
                    Dim dicPayList As New Dictionary(Of String, RalleBex.Tables.GenericEntites.GEPayment)

                    Dim spPayClass As New UnifiedShoppingCarts.Splynx.Tables.payment
                    spPayClass._SPLynxConnection = SPLynxConnection
                    Dim oPayList = CType(spPayClass.GetRecords(Nothing), UnifiedShoppingCarts.Splynx.Tables.payment.PaymentObject())
                    If Not IsNothing(oPayList) Then
                        For Each iPayment In oPayList
                            ' Dictionary.Add throws on a repeated or Nothing receipt number, so
                            ' one duplicate makes the whole call return Nothing.
                            dicPayList.Add(iPayment.receipt_number,
                                    New RalleBex.Tables.GenericEntites.GEPayment With {.document_number = iPayment.receipt_number,
                                        .created_date = CDate(iPayment.date),
                                        .payment_amount = iPayment.amount,
                                        .internal_id = CStr(iPayment.id.Value),
                                        .payment_method_name = iPayment.payment_type,
                                        .sale_list = New List(Of RalleBex.Tables.GenericEntites.GESale) From {
                                            New RalleBex.Tables.GenericEntites.GESale With {.document_number = CStr(iPayment.invoice_id.Value), .sale_inclusive_total = iPayment.amount.Value}
                                        }
                                    }
                                            )
                        Next
                        Return dicPayList
                    Else
                        Return Nothing
                    End If
                Catch ex As Exception
                    Return Nothing
                End Try
            End Function

        End Class

    End Class
End Namespace
