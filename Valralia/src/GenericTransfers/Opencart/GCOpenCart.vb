' Connects the generic transfer framework to an OpenCart shop database, one nested class per
' transfer area (customers, departments, items, pricing, sales, stock and tax). GCOpenCart's
' properties hand out a new transfer object on each read, except manufacturers, which has none.
' Each transfer builds an oc_* table object with the configured OpenCart table prefix, attaches
' the shared MYSQLDB connection, and reads rows with getItems or writes them with Store,
' SaveRecord, SetStock or setStatus. Exceptions are caught in place, logged to _LogErrors and
' turned into Nothing, False or TransferStatus.Incomplete, so one failing area does not stop the
' caller. Sales reads its order status mapping from settings when constructed, and tax writes a
' rate only after its class is stored.
Imports System.Reflection
Imports ADODB
Imports UnifiedShoppingCarts
Imports UnifiedShoppingCarts.OpenCart
Imports RalleBex
Imports RalleBex.Tables
Imports RalleBex.Tables.GenericEntites
Imports IxraVel
Imports RalleBex.Util
Imports RalleBex.Util.String


Namespace GenericTransfers.Opencart
Public Class GCOpenCart
    Inherits GenericCart

    ''' <summary>
    ''' Each property read creates a new transfer object, so state held in one, such as
    ''' TransferItems.WebItem, is not shared between reads.
    ''' </summary>
    Public Overrides ReadOnly Property getCustomerClass As GenericTransfers.TransferCustomers
        Get
            Return New TransferCustomers
        End Get
    End Property

    Public Overrides ReadOnly Property getDepartmentClass As GenericTransfers.TransferDepartments
        Get
            Return New TransferDepartments
        End Get
    End Property

    Public Overrides ReadOnly Property getItemClass As GenericTransfers.TransferItems
        Get
            Return New TransferItems
        End Get
    End Property

    Public Overrides ReadOnly Property getPricingClass As GenericTransfers.TransferPricing
        Get
            Return New TransferPricing
        End Get
    End Property
    ''' <summary>
    ''' OpenCart has no manufacturer transfer here, so callers receive Nothing and must check for it
    ''' before use.
    ''' </summary>
    Public Overrides ReadOnly Property getManufacturerClass As TransferManufacturers
        Get
            Return Nothing
        End Get
    End Property
    Public Overrides ReadOnly Property getSaleClass As GenericTransfers.TransferSales
        Get
            Return New TransferSales
        End Get
    End Property

    Public Overrides ReadOnly Property getStockClass As GenericTransfers.TransferStock
        Get
            Return New TransferStock
        End Get
    End Property

    Public Overrides ReadOnly Property getTaxClass As GenericTransfers.TransferTax
        Get
            Return New TransferTax
        End Get
    End Property

    ''' <summary>
    ''' Sets the logo and cart type that the GenericCart base class exposes for this cart.
    ''' </summary>
    Sub New()
        _cartlogo = My.Resources.cart_opencart
        _carttype = clsGECartRegistryUpgrades.ShoppingCartTypes.Opencart
    End Sub

#Region "Customers"

    Public Class TransferCustomers
        Inherits GenericTransfers.TransferCustomers
        Sub New()
            REGISTRY_KEY = clCommon.RegistryKey
        End Sub

        Public Overrides ReadOnly Property IsEnabled As Boolean
            Get
                Return VALRALIA_OPTIONS.Transfers.enable_customers
            End Get
        End Property

        ''' <summary>
        ''' The criteria select only shop customers whose external_id is still empty, meaning those
        ''' without an accounting id written back by setCustomerID.
        ''' </summary>
        Protected Overrides Function getCustomerList(oCustomerParams As GECustomerParams) As List(Of GECustomerEntity)
            Try
                ' The table prefix from the OpenCart connection settings is passed to every oc_*
                ' object in this file so that queries use the shop's real table names.
                Dim oItem As New oc_customer(VALRALIA_OPTIONS.ShoppingCart.Opencart.OpencartConnection.table_prefix) With {
                        ._ConnectedDatabase = MYSQLDB
                    }
                Dim oParams As New GECustomerParams
                oParams.Criteria.Add("external_id = ''")
                Return oItem.getItems(oParams, _LogErrors)
            Catch ex As Exception
                _LogErrors.AddGenericError(ex, Me.GetType().Name, MethodBase.GetCurrentMethod().Name, ErrorSeverity.Important, "Unhandled error getting customers", "")
                ' Nothing rather than an empty list marks a failed load, so callers must tell the
                ' two apart.
                Return Nothing
            End Try
        End Function

        ''' <summary>
        ''' Writes the accounting id into the shop customer's external_id, keyed by customer_id. Any
        ''' exception is logged and returns False.
        ''' </summary>
        Protected Overrides Function setCustomerID(clWebsiteCustomerRecord As GECustomerEntity) As Boolean
            Try
                ' The customer key and the new external_id are the only fields set on this object
                ' before it is stored.
                Return New oc_customer(VALRALIA_OPTIONS.ShoppingCart.Opencart.OpencartConnection.table_prefix) With {
                        ._ConnectedDatabase = MYSQLDB,
                        .customer_id = clWebsiteCustomerRecord.internal_id,
                        .external_id = clWebsiteCustomerRecord.external_id
                    }.Store(False, "", False)
            Catch ex As Exception
                _LogErrors.AddGenericError(ex, Me.GetType().Name, MethodBase.GetCurrentMethod().Name, ErrorSeverity.Important, "Unhandled error storing customer id", "")
                Return False
            End Try
        End Function
    End Class
#End Region

#Region "Departments"
    Public Class TransferDepartments
        Inherits GenericTransfers.TransferDepartments

        Sub New()
        End Sub

        Public Overrides ReadOnly Property IsEnabled As Boolean
            Get
                Return VALRALIA_OPTIONS.Transfers.enable_departments
            End Get
        End Property


        ''' <summary>
        ''' The bUseCategoryCache flag does not change the query; all categories are loaded with a
        ''' fresh, empty parameter set.
        ''' </summary>
        Protected Overrides Function GetProductCategoryItems(bUseCategoryCache As Boolean) As List(Of GEDepartment)
            Try
                Dim oDepartment As New oc_category(VALRALIA_OPTIONS.ShoppingCart.Opencart.OpencartConnection.table_prefix) With {
                    ._ConnectedDatabase = MYSQLDB
                    }
                Dim oParams As New GEItemParams
                Return oDepartment.getItems(oParams, _LogErrors)
            Catch ex As Exception
                _LogErrors.AddGenericError(ex, Me.GetType().Name, MethodBase.GetCurrentMethod().Name, ErrorSeverity.Fatal, "Unhandled Error loading Departments", "")
                ' Logged as Fatal, unlike the other loaders in this file, which log as Important.
                Return Nothing
            End Try
        End Function


        ''' <summary>
        ''' Adding a department from a recordset goes through the same path as a generic department,
        ''' so both get the same slug and save rules.
        ''' </summary>
        Protected Overrides Function AddItem(clDepartment As GEDepartment, rstRecordset As Recordset, ByRef MYSQLDB As clsDatabase) As Boolean
            Return AddGenericItem(clDepartment, rstRecordset, MYSQLDB)
        End Function

        Protected Overrides Function AddGenericItem(ByVal clDepartment As GEDepartment, ByVal oldrstRecordset As Recordset, ByRef MYSQLDB As clsDatabase) As Boolean
            Try
                Try
                    Dim oDept As New oc_category(VALRALIA_OPTIONS.ShoppingCart.Opencart.OpencartConnection.table_prefix) With {
                        ._ConnectedDatabase = MYSQLDB
                        }
                    Dim oParams As New GEDepartmentParams
                    ' The slug is the display name lowercased, passed through
                    ' clCommon.MakeSKUSafe, trimmed, and with any remaining spaces turned into
                    ' underscores, and it is written back onto the caller's department object.
                    clDepartment.slug = clCommon.MakeSKUSafe(clDepartment.displayNameField.ToLower()).Trim.Replace(" ", "_")
                    ' Val reads the leading number of the setting, so "3" and "3 depts" both give
                    ' 3, and text with no leading digits gives 0.
                    oParams.ExistingCategories = Val(VALRALIA_OPTIONS.Accounting.Current.Departments.existing_departments)
                    ' The second argument is True only when the department's externalIdField is 0.
                    Return oDept.SaveRecord(clDepartment, clDepartment.externalIdField = 0, oParams, _LogErrors)

                Catch ex As Exception
                    _LogErrors.AddGenericError(ex, Me.GetType().Name, MethodBase.GetCurrentMethod().Name, ErrorSeverity.Important, "Unhandled Error", "")
                    Return False
                End Try
            Catch ex As Exception
                _LogErrors.AddGenericError(ex, Me.GetType().Name, MethodBase.GetCurrentMethod().Name, ErrorSeverity.Important, "Unhandled Error", "")
                Return False
            End Try
        End Function

    End Class
#End Region

#Region "Items"
    Public Class TransferItems
        Inherits GenericTransfers.TransferItems
        Public sCustomerGroups As Dictionary(Of String, Integer)
        ''' <summary>
        ''' One oc_product instance is kept for the object's lifetime and reused by every
        ''' AddGenericItem call, which attaches the current connection before each save.
        ''' </summary>
        Protected WebItem As New oc_product(VALRALIA_OPTIONS.ShoppingCart.Opencart.OpencartConnection.table_prefix)

        Sub New()
            REGISTRY_KEY = clCommon.RegistryKey
        End Sub

        Public Overrides ReadOnly Property IsEnabled As Boolean
            Get
                Return VALRALIA_OPTIONS.Transfers.enable_items
            End Get
        End Property

        ''' <summary>
        ''' No cached cart departments are supplied for OpenCart.
        ''' </summary>
        Protected Overrides Function getCartCacheDepartments() As List(Of GEDepartment)
            Return Nothing
        End Function

        Protected Overrides Function GetProductItems() As List(Of GEItem)
            Try
                Dim item = New oc_product(VALRALIA_OPTIONS.ShoppingCart.Opencart.OpencartConnection.table_prefix) With {
                ._ConnectedDatabase = Me.MYSQLDB
                }
                Dim oParams As New GEItemParams
                Return item.getItems(oParams, _LogErrors)
            Catch ex As Exception
                ' A failed product load is logged and returns Nothing.
                _LogErrors.AddGenericError(ex, Me.GetType().Name, MethodBase.GetCurrentMethod().Name, ErrorSeverity.Important, "Unhandled error getting products", "")
                Return Nothing
            End Try
        End Function


        ''' <summary>
        ''' The progress controls, FTP control and run number are accepted for the override
        ''' signature but are not used by this save.
        ''' </summary>
        Protected Overrides Function AddGenericItem(clItem As GEItem, ByRef MySQLDB As clsDatabase, ByRef MyFTPControl As clsFTP, oParams As GEItemParams, ByRef FormProgressBar As ProgressBar, ByRef lblStatusLabel As ToolStripStatusLabel, Optional intRunNumber As Integer = 1) As Boolean
            Try

                Dim bResult As Boolean = True

                WebItem._ConnectedDatabase = MySQLDB
                ' Thumbnail upload is switched off on the parameters before the product is saved.
                oParams.UploadThumbnail = False
                ' bResult is True when passed in, and the save's own return value is what the
                ' caller receives.
                Return WebItem.SaveRecord(clItem, bResult, oParams, _LogErrors)
            Catch ex As Exception
                ' The SKU is included in the log message so a failed item can be found among many.
                _LogErrors.AddGenericError(ex, Me.GetType().Name, MethodBase.GetCurrentMethod().Name, ErrorSeverity.Important, "Unhandled Error, Item: " & clItem.sku, "")
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Product activation needs no separate step for this cart and always reports success.
        ''' </summary>
        Public Overrides Function ActivateProducts(oParams As GEItemParams, ByRef pwProgressWindow As ProgressWindow) As Boolean
            Return True
        End Function

        Protected Overrides Function AddItem(gcItem As GEItem, rstRecordset As Recordset, ByRef MySQLDB As clsDatabase, oParams As GEItemParams, ByRef MyFTPControl As clsFTP, ByRef pwProgressWindow As ProgressWindow, ByRef FormProgressBar As ProgressBar, ByRef lblStatusLabel As ToolStripStatusLabel, Optional intRunNumber As Integer = 1) As Boolean

        End Function
    End Class
#End Region

#Region "Pricing"
    Public Class TransferPricing
        Inherits GenericTransfers.TransferPricing


        Public Overrides ReadOnly Property IsEnabled As Boolean
            Get
                Return VALRALIA_OPTIONS.Transfers.enable_pricing
            End Get
        End Property
    End Class
#End Region

#Region "Sales"

    Public Class TransferSales
        Inherits GenericTransfers.TransferSales
        Public Overrides ReadOnly Property IsEnabled As Boolean
            Get
                Return VALRALIA_OPTIONS.Transfers.enable_sales
            End Get
        End Property

        ''' <summary>
        ''' Holds the comma-separated OpenCart order status ids to collect, taken from settings in
        ''' the constructor and read again by getSaleList.
        ''' </summary>
        Protected OPENCART_ORDER_STATUS As String = ""

        Sub New()
            OPENCART_ORDER_STATUS = VALRALIA_OPTIONS.ShoppingCart.Current.Sales.order_status
            ' Split positions pair up: the nth order status maps to the nth transferred status.
            Dim orderstatus() = OPENCART_ORDER_STATUS.Split(",")
            Dim newstatus() = VALRALIA_OPTIONS.ShoppingCart.Current.Sales.transferred_status.Split(",")

            'build nvc of order status
            Try
                ' When there are fewer transferred statuses than order statuses, the extras fall
                ' back to the first one. With order statuses "1, 2, 5" and transferred "3, 7", the
                ' map is 1→3, 2→7 and 5→3. Any exception ends the loop silently and keeps the
                ' pairs added so far.
                For lp = 0 To orderstatus.Count - 1
                    If newstatus.Count >= lp + 1 Then
                        nvcOrderStatusLink.Add(orderstatus(lp).Trim, newstatus(lp).Trim)
                    Else

                        nvcOrderStatusLink.Add(orderstatus(lp).Trim, newstatus(0).Trim)
                    End If
                Next
            Catch ex As Exception
            End Try
        End Sub

        Protected Overrides Function getSaleList(oSurchargeItemList As List(Of GEItem)) As List(Of GESale)
            Try
                ' The header is the first character of the accounting id_header setting,
                ' uppercased.
                Dim sSalePrefix As String = UCase(Left(VALRALIA_OPTIONS.Accounting.Current.General.id_header, 1))
                Dim oParams As New GESaleParams
                oParams.Header = sSalePrefix
                Dim oItem As New oc_order(VALRALIA_OPTIONS.ShoppingCart.Opencart.OpencartConnection.table_prefix) With {
                    ._ConnectedDatabase = MYSQLDB
                }
                Dim lstStatusIds As New List(Of String)
                ' Only entries that parse as integers reach the SQL criterion. "1, x, 5" becomes
                ' "order_status_id IN (1,5)", and settings text can never enter the query
                ' directly.
                For Each sStatusId In OPENCART_ORDER_STATUS.Split(","c)
                    Dim iStatusId As Integer
                    If Integer.TryParse(sStatusId.Trim, iStatusId) Then lstStatusIds.Add(iStatusId.ToString)
                Next
                ' When nothing numeric is configured, the method warns and returns an empty list,
                ' not Nothing, so the caller sees no sales rather than a failure.
                If lstStatusIds.Count = 0 Then
                    _LogErrors.AddGenericError(Nothing, Me.GetType().Name, MethodBase.GetCurrentMethod().Name, ErrorSeverity.Warning, "The Order Status does not contain any numeric values", "")
                    Return New List(Of GESale)
                End If
                oParams.Criteria.Add("order_status_id IN (" & String.Join(",", lstStatusIds) & ")")
                Return oItem.getItems(oParams, _LogErrors)
            Catch ex As Exception
                _LogErrors.AddGenericError(ex, Me.GetType().Name, MethodBase.GetCurrentMethod().Name, ErrorSeverity.Important, "Unhandled error getting customers", "")
                Return Nothing
            End Try
        End Function

        ''' <summary>
        ''' sStatus must be an integer status id. CInt throws on anything else, and the Catch logs
        ''' the order's document number and returns False.
        ''' </summary>
        Protected Overrides Function UpdateSaleStatus(clSale As GESale, sStatus As String) As Boolean
            Try
                Dim oOrder As New oc_order(VALRALIA_OPTIONS.ShoppingCart.Opencart.OpencartConnection.table_prefix) With {
                ._ConnectedDatabase = MYSQLDB
                }
                ' Only the order key and the new status id are copied into the update object, so
                ' setStatus has nothing else to change.
                Dim clUpdateSale As New GEOCSale
                clUpdateSale.internal_id = clSale.internal_id
                clUpdateSale.sale_status_id = CInt(sStatus)

                Dim oParams As New GESaleParams
                oParams.Header = UCase(Left(VALRALIA_OPTIONS.Accounting.Current.General.id_header, 1))

                Return oOrder.setStatus(clUpdateSale, _LogErrors)
            Catch ex As Exception
                _LogErrors.AddGenericError(ex, Me.GetType().Name, MethodBase.GetCurrentMethod().Name, ErrorSeverity.Important, "Unhandled error updating order status", "Order: " & clSale.document_number)
                Return False
            End Try
        End Function
    End Class
#End Region


    Public Class TransferStock
        Inherits GenericTransfers.TransferStock


        Public Overrides ReadOnly Property IsEnabled As Boolean
            Get
                Return VALRALIA_OPTIONS.Transfers.enable_stock
            End Get
        End Property

        Sub New()
            REGISTRY_KEY = clCommon.RegistryKey
        End Sub

        ''' <summary>
        ''' Child stock is handled exactly like product stock for this cart.
        ''' </summary>
        Public Overrides Function UpdateChildStockLevels(ByRef pwProgressWindow As ProgressWindow, clProductsToUpdate As List(Of GEItem), ByRef FormProgressBar As ProgressBar, ByRef lblStatusLabel As ToolStripStatusLabel) As TransferStatus
            Return UpdateProductStockLevels(pwProgressWindow, clProductsToUpdate, FormProgressBar, lblStatusLabel)
        End Function
        Public Overrides Function UpdateProductStockLevels(ByRef pwProgressWindow As ProgressWindow, ByVal clProductsToUpdate As List(Of GEItem), ByRef FormProgressBar As ProgressBar, ByRef lblStatusLabel As ToolStripStatusLabel) As TransferStatus
            Try
                ' An empty list returns Complete at once, before the progress window is touched.
                If clProductsToUpdate.Count = 0 Then Return TransferStatus.Complete
                ' DoEvents calls here and in the loop keep the progress window repainting during a
                ' long run.
                Application.DoEvents()
                ' This starts as Complete and is only ever changed to Incomplete. A run where every
                ' product updates therefore returns Complete.
                Dim bResult As TransferStatus = TransferStatus.Complete
                Dim oWebItem As New oc_product(VALRALIA_OPTIONS.ShoppingCart.Opencart.OpencartConnection.table_prefix) With {
                        ._ConnectedDatabase = MYSQLDB
                    }
                pwProgressWindow.ProcessTask.Text = "Updating product stock levels (" & clProductsToUpdate.Count & " records)"
                Application.DoEvents()
                With pwProgressWindow.ProcessTaskProgressBar
                    .Value = 0
                    ' The progress bar range is sized to the number of products to update.
                    .Maximum = clProductsToUpdate.Count
                End With

                Dim lstProcessed As New List(Of oc_product)

                For Each clItem In clProductsToUpdate
                    ' Object initializers run in order, so .sku is already set when GetIDByField
                    ' looks up the product_id by that SKU.
                    Dim oProduct As New oc_product(VALRALIA_OPTIONS.ShoppingCart.Opencart.OpencartConnection.table_prefix) With {
                        ._ConnectedDatabase = MYSQLDB,
                        .sku = clItem.sku,
                        .product_id = .GetIDByField(.sku, "sku")
                    }
                    ' With always_in_stock set, every product is enabled. Otherwise status is 1
                    ' only for a positive quantity, so 4 gives 1, while 0 or -2 gives 0.
                    If CType(VALRALIA_OPTIONS.ShoppingCart.Opencart.GetItemOpt, RegOptions.ShoppingCartOptions.ShoppingCartOptionsItems).always_in_stock = True Then
                        oProduct.status = 1
                    Else
                        oProduct.status = 0
                        If clItem.quantityAvailableField > 0 Then
                            oProduct.status = 1
                        End If
                    End If

                    oProduct.quantity = clItem.quantityAvailableField

                    ' A product_id of 0 or less means no shop row matched the SKU. It is logged,
                    ' counted as failed, and makes the run Incomplete.
                    If oProduct.product_id > 0 Then

                        ' SetStock writes the quantity and status prepared above. A false result
                        ' counts as a failure but does not stop the remaining products.
                        If oProduct.SetStock Then
                            pwProgressWindow.Succeeded += 1
                        Else
                            bResult = TransferStatus.Incomplete
                            pwProgressWindow.Failed += 1
                        End If
                    Else
                        bResult = TransferStatus.Incomplete
                        _LogErrors.AddGenericError(Nothing, Me.GetType().Name, MethodBase.GetCurrentMethod().Name, ErrorSeverity.Important, "Unable to find product in website", "Sku: " & oProduct.sku)
                        pwProgressWindow.Failed += 1
                    End If
                    Application.DoEvents()
                Next
                Return bResult
            Catch ex As Exception
                _LogErrors.AddGenericError(ex, Me.GetType().Name, MethodBase.GetCurrentMethod().Name, ErrorSeverity.Important, "Unhandled error updating stock items", "")
                Return TransferStatus.Incomplete
            End Try
        End Function

        ''' <summary>
        ''' The passed item list does not filter the query; products are loaded with a fresh, empty
        ''' parameter set.
        ''' </summary>
        Protected Overrides Function GetProductStockItems(clItemList As List(Of GEItem)) As List(Of GEItem)
            Try
                Dim oItem As New oc_product(VALRALIA_OPTIONS.ShoppingCart.Opencart.OpencartConnection.table_prefix) With {
                    ._ConnectedDatabase = MYSQLDB
                }
                Dim oParams As New GEItemParams
                Return oItem.getItems(oParams, _LogErrors)
            Catch ex As Exception
                _LogErrors.AddGenericError(ex, Me.GetType().Name, MethodBase.GetCurrentMethod().Name, ErrorSeverity.Important, "Unhandled error getting stock items", "")
                Return Nothing
            End Try
        End Function
    End Class

#Region "Tax Classes"

    Public Class TransferTax
        Inherits GenericTransfers.TransferTax
        Public sCustomerGroups As Dictionary(Of String, Integer)
        Protected WebItem As New oc_product(VALRALIA_OPTIONS.ShoppingCart.Opencart.OpencartConnection.table_prefix)

        Sub New()
            REGISTRY_KEY = clCommon.RegistryKey
        End Sub

        Public Overrides ReadOnly Property IsEnabled As Boolean
            Get
                Return VALRALIA_OPTIONS.Transfers.enable_tax
            End Get
        End Property

        ''' <summary>
        ''' Tax classes are read straight from the shop through oc_tax_class on the shared
        ''' connection, and errors are not caught here.
        ''' </summary>
        Public Overrides Function getTaxClasses() As List(Of GETax)
            Return New oc_tax_class(VALRALIA_OPTIONS.ShoppingCart.Opencart.OpencartConnection.table_prefix) With {
               ._ConnectedDatabase = MYSQLDB
           }.GetTaxClasses()
        End Function

        ''' <summary>
        ''' A tax item counts as added only when both its class and its rate are stored.
        ''' </summary>
        Public Overrides Function AddTaxItem(clAccountingTax As GETax) As Boolean
            Return AddTaxClass(clAccountingTax)
        End Function

        Protected Overridable Function AddTaxClass(clAccountingTax As GETax) As Boolean
            Try
                Dim oTaxClass As New oc_tax_class(VALRALIA_OPTIONS.ShoppingCart.Opencart.OpencartConnection.table_prefix) With {
                      ._ConnectedDatabase = MYSQLDB
                  }

                ' The class id is found by matching the shop's external_id to the accounting tax's
                ' internal id, so a tax sent again maps to the same class.
                oTaxClass.tax_class_id = oTaxClass.getInternalID(clAccountingTax.internalIdField, "external_id").ToString
                oTaxClass.external_id = clAccountingTax.internalIdField
                ' Title and description are copied only when present, so missing accounting values
                ' do not overwrite them with Nothing.
                If Not IsNothing(clAccountingTax.tax_name) Then
                    oTaxClass.title = clAccountingTax.tax_name
                End If
                If Not IsNothing(clAccountingTax.tax_description) Then
                    oTaxClass.description = clAccountingTax.tax_description
                End If
                oTaxClass.date_added = Now
                oTaxClass.date_modified = Now
                ' The rate is written only after the class store succeeds. A failed class store is
                ' logged with the tax code and returns False without touching rates.
                If oTaxClass.Store(True, "", False) Then
                    Return AddTaxRate(clAccountingTax)
                End If
                _LogErrors.AddGenericError(Nothing, Me.GetType().Name, MethodBase.GetCurrentMethod().Name, ErrorSeverity.Important, "Unable to transfer tax class", "Code: " & clAccountingTax.tax_code)
                Return False
            Catch ex As Exception
                _LogErrors.AddGenericError(ex, Me.GetType().Name, MethodBase.GetCurrentMethod().Name, ErrorSeverity.Important, "Unhandled Error, Tax class ", "Code: " & clAccountingTax.tax_code)
                Return False
            End Try
        End Function

        Protected Overridable Function AddTaxRate(clAccountingTax As GETax) As Boolean
            Try
                Dim oTaxRate As New oc_tax_rate(VALRALIA_OPTIONS.ShoppingCart.Opencart.OpencartConnection.table_prefix) With {
                      ._ConnectedDatabase = MYSQLDB
                  }
                ' getInternalID returns a nullable id here, and the id is set only when a rate
                ' already carries this external_id.
                Dim taxrateid = oTaxRate.getInternalID(clAccountingTax.internalIdField, "external_id")
                If Not IsNothing(taxrateid) Then
                    oTaxRate.tax_rate_id = taxrateid.Value
                End If
                oTaxRate.external_id = clAccountingTax.internalIdField
                ' Every rate is placed in geo zone 1 with type "P", whatever the accounting tax
                ' says.
                oTaxRate.geo_zone_id = 1
                ' Without a percentage in the accounting tax, rate keeps whatever value the new
                ' oc_tax_rate object starts with.
                If Not IsNothing(clAccountingTax.tax_percentage_rate) Then
                    oTaxRate.rate = clAccountingTax.tax_percentage_rate.Value
                End If
                If Not IsNothing(clAccountingTax.tax_name) Then
                    oTaxRate.name = clAccountingTax.tax_name
                End If
                oTaxRate.type = "P"
                oTaxRate.date_added = Now
                oTaxRate.date_modified = Now
                ' The result of this store is the final result of AddTaxClass and AddTaxItem.
                Return oTaxRate.Store(True, "", False)

            Catch ex As Exception
                _LogErrors.AddGenericError(ex, Me.GetType().Name, MethodBase.GetCurrentMethod().Name, ErrorSeverity.Important, "Unhandled Error, Tax Rate ", "Code: " & clAccountingTax.tax_code)
                Return False
            End Try
        End Function

    End Class
#End Region
End Class
End Namespace
