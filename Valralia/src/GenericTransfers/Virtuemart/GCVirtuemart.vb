' Connects the generic cart transfer framework to a Virtuemart cart database: GCVirtuemart sets
' the cart logo and type and hands out one nested transfer class per kind of data, each a subclass
' of the matching GenericTransfers base. Every nested class builds UnifiedShoppingCarts V2 table
' objects with JOOMLA_TABLE_HEADER as the table prefix and binds each one to a database connection
' before calling it. Caught failures turn into Nothing for reads, False for single writes and
' TransferStatus.Fail for bulk runs. Pricing is the most involved path: RunFunction matches
' accounting items to web SKUs, AddProductPrices and AddGenericItem queue vm_product_price rows in
' the shared _ProductPrice batch, and RunFunction writes that batch in chunks after deleting the
' old prices of the products it covers.
Imports System
Imports System.Web
Imports System.Collections.Generic
Imports System.Windows.Forms
Imports RalleBex
Imports UnifiedShoppingCarts
Imports RalleBex.Tables
Imports RalleBex.Tables.GenericEntites
Imports IxraVel
Imports MYOB.AccountRight.SDK.Contracts.Version2.Inventory
Imports Valralia.GenericTransfers
Imports IxraVel.My.Resources

Namespace GenericTransfers.Virtuemart

    ''' <summary>
    ''' Cart entry point that the generic transfer code asks for its per-kind transfer objects; it
    ''' holds no transfer state of its own.
    ''' </summary>
    Public Class GCVirtuemart
        Inherits GenericCart

        ''' <summary>
        ''' Only identifies the cart: the logo shown for it and the cart type enum value.
        ''' </summary>
        Sub New()
            _cartlogo = My.Resources.cart_virtuemart
            _carttype = clsGECartRegistryUpgrades.ShoppingCartTypes.Virtuemart
        End Sub

        ''' <summary>
        ''' Each get builds a new TransferCustomers, so nothing cached on one instance survives into
        ''' the next access; the same holds for every getter below.
        ''' </summary>
        Public Overrides ReadOnly Property getCustomerClass As GenericTransfers.TransferCustomers
            Get
                Return New TransferCustomers()
            End Get
        End Property

        Public Overrides ReadOnly Property getDepartmentClass As GenericTransfers.TransferDepartments
            Get
                Return New TransferDepartments()
            End Get
        End Property

        Public Overrides ReadOnly Property getItemClass As GenericTransfers.TransferItems
            Get
                Return New TransferItems()
            End Get
        End Property

        ''' <summary>
        ''' A fresh TransferPricing per access also means its cached shopper group, vendor currency
        ''' and price batch start empty each time.
        ''' </summary>
        Public Overrides ReadOnly Property getPricingClass As GenericTransfers.TransferPricing
            Get
                Return New TransferPricing()
            End Get
        End Property

        Public Overrides ReadOnly Property getManufacturerClass As GenericTransfers.TransferManufacturers
            Get
                Return New TransferManufacturers()
            End Get
        End Property



        Public Overrides ReadOnly Property getSaleClass As GenericTransfers.TransferSales
            Get
                Return New TransferSales()
            End Get
        End Property


        Public Overrides ReadOnly Property getStockClass As GenericTransfers.TransferStock
            Get
                Return New TransferStock()
            End Get
        End Property

        Public Overrides ReadOnly Property getTaxClass As GenericTransfers.TransferTax
            Get
                Return New TransferTax()
            End Get
        End Property

        ''' <summary>
        ''' Reads cart users that have no accounting link yet and writes the accounting id back once
        ''' a user is linked.
        ''' </summary>
        Public Class TransferCustomers
            Inherits GenericTransfers.TransferCustomers

            Public Sub New()
                ' Sets the registry key from clCommon so the base class reads its settings under
                ' the shared application key.
                Me.REGISTRY_KEY = clCommon.RegistryKey
            End Sub

            Public Overrides ReadOnly Property IsEnabled As Boolean
                Get
                    Return VALRALIA_OPTIONS.Transfers.enable_customers
                End Get
            End Property

            ''' <summary>
            ''' The oCustomerParams argument is not consulted; the filter is built here from
            ''' scratch.
            ''' </summary>
            Protected Overrides Function getCustomerList(oCustomerParams As GECustomerParams) As List(Of GECustomerEntity)
                Try
                    ' Table object for the cart user table, addressed with the configured table
                    ' prefix.
                    Dim o As New UnifiedShoppingCarts.Virtuemart.V2.vm_user(Me.JOOMLA_TABLE_HEADER)
                    o._ConnectedDatabase = Me.MYSQLDB

                    Dim oParams As New GECustomerParams
                    ' Selects only users not yet linked to an accounting record, i.e. whose
                    ' external_id is empty, 0 or NULL; setCustomerID fills that column, so linked
                    ' users drop out of later runs.
                    oParams.Criteria.Add("(U.external_id IN('',0) OR U.external_id IS NULL)")

                    ' Unless every customer is to be synced, only users who placed an order in one
                    ' of the order statuses that the sales transfer downloads are returned.
                    If Not VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetCustomerOpt.sync_all_customers Then
                        ' Turns the comma-separated status option into a quoted SQL list, e.g.
                        ' "P,C" becomes "'P','C'".
                        Dim clStatus As String = "'" & String.Join("','", VALRALIA_OPTIONS.ShoppingCart.Current.Sales.order_status.Split(",")) & "'"
                        ' The subquery is prefixed the same way as the other tables, so it reads
                        ' the virtuemart_orders table of the same installation.
                        oParams.Criteria.Add("U.id IN (SELECT virtuemart_user_id FROM " & Me.JOOMLA_TABLE_HEADER & "virtuemart_orders WHERE order_status IN (" & clStatus & "))")
                    End If
                    ' Errors inside getItems are passed to the same _LogErrors collector.
                    Return o.getItems(oParams, _LogErrors)
                Catch ex As Exception
                    _LogErrors.AddGenericError(ex, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.Severe, "Unhandled error getting customers")
                    ' Nothing tells the base class the list could not be loaded, as opposed to an
                    ' empty list.
                    Return Nothing
                End Try
            End Function

            ''' <summary>
            ''' Writes the accounting id onto an existing cart user row so the link persists between
            ''' runs.
            ''' </summary>
            Protected Overrides Function setCustomerID(clWebsiteCustomerRecord As GECustomerEntity) As Boolean
                Try

                    Dim o As New UnifiedShoppingCarts.Virtuemart.V2.vm_user(Me.JOOMLA_TABLE_HEADER)
                    o._ConnectedDatabase = Me.MYSQLDB

                    ' internal_id is the cart user id and external_id the accounting id; only
                    ' these two fields are set before storing.
                    o.id = clWebsiteCustomerRecord.internal_id
                    o.external_id = clWebsiteCustomerRecord.external_id
                    Return o.Store(False, "", False)
                Catch ex As Exception
                    ' A failure is logged and returns False.
                    _LogErrors.AddGenericError(ex, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.Severe, "Unhandled error linking customer")
                    Return False
                End Try
            End Function

        End Class

        ''' <summary>
        ''' Reads cart categories and creates or updates them from accounting departments.
        ''' </summary>
        Public Class TransferDepartments
            Inherits GenericTransfers.TransferDepartments

            Public Sub New()
                MyBase.New()
            End Sub

            Public Overrides ReadOnly Property IsEnabled As Boolean
                Get
                    Return VALRALIA_OPTIONS.Transfers.enable_departments
                End Get
            End Property


            ''' <summary>
            ''' Returns all categories with default parameters; the cache flag is not used in this
            ''' override.
            ''' </summary>
            Protected Overrides Function GetProductCategoryItems(bUseCategoryCache As Boolean) As List(Of GEDepartment)
                Try
                    Dim o As New UnifiedShoppingCarts.Virtuemart.V2.vm_category(Me.JOOMLA_TABLE_HEADER)
                    o._ConnectedDatabase = Me.MYSQLDB
                    Dim oParams As New GEItemParams
                    Return o.getItems(oParams, _LogErrors)


                Catch ex As Exception
                    _LogErrors.AddGenericError(ex, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.Severe, "Unhandled Error loading Departments")
                    Return Nothing
                End Try
            End Function

            Protected Overrides Function AddItem(clDepartment As GEDepartment, rstRecordset As ADODB.Recordset, ByRef MYSQLDB As clsDatabase) As Boolean
                'Shouldn't be used
                Return AddGenericItem(clDepartment, rstRecordset, MYSQLDB)
            End Function

            ''' <summary>
            ''' Nothing to cache here, so the base is told the step succeeded.
            ''' </summary>
            Protected Overrides Function SaveChildrenToCache(clDepartments As List(Of GEDepartment)) As Boolean
                Return True
            End Function


            ''' <summary>
            ''' Fills the cart-specific fields of a department and saves it as a vm_category row on
            ''' the connection passed in.
            ''' </summary>
            Protected Overrides Function AddGenericItem(clDepartment As GEDepartment, oldrstRecordset As ADODB.Recordset, ByRef MYSQLDB As clsDatabase) As Boolean
                Try
                    Try
                        Dim ovm_category As New UnifiedShoppingCarts.Virtuemart.V2.vm_category(Me.JOOMLA_TABLE_HEADER)
                        ovm_category._ConnectedDatabase = MYSQLDB

                        ' The display name wrapped in braces is stored as the category meta
                        ' keywords.
                        clDepartment.metaKeywords = "{" & clDepartment.displayNameField & "}"
                        ' Builds the URL slug: lower-cased, passed through MakeSKUSafe, trimmed
                        ' and with spaces turned into underscores, so for a name MakeSKUSafe
                        ' leaves unchanged, "Garden Tools" becomes "garden_tools".
                        clDepartment.slug = clCommon.MakeSKUSafe(clDepartment.displayNameField.ToLower).Trim.Replace(" ", "_")

                        Dim oParams As New GEDepartmentParams
                        ' The existing-departments option is read as a number and passed through
                        ' so SaveRecord can decide what to do with categories already in the cart.
                        oParams.ExistingCategories = Val(VALRALIA_OPTIONS.Accounting.Current.Departments.existing_departments)

                        ' The second argument is True only when the department has no cart id yet
                        ' (externalIdField = 0).
                        Return ovm_category.SaveRecord(clDepartment, (clDepartment.externalIdField = 0), oParams, _LogErrors)

                    Catch ex As Exception
                        _LogErrors.AddGenericError(ex, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.Severe, "Unhandled Error")
                        Return False
                    End Try
                Catch ex As Exception
                    _LogErrors.AddGenericError(ex, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.Severe, "Unhandled Error")
                    Return False
                End Try

            End Function

        End Class

        ''' <summary>
        ''' Saves accounting items as cart products and then attaches their prices through a private
        ''' TransferPricing instance.
        ''' </summary>
        Public Class TransferItems
            Inherits GenericTransfers.TransferItems

            ''' <summary>
            ''' Shared product table object reused for every item save; ActivateProducts replaces it
            ''' with a fresh one.
            ''' </summary>
            Protected WebItem As New UnifiedShoppingCarts.Virtuemart.V2.vm_product(Me.JOOMLA_TABLE_HEADER)
            ''' <summary>
            ''' Pricing helper reused across items; its database and table prefix are refreshed
            ''' before each use in AddGenericItem.
            ''' </summary>
            Private clPricingTransfer As New TransferPricing()

            Public Sub New()
                MyBase.New()
                Me.REGISTRY_KEY = clCommon.RegistryKey
                ' Asks the base transfer to work on the whole product list.
                _getAllProducts = True
            End Sub

            Public Overrides ReadOnly Property IsEnabled As Boolean
                Get
                    Return VALRALIA_OPTIONS.Transfers.enable_items
                End Get
            End Property

            ''' <summary>
            ''' Loads the category list from the cart's category cache so a primary category can be
            ''' assigned to each item.
            ''' </summary>
            Protected Overrides Function getCartCacheDepartments() As List(Of GEDepartment)
                'Retreive category list from local cache, make it easier to assign primary category.
                Try
                    Dim ovmCategory As New UnifiedShoppingCarts.Virtuemart.V2.vm_category_en_gb(Me.JOOMLA_TABLE_HEADER)
                    ovmCategory._ConnectedDatabase = Me.MYSQLDB

                    Return ovmCategory.getCategoryCache
                Catch ex As Exception
                    ' Failure is not logged here; Nothing is returned to the caller.
                    Return Nothing
                End Try
            End Function

            ''' <summary>
            ''' Returns every product in the cart with default parameters, or Nothing on any error.
            ''' </summary>
            Protected Overrides Function GetProductItems() As List(Of GEItem)
                Try
                    Dim oItem As New UnifiedShoppingCarts.Virtuemart.V2.vm_product(Me.JOOMLA_TABLE_HEADER)
                    oItem._ConnectedDatabase = Me.MYSQLDB

                    Dim oParams As New GEItemParams
                    Return oItem.getItems(oParams, _LogErrors)
                Catch ex As Exception
                    Return Nothing
                End Try
            End Function

            ''' <summary>
            ''' Saves one item, then its prices; the prices are only written when the product save
            ''' succeeded.
            ''' </summary>
            Protected Overrides Function AddGenericItem(clItem As GEItem, ByRef MySQLDB As Tables.clsDatabase, ByRef MyFTPControl As clsFTP, oParams As GEItemParams, ByRef FormProgressBar As System.Windows.Forms.ProgressBar, ByRef lblStatusLabel As System.Windows.Forms.ToolStripStatusLabel, Optional intRunNumber As Integer = 1) As Boolean

                Try

                    Dim bolOK As Boolean = True
                    Dim bRefreshCache As Boolean = True

                    ' Rebinds the shared WebItem to the connection passed in for this call.
                    WebItem._ConnectedDatabase = MySQLDB
                    ' Changes the caller's params object, so thumbnail upload stays off for later
                    ' calls that reuse the same oParams.
                    oParams.UploadThumbnail = False

                    ' bRefreshCache is always True on this path.
                    bolOK = WebItem.SaveRecord(clItem, bRefreshCache, oParams, _LogErrors)

                    'Assign prices (Price0 is the base price, written to the product table)

                    clPricingTransfer.JOOMLA_TABLE_HEADER = Me.JOOMLA_TABLE_HEADER
                    ' The pricing helper must use the same connection and prefix as the product
                    ' save so it can find the row just written.
                    clPricingTransfer.MYSQLDB = MySQLDB
                    If bolOK Then
                        ' AddProductPrices looks up the product id by SKU when the item has none
                        ' yet, then queues or stores the price rows depending on
                        ' oParams.StoreBatchRecord.
                        bolOK = clPricingTransfer.AddProductPrices(clItem, oParams)
                    End If

                    Return bolOK
                Catch ex As Exception
                    'Log Error
                    _LogErrors.AddGenericError(ex, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.Severe, "Unhandled Error, Item: " & clItem.sku)
                    Return False
                End Try


            End Function

            ''' <summary>
            ''' Marks the products collected in ActiveProducts as active, using a new product table
            ''' object on this transfer's own connection.
            ''' </summary>
            Public Overrides Function ActivateProducts(oParams As GEItemParams, ByRef pwProgressWindow As ProgressWindow) As Boolean
                WebItem = New UnifiedShoppingCarts.Virtuemart.V2.vm_product(Me.JOOMLA_TABLE_HEADER)
                WebItem._ConnectedDatabase = Me.MYSQLDB

                Return WebItem.ActivateProducts(Me.ActiveProducts)
            End Function

            Protected Overrides Function AddItem(gcItem As GEItem, rstRecordset As ADODB.Recordset, ByRef MySQLDB As Tables.clsDatabase, oParams As GEItemParams, ByRef MyFTPControl As clsFTP, ByRef pwProgressWindow As ProgressWindow, ByRef FormProgressBar As System.Windows.Forms.ProgressBar, ByRef lblStatusLabel As System.Windows.Forms.ToolStripStatusLabel, Optional intRunNumber As Integer = 1) As Boolean
                'Should not be used
            End Function

            ''' <summary>
            ''' Products here have no child records to cache, so the step reports success.
            ''' </summary>
            Protected Overrides Function SaveChildrenToCache(clDepartments As List(Of GEItem)) As Boolean
                'Doesn't have any children so we're fine with this.
                Return True
            End Function

        End Class


        ''' <summary>
        ''' Reads cart manufacturers and creates or updates them from accounting manufacturers.
        ''' </summary>
        Public Class TransferManufacturers
            Inherits GenericTransfers.TransferManufacturers

            ''' <summary>
            ''' Field kept for derived classes; the methods below build their own vm_manufacturer
            ''' objects.
            ''' </summary>
            Protected WebItem As New UnifiedShoppingCarts.Virtuemart.V2.vm_manufacturer(Me.JOOMLA_TABLE_HEADER)


            Public Sub New()
                MyBase.New()
                Me.REGISTRY_KEY = clCommon.RegistryKey
            End Sub

            Public Overrides ReadOnly Property IsEnabled As Boolean
                Get
                    Return VALRALIA_OPTIONS.Transfers.enable_manufacturers
                End Get
            End Property

            ''' <summary>
            ''' Returns all cart manufacturers, or Nothing after logging on error.
            ''' </summary>
            Protected Overrides Function getManufacturers() As List(Of GEManufacturer)
                Try
                    Dim o As New UnifiedShoppingCarts.Virtuemart.V2.vm_manufacturer(Me.JOOMLA_TABLE_HEADER)
                    o._ConnectedDatabase = Me.MYSQLDB
                    Dim oParams As New GEManufacturerParams
                    Return o.getItems(oParams, _LogErrors)

                Catch ex As Exception
                    _LogErrors.AddGenericError(ex, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.Severe, "Unhandled Error loading Departments")
                    Return Nothing
                End Try
            End Function

            ''' <summary>
            ''' Same flow as department saving: derive the slug, read the existing-record option,
            ''' then save.
            ''' </summary>
            Protected Overrides Function AddGenericItem(clManufacturer As GEManufacturer) As Boolean
                Try
                    Try
                        Dim omanufacturer As New UnifiedShoppingCarts.Virtuemart.V2.vm_manufacturer(Me.JOOMLA_TABLE_HEADER)
                        omanufacturer._ConnectedDatabase = Me.MYSQLDB

                        ' Slug built the same way as for departments, e.g. "Acme Tools" becomes
                        ' "acme_tools" when MakeSKUSafe leaves the name unchanged.
                        clManufacturer.slug = clCommon.MakeSKUSafe(clManufacturer.displayNameField.ToLower).Trim.Replace(" ", "_")

                        Dim oParams As New GEManufacturerParams
                        ' Unlike departments, this option is read from the registry section formed
                        ' by sProfile followed by "MYOB", with 0 when it is not set.
                        oParams.ExistingManufacturers = Val(clCommon.GetReg(sProfile & "MYOB", "existing_manufacturers", 0))

                        ' The second argument is True when the manufacturer has no cart id yet.
                        Return omanufacturer.SaveRecord(clManufacturer, (clManufacturer.externalIdField = 0), oParams, _LogErrors)
                    Catch ex As Exception
                        _LogErrors.AddGenericError(ex, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.Severe, "Unhandled Error")
                        Return False
                    End Try

                Catch ex As Exception
                    _LogErrors.AddGenericError(ex, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.Severe, "Unhandled Error")
                    Return False
                End Try

            End Function

        End Class


        ''' <summary>
        ''' Writes accounting price levels into the cart's product price table, with batching and
        ''' special-price handling.
        ''' </summary>
        Public Class TransferPricing
            Inherits GenericTransfers.TransferPricing
            ''' <summary>
            ''' Shopper group lookup object, created on first use and reused for every price row.
            ''' </summary>
            Protected clShoppingGroup As UnifiedShoppingCarts.Virtuemart.V2.vm_shoppergroup
            ''' <summary>
            ''' Shared vm_product_price object whose batch collects rows across AddGenericItem and
            ''' AddProductPrices calls until RunFunction or AddProductPrices stores it.
            ''' </summary>
            Protected _ProductPrice As UnifiedShoppingCarts.Virtuemart.V2.vm_product_price
            ''' <summary>
            ''' Vendor table object used only to read the vendor currency once.
            ''' </summary>
            Protected _vendor As UnifiedShoppingCarts.Virtuemart.V2.vm_vendor
            ''' <summary>
            ''' Vendor currency id, looked up on the first price row and reused for all later rows
            ''' because it is only fetched while still Nothing.
            ''' </summary>
            Protected _vendor_currency As Integer?


            Public Sub New()
                MyBase.New()
            End Sub

            Public Overrides ReadOnly Property IsEnabled As Boolean
                Get
                    Return VALRALIA_OPTIONS.Transfers.enable_pricing
                End Get
            End Property

            ''' <summary>
            ''' Exposes the shared price object so another transfer can read or replace the batch
            ''' this instance writes through.
            ''' </summary>
            Public Property ProductPrice As UnifiedShoppingCarts.Virtuemart.V2.vm_product_price
                Get
                    Return _ProductPrice
                End Get
                Set(value As UnifiedShoppingCarts.Virtuemart.V2.vm_product_price)
                    _ProductPrice = value
                End Set
            End Property

            ''' <summary>
            ''' Bulk pricing run: loads web products, loads accounting items with their price
            ''' levels, queues prices only for SKUs present online, and stores the batch in chunks
            ''' of just over 500 rows.
            ''' </summary>
            Public Overrides Function RunFunction(ByRef pwProgressWindow As ProgressWindow, ByRef FormProgressBar As ProgressBar, ByRef lblStatusLabel As ToolStripStatusLabel) As TransferStatus
                Try

                    pwProgressWindow.Reset()
                    pwProgressWindow.ProcessName.Text = "Transferring Pricing"
                    pwProgressWindow.ProcessImage.Image = My.Resources.transfer_items
                    pwProgressWindow.TransferDirectionImage.Image = My.Resources.transfer_direction_left
                    ' DoEvents keeps the progress window responsive between the long steps of this
                    ' run.
                    Application.DoEvents()

                    Dim iOverallResult As TransferStatus = TransferStatus.Success


                    Dim clSKUList As New Dictionary(Of String, String)
                    ' Custom list and field ids chosen in the accounting settings; 0 means no list
                    ' was selected.
                    Dim liProductCategoryField As Integer = GetCustomListNumberID("Item Category")
                    Dim liProductManufacturerField As Integer = GetCustomListNumberID("Item Manufacturer")
                    Dim liProductParentSKUField As Integer = GetCustomFieldNumberID("Parent SKU")
                    ' The category list is required to build the item criteria, so the run stops
                    ' here without it.
                    If liProductCategoryField = 0 Then
                        _LogErrors.AddGenericError(Nothing, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.Severe, "Unable to transfer items.  You haven't selected a custom list in MYOB for the categories", "")
                        Return TransferStatus.Fail
                    End If


                    'Retreive products from eCart (We should only update Items which are online)
                    pwProgressWindow.ProcessTask.Text = "Loading Item list from Website"
                    Application.DoEvents()
                    ' The web product list defines which SKUs may receive prices; accounting items
                    ' not online are skipped later.
                    Dim clProductList As List(Of GEItem) = Me.GetProductItems

                    If bolGlobalCancel = True Then Return TransferStatus.Cancel

                    ' Nothing means the web read failed, which is different from an empty list
                    ' that simply skips every item.
                    If IsNothing(clProductList) Then
                        _LogErrors.AddGenericError(Nothing, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.Severe, "Unable to retreive product list from the website, cannot transfer pricing", "")
                        Return TransferStatus.Fail
                    End If

                    ' The dictionary maps SKU to the product's version; only the keys are used
                    ' below.
                    clSKUList.Clear()

                    For Each clItem In clProductList
                        ' The first product with a given SKU wins; later duplicates are only
                        ' reported.
                        If Not clSKUList.ContainsKey(clItem.sku) Then
                            clSKUList.Add(clItem.sku, clItem.version)
                        ElseIf clItem.sku.Trim.Length = 0 Then
                            _LogErrors.AddGenericError(Nothing, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.Warning, "Item detected on website with no SKU", clItem.internalIdField)
                        Else
                            _LogErrors.AddGenericError(Nothing, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.Notice, "Item detected more than once in the website", clItem.sku)
                        End If
                        Application.DoEvents()
                    Next

                    If bolGlobalCancel = True Then Return TransferStatus.Cancel

                    pwProgressWindow.ProcessTask.Text = "Loading Item list from " & _ConnectedAccountingProduct.AccountingName
                    Application.DoEvents()

                    'Firstly load our items to transfer from the accounting package, their source selection.
                    Dim oItemParams As New GEItemParams
                    ' Criteria from the accounting side select items by category list and parent
                    ' SKU field.
                    oItemParams.Criteria = _ConnectedAccountingProduct.GetItemCriteria(liProductCategoryField, liProductParentSKUField, Nothing)
                    oItemParams.CategoryIDField = GetCustomFieldNumberID("Extra Categories")
                    oItemParams.CategoryListID = liProductCategoryField
                    oItemParams.DimensionsField = Val(GetCustomFieldNumberID("Item Dimensions (L: D: H: W:)"))
                    oItemParams.DefaultPriceLevel = VALRALIA_OPTIONS.Accounting.Current.Items.default_price_level
                    oItemParams.FullImageHeight = VALRALIA_OPTIONS.ShoppingCart.Current.Items.image_height
                    oItemParams.FullImageWidth = VALRALIA_OPTIONS.ShoppingCart.Current.Items.image_width
                    oItemParams.ManufacturerListID = liProductManufacturerField
                    oItemParams.RemotePath = VALRALIA_OPTIONS.ShoppingCart.Current.FTP.ftp_remote_path
                    oItemParams.RemoteBasePath = VALRALIA_OPTIONS.ShoppingCart.Current.FTP.ftp_remote_path
                    oItemParams.ResizeImage = VALRALIA_OPTIONS.ShoppingCart.Current.Items.resize_images
                    ' Keeps AddProductPrices from storing each item on its own; this run deletes
                    ' old prices and stores rows in bulk instead.
                    oItemParams.StoreBatchRecord = False
                    oItemParams.TempPath = VALRALIA_OPTIONS.Transfers.temp_path
                    oItemParams.ThumbnailImageHeight = VALRALIA_OPTIONS.ShoppingCart.Current.Items.thumbnail_height
                    oItemParams.ThumbnailImageWidth = VALRALIA_OPTIONS.ShoppingCart.Current.Items.thumbnail_width
                    oItemParams.TransferImages = VALRALIA_OPTIONS.ShoppingCart.Current.Items.transfer_images
                    ' Categories on existing products are only updated when the
                    ' existing-departments option is non-zero.
                    oItemParams.UpdateCategoriesOnExisting = (VALRALIA_OPTIONS.Accounting.Current.Departments.existing_departments <> 0)
                    oItemParams.UpdateDescriptionOnExisting = VALRALIA_OPTIONS.Accounting.Current.Items.update_descriptions
                    oItemParams.UpdateNamesOnExisting = VALRALIA_OPTIONS.Accounting.Current.Items.update_names
                    oItemParams.WebImagePath = VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.web_image_page
                    oItemParams.WeightField = GetCustomFieldNumberID("Item Weight")

                    ' The data file is only set when the MYOB19 accounting options are present.
                    If Not IsNothing(VALRALIA_OPTIONS.Accounting.MYOB19) Then oItemParams.MYOFile = VALRALIA_OPTIONS.Accounting.MYOB19.MYOB19Connection.data_file

                    'Check if current selected price level is a name or number.
                    oItemParams.DefaultPriceLevelName = _ConnectedAccountingProduct.GetPriceLevelNameByID(oItemParams.DefaultPriceLevel, oItemParams)

                    ' Price matrix reader bound to the accounting database, used when GetItems
                    ' builds each item's pricing list.
                    Dim omyobprices As New Tables.CYMELIA_Brivodex.ItemPrice
                    omyobprices._ConnectedDatabase = MYOBDB

                    ' Each default below is only filled when the params object has no value yet,
                    ' so values set earlier are kept.
                    If IsNothing(oItemParams.PricingMatrix) Then oItemParams.PricingMatrix = omyobprices
                    If IsNothing(oItemParams.PriceLevel) Then oItemParams.PriceLevel = VALRALIA_OPTIONS.Accounting.Current.Items.default_price_level
                    If IsNothing(oItemParams.Profile) Then oItemParams.Profile = sProfile
                    If IsNothing(oItemParams.DefaultLevel) Then oItemParams.DefaultLevel = VALRALIA_OPTIONS.Accounting.Current.Items.default_price_level
                    If IsNothing(oItemParams.SpecialLevel) Then oItemParams.SpecialLevel = VALRALIA_OPTIONS.Accounting.Current.Items.special_price_level

                    'Firstly load our items to transfer from the accounting package, their source selection.
                    Dim clAccountingProductList As List(Of GEItem) = _ConnectedAccountingProduct.GetItems(oItemParams)

                    ' No accounting items, whether Nothing or empty, counts as a successful run
                    ' with nothing to do.
                    If IsNothing(clAccountingProductList) Then Return TransferStatus.Success

                    If clAccountingProductList.Count = 0 Then Return TransferStatus.Success

                    ' The task progress bar is sized to the accounting item count.
                    pwProgressWindow.ProcessTaskProgressBar.Maximum = clAccountingProductList.Count
                    pwProgressWindow.ProcessTaskProgress.Text = pwProgressWindow.ProcessName.Text & " " & pwProgressWindow.ProcessTaskProgressBar.Value & " of " & pwProgressWindow.ProcessTaskProgressBar.Maximum

                    If bolGlobalCancel = True Then Return TransferStatus.Cancel
                    Dim liNumUpdates As Integer = 0
                    Application.DoEvents()

                    ' Holds the cart ids of products whose prices were queued, so their old price
                    ' rows can be deleted just before the new batch is stored.
                    Dim liProductIDs As New List(Of Integer) 'List of products to update so we can delete existing pricing levels.
                    ' Creating the shared price object here means AddProductPrices reuses it, so
                    ' every queued row lands in one batch.
                    If IsNothing(_ProductPrice) Then _ProductPrice = New UnifiedShoppingCarts.Virtuemart.V2.vm_product_price(Me.JOOMLA_TABLE_HEADER)
                    _ProductPrice._ConnectedDatabase = Me.MYSQLDB

                    For Each clAccountingProductRecord In clAccountingProductList
                        ' Keeps the text before any earlier bracketed SKU, e.g. "Transferring
                        ' Pricing 0 of 10 [A1]" becomes "Transferring Pricing 0 of 10 [B2]".
                        pwProgressWindow.ProcessTaskProgress.Text = pwProgressWindow.ProcessTaskProgress.Text.Split("[")(0).Trim & " [" & clAccountingProductRecord.sku & "]"

                        Application.DoEvents()
                        ' Returning here leaves rows already queued unstored.
                        If bolGlobalCancel = True Then Return TransferStatus.Cancel
                        If clSKUList.ContainsKey(clAccountingProductRecord.sku) Then

                            ' On success the product's cart id is recorded for deletion of old
                            ' prices and counted as one update.
                            If AddProductPrices(clAccountingProductRecord, oItemParams) Then
                                liProductIDs.Add(clAccountingProductRecord.externalIdField)
                                liNumUpdates = liNumUpdates + 1
                            Else
                                iOverallResult = TransferStatus.Fail
                                pwProgressWindow.Failed = pwProgressWindow.Failed + 1
                            End If
                        Else
                            'Skip the item as it's not in the list.
                            pwProgressWindow.Skipped = pwProgressWindow.Skipped + 1
                        End If


                        ' Once more than 500 rows are queued (e.g. 501 after a product with
                        ' several levels), old prices for the collected products are removed and
                        ' the new rows stored.
                        If _ProductPrice.BatchCount() > 500 Then
                            ' Deleting before storing is what lets re-run prices replace the
                            ' previous rows instead of adding to them.
                            _ProductPrice.RemoveBulkItemPrices(liProductIDs)
                            liProductIDs.Clear()

                            'Store 500 pricing records to Virtuemart 
                            If _ProductPrice.StoreBatch(False) Then
                                ' Succeeded grows by products, not price rows, since liNumUpdates
                                ' counts products.
                                pwProgressWindow.Succeeded = pwProgressWindow.Succeeded + liNumUpdates
                                liNumUpdates = 0
                                'Clear our batch
                                _ProductPrice.EmptyBatch()
                            Else
                                ' The batch is emptied even on failure so the failed rows are not
                                ' retried in the next chunk.
                                _ProductPrice.EmptyBatch()
                                iOverallResult = TransferStatus.Fail
                            End If
                        End If


                        Try
                            Application.DoEvents()
                            ' Leaving the loop on cancel still lets the remaining batch be stored
                            ' below before Cancel is returned.
                            If bolGlobalCancel Then Exit For
                        Catch ex As Exception

                        End Try
                    Next

                    ' Final flush of the last partial chunk, in the same delete-then-store order
                    ' as inside the loop.
                    If _ProductPrice.BatchCount > 0 Then
                        _ProductPrice.RemoveBulkItemPrices(liProductIDs)
                        liProductIDs.Clear()

                        If _ProductPrice.StoreBatch(False) Then
                            pwProgressWindow.Succeeded = pwProgressWindow.Succeeded + liNumUpdates
                            liNumUpdates = 0
                            'Clear our batch
                            _ProductPrice.EmptyBatch()
                        Else
                            _ProductPrice.EmptyBatch()
                            iOverallResult = TransferStatus.Fail
                        End If
                    End If
                    ' Runs after every batch has been stored, once per run.
                    _ProductPrice.SetPriceFlags()
                    Application.DoEvents()
                    If bolGlobalCancel Then Return TransferStatus.Cancel

                    Return iOverallResult

                Catch ex As Exception
                    _LogErrors.AddGenericError(ex, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.Severe, "Unhandled Error", "")
                    Return TransferStatus.Fail
                End Try

            End Function


            ''' <summary>
            ''' Overridable so a derived cart can change which web products count as online for
            ''' pricing.
            ''' </summary>
            Protected Overridable Function GetProductItems() As List(Of GEItem)
                Try
                    Dim oItem As New UnifiedShoppingCarts.Virtuemart.V2.vm_product(Me.JOOMLA_TABLE_HEADER)
                    oItem._ConnectedDatabase = Me.MYSQLDB

                    Dim oParams As New GEItemParams
                    Return oItem.getItems(oParams, _LogErrors)
                Catch ex As Exception
                    Return Nothing
                End Try
            End Function


            ''' <summary>
            ''' Queues one price row for a product and shopper group; iItemID is the cart product id
            ''' and must be positive.
            ''' </summary>
            Public Overrides Function AddGenericItem(clItemPrice As GEItemPrice, iItemID As Integer, oParams As GEParams) As Boolean
                Try

                    If iItemID <= 0 Then Return False

                    'Create our vm_product_price record.
                    If IsNothing(_ProductPrice) Then _ProductPrice = New UnifiedShoppingCarts.Virtuemart.V2.vm_product_price(Me.JOOMLA_TABLE_HEADER)
                    _ProductPrice._ConnectedDatabase = Me.MYSQLDB

                    'Load our shopper group
                    If IsNothing(clShoppingGroup) Then clShoppingGroup = New UnifiedShoppingCarts.Virtuemart.V2.vm_shoppergroup(Me.JOOMLA_TABLE_HEADER)
                    clShoppingGroup._ConnectedDatabase = Me.MYSQLDB

                    If IsNothing(_vendor) Then _vendor = New UnifiedShoppingCarts.Virtuemart.V2.vm_vendor(Me.JOOMLA_TABLE_HEADER)
                    _vendor._ConnectedDatabase = Me.MYSQLDB

                    ' The vendor currency is fetched once per instance; every price row uses it.
                    If IsNothing(_vendor_currency) Then _vendor_currency = _vendor.getVendorCurrency(0)

                    With _ProductPrice
                        .product_price = clItemPrice.exPrice
                        ' Maps the accounting price level name to a shopper group id; a negative
                        ' id means no row is queued.
                        .virtuemart_shoppergroup_id = clShoppingGroup.GetShopperGroupID(clItemPrice.PriceName, oParams)
                        .virtuemart_product_id = iItemID

                        ' A positive price with a group id of 0 or more is queued; a zero price,
                        ' or a positive price with a negative group id, leaves the With block and
                        ' the function returns its default False without logging.
                        If .product_price > 0 And .virtuemart_shoppergroup_id >= 0 Then
                            'they'll always be on the default currency
                            .product_currency = _vendor_currency

                            ' A missing quantity bound is stored as 0.
                            If Not IsNothing(clItemPrice.minQty) Then .price_quantity_start = clItemPrice.minQty Else .price_quantity_start = 0
                            If Not IsNothing(clItemPrice.maxQty) Then .price_quantity_end = clItemPrice.maxQty Else .price_quantity_end = 0

                            ' AddToBatch only queues the row; it is written when StoreBatch runs.
                            If _ProductPrice.AddToBatch Then
                                Return True
                            Else
                                _LogErrors.AddGenericError(Nothing, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.Warning, "Error creating discount, unable to add product to batch (Product: " & iItemID & ")", "")
                                Return False
                            End If
                        ' A negative price is logged as a warning and rejected.
                        ElseIf .product_price < 0 Then
                            'we have a negative price somehow, greater than base price
                            _LogErrors.AddGenericError(Nothing, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.Warning, "Error creating discount,  discount amount would be negative (Product: " & iItemID & ")", "")
                            Return False
                        End If
                    End With

                Catch ex As Exception
                    _LogErrors.AddGenericError(ex, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.Warning, "Unhandled Error (Product: " & iItemID & ")", "")
                    Return False
                End Try

            End Function


            ''' <summary>
            ''' Writes all price levels of one item: marks the product as having prices, then either
            ''' sets up a special price or queues every level, and stores at once only when
            ''' StoreBatchRecord is set.
            ''' </summary>
            Public Overrides Function AddProductPrices(clItem As GEItem, oParams As GEParams) As Boolean
                Try
                    Dim bolOK As Boolean = True

                    ' An item with no pricing list is treated as done.
                    If IsNothing(clItem.pricing) Then Return True

                    'Find our parent product record.
                    Dim ovmWebitem As New UnifiedShoppingCarts.Virtuemart.V2.vm_product(Me.JOOMLA_TABLE_HEADER)
                    ovmWebitem._ConnectedDatabase = Me.MYSQLDB
                    ' has_prices is set on the record object before the id is known and saved by
                    ' the Store call below.
                    ovmWebitem.has_prices = 1
                    ' A missing cart id is looked up by SKU and written back onto the item, so
                    ' later steps and the caller see it.
                    If Val(clItem.externalIdField) = 0 Then clItem.externalIdField = ovmWebitem.GetRecordID(clItem.sku)
                    ' A negative id from the lookup means the product is not in the cart.
                    If Val(clItem.externalIdField) < 0 Then Return False
                    ovmWebitem.virtuemart_product_id = clItem.externalIdField
                    ovmWebitem.Store(True, "", False)

                    'Create our vm_product_price record.
                    If IsNothing(_ProductPrice) Then _ProductPrice = New UnifiedShoppingCarts.Virtuemart.V2.vm_product_price(Me.JOOMLA_TABLE_HEADER)
                    _ProductPrice._ConnectedDatabase = Me.MYSQLDB

                    ' In single-item mode old prices are removed right away; in batch mode
                    ' RunFunction removes them in bulk.
                    If oParams.StoreBatchRecord Then _ProductPrice.RemoveItemPrices(clItem.externalIdField)

                    If clItem.pricing.Count > 0 Then
                        'Firstly Calculate the base price of the item.
                        Dim dSpecialPrice As Double = 0
                        Dim dBasePrice As Double = 0
                        ' Only levels with a minimum quantity below 2 count as the base or special
                        ' price; levels for larger quantities are volume breaks.
                        For Each clPriceLevel As GEItemPrice In clItem.pricing
                            If clPriceLevel.isBasePrice = True And clPriceLevel.minQty < 2 Then
                                dBasePrice = clPriceLevel.exPrice
                            ElseIf clPriceLevel.isSpecialPrice = True And clPriceLevel.minQty < 2 Then
                                dSpecialPrice = clPriceLevel.exPrice
                            End If
                        Next

                        'Next we check if there's a special price.
                        If dSpecialPrice < dBasePrice And dSpecialPrice > 0 Then
                            'Check if we need to update the parent record to set the is_featured to enable.
                            If VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetItemOpt.special_is_featured Then
                                ' With the option on, the product is flagged as special and saved
                                ' again.
                                ovmWebitem.product_special = 1
                                ovmWebitem.Store(True, "", False)
                            End If

                            'update manually the very high level of special offer simple price (99999) (when quantity goes over 99999 the normal price is charged)
                            'Find the base price record and update it with a very high quantity
                            For Each clPriceLevel As GEItemPrice In clItem.pricing
                                If clPriceLevel.isBasePrice = True And clPriceLevel.minQty < 2 Then
                                    clPriceLevel.maxQty = 99999
                                    AddGenericItem(clPriceLevel, clItem.externalIdField, oParams)
                                    Exit For
                                End If
                            Next

                            'create the price in vmcalc
                            bolOK = _ProductPrice.CreatePriceCalc(ovmWebitem.virtuemart_product_id, dBasePrice, dSpecialPrice)
                        Else
                            ' Without a valid special price any earlier special is removed, then
                            ' every level is queued as a normal price row.
                            _ProductPrice.removeSpecial(ovmWebitem.virtuemart_product_id)
                            'Next Loop through and add our volume discounts.
                            For Each clPriceLevel As GEItemPrice In clItem.pricing
                                AddGenericItem(clPriceLevel, clItem.externalIdField, oParams)
                            Next
                        End If

                        ' Storing here only happens in single-item mode; otherwise the rows stay
                        ' in the shared batch for the caller to store.
                        If bolOK AndAlso oParams.StoreBatchRecord = True Then
                            If _ProductPrice.StoreBatch(False) Then
                                _ProductPrice.EmptyBatch()
                                Return True
                            Else
                                _ProductPrice.EmptyBatch()
                                Return False
                            End If
                        End If
                    End If

                    Return bolOK

                Catch ex As Exception
                    ' Any exception is logged and returns False.
                    _LogErrors.AddGenericError(ex, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.Warning, "Unhandled Error (Product: " & clItem.sku & ")", "")
                    Return False
                End Try


            End Function

            ''' <summary>
            ''' Wrapper that returns False on any exception; RunFunction calls the price object's
            ''' method directly.
            ''' </summary>
            Protected Overridable Function RemoveBulkItemPrices(clItemPricesToUpdate As List(Of Integer)) As Boolean
                Try
                    Return _ProductPrice.RemoveBulkItemPrices(clItemPricesToUpdate)
                Catch ex As Exception
                    Return False
                End Try
            End Function
        End Class

        ''' <summary>
        ''' Downloads cart orders in the configured statuses and sets their status once transferred.
        ''' </summary>
        Public Class TransferSales
            Inherits GenericTransfers.TransferSales

            ''' <summary>
            ''' Comma-separated order statuses that are downloaded, kept as read from options.
            ''' </summary>
            Protected CART_ORDER_STATUS As String = ""

            ''' <summary>
            ''' Pairs each download status with the status set after transfer, by position; with
            ''' statuses "P,C" and transferred status "S", both P and C map to S because a missing
            ''' partner falls back to the first transferred status.
            ''' </summary>
            Public Sub New()
                CART_ORDER_STATUS = VALRALIA_OPTIONS.ShoppingCart.Current.Sales.order_status
                Dim CART_ORDER_STATUSES() As String = CART_ORDER_STATUS.Split(",")
                Dim TRANSFERRED_STATUS() As String = VALRALIA_OPTIONS.ShoppingCart.Current.Sales.transferred_status.Split(",")
                ' Any exception while building the pairs ends the loop silently, keeping the pairs
                ' added so far.
                Try
                    For inti As Integer = 0 To CART_ORDER_STATUSES.Count - 1
                        If TRANSFERRED_STATUS.Count >= (inti + 1) Then
                            nvcOrderStatusLink.Add(CART_ORDER_STATUSES(inti).Trim, TRANSFERRED_STATUS(inti).Trim)
                        Else
                            nvcOrderStatusLink.Add(CART_ORDER_STATUSES(inti).Trim, TRANSFERRED_STATUS(0).Trim)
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

            Protected Overrides Function getSaleList(oSurchargeItemList As List(Of GEItem)) As List(Of GESale)
                Try
                    ' The sale header is the first character of the id header option, upper-cased,
                    ' e.g. "inv" gives "I".
                    Dim dHeader As String = UCase(Left(VALRALIA_OPTIONS.Accounting.Current.General.id_header, 1))
                    Dim oParams As New GESaleParams
                    oParams.Header = dHeader

                    Dim o As New UnifiedShoppingCarts.Virtuemart.V2.vm_order(Me.JOOMLA_TABLE_HEADER)
                    o._ConnectedDatabase = Me.MYSQLDB


                    'Don't download invoices that are progressing or cancelled
                    Dim clStatus As String = VALRALIA_OPTIONS.ShoppingCart.Current.Sales.order_status
                    ' Builds a quoted SQL list from the status option, e.g. "P,C" becomes
                    ' "'P','C'".
                    clStatus = "'" & String.Join("','", clStatus.Split(",")) & "'"
                    oParams.Criteria.Add("order_status IN (" & clStatus & ")")
                    Return o.getItems(oParams, _LogErrors)

                Catch ex As Exception
                    _LogErrors.AddGenericError(ex, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.Severe, "Unhandled error getting customers")
                    Return Nothing
                End Try
            End Function

            ''' <summary>
            ''' Sets a new status on one cart order, identified by both its cart id and accounting
            ''' id.
            ''' </summary>
            Protected Overrides Function UpdateSaleStatus(clSale As GESale, sStatus As String) As Boolean
                Try
                    Dim o As New UnifiedShoppingCarts.Virtuemart.V2.vm_order(Me.JOOMLA_TABLE_HEADER)
                    o._ConnectedDatabase = Me.MYSQLDB

                    Dim ordClass As New UnifiedShoppingCarts.Virtuemart.V2.GEVMSale
                    ordClass.internal_id = clSale.internal_id
                    ordClass.external_id = clSale.external_id
                    ordClass.sale_status = sStatus

                    Dim oParams As New GESaleParams
                    ' Uses the same header rule as getSaleList so setStatus works with the same id
                    ' form.
                    oParams.Header = UCase(Left(VALRALIA_OPTIONS.Accounting.Current.General.id_header, 1))
                    Return o.setStatus(ordClass, _LogErrors, oParams)
                Catch ex As Exception
                    _LogErrors.AddGenericError(ex, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.Severe, "Unhandled error updating order status", "Order: " & clSale.document_number)
                    Return False
                End Try
            End Function

        End Class

        ''' <summary>
        ''' Pushes accounting stock quantities onto cart products matched by SKU.
        ''' </summary>
        Public Class TransferStock
            Inherits GenericTransfers.TransferStock

            Public Sub New()
                MyBase.New()
                Me.REGISTRY_KEY = clCommon.RegistryKey
            End Sub

            Public Overrides ReadOnly Property IsEnabled As Boolean
                Get
                    Return VALRALIA_OPTIONS.Transfers.enable_stock
                End Get
            End Property

            ''' <summary>
            ''' Child products are updated the same way as top-level products.
            ''' </summary>
            Public Overrides Function UpdateChildStockLevels(ByRef pwProgressWindow As ProgressWindow, clProductsToUpdate As List(Of GEItem), ByRef FormProgressBar As ProgressBar, ByRef lblStatusLabel As ToolStripStatusLabel) As TransferStatus
                Return UpdateProductStockLevels(pwProgressWindow, clProductsToUpdate, FormProgressBar, lblStatusLabel)
            End Function

            Public Overrides Function UpdateProductStockLevels(ByRef pwProgressWindow As ProgressWindow, clProductsToUpdate As List(Of GEItem), ByRef FormProgressBar As ProgressBar, ByRef lblStatusLabel As ToolStripStatusLabel) As TransferStatus
                Try

                    ' An empty list is reported as Cancel, not Success.
                    If clProductsToUpdate.Count = 0 Then Return TransferStatus.Cancel

                    Application.DoEvents()
                    Dim iOverallResult As TransferStatus = TransferStatus.Success

                    pwProgressWindow.ProcessTask.Text = "Updating product stock levels (" & clProductsToUpdate.Count & " records)"
                    Application.DoEvents()
                    With pwProgressWindow.ProcessTaskProgressBar
                        .Value = 0
                        .Maximum = clProductsToUpdate.Count
                    End With
                    ' Each item is looked up by SKU on its own; a missing product fails that item
                    ' but the loop goes on.
                    For Each clItem In clProductsToUpdate
                        Dim oWebProduct As New UnifiedShoppingCarts.Virtuemart.V2.vm_product(Me.JOOMLA_TABLE_HEADER)
                        oWebProduct._ConnectedDatabase = Me.MYSQLDB
                        oWebProduct.product_sku = clItem.sku
                        oWebProduct.virtuemart_product_id = oWebProduct.GetIDByField(oWebProduct.product_sku, "product_sku")
                        ' Stock is set to the available quantity and the ordered count reset to 0.
                        oWebProduct.product_in_stock = clItem.quantityAvailableField
                        oWebProduct.product_ordered = 0

                        ' A non-positive id means no cart product has this SKU.
                        If oWebProduct.virtuemart_product_id > 0 Then
                            If oWebProduct.SetStock Then
                                pwProgressWindow.Succeeded = pwProgressWindow.Succeeded + 1
                            Else
                                iOverallResult = TransferStatus.Fail
                                pwProgressWindow.Failed = pwProgressWindow.Failed + 1
                            End If
                        Else
                            iOverallResult = TransferStatus.Fail
                            _LogErrors.AddGenericError(Nothing, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.Warning, "Unable to find product in website", "Sku: " & oWebProduct.product_sku)
                            pwProgressWindow.Failed = pwProgressWindow.Failed + 1
                        End If
                        Application.DoEvents()
                    Next

                    Return iOverallResult
                Catch ex As Exception
                    _LogErrors.AddGenericError(ex, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.Warning, "Unhandled error updating stock items", "")
                    Return TransferStatus.Fail
                End Try
            End Function


            ''' <summary>
            ''' Returns every cart product with default parameters; the list passed in does not
            ''' narrow the query.
            ''' </summary>
            Protected Overrides Function GetProductStockItems(clItemList As List(Of GEItem)) As List(Of GEItem)
                Try
                    Dim o As New UnifiedShoppingCarts.Virtuemart.V2.vm_product(Me.JOOMLA_TABLE_HEADER)
                    o._ConnectedDatabase = Me.MYSQLDB
                    Dim oParams As New GEItemParams
                    Return o.getItems(oParams, _LogErrors)

                Catch ex As Exception
                    _LogErrors.AddGenericError(ex, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.Severe, "Unhandled error getting stock items")
                    Return Nothing
                End Try
            End Function

        End Class

        ''' <summary>
        ''' Writes accounting tax codes into the cart's calculation rules table, matched by
        ''' external_id.
        ''' </summary>
        Public Class TransferTax
            Inherits GenericTransfers.TransferTax


            Public Sub New()
                MyBase.New()
                Me.REGISTRY_KEY = clCommon.RegistryKey
            End Sub

            Public sCustomerGroups As Dictionary(Of String, Integer)

            ''' <summary>
            ''' Vendor currency cached across calls; while it is 0 or less each call looks it up
            ''' again.
            ''' </summary>
            Protected iVendorCurrency As Integer = 0

            Public Overrides ReadOnly Property IsEnabled As Boolean
                Get
                    Return VALRALIA_OPTIONS.Transfers.enable_tax
                End Get
            End Property

            ''' <summary>
            ''' Reads the existing tax rates from the calculation rules table.
            ''' </summary>
            Public Overrides Function getTaxClasses() As List(Of GETax)
                Dim o As New UnifiedShoppingCarts.Virtuemart.V2.vm_calcs(JOOMLA_TABLE_HEADER)
                o._ConnectedDatabase = Me.MYSQLDB
                Return o.GetTaxRates
            End Function

            Public Overrides Function AddTaxItem(clAccountingTax As GETax) As Boolean
                Return AddTaxRate(clAccountingTax)
            End Function

            ''' <summary>
            ''' Creates or updates one calculation rule for an accounting tax code, stopping early
            ''' when no vendor currency can be found.
            ''' </summary>
            Protected Overridable Function AddTaxRate(clAccountingTax As GETax) As Boolean
                Try

                    If iVendorCurrency <= 0 Then
                        Dim ovmvendor As New UnifiedShoppingCarts.Virtuemart.V2.vm_vendor(JOOMLA_TABLE_HEADER)
                        ovmvendor._ConnectedDatabase = Me.MYSQLDB
                        iVendorCurrency = ovmvendor.getVendorCurrency(0)
                        If iVendorCurrency <= 0 Then
                            _LogErrors.AddGenericError(Nothing, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.Warning, "Unable to detect Vendor Currency, cannot transfer tax codes", "")
                            Return False
                        End If
                    End If

                    Dim o As New UnifiedShoppingCarts.Virtuemart.V2.vm_calcs(JOOMLA_TABLE_HEADER)
                    o._ConnectedDatabase = Me.MYSQLDB
                    ' Finds an existing rule whose external_id holds this tax's accounting id;
                    ' Nothing means a new row is created.
                    Dim id As Integer? = o.getInternalID(clAccountingTax.internalIdField, "external_id")

                    ' Setting the id makes the store update that row instead of inserting another
                    ' one.
                    If Not IsNothing(id) Then o.virtuemart_calc_id = id
                    o.external_id = clAccountingTax.internalIdField

                    ' Rules are always written for vendor id 1 in the currency found above.
                    o.virtuemart_vendor_id = 1
                    o.calc_currency = iVendorCurrency


                    ' Optional values are only copied when present, so missing ones keep the
                    ' record object's defaults.
                    If Not IsNothing(clAccountingTax.tax_percentage_rate) Then o.calc_value = clAccountingTax.tax_percentage_rate
                    If Not IsNothing(clAccountingTax.tax_code) Then o.calc_name = clAccountingTax.tax_code
                    If Not IsNothing(clAccountingTax.tax_name) Then o.calc_descr = clAccountingTax.tax_name

                    ' Fixed operator and kind for every rule written here.
                    o.calc_value_mathop = "+%"
                    o.calc_kind = "Marge"

                    o.published = 1
                    ' Both timestamps are reset to now on every save, including updates of an
                    ' existing rule.
                    o.created_on = Now()
                    o.modified_on = Now()

                    Return o.Store(True, "", False)

                Catch ex As Exception
                    _LogErrors.AddGenericError(ex, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.Warning, "Unhandled Error, Tax Rate ", "Code: " & clAccountingTax.tax_code)
                    Return False
                End Try

            End Function


        End Class
    End Class
End Namespace
