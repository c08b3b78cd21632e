' Links WooCommerce to the generic transfer framework: GCWooCommerce is a GenericCart whose
' getters hand out nested transfer classes, and each of those overrides base hooks to read from or
' write to the shop through UnifiedShoppingCarts.WooCommerce clients. Every client gets the shared
' WooCommerceConnection service before it is used; only the credit-hold role update uses the
' WordPress connection instead. Settings come from VALRALIA_OPTIONS. Most methods catch errors,
' log them to _LogErrors and return Nothing, False or TRANSFER_FAILED instead of throwing. Loops
' read the shared bolGlobalCancel flag, and the department add sets it when a category id lookup
' fails.
Imports ADODB
Imports CookComputing.XmlRpc
Imports MYOB.AccountRight.SDK
Imports UnifiedShoppingCarts
Imports IxraVel
Imports RalleBex
Imports RalleBex.Tables
Imports RalleBex.Tables.GenericEntites
Imports RalleBex.Tables.CYMELIA

Namespace GenericTransfers.Woocommerce
    Public Class GCWooCommerce
        Inherits GenericCart
        ''' <summary>
        ''' Each call builds a new TransferCustomers, so state set on one returned object does not
        ''' carry over to the next call; the other getters that return an instance behave the same
        ''' way.
        ''' </summary>
        Public Overrides ReadOnly Property getCustomerClass As Valralia.GenericTransfers.TransferCustomers
            Get
                Return New TransferCustomers()
            End Get
        End Property
        Public Overrides ReadOnly Property getDepartmentClass As Valralia.GenericTransfers.TransferDepartments
            Get
                Return New TransferDepartments()
            End Get
        End Property
        Public Overrides ReadOnly Property getItemClass As Valralia.GenericTransfers.TransferItems
            Get
                Return New TransferItems()
            End Get
        End Property
        ''' <summary>
        ''' Returns Nothing rather than a transfer object. getPricingClass does the same, even
        ''' though a TransferPricing class is declared below.
        ''' </summary>
        Public Overrides ReadOnly Property getManufacturerClass As TransferManufacturers
            Get
                Return Nothing
            End Get
        End Property
        Public Overrides ReadOnly Property getPricingClass As Valralia.GenericTransfers.TransferPricing
            Get
                Return Nothing
            End Get
        End Property
        Public Overrides ReadOnly Property getSaleClass As Valralia.GenericTransfers.TransferSales
            Get
                Return New TransferSales()
            End Get
        End Property
        Public Overrides ReadOnly Property getStockClass As Valralia.GenericTransfers.TransferStock
            Get
                Return New TransferStock()
            End Get
        End Property
        Public Overrides ReadOnly Property getTaxClass As Valralia.GenericTransfers.TransferTax
            Get
                Return New TransferTax()
            End Get
        End Property
        ''' <summary>
        ''' Fills the base-class cart logo from project resources and the cart type number. No shop
        ''' connection is opened here.
        ''' </summary>
        Public Sub New()
            _cartlogo = My.Resources.cart_woocommerce
            _carttype = 6
        End Sub
        ''' <summary>
        ''' Handles customers in both directions: it reads shop customers, writes customer ids back
        ''' through setCustomerID, and in the reverse run copies on-credit-hold flags from
        ''' accounting customers to matching shop customers.
        ''' </summary>
        Public Class TransferCustomers
            Inherits Valralia.GenericTransfers.TransferCustomers
            Public Sub New()
                ' Points the base REGISTRY_KEY at the shared key. TransferItems and TransferStock
                ' do the same; the department, pricing, sales and tax classes leave it as the base
                ' sets it.
                REGISTRY_KEY = clCommon.RegistryKey
            End Sub
            Public Overrides ReadOnly Property IsEnabled As Boolean
                Get
                    Return VALRALIA_OPTIONS.Transfers.enable_customers
                End Get
            End Property
            ''' <summary>
            ''' Fetches shop customers, limited to those who have matching orders unless
            ''' SyncAllCustomers is set. RunReverseTransfer also calls it with SyncAllCustomers on
            ''' to build its lookup list.
            ''' </summary>
            Protected Overrides Function getCustomerList(oCustomerParams As GECustomerParams) As List(Of GECustomerEntity)
                Try
                    Dim oWoocommerceOrder As New UnifiedShoppingCarts.WooCommerce.Customer()
                    oWoocommerceOrder._WooCommerceService = WooCommerceConnection._WooCommerceConnection
                    Dim oParams As New Dictionary(Of String, String)
                    ' Without a full sync, the request is narrowed with WooCommerce's "include"
                    ' filter. For example, ids 15 and 22 become include=15,22.
                    If Not oCustomerParams.SyncAllCustomers Then
                        Dim lCustomerIDs As List(Of String) = getCustomersWithSales()
                        ' Nothing means the sales lookup failed, so no filter is added and all
                        ' customers are fetched. An empty list means no qualifying orders exist,
                        ' so an empty result is returned without calling the shop.
                        If Not IsNothing(lCustomerIDs) Then
                            If lCustomerIDs.Count > 0 Then
                                oParams.Add("include", Join(lCustomerIDs.ToArray(), ","))
                            Else
                                'no orders
                                Return New List(Of GECustomerEntity)
                            End If
                        End If
                    End If
                    ' The original params object is passed along too, so the client can read other
                    ' options from it, such as the header.
                    Return oWoocommerceOrder.getItems(oParams, _LogErrors, oCustomerParams)
                Catch ex As Exception
                    _LogErrors.AddGenericError(ex, Me.GetType().Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.High, "Unhandled error getting customers")
                    ' Callers get Nothing, not an empty list, when anything throws, and must check
                    ' for it.
                    Return Nothing
                End Try
            End Function
            ''' <summary>
            ''' Loads orders in the configured order status(es) and collects the distinct customer
            ''' ids found on them. On failure it returns Nothing, which getCustomerList treats as
            ''' "do not filter".
            ''' </summary>
            Protected Function getCustomersWithSales()
                Try
                    ' Only the first letter of the id header is sent, upper-cased. For example, an
                    ' id_header of "web" becomes "W".
                    Dim sHeader As String = UCase(Left(VALRALIA_OPTIONS.Accounting.Current.General.id_header, 1))
                    Dim oSaleParams As New GESaleParams()
                    oSaleParams.SaleStatus = VALRALIA_OPTIONS.ShoppingCart.Woocommerce.Sales.order_status
                    oSaleParams.Header = sHeader
                    Dim oClient As New UnifiedShoppingCarts.WooCommerce.Order()
                    oClient._WooCommerceService = WooCommerceConnection._WooCommerceConnection
                    Dim lSales As List(Of GESale) = oClient.getItems(oSaleParams, _LogErrors)

                    Dim lCustomerIDs As New List(Of String)
                    For Each clSale As GESale In lSales
                        ' Orders whose customer id is 0 or less, such as guest checkouts, are
                        ' skipped. Each id is added once, however many orders share it.
                        If clSale.customer_entity.internal_id > 0 AndAlso Not lCustomerIDs.Contains(clSale.customer_entity.internal_id) Then
                            lCustomerIDs.Add(clSale.customer_entity.internal_id)
                        End If
                    Next

                    Return lCustomerIDs

                Catch ex As Exception
                    _LogErrors.AddGenericError(ex, Me.GetType().Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.High, "Unhandled error getting sales")
                    Return Nothing
                End Try
            End Function
            ''' <summary>
            ''' Saves the customer back to the shop as an existing record (isNew False), so the base
            ''' class can store the id assigned to it. The client's result is returned as is.
            ''' </summary>
            Protected Overrides Function setCustomerID(clWebsiteCustomerRecord As GECustomerEntity) As Boolean
                Dim ocustomer As New UnifiedShoppingCarts.WooCommerce.Customer
                ocustomer._WooCommerceService = WooCommerceConnection._WooCommerceConnection
                Return ocustomer.SaveRecord(clWebsiteCustomerRecord, False, _LogErrors)
            End Function
            ''' <summary>
            ''' The reverse run loads accounting customers, filters them, and then for those whose
            ''' number starts with the id header, copies a changed on-credit-hold flag to the
            ''' matching shop customer. It returns DefaultStatus when nothing changed,
            ''' TRANSFER_FAILED if any update failed, and otherwise SUCCESSFUL_WITH_WARNING when
            ''' updates were made.
            ''' </summary>
            Protected Overrides Function RunReverseTransfer(ByRef pwProgressWindow As ProgressWindow, ByRef FormProgressBar As System.Windows.Forms.ProgressBar, ByRef lblStatusLabel As System.Windows.Forms.ToolStripStatusLabel, DefaultStatus As TransferStatus) As TransferStatus
                Dim eRunStatus As TransferStatus = DefaultStatus
                ' When reverse transfer is switched off in the cart options, the incoming status
                ' is returned unchanged and no work is done.
                If Not VALRALIA_OPTIONS.ShoppingCart.Current.Customers.reverse_transfer Then
                    Return eRunStatus
                End If
                Try

                    pwProgressWindow.Reset()
                    pwProgressWindow.ProcessName.Text = "Transferring Accounting Customers to Database"
                    Dim oParams As New GECustomerParams
                    oParams.ProgramDataPath = VALRALIA_TEMP_PATH
                    oParams.Header = VALRALIA_OPTIONS.Accounting.Current.General.id_header
                    oParams.GetIDsOnly = False


                    Try
                        ' The accounting list is loaded only once and cached in
                        ' _AccountingCustomers, so repeated runs reuse it. A load error aborts the
                        ' whole reverse transfer.
                        If IsNothing(_AccountingCustomers) Then
                            pwProgressWindow.ProcessTask.Text = "Loading Customers from " & _ConnectedAccountingProduct.AccountingName
                            _AccountingCustomers = _ConnectedAccountingProduct.GetCustomers(oParams)
                            Application.DoEvents()
                        End If
                    Catch ex As Exception
                        _LogErrors.AddGenericError(Nothing, Me.GetType().Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.Critical, "Unhandled Error retrieving customer list from MYOB, cannot transfer customers")
                        Return TransferStatus.TRANSFER_FAILED
                    End Try

                    Dim lCustomers As List(Of GECustomerEntity) = _AccountingCustomers

                    ' The cached list is replaced by the filtered result built in the loop below,
                    ' so later readers of _AccountingCustomers see only the customers that pass
                    ' the filters.
                    _AccountingCustomers = New List(Of GECustomerEntity)
                    'Note, you can have a temp list of Customers for filtering and then move it back into the class
                    Dim lClearedCustomers As New List(Of GECustomerEntity)

                    For Each clCustomer As GECustomerEntity In lCustomers

                        ' A failure on one customer is logged, and that customer is left out of
                        ' _AccountingCustomers. If the failure comes after the header check, the
                        ' customer stays in lClearedCustomers.
                        Try

                            ' Header match is case-insensitive on the trimmed number. For example,
                            ' header "web" and number " web123" give "WEB123", whose first three
                            ' characters "WEB" match. Cleared customers are chosen before, and
                            ' separately from, the filters below.
                            If Left(clCustomer.entity_number.ToUpper.Trim, Len(VALRALIA_OPTIONS.Accounting.Current.General.id_header)) = VALRALIA_OPTIONS.Accounting.Current.General.id_header.ToUpper Then
                                lClearedCustomers.Add(clCustomer)
                            End If

                            ' Null emails become empty strings so the Trim calls in the email test
                            ' cannot throw.
                            If IsNothing(clCustomer.customer_email) Then
                                clCustomer.customer_email = ""
                            End If
                            If IsNothing(clCustomer.billing_email) Then
                                clCustomer.billing_email = ""
                            End If

                            ' bIsIndividual is always True here, so each test below reads as "skip
                            ' this customer when the condition is true".
                            Dim bIsIndividual As Boolean = True
                            If bIsIndividual = Not clCustomer.active Then Continue For
                            ' A customer is skipped only when both emails are blank after
                            ' trimming; one address is enough to keep it.
                            If bIsIndividual = ((clCustomer.customer_email.Trim.Length + clCustomer.billing_email.Trim.Length) = 0) Then Continue For
                            ' Only customers whose trimmed, upper-cased number equals "*NONE" get
                            ' past this test. For example, "*none " passes, while "WEB123" is
                            ' skipped.
                            If bIsIndividual = (clCustomer.entity_number.ToUpper.Trim <> "*NONE") Then Continue For
                            ' With no first name, the customer is kept only if its first contact
                            ' has a non-blank first name. With a first name, it is kept directly.
                            If bIsIndividual = IsNothing(clCustomer.first_name) Then
                                If IsNothing(clCustomer.contacts) OrElse
                                   clCustomer.contacts.Count = 0 OrElse
                                   IsNothing(clCustomer.contacts(0).first_name) OrElse
                                   clCustomer.contacts(0).first_name.Trim().Length = 0 Then
                                    Continue For
                                End If
                                _AccountingCustomers.Add(clCustomer)
                            Else
                                _AccountingCustomers.Add(clCustomer)
                            End If

                        Catch ex As Exception
                            _LogErrors.AddGenericError(ex, Me.GetType().Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.High, "Unhandled error filtering customer")
                        End Try

                    Next
                    'load the hold status

                    If lClearedCustomers.Count > 0 Then

                        'create a connection to load current customers.
                        pwProgressWindow.ProcessTask.Text = "Loading Customers from Database"
                        Application.DoEvents()

                        ' Loads every shop customer, not just those with orders, so each cleared
                        ' accounting customer can be matched.
                        Dim lSiteCustomers As List(Of GECustomerEntity) = getCustomerList(New GECustomerParams With {.SyncAllCustomers = True, .Header = VALRALIA_OPTIONS.Accounting.Current.General.id_header})
                        pwProgressWindow.ResetValues()
                        ' The bar is sized to the cleared list. The loop does not count customers
                        ' that have no shop match, so the total may not be reached.
                        pwProgressWindow.ProcessTaskProgressBar.Maximum = lClearedCustomers.Count

                        'update the list for on credit hold status

                        For Each clUpdateCustomer As GECustomerEntity In lClearedCustomers
                            ' A cancel ends the loop and returns the run status recorded so
                            ' far.
                            If bolGlobalCancel Then Return eRunStatus

                            pwProgressWindow.ProcessTask.Text = "Updating On Credit Hold Status [" & clUpdateCustomer.entity_number & "]"
                            Application.DoEvents()

                            ' Matches on an exact, case-sensitive entity_number compare. A
                            ' customer with no shop match is passed over without touching any
                            ' counter.
                            Dim clSiteCustomer As GECustomerEntity = lSiteCustomers.Find(Function(c) c.entity_number = clUpdateCustomer.entity_number)
                            If Not IsNothing(clSiteCustomer) Then

                                ' Only a differing flag causes a shop write. An equal flag counts
                                ' as skipped.
                                If clSiteCustomer.on_credit_hold <> clUpdateCustomer.on_credit_hold Then

                                    clSiteCustomer.on_credit_hold = clUpdateCustomer.on_credit_hold
                                    If UpdateOnHoldStatus(clSiteCustomer) Then
                                        pwProgressWindow.Succeeded += 1
                                        ' A successful write moves SUCCESSFUL to
                                        ' SUCCESSFUL_WITH_WARNING. Once FAILED is set, later
                                        ' successes do not change it, because this line only moves
                                        ' the status up from SUCCESSFUL.
                                        If eRunStatus = TransferStatus.TRANSFER_SUCCESSFUL Then eRunStatus = TransferStatus.TRANSFER_SUCCESSFUL_WITH_WARNING
                                    Else
                                        pwProgressWindow.Failed += 1
                                        ' Any single failed update marks the whole run failed, but
                                        ' the loop goes on with the remaining customers.
                                        eRunStatus = TransferStatus.TRANSFER_FAILED
                                    End If

                                Else
                                    pwProgressWindow.Skipped += 1
                                    Continue For
                                End If

                            End If

                        Next

                    End If


                    Return eRunStatus

                Catch ex As Exception
                    _LogErrors.AddGenericError(ex, Me.GetType().Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.Critical, "Unhandled Error")
                    Return TransferStatus.TRANSFER_FAILED
                End Try
            End Function

            ''' <summary>
            ''' Credit hold is applied by changing the customer's user role through the WordPress
            ''' connection, not the WooCommerce one. Returning Nothing from a Boolean function
            ''' yields False, so an exception reads as a failed update.
            ''' </summary>
            Protected Overridable Function UpdateOnHoldStatus(clWebsiteCustomer As GECustomerEntity) As Boolean
                Try
                    Dim ocustomer As New UnifiedShoppingCarts.WooCommerce.Customer
                    ocustomer._WooCommerceService = WooCommerceConnection._WordpressConnection
                    Return ocustomer.UpdateUserRole(clWebsiteCustomer, _LogErrors)
                Catch ex As Exception
                    Return Nothing
                End Try
            End Function

        End Class

        ''' <summary>
        ''' Reads shop product categories and creates or updates them from accounting departments.
        ''' </summary>
        Public Class TransferDepartments
            Inherits Valralia.GenericTransfers.TransferDepartments
            Public MGConnection As clsMagneto
            Public Sub New()
            End Sub
            Public Overrides ReadOnly Property IsEnabled As Boolean
                Get
                    Return VALRALIA_OPTIONS.Transfers.enable_departments
                End Get
            End Property
            ''' <summary>
            ''' Fetches every product category from the shop. Nothing comes back on error.
            ''' </summary>
            Protected Overrides Function GetProductCategoryItems(bUseCategoryCache As Boolean) As List(Of GEDepartment)

                Try
                    Dim woocatinst As New UnifiedShoppingCarts.WooCommerce.ProductCategory()
                    woocatinst._WooCommerceService = WooCommerceConnection._WooCommerceConnection
                    Return woocatinst.getItems(_LogErrors)
                Catch ex As Exception
                    _LogErrors.AddGenericError(ex, Me.GetType().Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.Critical, "Unhandled Error loading Departments")
                    Return Nothing
                End Try

            End Function
            ''' <summary>
            ''' Looks up a mapped category number for a shop category id in varCategoryIDList. Each
            ''' entry is "shopId,category-N". It returns -1 for a mapping marked skip, the numeric
            ''' value for a match, and 0 when there is no match or an error occurs.
            ''' </summary>
            Public Function GetMyobCategoryID(WoocommereCategoryID As String) As Integer
                Try
                    ' The first entry whose first field equals the id wins, so later duplicates
                    ' are ignored.
                    For Each strMapping As String In varCategoryIDList
                        Dim varCats() As String = strMapping.Split(",")
                        If varCats(0) = WoocommereCategoryID Then
                            Dim strCategory As String = clCommon.Chop(varCats(1).Replace("category-", ""))
                            If strCategory = "skip" Then
                                Return -1
                            Else
                                ' Val reads the leading number. For example, "12,category-5" gives
                                ' 5 for id "12", and a second field with no leading digits gives
                                ' 0.
                                Return Val(clCommon.Chop(varCats(1).Replace("category-", "")))
                            End If
                        End If
                        Application.DoEvents()
                    Next
                    Return 0
                Catch ex As Exception
                    Return 0
                End Try
            End Function

            Protected Overrides Function AddItem(clDepartment As GEDepartment, rstRecordset As ADODB.Recordset, ByRef MYSQLDB As clsDatabase) As Boolean
                ' Every department add is routed to AddGenericItem.
                Return AddGenericItem(clDepartment, rstRecordset, MYSQLDB)
            End Function

            ''' <summary>
            ''' Creates or updates a shop category for an accounting department. A failed id lookup
            ''' cancels the whole transfer. When existing departments are set to be kept, a category
            ''' already in the shop is left as is.
            ''' </summary>
            Protected Overrides Function AddGenericItem(clDepartment As GEDepartment, oldrstRecordset As ADODB.Recordset, ByRef MYSQLDB As clsDatabase) As Boolean

                Try
                    Try
                        Dim clProductCategory As New UnifiedShoppingCarts.WooCommerce.ProductCategory
                        clProductCategory._WooCommerceService = WooCommerceConnection._WooCommerceConnection
                        ' Looks up the shop category id linked to the department's own id. 0 means
                        ' none exists yet, and Nothing means the lookup itself failed.
                        Dim iInternalID As Integer? = clProductCategory.getInternalID(clDepartment.internalIdField, _LogErrors)

                        If IsNothing(iInternalID) Then
                            ' A failed lookup sets the global cancel flag, so this one failure
                            ' stops the whole transfer run, not just this department.
                            bolGlobalCancel = True
                            Return False
                        End If

                        Dim department As New GEDepartment

                        With department
                            .internalIdField = iInternalID

                            ' With existing_departments set to "1", a category already in the shop
                            ' (id > 0) counts as done and is not updated.
                            If VALRALIA_OPTIONS.Accounting.Current.Departments.existing_departments = "1" And .internalIdField > 0 Then
                                Return True
                            End If

                            .displayNameField = clDepartment.displayNameField
                            ' The slug is the lower-cased display name passed through MakeSKUSafe,
                            ' trimmed, with each space turned into an underscore.
                            .slug = clCommon.MakeSKUSafe(.displayNameField.ToLower).Trim.Replace(" ", "_")
                            ' The source department's id is stored as the external id, which is
                            ' what getInternalID matches on in later runs.
                            .externalIdField = clDepartment.internalIdField
                        End With


                        ' An id of 0 tells SaveRecord to create a new category; any other id
                        ' updates the existing one.
                        Return clProductCategory.SaveRecord(department, (department.internalIdField = 0), _LogErrors)

                    Catch ex As Exception
                        _LogErrors.AddGenericError(ex, Me.GetType().Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.High, "Unhandled Error")
                        Return False
                    End Try
                Catch ex As Exception
                    _LogErrors.AddGenericError(ex, Me.GetType().Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.High, "Unhandled Error")
                    Return False
                End Try

            End Function

            ''' <summary>
            ''' No child cache is kept for this cart, so this reports success without storing
            ''' anything.
            ''' </summary>
            Protected Overrides Function SaveChildrenToCache(clDepartments As List(Of GEDepartment)) As Boolean

                Return True
            End Function
        End Class
        ''' <summary>
        ''' Pushes accounting items to the shop as products, matched by SKU.
        ''' </summary>
        Public Class TransferItems
            Inherits Valralia.GenericTransfers.TransferItems
            Public MGConnection As clsMagneto
            Public sCustomerGroups As Dictionary(Of String, Integer)
            ''' <summary>
            ''' One Product client is kept per TransferItems and reused for every item. Its service
            ''' and FTP connection are set again on each call.
            ''' </summary>
            Protected WebItem As New UnifiedShoppingCarts.WooCommerce.Product
            Public Sub New()
                REGISTRY_KEY = clCommon.RegistryKey
            End Sub
            Public Overrides ReadOnly Property IsEnabled As Boolean
                Get
                    Return VALRALIA_OPTIONS.Transfers.enable_items
                End Get
            End Property
            ''' <summary>
            ''' Returns Nothing: this cart supplies no cached department list.
            ''' </summary>
            Protected Overrides Function getCartCacheDepartments() As List(Of GEDepartment)

                Return Nothing

            End Function
            ''' <summary>
            ''' Fetches every product from the shop, or Nothing on error.
            ''' </summary>
            Protected Overrides Function GetProductItems() As List(Of GEItem)
                Try
                    Dim clProduct As New UnifiedShoppingCarts.WooCommerce.Product
                    clProduct._WooCommerceService = WooCommerceConnection._WooCommerceConnection
                    Return clProduct.getItems(_LogErrors)
                Catch ex As Exception
                    _LogErrors.AddGenericError(ex, Me.GetType().Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.High, "Unhandled error getting products")
                    Return Nothing
                End Try
            End Function

            ''' <summary>
            ''' Adds an item to the website
            ''' </summary>
            ''' <param name="clItem">GEIteme entity item from GenericTransfer module</param>
            ''' <param name="MySQLDB">A referenc to the main database</param>
            ''' <param name="MyFTPControl">An FTP object</param>
            ''' <param name="oParams">GEItemParams object</param>
            ''' <param name="FormProgressBar">Progressbar passed from the MainForm</param>
            ''' <param name="lblStatusLabel">StaustLable from the MainForm</param>
            ''' <param name="intRunNumber">Default is 1. This can be passed in when the function is run in a loop.</param>
            ''' <returns>Boolean</returns>
            ''' <remarks>
            ''' </remarks>
            Protected Overrides Function AddGenericItem(clItem As GEItem, ByRef MySQLDB As clsDatabase, ByRef MyFTPControl As clsFTP, oParams As GEItemParams, ByRef FormProgressBar As System.Windows.Forms.ProgressBar, ByRef lblStatusLabel As System.Windows.Forms.ToolStripStatusLabel, Optional intRunNumber As Integer = 1) As Boolean
                Try
                    Dim bolIsNewRecord = True
                    WebItem._WooCommerceService = WooCommerceConnection._WooCommerceConnection
                    ' The shop product with this SKU decides between creating and updating. Its id
                    ' is written into clItem.externalIdField, overwriting any earlier value.
                    clItem.externalIdField = WebItem.getInternalID("", clItem.sku, _LogErrors)
                    If Not IsNothing(clItem.externalIdField) Then
                        ' If the lookup returns Nothing, the item is treated as new. For example,
                        ' "0" means create, while "57" means update product 57.
                        bolIsNewRecord = (Val(clItem.externalIdField) = 0)
                    End If
                    ' The FTP connection is passed to the client for the save.
                    WebItem.FTPConnection = MyFTPControl
                    Return WebItem.SaveRecord(clItem, bolIsNewRecord, oParams, _LogErrors)
                Catch ex As Exception
                    _LogErrors.AddGenericError(ex, Me.GetType().Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.High, "Unhandled Error, Item: " & clItem.sku)
                    Return False
                End Try
            End Function

            ''' <summary>
            ''' Reports success without making any shop call.
            ''' </summary>
            Public Overrides Function ActivateProducts(oParams As GEItemParams, ByRef pwProgressWindow As ProgressWindow) As Boolean
                Return True
            End Function


            Protected Overrides Function AddItem(gcItem As GEItem, rstRecordset As Recordset, ByRef MySQLDB As clsDatabase, oParams As GEItemParams, ByRef MyFTPControl As clsFTP, ByRef pwProgressWindow As ProgressWindow, ByRef FormProgressBar As System.Windows.Forms.ProgressBar, ByRef lblStatusLabel As System.Windows.Forms.ToolStripStatusLabel, Optional intRunNumber As Integer = 1) As Boolean


            End Function
            ''' <summary>
            ''' Returns True without caching anything.
            ''' </summary>
            Protected Overrides Function SaveChildrenToCache(clDepartments As List(Of RalleBex.Tables.GenericEntites.GEItem)) As Boolean

                Return True
            End Function
        End Class
        ''' <summary>
        ''' Only the enabled switch is overridden; all other pricing behaviour comes from the base
        ''' class.
        ''' </summary>
        Public Class TransferPricing
            Inherits Valralia.GenericTransfers.TransferPricing

            Public Sub New()
            End Sub

            Public Overrides ReadOnly Property IsEnabled As Boolean
                Get
                    Return VALRALIA_OPTIONS.Transfers.enable_pricing
                End Get
            End Property
        End Class
        ''' <summary>
        ''' Reads shop orders for import and sets each order's status after it is transferred.
        ''' </summary>
        Public Class TransferSales
            Inherits Valralia.GenericTransfers.TransferSales
            ''' <summary>
            ''' Holds the comma-separated order statuses to fetch, copied once from the options when
            ''' the object is built.
            ''' </summary>
            Protected WOOCOMMERCE_ORDER_STATUS As String = ""
            Public Sub New()

                WOOCOMMERCE_ORDER_STATUS = VALRALIA_OPTIONS.ShoppingCart.Woocommerce.Sales.order_status
                ' Pairs each fetch status with the transferred status at the same position, and
                ' falls back to the first transferred status when that list is shorter. For
                ' example, "processing,on-hold" with "completed" maps both to completed.
                Dim order_status() As String = WOOCOMMERCE_ORDER_STATUS.Split(",")
                Dim transferred_status() As String = VALRALIA_OPTIONS.ShoppingCart.Woocommerce.Sales.transferred_status.Split(",")
                ' Any exception while building the map is swallowed, so pairs added before the
                ' failure stay and the rest are missing.
                Try
                    For i As Integer = 0 To order_status.Count - 1
                        If transferred_status.Count >= i + 1 Then
                            nvcOrderStatusLink.Add(order_status(i).Trim(), transferred_status(i).Trim())
                        Else
                            nvcOrderStatusLink.Add(order_status(i).Trim(), transferred_status(0).Trim())
                        End If
                    Next
                Catch ex As Exception

                End Try
            End Sub

            Public Overrides ReadOnly Property IsEnabled As Boolean
                Get
                    Return VALRALIA_OPTIONS.Transfers.enable_sales
                End Get
            End Property

            ''' <summary>
            ''' Fetches orders in the configured statuses, sending the first letter of the id header
            ''' upper-cased, as getCustomersWithSales does.
            ''' </summary>
            Protected Overrides Function getSaleList(oSurchargeItemList As List(Of RalleBex.Tables.GenericEntites.GEItem)) As List(Of RalleBex.Tables.GenericEntites.GESale)
                Try

                    Dim sHeader As String = UCase(Left(VALRALIA_OPTIONS.Accounting.Current.General.id_header, 1))
                    Dim oSaleParams As New GESaleParams()
                    oSaleParams.SaleStatus = WOOCOMMERCE_ORDER_STATUS
                    oSaleParams.Header = sHeader
                    ' Tells the order client whether quantity breaks are treated as product
                    ' variations.
                    oSaleParams.UseVariations = VALRALIA_OPTIONS.ShoppingCart.Current.Items.qty_breaks_are_variations
                    Dim oClient As New UnifiedShoppingCarts.WooCommerce.Order()
                    oClient._WooCommerceService = WooCommerceConnection._WooCommerceConnection
                    Return oClient.getItems(oSaleParams, _LogErrors)

                Catch ex As Exception
                    _LogErrors.AddGenericError(ex, Me.GetType().Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.High, "Unhandled error getting sales")
                    Return Nothing
                End Try
            End Function
            ''' <summary>
            ''' Writes a new status to a shop order. It returns False on error and names the order's
            ''' document number in the log.
            ''' </summary>
            Protected Overrides Function UpdateSaleStatus(clSale As GESale, sStatus As String) As Boolean

                Try
                    Dim oClient As New UnifiedShoppingCarts.WooCommerce.Order()
                    oClient._WooCommerceService = WooCommerceConnection._WooCommerceConnection


                    ' A fresh sale carrying only the order id and the new status is sent, and it
                    ' is saved as an existing record.
                    Dim clNewSale As New GESale()
                    clNewSale.internal_id = clSale.internal_id
                    clNewSale.sale_status = sStatus
                    Return oClient.SaveRecord(clNewSale, False, _LogErrors)

                Catch ex As Exception
                    _LogErrors.AddGenericError(ex, Me.GetType().Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.High, "Unhandled error updating order status", "Order: " & clSale.document_number)
                    Return False
                End Try

            End Function

        End Class
        ''' <summary>
        ''' Pushes stock levels to shop products and their variations, and reads the shop product
        ''' list for comparison.
        ''' </summary>
        Public Class TransferStock
            Inherits Valralia.GenericTransfers.TransferStock
            Public Sub New()
                REGISTRY_KEY = clCommon.RegistryKey
            End Sub
            Public Overrides ReadOnly Property IsEnabled As Boolean
                Get
                    Return VALRALIA_OPTIONS.Transfers.enable_stock
                End Get
            End Property
            ''' <summary>
            ''' Saves stock for each variation and counts successes and failures. It returns
            ''' SUCCESSFUL for an empty list, FAILED if any save fails or the run is cancelled, and
            ''' otherwise SUCCESSFUL_WITH_WARNING.
            ''' </summary>
            Public Overrides Function UpdateChildStockLevels(ByRef pwProgressWindow As ProgressWindow, clProductsToUpdate As List(Of GEItem), ByRef FormProgressBar As System.Windows.Forms.ProgressBar, ByRef lblStatusLabel As System.Windows.Forms.ToolStripStatusLabel) As TransferStatus
                Try

                    ' The "no records" text is shown before the count check and is replaced below
                    ' when there is work to do.
                    pwProgressWindow.ProcessTask.Text = "Updating child stock levels...(no records to update)"
                    Application.DoEvents()
                    If clProductsToUpdate.Count = 0 Then Return TransferStatus.TRANSFER_SUCCESSFUL

                    Dim eRunStatus As TransferStatus = TransferStatus.TRANSFER_SUCCESSFUL_WITH_WARNING
                    ' Both stock methods send stock on hand to the website and reuse the cart's
                    ' variation option.
                    Dim oParams As New GEItemParams With {.qty_stock_on_hand = QuantityStockOnHandOptions.SendSOHToWebsite, .qty_breaks_are_variations = VALRALIA_OPTIONS.ShoppingCart.Current.Items.qty_breaks_are_variations}

                    pwProgressWindow.ProcessTask.Text = "Updating child stock levels...(" & clProductsToUpdate.Count & " records)"
                    Application.DoEvents()

                    Dim client As New UnifiedShoppingCarts.WooCommerce.Product
                    client._WooCommerceService = WooCommerceConnection._WooCommerceConnection

                    pwProgressWindow.ProcessTaskProgressBar.Maximum = clProductsToUpdate.Count

                    For Each clItem As GEItem In clProductsToUpdate
                        pwProgressWindow.ProcessTask.Text = "Updating child stock level (" & clItem.sku & ")"
                        Application.DoEvents()

                        ' A failed variation is logged with its SKU and counted, and the loop
                        ' continues with the next item.
                        If Not client.SaveVariation(clItem, oParams) Then
                            eRunStatus = TransferStatus.TRANSFER_FAILED
                            _LogErrors.AddGenericError(Nothing, Me.GetType().Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.High, "Unable to save variation", clItem.sku)
                            pwProgressWindow.Failed += 1
                        Else
                            pwProgressWindow.Succeeded += 1
                        End If

                        ' Cancel is checked after each save, so the current item finishes before
                        ' the run returns FAILED.
                        If bolGlobalCancel Then
                            Return TransferStatus.TRANSFER_FAILED
                        End If
                    Next

                    pwProgressWindow.ProcessTask.Text = "Updating child stock levels......(Finished " & clProductsToUpdate.Count & " records) "
                    Application.DoEvents()

                    Return eRunStatus

                Catch ex As Exception
                    _LogErrors.AddGenericError(ex, Me.GetType().Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.High, "Unhandled error updating child stock items")
                    Return TransferStatus.TRANSFER_FAILED
                End Try

            End Function
            ''' <summary>
            ''' Works like UpdateChildStockLevels but saves whole products and reports progress on
            ''' the main form's status label instead of the progress window's task text.
            ''' </summary>
            Public Overrides Function UpdateProductStockLevels(ByRef pwProgressWindow As ProgressWindow, clProductsToUpdate As List(Of GEItem), ByRef FormProgressBar As System.Windows.Forms.ProgressBar, ByRef lblStatusLabel As System.Windows.Forms.ToolStripStatusLabel) As TransferStatus
                Try

                    lblStatusLabel.Text = "Updating product stock levels...(no records to update)"
                    Application.DoEvents()
                    If clProductsToUpdate.Count = 0 Then Return TransferStatus.TRANSFER_SUCCESSFUL

                    Dim eRunStatus As TransferStatus = TransferStatus.TRANSFER_SUCCESSFUL_WITH_WARNING
                    Dim oParams As New GEItemParams With {.qty_stock_on_hand = QuantityStockOnHandOptions.SendSOHToWebsite, .qty_breaks_are_variations = VALRALIA_OPTIONS.ShoppingCart.Current.Items.qty_breaks_are_variations}


                    lblStatusLabel.Text = "Updating product stock levels...(" & clProductsToUpdate.Count & " records)"
                    Application.DoEvents()

                    Dim client As New UnifiedShoppingCarts.WooCommerce.Product
                    client._WooCommerceService = WooCommerceConnection._WooCommerceConnection

                    pwProgressWindow.ProcessTaskProgressBar.Maximum = clProductsToUpdate.Count

                    For Each clItem As GEItem In clProductsToUpdate
                        lblStatusLabel.Text = "Updating product stock level (" & clItem.sku & ")"
                        Application.DoEvents()

                        ' Products are always saved as existing records (isNew False), so this
                        ' path updates products and does not create them.
                        If Not client.SaveRecord(clItem, False, oParams, _LogErrors) Then
                            eRunStatus = TransferStatus.TRANSFER_FAILED
                            pwProgressWindow.Failed += 1
                        Else
                            pwProgressWindow.Succeeded += 1
                        End If

                        If bolGlobalCancel Then
                            Return TransferStatus.TRANSFER_FAILED
                        End If
                    Next

                    lblStatusLabel.Text = "Updating product stock levels......(Finished " & clProductsToUpdate.Count & " records) "
                    Application.DoEvents()

                    Return eRunStatus

                Catch ex As Exception
                    _LogErrors.AddGenericError(ex, Me.GetType().Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.High, "Unhandled error updating stock items")
                    Return TransferStatus.TRANSFER_FAILED
                End Try

            End Function

            ''' <summary>
            ''' Fetches the full shop product list to compare against the items passed in, or
            ''' Nothing on error.
            ''' </summary>
            Protected Overrides Function GetProductStockItems(clItemList As List(Of RalleBex.Tables.GenericEntites.GEItem)) As List(Of RalleBex.Tables.GenericEntites.GEItem)

                Try

                    Dim client As New UnifiedShoppingCarts.WooCommerce.Product
                    client._WooCommerceService = WooCommerceConnection._WooCommerceConnection
                    Return client.getItems(_LogErrors)

                Catch ex As Exception
                    _LogErrors.AddGenericError(ex, Me.GetType().Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.High, "Unhandled error getting stock items")
                    Return Nothing
                End Try

            End Function
        End Class
        ''' <summary>
        ''' Uses the base tax transfer unchanged apart from its enabled switch.
        ''' </summary>
        Public Class TransferTax
            Inherits Valralia.GenericTransfers.TransferTax

            Public Sub New()
            End Sub
            ''' <summary>
            ''' Hands straight to the base implementation with the same arguments.
            ''' </summary>
            Public Overrides Function RunFunction(ByRef pwProgressWindow As ProgressWindow, ByRef FormProgressBar As System.Windows.Forms.ProgressBar, ByRef lblStatusLabel As System.Windows.Forms.ToolStripStatusLabel) As TransferStatus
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
