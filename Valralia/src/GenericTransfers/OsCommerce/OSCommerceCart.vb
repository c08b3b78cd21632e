' Connects the generic transfer framework to an OsCommerce web store. OSCommerceCart hands out one
' nested transfer class for each data area. Each of those builds UnifiedShoppingCarts.OsCommerce
' table objects on the inherited MYSQLDB connection, with the table prefix read from the
' OsCommerce connection options. Reads go through each table's getItems or GetTaxClasses with the
' shared _LogErrors collector, and writes go through SaveRecord, Store, setStatus or SetStock.
' Most methods catch exceptions and report them as Nothing, False or a Faulted status.
' TransferSales reads its order-status settings in its constructor, so VALRALIA_OPTIONS must be
' loaded before getSaleClass is read.
Imports ADODB
Imports System.Windows.Forms
Imports UnifiedShoppingCarts
Imports RalleBex
Imports RalleBex.Tables
Imports RalleBex.Tables.GenericEntites

Namespace GenericTransfers.OsCommerce
    ''' <summary>
    ''' Each get property builds a new transfer object on every read, so any state a transfer object
    ''' gathers lives only in the instance the caller keeps, not in the cart.
    ''' </summary>
    Public Class OSCommerceCart : Inherits GenericCart
        Public Overrides ReadOnly Property getDepartmentClass As Valralia.GenericTransfers.TransferDepartments
            Get
                Return New TransferDepartments
            End Get
        End Property

        Public Overrides ReadOnly Property getCustomerClass As Valralia.GenericTransfers.TransferCustomers
            Get
                Return New TransferCustomers
            End Get
        End Property

        Public Overrides ReadOnly Property getPricingClass As Valralia.GenericTransfers.TransferPricing
            Get
                Return New TransferPricing
            End Get
        End Property

        Public Overrides ReadOnly Property getTaxClass As Valralia.GenericTransfers.TransferTax
            Get
                Return New TransferTax
            End Get
        End Property

        Public Overrides ReadOnly Property getItemClass As Valralia.GenericTransfers.TransferItems
            Get
                Return New TransferItems
            End Get
        End Property
        ''' <summary>
        ''' No manufacturer transfer exists for this cart, so any caller of this property receives
        ''' Nothing instead of a transfer object.
        ''' </summary>
        Public Overrides ReadOnly Property getManufacturerClass As TransferManufacturers
            Get
                Return Nothing
            End Get
        End Property

        Public Overrides ReadOnly Property getSaleClass As Valralia.GenericTransfers.TransferSales
            Get
                Return New TransferSales
            End Get
        End Property

        Public Overrides ReadOnly Property getStockClass As Valralia.GenericTransfers.TransferStock
            Get
                Return New TransferStock
            End Get
        End Property
        ''' <summary>
        ''' Sets the inherited logo and cart-type fields after the base constructor has run, marking
        ''' this cart as the OsCommerce type.
        ''' </summary>
        Public Sub New()
            MyBase.New
            _CartLogo = My.Resources.cart_oscommerce
            _CartType = UnifiedShoppingCarts.clsGECartRegistryUpgrades.ShoppingCartTypes.OsCommerce
        End Sub

        ''' <summary>
        ''' Customer transfer for os_customer. It lists website customers that have no external_id
        ''' yet and writes the external_id back once one is known.
        ''' </summary>
        Class TransferCustomers : Inherits Valralia.GenericTransfers.TransferCustomers

            Public Sub New()
                MyBase.New
                REGISTRY_KEY = modTransfer.clCommon.RegistryKey
            End Sub
            Public Overrides ReadOnly Property IsEnabled As Boolean
                Get
                    Return modTransfer.VALRALIA_OPTIONS.Transfers.enable_customers
                End Get
            End Property
            ''' <summary>
            ''' The oCustomerParams argument is not used. A fresh GECustomerParams is built whose
            ''' only criterion is an empty external_id, so only unlinked customers are requested. On
            ''' any exception a Critical entry is logged and Nothing is returned.
            ''' </summary>
            Protected Overloads Overrides Function getCustomerList(oCustomerParams As GECustomerParams) As List(Of GECustomerEntity)
                Try

                    Dim clWebsiteCustomerTable As New UnifiedShoppingCarts.OsCommerce.os_customer(modTransfer.VALRALIA_OPTIONS.ShoppingCart.OsCommerce.GetConnectionOpt.table_prefix) With {._ConnectedDatabase = Me.MYSQLDB}

                    Dim cParams As New GECustomerParams
                    cParams.Criteria.Add(" external_id = ''")
                    Return clWebsiteCustomerTable.getItems(cParams, _LogErrors)
                Catch ex As Exception
                    _LogErrors.AddGenericError(ex, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name,
                                                ErrorSeverity.Critical, "Unhandled error getting customers", "")
                    Return Nothing
                End Try

            End Function
            ''' <summary>
            ''' Stores an os_customer that carries only customers_id, converted from internal_id
            ''' with CInt, and external_id. Any exception, including CInt failing on a non-numeric
            ''' internal_id, makes this return False.
            ''' </summary>
            Protected Overloads Overrides Function setCustomerID(clWebsiteCustomerRecord As GECustomerEntity) As Boolean
                Try
                    Dim wbWrittenInfo As New UnifiedShoppingCarts.OsCommerce.os_customer(modTransfer.VALRALIA_OPTIONS.ShoppingCart.OsCommerce.GetConnectionOpt.table_prefix) With {
                        ._ConnectedDatabase = MYSQLDB, .customers_id = CInt(clWebsiteCustomerRecord.internal_id), .external_id = clWebsiteCustomerRecord.external_id
                    }
                    Return wbWrittenInfo.Store(False, "", False)

                Catch ex As Exception
                    Return False
                End Try
            End Function
        End Class

        ''' <summary>
        ''' Department transfer that reads and writes os_category rows for GEDepartment records.
        ''' </summary>
        Class TransferDepartments : Inherits Valralia.GenericTransfers.TransferDepartments
            Public MGConnection As clsMagneto
            Public Sub New()

            End Sub
            Public Overrides ReadOnly Property IsEnabled As Boolean
                Get
                    Return modTransfer.VALRALIA_OPTIONS.Transfers.enable_departments
                End Get
            End Property
            ''' <summary>
            ''' Passes an empty GEItemParams, adding no criteria of its own. bUseCategoryCache is
            ''' not consulted. On failure it logs a Major entry and returns Nothing.
            ''' </summary>
            Protected Overrides Function GetProductCategoryItems(bUseCategoryCache As Boolean) As List(Of GEDepartment)
                Try
                    Dim sParams As GEItemParams = New GEItemParams
                    Dim clProductCategories As New UnifiedShoppingCarts.OsCommerce.os_category(modTransfer.VALRALIA_OPTIONS.ShoppingCart.OsCommerce.GetConnectionOpt.table_prefix) With {
                        ._ConnectedDatabase = MYSQLDB
                    }
                    Return clProductCategories.getItems(sParams, _LogErrors)
                Catch ex As Exception
                    _LogErrors.AddGenericError(ex, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, _
                                               ErrorSeverity.Major, "Unhandled Error loading Departments", "")
                    Return Nothing
                End Try
            End Function
            ''' <summary>
            ''' Delegates to AddGenericItem, which does not read the recordset it receives.
            ''' </summary>
            Protected Overrides Function AddItem(clDepartment As GEDepartment, rstRecordset As ADODB.Recordset, ByRef MYSQLDB As Tables.clsDatabase) As Boolean
                Return AddGenericItem(clDepartment, rstRecordset, MYSQLDB)
            End Function
            ''' <summary>
            ''' Saves the department through os_category.SaveRecord. The second argument is True
            ''' only when externalIdField is 0: 0 gives True and 17 gives False. The
            ''' existing-departments behaviour comes from the accounting options.
            ''' </summary>
            Protected Overrides Function AddGenericItem(ByVal clDepartment As GEDepartment, ByVal oldrstRecordset As Recordset, ByRef MYSQLDB As Tables.clsDatabase) As Boolean
                Try
                    Try
                        Dim clNewRecord As New UnifiedShoppingCarts.OsCommerce.os_category(modTransfer.VALRALIA_OPTIONS.ShoppingCart.OsCommerce.GetConnectionOpt.table_prefix) With {._ConnectedDatabase = MYSQLDB}
                        Dim sParams As New GEDepartmentParams
                        ' Val turns the stored option into a number before the cast, so "2"
                        ' becomes 2 and a non-numeric setting such as "abc" becomes 0.
                        sParams.ExistingCategories = CType(Val(modTransfer.VALRALIA_OPTIONS.Accounting.Current.Departments.existing_departments), ExistingCategoryOptions)

                        Return clNewRecord.SaveRecord(clDepartment, CBool(clDepartment.externalIdField = 0), sParams, _LogErrors)

                    Catch ex As Exception
                        _LogErrors.AddGenericError(ex, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name,
                                                  ErrorSeverity.Major, "Unhandled Error", "")
                        Return False
                    End Try

                Catch ex As Exception
                    _LogErrors.AddGenericError(ex, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, _
                                                ErrorSeverity.Major, "Unhandled Error", "")
                    Return False
                End Try

            End Function
        End Class

        ''' <summary>
        ''' Product transfer for os_product. It reads website products and saves accounting items
        ''' through a single reused os_product instance.
        ''' </summary>
        Class TransferItems : Inherits Valralia.GenericTransfers.TransferItems

            Public MGConnection As clsMagneto
            Public sCustomerGroups As Dictionary(Of String, Integer)

            ''' <summary>
            ''' Built once per TransferItems with the table prefix read when the object is created.
            ''' AddGenericItem reassigns its _ConnectedDatabase on every call, so the same instance
            ''' serves every saved item.
            ''' </summary>
            Protected WebItem As New UnifiedShoppingCarts.OsCommerce.os_product(modTransfer.VALRALIA_OPTIONS.ShoppingCart.OsCommerce.GetConnectionOpt.table_prefix)

            Public Sub New()
                MyBase.New
                REGISTRY_KEY = modTransfer.clCommon.RegistryKey
            End Sub
            Public Overrides ReadOnly Property IsEnabled As Boolean
                Get
                    Return modTransfer.VALRALIA_OPTIONS.Transfers.enable_items
                End Get
            End Property
            ''' <summary>
            ''' Returns Nothing, so this cart supplies no cached department list.
            ''' </summary>
            Protected Overrides Function getCartCacheDepartments() As List(Of GEDepartment)
                Return Nothing
            End Function


            ''' <summary>
            ''' Reads products with an empty GEItemParams. On failure it logs a Critical entry and
            ''' returns Nothing.
            ''' </summary>
            Protected Overrides Function GetProductItems() As List(Of GEItem)
                Try
                    Dim clProductTable As New UnifiedShoppingCarts.OsCommerce.os_product(modTransfer.VALRALIA_OPTIONS.ShoppingCart.OsCommerce.GetConnectionOpt.table_prefix) With {._ConnectedDatabase = MYSQLDB}
                    Dim sParams As GEItemParams = New GEItemParams
                    Return clProductTable.getItems(sParams, _LogErrors)

                Catch ex As Exception

                    _LogErrors.AddGenericError(ex, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, _
                                               ErrorSeverity.Critical, "Unhandled Error loading products", "")

                    Return Nothing
                End Try
            End Function
            ''' <summary>
            ''' Saves one item with the check-before-writing flag fixed at True. It sets
            ''' UploadThumbnail to False on the caller's oParams before the save. MyFTPControl, the
            ''' progress controls and intRunNumber are not used. On failure it logs a Major entry
            ''' naming the item's sku and returns False.
            ''' </summary>
            Protected Overrides Function AddGenericItem(clItem As GEItem, ByRef MySQLDB As clsDatabase, ByRef MyFTPControl As clsFTP, oParams As GEItemParams, ByRef FormProgressBar As ProgressBar, ByRef lblStatusLabel As ToolStripStatusLabel, Optional intRunNumber As Integer = 1) As Boolean
                Try
                    '2>Import the new record, publishing it to UnifiedCart
                    Dim bCheckBeforeWriting As Boolean = True
                    WebItem._ConnectedDatabase = MySQLDB
                    oParams.UploadThumbnail = False
                    Return WebItem.SaveRecord(clItem, bCheckBeforeWriting, oParams, _LogErrors)

                Catch ex As Exception
                    'log error
                    _LogErrors.AddGenericError(ex, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, _
                                               ErrorSeverity.Major, "Unhandled Error, Item: " & clItem.sku, "")
                    Return False
                End Try

            End Function

            ''' <summary>
            ''' Reports success without changing anything, so product activation does nothing for
            ''' this cart.
            ''' </summary>
            Public Overrides Function ActivateProducts(oParams As GEItemParams, ByRef pwProgressWindow As ProgressWindow) As Boolean
                Return True
            End Function
            Protected Overrides Function AddItem(gcItem As GEItem, rstRecordset As Recordset, ByRef MySQLDB As clsDatabase, oParams As GEItemParams, ByRef MyFTPControl As clsFTP, ByRef pwProgressWindow As ProgressWindow, ByRef FormProgressBar As ProgressBar, ByRef lblStatusLabel As ToolStripStatusLabel, Optional intRunNumber As Integer = 1) As Boolean
            End Function
        End Class

        ''' <summary>
        ''' Only IsEnabled is overridden here, so all pricing behaviour comes from the base
        ''' TransferPricing.
        ''' </summary>
        Class TransferPricing : Inherits Valralia.GenericTransfers.TransferPricing

            Public Overrides ReadOnly Property IsEnabled As Boolean
                Get
                    Return modTransfer.VALRALIA_OPTIONS.Transfers.enable_pricing
                End Get
            End Property

        End Class

        ''' <summary>
        ''' Sales transfer over os_order. It filters orders by configured status ids and writes a
        ''' new status back after transfer.
        ''' </summary>
        Class TransferSales : Inherits Valralia.GenericTransfers.TransferSales
            ''' <summary>
            ''' Comma-separated list of website order-status ids, copied from the sales options in
            ''' the constructor and parsed again in getSaleList.
            ''' </summary>
            Protected oscommerce_ORDER_STATUS As String = ""
            ''' <summary>
            ''' Fills nvcOrderStatusLink by pairing each website status with the transferred status
            ''' at the same position, with both sides trimmed. When order_status is blank it logs a
            ''' Warning and returns, leaving the links empty.
            ''' </summary>
            Public Sub New()
                oscommerce_ORDER_STATUS = VALRALIA_OPTIONS.ShoppingCart.Current.Sales.order_status
                If (oscommerce_ORDER_STATUS = "") Then
                    _LogErrors.AddGenericError(Nothing, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.Warning, "The Order Status does not appear to be set", "")

                    Return
                End If

                ' When the transferred list is shorter, the remaining website statuses fall back
                ' to its first entry. For example, "1, 2, 3" against "4,5" gives 1 to 4, 2 to 5
                ' and 3 to 4.
                Dim sWebsiteStatusList() As String = oscommerce_ORDER_STATUS.Split(","c)
                Dim sTransferredStatusList() As String = (VALRALIA_OPTIONS.ShoppingCart.Current.Sales.transferred_status).Split(","c)
                ' An exception while filling the links ends the loop silently, and the pairs added
                ' before it remain.
                Try

                    For i As Integer = 0 To sWebsiteStatusList.Count - 1 Step 1
                        ' A count of at least i + 1 means index i exists in the transferred list.
                        If sTransferredStatusList.Count >= i + 1 Then
                            nvcOrderStatusLink.Add(sWebsiteStatusList(i).Trim, sTransferredStatusList(i).Trim)
                        Else
                            nvcOrderStatusLink.Add(sWebsiteStatusList(i).Trim, sTransferredStatusList(0).Trim)
                        End If
                    Next
                Catch ex As Exception

                End Try

            End Sub

            Public Overrides ReadOnly Property IsEnabled As Boolean
                Get
                    Return modTransfer.VALRALIA_OPTIONS.Transfers.enable_sales
                End Get
            End Property

            ''' <summary>
            ''' Builds an orders_status IN (...) criterion from the configured ids and loads
            ''' matching os_order rows. oSurchargeItemList is not used. Every failure path logs a
            ''' Major entry and returns Nothing.
            ''' </summary>
            Protected Overrides Function getSaleList(oSurchargeItemList As List(Of GEItem)) As List(Of GESale)

                Try

                    ' Uses only the first character of id_header, upper-cased, so "web" becomes
                    ' "W".
                    Dim sDocHeader As String = UCase(Left(VALRALIA_OPTIONS.Accounting.Current.General.id_header, 1))
                    Dim oParams As GESaleParams = New RalleBex.GESaleParams With {.Header = sDocHeader}
                    Dim clOrdersTable As New UnifiedShoppingCarts.OsCommerce.os_order(modTransfer.VALRALIA_OPTIONS.ShoppingCart.OsCommerce.GetConnectionOpt.table_prefix) With {._ConnectedDatabase = MYSQLDB}

                    ' The constructor assigns the option value here, so these checks reject a
                    ' missing or whitespace-only status before any query is built.
                    If IsNothing(oscommerce_ORDER_STATUS) Then
                        _LogErrors.AddGenericError(Nothing, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.Major, "Unable to load sale list, no order status has been set")

                        Return Nothing
                    ElseIf oscommerce_ORDER_STATUS.Trim.Length = 0 Then
                        _LogErrors.AddGenericError(Nothing, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.Major, "Unable to load sale list, order status is blank")

                        Return Nothing
                    End If
                    Dim sStatusIDs As New List(Of String)
                    ' Each entry is trimmed and parsed as an Integer, and entries that fail are
                    ' dropped. Going back through CStr normalises the text: "2, x, 03" becomes the
                    ' list 2,3.
                    For Each sStatusID As String In oscommerce_ORDER_STATUS.Split(","c)
                        Dim iStatusID As Integer
                        If Integer.TryParse(sStatusID.Trim, iStatusID) Then sStatusIDs.Add(CStr(iStatusID))
                    Next
                    ' Reached when every entry failed to parse, for example "open, paid".
                    If sStatusIDs.Count = 0 Then
                        _LogErrors.AddGenericError(Nothing, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.Major, "Unable to load sale list, order status is not valid")

                        Return Nothing
                    End If
                    ' Criteria may come back as Nothing from a new GESaleParams, so a list is
                    ' created before the status criterion is added.
                    If IsNothing(oParams.Criteria) Then oParams.Criteria = New List(Of String)
                    oParams.Criteria.Add("orders_status IN (" & String.Join(",", sStatusIDs) & ")")
                    ' If the sale options cannot be cast to ShoppingCartOptionsSales, the
                    ' exception is swallowed and FreightIncludesTax keeps the value the new
                    ' GESaleParams started with.
                    Try
                        oParams.FreightIncludesTax = CType(VALRALIA_OPTIONS.ShoppingCart.OsCommerce.GetSaleOpt, UnifiedShoppingCarts.RegOptions.ShoppingCartOptions.ShoppingCartOptionsSales).freight_includes_tax
                    Catch ex As Exception

                    End Try
                    Return clOrdersTable.getItems(oParams, _LogErrors)

                Catch ex As Exception
                    _LogErrors.AddGenericError(ex, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, _
                                               ErrorSeverity.Major, "Unhandled error getting sales", "")
                    Return Nothing
                End Try
            End Function

            ''' <summary>
            ''' sStatus must convert with CInt, for example "5" to 5. Text such as "done" throws,
            ''' which logs a Major entry with the order's document number and returns False.
            ''' </summary>
            Protected Overrides Function UpdateSaleStatus(ByVal clSale As GESale, ByVal sStatus As String) As Boolean
                Try
                    Dim clSalesTable As New UnifiedShoppingCarts.OsCommerce.os_order(modTransfer.VALRALIA_OPTIONS.ShoppingCart.OsCommerce.GetConnectionOpt.table_prefix) With {._ConnectedDatabase = MYSQLDB}
                    ' The GEZCSale passed to setStatus carries only the order's internal_id and
                    ' the new status id.
                    Dim oSale As New UnifiedShoppingCarts.OsCommerce.GEZCSale With {.internal_id = clSale.internal_id, .sale_status_id = CInt(sStatus)}
                    Return clSalesTable.setStatus(oSale, _LogErrors)
                Catch ex As Exception
                    Me._LogErrors.AddGenericError(ex, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, _
                                                ErrorSeverity.Major, "Unhandled error updating order status", "Order: " & clSale.document_number)
                    Return False
                End Try
            End Function


        End Class

        ''' <summary>
        ''' Stock transfer. It pushes accounting quantities to os_product rows matched by sku and
        ''' reads website products for comparison.
        ''' </summary>
        Class TransferStock : Inherits Valralia.GenericTransfers.TransferStock

            Public Sub New()
                REGISTRY_KEY = modTransfer.clCommon.RegistryKey
            End Sub
            Public Overrides ReadOnly Property IsEnabled As Boolean
                Get
                    Return modTransfer.VALRALIA_OPTIONS.Transfers.enable_stock
                End Get
            End Property

            ''' <summary>
            ''' Child products take the same path as ordinary products, through
            ''' UpdateProductStockLevels.
            ''' </summary>
            Public Overrides Function UpdateChildStockLevels(ByRef pwProgressWindow As ProgressWindow, clProductsToUpdate As List(Of GEItem), ByRef FormProgressBar As ProgressBar, ByRef lblStatusLabel As ToolStripStatusLabel) As IxraVel.TransferStatus
                Return Me.UpdateProductStockLevels(pwProgressWindow, clProductsToUpdate, FormProgressBar, lblStatusLabel)
            End Function

            ''' <summary>
            ''' Returns NotRequired for an empty list. Otherwise it returns Completed unless any
            ''' product is not found or fails SetStock; one failure sets Faulted but the loop goes
            ''' on with the remaining products. An exception, such as a Nothing list, is logged and
            ''' returns Faulted.
            ''' </summary>
            Public Overrides Function UpdateProductStockLevels(ByRef pwProgressWindow As ProgressWindow, clProductsToUpdate As List(Of GEItem), ByRef FormProgressBar As ProgressBar, ByRef lblStatusLabel As ToolStripStatusLabel) As IxraVel.TransferStatus
                Try
                    If clProductsToUpdate.Count = 0 Then Return IxraVel.TransferStatus.NotRequired ''***Does not need to be completed
                    ' DoEvents lets the window process pending messages while this long loop runs
                    ' on the UI thread.
                    Application.DoEvents()
                    Dim oTransferStatus = IxraVel.TransferStatus.Completed
                    Dim clWebsiteProductsTable As New UnifiedShoppingCarts.OsCommerce.os_product(modTransfer.VALRALIA_OPTIONS.ShoppingCart.OsCommerce.GetConnectionOpt.table_prefix) With {._ConnectedDatabase = MYSQLDB}

                    pwProgressWindow.ProcessTask.Text = "Updating product stock levels (" & clProductsToUpdate.Count & " records)"

                    Application.DoEvents()

                    ' The task bar is reset to span one step per product before the loop.
                    With pwProgressWindow.ProcessTaskProgressBar
                        .Value = 0
                        .Maximum = clProductsToUpdate.Count
                    End With
                    Dim clWebsiteUpdateList As New List(Of UnifiedShoppingCarts.OsCommerce.os_product)
                    For Each clProduct In clProductsToUpdate

                        Dim clWebsiteProduct As New UnifiedShoppingCarts.OsCommerce.os_product(modTransfer.VALRALIA_OPTIONS.ShoppingCart.OsCommerce.GetConnectionOpt.table_prefix) With {._ConnectedDatabase = MYSQLDB}
                        With clWebsiteProduct
                            .products_model = clProduct.sku
                            ' Looks up the website id by matching the accounting sku against
                            ' products_model. A value above 0 is treated as found, as checked
                            ' after the With block.
                            .products_id = .GetIDByField(.products_model, "products_model")

                            ' With always_in_stock set, products_status is 1 whatever the
                            ' quantity. Otherwise it is 1 only for a quantity above 0: 3 gives 1,
                            ' while 0 or -2 gives 0.
                            If CType(VALRALIA_OPTIONS.ShoppingCart.OsCommerce.GetItemOpt, UnifiedShoppingCarts.RegOptions.ShoppingCartOptions.ShoppingCartOptionsItems).always_in_stock Then
                                .products_status = 1
                            Else
                                .products_status = 0
                                If clProduct.quantityAvailableField > 0 Then
                                    .products_status = 1
                                End If
                            End If

                            ' The quantity is written in both branches, so always_in_stock changes
                            ' only the status, not the stored quantity.
                            .products_quantity = clProduct.quantityAvailableField
                        End With

                        ' A products_id of 0 or less means no row matched the sku. That product is
                        ' logged with its sku, counted as failed and makes the run Faulted.
                        If clWebsiteProduct.products_id > 0 Then
                            If clWebsiteProduct.SetStock() Then
                                pwProgressWindow.Succeeded += 1
                            Else
                                oTransferStatus = IxraVel.TransferStatus.Faulted
                                pwProgressWindow.Failed += 1
                            End If
                        Else
                            oTransferStatus = IxraVel.TransferStatus.Faulted
                            _LogErrors.AddGenericError(Nothing, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, _
                                                        ErrorSeverity.Major, "Unable to find product in website", "Sku: " & clWebsiteProduct.products_model)
                            pwProgressWindow.Failed += 1
                        End If

                        Application.DoEvents()
                    Next


                    Return oTransferStatus

                Catch ex As Exception
                    _LogErrors.AddGenericError(ex, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.Major, "Unhandled error updating stock items", "")
                    Return IxraVel.TransferStatus.Faulted
                End Try
            End Function

            ''' <summary>
            ''' clItemList is not used for filtering, and products are read with an empty
            ''' GEItemParams. On failure it logs a Major entry and returns Nothing.
            ''' </summary>
            Protected Overrides Function GetProductStockItems(clItemList As List(Of GEItem)) As List(Of GEItem)
                Try
                    Dim clWebsiteProductsTable As New UnifiedShoppingCarts.OsCommerce.os_product(modTransfer.VALRALIA_OPTIONS.ShoppingCart.OsCommerce.GetConnectionOpt.table_prefix) With {._ConnectedDatabase = MYSQLDB}
                    Dim sParams As GEItemParams = New GEItemParams
                    Return clWebsiteProductsTable.getItems(sParams, _LogErrors)

                Catch ex As Exception
                    _LogErrors.AddGenericError(ex, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, _
                                               ErrorSeverity.Major, "Unhandled error getting stock items", "")
                    Return Nothing
                End Try
            End Function
        End Class


        ''' <summary>
        ''' Tax transfer that reads os_tax_class rows and writes accounting tax codes as os_tax_rate
        ''' rows.
        ''' </summary>
        Class TransferTax : Inherits Valralia.GenericTransfers.TransferTax
            Public sCustomerGroups As Dictionary(Of String, Integer)

            Protected WebItem As New UnifiedShoppingCarts.OsCommerce.os_product(modTransfer.VALRALIA_OPTIONS.ShoppingCart.OsCommerce.GetConnectionOpt.table_prefix)

            Public Sub New()
                MyBase.New
                REGISTRY_KEY = modTransfer.clCommon.RegistryKey
            End Sub
            Public Overrides ReadOnly Property IsEnabled As Boolean
                Get
                    Return modTransfer.VALRALIA_OPTIONS.Transfers.enable_tax
                End Get
            End Property
            ''' <summary>
            ''' Has no Try block, so any exception from building the table or from GetTaxClasses
            ''' reaches the caller.
            ''' </summary>
            Public Overrides Function getTaxClasses() As List(Of GETax)
                Dim clTaxClasses As New UnifiedShoppingCarts.OsCommerce.os_tax_class(modTransfer.VALRALIA_OPTIONS.ShoppingCart.OsCommerce.GetConnectionOpt.table_prefix) With {._ConnectedDatabase = MYSQLDB}
                Return clTaxClasses.GetTaxClasses
            End Function
            ''' <summary>
            ''' Routes through the overridable AddTaxRate, so a subclass can change how a rate is
            ''' written without overriding AddTaxItem.
            ''' </summary>
            Public Overrides Function AddTaxItem(clAccountingTax As GETax) As Boolean
                Return AddTaxRate(clAccountingTax)
            End Function

            ''' <summary>
            ''' The accounting tax's internalIdField serves as the key for both tables. It finds an
            ''' existing rate by external_id and the tax class by the same value in
            ''' os_tax_class.external_id. Rate and description are copied only when not Nothing. On
            ''' failure it logs a Major entry with the tax code and returns False.
            ''' </summary>
            Protected Overridable Function AddTaxRate(clAccountingTax As GETax) As Boolean
                Try
                    Dim clTaxRates As New UnifiedShoppingCarts.OsCommerce.os_tax_rate(modTransfer.VALRALIA_OPTIONS.ShoppingCart.OsCommerce.GetConnectionOpt.table_prefix)
                    Dim clTaxClasses As New UnifiedShoppingCarts.OsCommerce.os_tax_class(modTransfer.VALRALIA_OPTIONS.ShoppingCart.OsCommerce.GetConnectionOpt.table_prefix) With {._ConnectedDatabase = MYSQLDB}
                    With clTaxRates
                        ._ConnectedDatabase = MYSQLDB
                        ' getInternalID returns a nullable id. Only when a rate with this
                        ' external_id already exists is its tax_rates_id copied onto the record
                        ' before Store.
                        Dim id As Integer? = .getInternalID(clAccountingTax.internalIdField, "external_id")
                        If Not IsNothing(id) Then .tax_rates_id = id
                        .external_id = clAccountingTax.internalIdField
                        ' Every rate is written with zone id 1, whatever the accounting tax holds.
                        .tax_zone_id = 1
                        .tax_class_id = clTaxClasses.GetIDByField(clAccountingTax.internalIdField, "external_id")
                        If Not IsNothing(clAccountingTax.tax_percentage_rate) Then .tax_rate = clAccountingTax.tax_percentage_rate
                        If Not IsNothing(clAccountingTax.tax_name) Then .tax_description = clAccountingTax.tax_name

                        ' Both timestamps are set to the current time on every store, so
                        ' date_added is also refreshed when an existing rate is written again.
                        .date_added = Now
                        .last_modified = Now

                        Return .Store(True, "", False)
                    End With


                Catch ex As Exception
                    _LogErrors.AddGenericError(ex, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, _
                                               ErrorSeverity.Major, "Unhandled Error, Tax Rate ", "Code: " & clAccountingTax.tax_code)
                    Return False
                End Try

            End Function
        End Class

    End Class
End Namespace
