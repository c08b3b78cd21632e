' Adapts the generic cart transfer framework to a Zen Cart store by supplying one transfer class
' per data area, built fresh on each property read. Every nested class reads or writes store rows
' through the UnifiedShoppingCarts.ZenCart table classes. Each of those classes is built with the
' configured table prefix and pointed at the inherited MYSQLDB connection before use. Each
' IsEnabled reads its own transfer flag from the shared options. Sales depend on a status map
' built in the constructor and a numeric status list filtered at query time. Manufacturers have no
' transfer class here, so that property yields Nothing.
Option Strict OFF

Imports RalleBex
Imports UnifiedShoppingCarts
Imports System.Collections.Generic
Imports System.Reflection

Namespace GenericTransfers.Zencart

Public Class ZCZenCart
	Inherits GenericCart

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

	Public Overrides ReadOnly Property getManufacturerClass() As GenericTransfers.TransferManufacturers
		Get
			' No manufacturer transfer is provided for this cart, so callers receive Nothing
			' instead of an instance.
			Return Nothing
		End Get
	End Property

	Public Overrides ReadOnly Property getPricingClass As GenericTransfers.TransferPricing
		Get
			Return New TransferPricing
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

	Public Sub New()
		' Sets the inherited logo and cart type so the generic cart layer can identify this store
		' as Zen Cart.
		_cartlogo = My.Resources.cart_zencart
		_carttype = UnifiedShoppingCarts.clsGECartRegistryUpgrades.ShoppingCartTypes.cart_zencart
	End Sub

	Class TransferCustomers
		Inherits GenericTransfers.TransferCustomers

		Public Sub New()
			REGISTRY_KEY = modTransfer.clCommon.RegistryKey
		End Sub

		Public Overrides ReadOnly Property IsEnabled As Boolean
			Get
				Return modTransfer.VALRALIA_OPTIONS.Transfers.enable_customers
			End Get
		End Property

		''' <summary>
		''' Builds its own criteria and ignores oCustomerParams, so the query is the same for every
		''' call.
		''' </summary>
		Protected Overrides Function getCustomerList(oCustomerParams As GECustomerParams) As List(Of Tables.GenericEntites.GECustomerEntity)
			Try
				Dim clWebsiteCustomer As New UnifiedShoppingCarts.ZenCart.zc_customer(modTransfer.VALRALIA_OPTIONS.ShoppingCart.Zencart.GetConnectionOpt.table_prefix) With {._ConnectedDatabase = MYSQLDB}

				Dim oParams As New GECustomerParams

				' Only customers whose external_id is still an empty string are returned, so a
				' customer linked by setCustomerID drops out of later runs.
				oParams.Criteria.Add(" external_id = ''")

				Return clWebsiteCustomer.getItems(oParams, _LogErrors)
			Catch ex As Exception
				_LogErrors.AddGenericError(ex, [GetType]().Name, MethodInfo.GetCurrentMethod.Name, ErrorSeverity.SevereError, "Unhandled error getting customers", "")
				' Returning Nothing, not an empty list, tells the caller the read failed after the
				' error has been logged.
				Return Nothing
			End Try
		End Function

		''' <summary>
		''' Writes the accounting external_id back onto the store customer whose customers_id equals
		''' the record's internal_id. Any exception becomes False without being logged.
		''' </summary>
		Protected Overrides Function setCustomerID(clWebsiteCustomerRecord As Tables.GenericEntites.GECustomerEntity) As Boolean
			Try
				Return New UnifiedShoppingCarts.ZenCart.zc_customer(modTransfer.VALRALIA_OPTIONS.ShoppingCart.Zencart.GetConnectionOpt.table_prefix) With {._ConnectedDatabase = MYSQLDB,
					.customers_id = clWebsiteCustomerRecord.internal_id, .external_id = clWebsiteCustomerRecord.external_id}.Store(False, "", False)
			Catch
				Return False
			End Try
		End Function
	End Class

	Class TransferDepartments
		Inherits GenericTransfers.TransferDepartments

		Public MGConnection As clsMagneto

		Public Sub New()

		End Sub

		Public Overrides ReadOnly Property IsEnabled As Boolean
			Get
				Return modTransfer.VALRALIA_OPTIONS.Transfers.enable_departments
			End Get
		End Property

		''' <summary>
		''' bUseCategoryCache is not consulted; every call reads all categories with default
		''' parameters.
		''' </summary>
		Protected Overrides Function GetProductCategoryItems(bUseCategoryCache As Boolean) As List(Of Tables.GenericEntites.GEDepartment)
			Try
				Dim clWebsiteDepartments As New UnifiedShoppingCarts.ZenCart.zc_category(modTransfer.VALRALIA_OPTIONS.ShoppingCart.Zencart.GetConnectionOpt.table_prefix) With {._ConnectedDatabase = MYSQLDB}
				Return clWebsiteDepartments.getItems(New GEItemParams, _LogErrors)
			Catch ex As Exception
				_LogErrors.AddGenericError(ex, [GetType]().Name, MethodInfo.GetCurrentMethod.Name, ErrorSeverity.FatalError, "Unhandled Error loading Departments", "")
				Return Nothing
			End Try
		End Function

		Protected Overrides Function AddItem(clDepartment As Tables.GenericEntites.GEDepartment, rstRecordset As ADODB.Recordset, ByRef MYSQLDB As Tables.clsDatabase) As Boolean
			' Ignores the recordset and forwards to AddGenericItem, so both entry points save
			' departments the same way.
			Return AddGenericItem(clDepartment, rstRecordset, MYSQLDB)
		End Function

		Protected Overrides Function AddGenericItem(clDepartment As Tables.GenericEntites.GEDepartment, oldrstRecordset As ADODB.Recordset, ByRef MYSQLDB As Tables.clsDatabase) As Boolean
			Try
				Try
					Dim clWebsiteDepartment As New UnifiedShoppingCarts.ZenCart.zc_category(modTransfer.VALRALIA_OPTIONS.ShoppingCart.Zencart.GetConnectionOpt.table_prefix) With {._ConnectedDatabase = MYSQLDB}
					Dim oParams As New GEDepartmentParams
					' Val turns a non-numeric option into 0 before CInt, so an unset value still
					' converts without throwing.
					oParams.ExistingCategories = CInt(Val(modTransfer.VALRALIA_OPTIONS.Accounting.Current.Departments.existing_departments))
					' The second argument is True when the department's external id converts to 0.
					' For example, an external id of 0 gives True and a value of 12 gives False. A
					' value that cannot convert to Double throws and is logged by the inner Catch.
					Return clWebsiteDepartment.SaveRecord(clDepartment, CType(clDepartment.externalIdField, Double) = 0, oParams, _LogErrors)
				Catch ex As Exception
					_LogErrors.AddGenericError(ex, [GetType]().Name, MethodInfo.GetCurrentMethod.Name, ErrorSeverity.SevereError, "Unhandled Error", "")
					Return False
				End Try
			Catch ex As Exception
				_LogErrors.AddGenericError(ex, [GetType]().Name, MethodInfo.GetCurrentMethod.Name, ErrorSeverity.SevereError, "Unhandled Error", "")
				Return False
			End Try
		End Function
	End Class

	Class TransferItems
		Inherits GenericTransfers.TransferItems
		Public MGConnection As clsMagneto
		Public sCustomerGroups As Dictionary(Of String, Integer)

		''' <summary>
		''' One product object is shared by every AddGenericItem call on this instance, and its
		''' connection is reassigned on each call.
		''' </summary>
		Protected WebItem As New UnifiedShoppingCarts.ZenCart.zc_product(modTransfer.VALRALIA_OPTIONS.ShoppingCart.Zencart.GetConnectionOpt.table_prefix)

		Public Sub New()
			REGISTRY_KEY = modTransfer.clCommon.RegistryKey
		End Sub

		Public Overrides ReadOnly Property IsEnabled As Boolean
			Get
				Return modTransfer.VALRALIA_OPTIONS.Transfers.enable_items
			End Get
		End Property

		Protected Overrides Function getCartCacheDepartments() As List(Of Tables.GenericEntites.GEDepartment)
			' No cached department list is offered for this cart.
			Return Nothing
		End Function

		Protected Overrides Function GetProductItems() As List(Of Tables.GenericEntites.GEItem)
			Dim clProduct As New UnifiedShoppingCarts.ZenCart.zc_product(modTransfer.VALRALIA_OPTIONS.ShoppingCart.Zencart.GetConnectionOpt.table_prefix) With {._ConnectedDatabase = MYSQLDB}
			Try
				' Reads every product with default parameters; any failure is logged and Nothing
				' is returned.
				Return clProduct.getItems(New GEItemParams, _LogErrors)
			Catch ex As Exception
				_LogErrors.AddGenericError(ex, [GetType]().Name, MethodInfo.GetCurrentMethod.Name, ErrorSeverity.SevereError, "Unhandled error getting products", "")
				Return Nothing
			End Try
		End Function

		Protected Overrides Function AddGenericItem(clItem As Tables.GenericEntites.GEItem, ByRef MySQLDB As Tables.clsDatabase,
													ByRef MyFTPControl As clsFTP, oParams As GEItemParams,
													ByRef FormProgressBar As ProgressBar, ByRef lblStatusLabel As ToolStripStatusLabel, Optional intRunNumber As Integer = 1) As Boolean
			Try
				Dim clVersionField As Boolean = True

				WebItem._ConnectedDatabase = MySQLDB

				' Switches thumbnail upload off on the caller's own params object before saving,
				' so the caller sees the change afterwards.
				oParams.UploadThumbnail = False

				' Unlike the department save, the second SaveRecord argument here is always True.
				Return WebItem.SaveRecord(clItem, clVersionField, oParams, _LogErrors)
			Catch ex As Exception
				_LogErrors.AddGenericError(ex, [GetType]().Name, MethodInfo.GetCurrentMethod.Name, ErrorSeverity.SevereError, "Unhandled Error, Item: " & clItem.sku, "")
				Return False
			End Try
		End Function

		Public Overrides Function ActivateProducts(oParams As GEItemParams, ByRef pwProgressWindow As ProgressWindow) As Boolean
			' Reports success without doing any work for this cart.
			Return True
		End Function

		Protected Overrides Function AddItem(gcItem As Tables.GenericEntites.GEItem, rstRecordset As ADODB.Recordset, ByRef MySQLDB As Tables.clsDatabase, oParams As GEItemParams, ByRef MyFTPControl As clsFTP, ByRef pwProgressWindow As ProgressWindow, ByRef FormProgressBar As ProgressBar, ByRef lblStatusLabel As ToolStripStatusLabel, Optional intRunNumber As Integer = 1) As Boolean

		End Function
	End Class

	Class TransferPricing
		Inherits GenericTransfers.TransferPricing

		Public Sub New()

		End Sub

		Public Overrides ReadOnly Property IsEnabled As Boolean
			Get
				Return modTransfer.VALRALIA_OPTIONS.Transfers.enable_pricing
			End Get
		End Property
	End Class

	Class TransferSales
		Inherits GenericTransfers.TransferSales

		Protected ZENCART_ORDER_STATUS As String = ""

		Public Sub New()
			' The constructor turns the comma-separated order_status option into the inherited
			' nvcOrderStatusLink map from each order status to the status written after transfer.
			ZENCART_ORDER_STATUS = modTransfer.VALRALIA_OPTIONS.ShoppingCart.Current.Sales.order_status
			If ZENCART_ORDER_STATUS = "" Then
				' With no status configured, the warning is logged and the map stays empty.
				_LogErrors.AddGenericError(Nothing, [GetType]().Name, MethodInfo.GetCurrentMethod.Name, ErrorSeverity.Warning, "The Order Status does not appear to be set", "")
				Exit Sub
			End If

			Dim sOrderStatus() As String = ZENCART_ORDER_STATUS.Split(",")

			Dim sUpdateStatus() As String = CType(modTransfer.VALRALIA_OPTIONS.ShoppingCart.Zencart.GetSaleOpt, UnifiedShoppingCarts.RegOptions.ShoppingCartOptions.ShoppingCartOptionsSales).transferred_status.Split(",")
			Try
				For i As Integer = 0 To sOrderStatus.Count - 1
					' Pairs statuses by position and falls back to the first transferred status
					' when that list is shorter. For example, order statuses "2, 3" with
					' transferred status "5" give 2→5 and 3→5.
					If sUpdateStatus.Count >= i + 1 Then
						nvcOrderStatusLink.Add(sOrderStatus(i).Trim, sUpdateStatus(i).Trim)
					Else
						nvcOrderStatusLink.Add(sOrderStatus(i).Trim, sUpdateStatus(0).Trim)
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

		Protected Overrides Function getSaleList(oSurchargeItemList As List(Of Tables.GenericEntites.GEItem)) As List(Of Tables.GenericEntites.GESale)
			Try
				' The sale header is the upper-cased first character of the id_header option; for
				' example, "inv" gives "I".
				Dim saleHeader As String = UCase(Left(modTransfer.VALRALIA_OPTIONS.Accounting.Current.General.id_header, 1))
				Dim oSaleParams As GESaleParams = New GESaleParams With {.Header = saleHeader}
				Dim sStatusList As New List(Of String)
				If ZENCART_ORDER_STATUS IsNot Nothing Then
					' Only parts that parse as integers are kept. For example, "2, x,5" yields "2"
					' and "5", so no non-numeric text reaches the SQL criterion.
					For Each sStatusPart As String In ZENCART_ORDER_STATUS.Split(","c)
						Dim iStatus As Integer
						If Integer.TryParse(sStatusPart.Trim, iStatus) Then sStatusList.Add(iStatus.ToString)
					Next
				End If
				If sStatusList.Count = 0 Then
					_LogErrors.AddGenericError(Nothing, [GetType]().Name, MethodInfo.GetCurrentMethod.Name, ErrorSeverity.Warning, "The Order Status does not contain any numeric values", "")
					' This returns an empty list rather than Nothing, so "nothing to fetch" stays
					' distinct from the failure path below.
					Return New List(Of Tables.GenericEntites.GESale)
				End If
				With oSaleParams.Criteria
					' With the example above, the criterion becomes "orders_status IN (2,5)".
					.Add("orders_status IN (" & String.Join(",", sStatusList) & ")")
				End With

				Dim clWebsiteOrders As New UnifiedShoppingCarts.ZenCart.zc_order(modTransfer.VALRALIA_OPTIONS.ShoppingCart.Zencart.GetConnectionOpt.table_prefix) With {._ConnectedDatabase = MYSQLDB}

				Return clWebsiteOrders.getItems(oSaleParams, _LogErrors)
			Catch ex As Exception
				_LogErrors.AddGenericError(ex, [GetType]().Name, MethodInfo.GetCurrentMethod.Name, ErrorSeverity.SevereError, "Unhandled error getting customers", "")
				Return Nothing
			End Try
		End Function

		Protected Overrides Function UpdateSaleStatus(clSale As Tables.GenericEntites.GESale, sStatus As String) As Boolean
			Try
				Dim clWebsiteOrder As New UnifiedShoppingCarts.ZenCart.zc_order(modTransfer.VALRALIA_OPTIONS.ShoppingCart.Zencart.GetConnectionOpt.table_prefix) With {._ConnectedDatabase = MYSQLDB}
				Dim clGEZCSale As New UnifiedShoppingCarts.ZenCart.GEZCSale
				clGEZCSale.internal_id = clSale.internal_id
				' CType throws on a non-numeric status; the Catch logs it with the document number
				' and returns False.
				clGEZCSale.sale_status_id = CType(sStatus, Integer)
				Dim oParams As New GESaleParams
				oParams.Header = UCase(Left(modTransfer.VALRALIA_OPTIONS.Accounting.Current.General.id_header, 1))

				' Only internal_id and sale_status_id are filled on the sale passed to setStatus.
				Return clWebsiteOrder.setStatus(clGEZCSale, _LogErrors)
			Catch ex As Exception
				_LogErrors.AddGenericError(ex, [GetType]().Name, MethodInfo.GetCurrentMethod.Name, ErrorSeverity.SevereError, "Unhandled error updating order status", "Order: " & clSale.document_number)
				Return False
			End Try
		End Function
	End Class

	Class TransferStock
		Inherits GenericTransfers.TransferStock

		Public Sub New()
			REGISTRY_KEY = modTransfer.clCommon.RegistryKey
		End Sub

		Public Overrides ReadOnly Property IsEnabled As Boolean
			Get
				Return modTransfer.VALRALIA_OPTIONS.Transfers.enable_stock
			End Get
		End Property

		Public Overrides Function UpdateChildStockLevels(ByRef pwProgressWindow As ProgressWindow, clProductsToUpdate As List(Of Tables.GenericEntites.GEItem), ByRef FormProgressBar As ProgressBar, ByRef lblStatusLabel As ToolStripStatusLabel) As IxraVel.TransferStatus
			' Child stock uses the same per-SKU update as top-level products.
			Return UpdateProductStockLevels(pwProgressWindow, clProductsToUpdate, FormProgressBar, lblStatusLabel)
		End Function

		Public Overrides Function UpdateProductStockLevels(ByRef pwProgressWindow As ProgressWindow, clProductsToUpdate As List(Of Tables.GenericEntites.GEItem), ByRef FormProgressBar As ProgressBar, ByRef lblStatusLabel As ToolStripStatusLabel) As IxraVel.TransferStatus
			Try
				' An empty list returns NoAction before any progress UI is touched.
				If clProductsToUpdate.Count = 0 Then Return IxraVel.TransferStatus.NoAction

				' DoEvents is called before the loop, inside it after each item, and after the
				' task text changes, which keeps the window responsive during a long database run.
				Application.DoEvents()
				Dim lngReturn As IxraVel.TransferStatus = IxraVel.TransferStatus.Success

				Dim clAMItem As New UnifiedShoppingCarts.ZenCart.zc_product(modTransfer.VALRALIA_OPTIONS.ShoppingCart.Zencart.GetConnectionOpt.table_prefix) With {._ConnectedDatabase = MYSQLDB}
				Dim bSetProductOnline As Boolean = modTransfer.VALRALIA_OPTIONS.ShoppingCart.Current.Items.always_in_stock

				pwProgressWindow.ProcessTask.Text = "Updating product stock levels (" & clProductsToUpdate.Count & " records)"
				Application.DoEvents()
				With pwProgressWindow.ProcessTaskProgressBar
					.Value = 0
					.Maximum = clProductsToUpdate.Count
				End With

				Dim clProductsUpdated As New List(Of UnifiedShoppingCarts.ZenCart.zc_product)

				For Each clItem As Tables.GenericEntites.GEItem In clProductsToUpdate
					Dim clWebsiteProduct As New UnifiedShoppingCarts.ZenCart.zc_product(modTransfer.VALRALIA_OPTIONS.ShoppingCart.Zencart.GetConnectionOpt.table_prefix)
					With clWebsiteProduct
						._ConnectedDatabase = MYSQLDB
						.products_model = clItem.sku
						' The store row is located by matching products_model to the accounting
						' SKU. That id decides below whether an update is attempted at all.
						.products_id = .GetIDByField(.products_model, "products_model")
						' With always_in_stock set, every product is marked status 1. Otherwise
						' status follows quantity: an available quantity of 0 gives 0, and 3 gives
						' 1.
						If bSetProductOnline Then
							.products_status = 1
						Else
							.products_status = 0
							If clItem.quantityAvailableField > 0 Then .products_status = 1
						End If
						.products_quantity = clItem.quantityAvailableField
					End With
					If clWebsiteProduct.products_id > 0 Then
						If clWebsiteProduct.SetStock Then
							pwProgressWindow.Succeeded += 1
						Else
							' A failed SetStock sets the result to 0 instead of Success, but the
							' loop continues. One failure therefore changes the returned status
							' for the whole batch.
							lngReturn = 0
							pwProgressWindow.Failed += 1
						End If
					Else
						' A SKU with no matching store product is logged and counted as failed; no
						' write is attempted.
						lngReturn = 0
						_LogErrors.AddGenericError(Nothing, [GetType]().Name, MethodInfo.GetCurrentMethod.Name, ErrorSeverity.SevereError, "Unable to find product in website", "Sku: " & clWebsiteProduct.products_model)
						pwProgressWindow.Failed += 1
					End If
					Application.DoEvents()
				Next
				Return lngReturn
			Catch ex As Exception
				_LogErrors.AddGenericError(ex, [GetType]().Name, MethodInfo.GetCurrentMethod.Name, ErrorSeverity.SevereError, "Unhandled error updating stock items", "")
				Return IxraVel.TransferStatus.ErrorOccured
			End Try
		End Function

		''' <summary>
		''' clItemList is not used to filter the result; every store product is returned.
		''' </summary>
		Protected Overrides Function GetProductStockItems(clItemList As List(Of Tables.GenericEntites.GEItem)) As List(Of Tables.GenericEntites.GEItem)
			Try
				Dim zc_ProductParent As New UnifiedShoppingCarts.ZenCart.zc_product(modTransfer.VALRALIA_OPTIONS.ShoppingCart.Zencart.GetConnectionOpt.table_prefix) With {._ConnectedDatabase = MYSQLDB}
				Return zc_ProductParent.getItems(New GEItemParams, _LogErrors)
			Catch ex As Exception
				_LogErrors.AddGenericError(ex, [GetType]().Name, MethodInfo.GetCurrentMethod.Name, ErrorSeverity.SevereError, "Unhandled error getting stock items", "")
				Return Nothing
			End Try
		End Function
	End Class

	Class TransferTax
		Inherits GenericTransfers.TransferTax
		Public sCustomerGroups As Dictionary(Of String, Integer)
		Protected WebItem As New UnifiedShoppingCarts.ZenCart.zc_product(modTransfer.VALRALIA_OPTIONS.ShoppingCart.Zencart.GetConnectionOpt.table_prefix)

		Public Sub New()
			REGISTRY_KEY = modTransfer.clCommon.RegistryKey
		End Sub

		Public Overrides ReadOnly Property IsEnabled As Boolean
			Get
				Return modTransfer.VALRALIA_OPTIONS.Transfers.enable_tax
			End Get
		End Property

		Public Overrides Function getTaxClasses() As List(Of Tables.GenericEntites.GETax)
			' There is no Try block here, so database errors propagate to the caller.
			Dim zctaxClass As New UnifiedShoppingCarts.ZenCart.zc_tax_class(modTransfer.VALRALIA_OPTIONS.ShoppingCart.Zencart.GetConnectionOpt.table_prefix) With {._ConnectedDatabase = MYSQLDB}
			Return zctaxClass.GetTaxClasses()
		End Function

		Public Overrides Function AddTaxItem(clAccountingTax As Tables.GenericEntites.GETax) As Boolean
			' Tax items are stored as Zen Cart tax rates.
			Return AddTaxRate(clAccountingTax)
		End Function

		Protected Overridable Function AddTaxRate(clAccountingTax As Tables.GenericEntites.GETax) As Boolean
			Try
				Dim zctaxRateCls As New UnifiedShoppingCarts.ZenCart.zc_tax_rate(modTransfer.VALRALIA_OPTIONS.ShoppingCart.Zencart.GetConnectionOpt.table_prefix)
				Dim zctaxClass As New UnifiedShoppingCarts.ZenCart.zc_tax_class(modTransfer.VALRALIA_OPTIONS.ShoppingCart.Zencart.GetConnectionOpt.table_prefix) With {._ConnectedDatabase = MYSQLDB}
				With zctaxRateCls
					._ConnectedDatabase = MYSQLDB
					' An existing rate is found by its external_id matching the accounting
					' internal id. When one exists, its tax_rates_id is set so Store writes to
					' that row; otherwise the id stays unset.
					Dim tax_rates_id As Integer? = .getInternalID(clAccountingTax.internalIdField, "external_id")
					If Not IsNothing(tax_rates_id) Then
						.tax_rates_id = tax_rates_id
					End If

					.external_id = clAccountingTax.internalIdField
					' The zone id is always 1 for rates written here.
					.tax_zone_id = 1
					' The tax class is the one whose external_id matches the same accounting
					' internal id, so the class should be transferred before its rate.
					.tax_class_id = zctaxClass.GetIDByField(clAccountingTax.internalIdField, "external_id")
					' A missing percentage or name leaves that field at whatever the object
					' already holds, instead of overwriting it with Nothing.
					If Not IsNothing(clAccountingTax.tax_percentage_rate) Then
						.tax_rate = clAccountingTax.tax_percentage_rate
					End If
					If Not IsNothing(clAccountingTax.tax_name) Then
						.tax_description = clAccountingTax.tax_name
					End If
					' Both timestamps are set to the current time on every store, including
					' updates of an existing rate.
					.date_added = Now
					.last_modified = Now
					Return .Store(True, "", False)
				End With
			Catch ex As Exception
				_LogErrors.AddGenericError(ex, [GetType]().Name, MethodInfo.GetCurrentMethod.Name, ErrorSeverity.SevereError, "Unhandled Error, Tax Rate ", "Code: " & clAccountingTax.tax_code)
				Return False
			End Try
		End Function

	End Class
End Class

End Namespace
