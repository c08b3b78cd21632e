' Connects the generic transfer framework to a Magento 1 store through its XML-RPC API. The outer
' class tags the cart as Magento 1 and serves fresh instances of its nested transfer classes for
' customers, departments, items, pricing, sales, stock and tax, with none for manufacturers. Each
' nested class reads its enable flag from VALRALIA_OPTIONS and makes every remote call with the
' URL and session held in MAGENTO_CONNECTION. Departments and items keep per-profile text caches
' under VALRALIA_TEMP_PATH. Department lookups read mapping lines from varCategoryIDList, so
' LoadChildrenFromCache or GetAllChildren must fill that list before GetMyobCategoryID or
' GetMagentoCategoryID are used.
Imports ADODB
Imports MYOB.AccountRight.SDK.Contracts.Version2.Inventory
Imports RalleBex
Imports CookComputing.XmlRpc
Imports RalleBex.Common
Imports RalleBex.Tables
Imports RalleBex.Tables.GenericEntites
Imports Valralia.GenericTransfers
Imports UnifiedShoppingCarts
Imports UnifiedShoppingCarts.Magento.V1
Imports Valralia.GenericTransfers.Magento.V1.GCMagentoV1.TransferItems
Imports Valralia.GenericTransfers.Magento.V1.GCMagentoV1.TransferSales
Imports Valralia.GenericTransfers.Magento.V1.GCMagentoV1.TransferTax
Imports IxraVel


Namespace GenericTransfers.Magento.V1
''' <summary>
''' Each get*Class property below builds a new object on every read. Per-instance fields such as
''' _BaseCategoryID, dicShopperGroups and WebItem therefore start empty for each caller, while the
''' file caches and options carry over.
''' </summary>
Public Class GCMagentoV1
    Inherits GenericTransfers.GenericCart

#Region "Constructors"

    ''' <summary>
    ''' Constructor for the skeleton initialization
    ''' </summary>
    Sub New()
        ' The inherited logo and cart type fields are what mark this cart as Magento 1.
        _cartlogo = My.Resources.cart_magento1
        _carttype = UnifiedShoppingCarts.clsGECartRegistryUpgrades.ShoppingCartTypes.Magento1
    End Sub

#End Region

#Region "Properties"

    Public Overrides ReadOnly Property getCustomerClass() As GenericTransfers.TransferCustomers
        Get
            Return New TransferCustomers
        End Get
    End Property
    Public Overrides ReadOnly Property getDepartmentClass() As GenericTransfers.TransferDepartments
        Get
            Return New TransferDepartments
        End Get
    End Property
    Public Overrides ReadOnly Property getItemClass() As GenericTransfers.TransferItems
        Get
            Return New TransferItems
        End Get
    End Property
    ''' <summary>
    ''' No manufacturer transfer exists for this cart, so callers get Nothing here rather than an
    ''' object.
    ''' </summary>
    Public Overrides ReadOnly Property getManufacturerClass() As GenericTransfers.TransferManufacturers
        Get
            Return Nothing
        End Get
    End Property
    Public Overrides ReadOnly Property getPricingClass() As GenericTransfers.TransferPricing
        Get
            Return New TransferPricing
        End Get
    End Property
    Public Overrides ReadOnly Property getSaleClass() As GenericTransfers.TransferSales
        Get
            Return New TransferSales
        End Get
    End Property
    Public Overrides ReadOnly Property getStockClass() As GenericTransfers.TransferStock
        Get
            Return New TransferStock
        End Get
    End Property
    Public Overrides ReadOnly Property getTaxClass() As GenericTransfers.TransferTax
        Get
            Return New TransferTax
        End Get
    End Property
#End Region

#Region "Transfer Classes"

    ''' <summary>
    ''' Builds customer records from the store in two steps. It first collects the IDs of customers
    ''' on orders whose status is one of the configured order statuses, then fetches those customers
    ''' and their addresses.
    ''' </summary>
    Public Class TransferCustomers
        Inherits GenericTransfers.TransferCustomers

#Region "Constructors"

        Public Sub New()
            REGISTRY_KEY = clCommon.RegistryKey
        End Sub

#End Region

#Region "Properties"

        Public Overrides ReadOnly Property IsEnabled As Boolean
            Get
                Return VALRALIA_OPTIONS.Transfers.enable_customers
            End Get
        End Property

#End Region

#Region "Public Methods"

        ''' <summary>
        ''' Get a list of all customers
        ''' </summary>
        ''' <returns>List of generic customers, or Nothing on error</returns>
        ''' <remarks>customers are pulled from the orders that have one of the configured statuses</remarks>
        Protected Overrides Function getCustomerList(oCustomerParams As GECustomerParams) As List(Of GECustomerEntity)
            ' Accumulates unique customer IDs, each followed by a semicolon, for example "12;15;".
            Dim sCustomerString As String

            Try
                ' Lets the UI process messages before the remote calls that follow.
                Application.DoEvents()

                ' Builds the filter {status: {in: [...]}} from the comma-separated order_status
                ' option. Each name is trimmed, so a space after a comma is not part of the
                ' status name.
                Dim o_filters As XmlRpcStruct = New XmlRpcStruct
                Dim order_id As XmlRpcStruct = New XmlRpcStruct
                Dim o_orders As mg_order()

                sCustomerString = ""

                'Get all orders with the configured order statuses
                order_id.Add("in", VALRALIA_OPTIONS.ShoppingCart.Magento1.Sales.order_status.Split(",").Select(Function(s As String) s.Trim).ToArray)
                o_filters.Add("status", order_id)

                'Get the orders
                Application.DoEvents()
                ' The filter struct is passed as the single element of the argument array, so only
                ' orders with a listed status come back.
                o_orders = mg_order.List(MAGENTO_CONNECTION.ApiURL, MAGENTO_CONNECTION.SessionID, New Object() {o_filters})
                Dim o_order As mg_order = New mg_order

                'Get a list of unique customer IDs
                If o_orders.Length = 0 Then
                    Return New List(Of GECustomerEntity)
                End If

                For Each o_order In o_orders
                    ' Wrapping both the accumulated string and the ID in semicolons makes the
                    ' match exact. For example, with "12;15;" the search for ";1;" in ";12;15;"
                    ' fails, so customer 1 is added even though "1" appears inside "12". Repeated
                    ' IDs are found and skipped.
                    If InStr(";" & sCustomerString, ";" & o_order.customer_id & ";") <= 0 Then
                        sCustomerString &= o_order.customer_id & ";"
                    End If
                Next

                'Build a list of customers
                Dim customer_id As XmlRpcStruct
                o_filters = New XmlRpcStruct
                customer_id = New XmlRpcStruct

                ' The ID string always ends with a semicolon, so it is passed through
                ' clCommon.Chop before being split on semicolons into the "in" list for the
                ' customer query.
                customer_id.Add("in", clCommon.Chop(sCustomerString).Split(";"))
                o_filters.Add("customer_id", customer_id)
                Dim arrCustomers() As mg_customer = mg_customer.List(MAGENTO_CONNECTION.ApiURL, MAGENTO_CONNECTION.SessionID, New Object() {o_filters})

                Dim clMYOB As New clsMYOBConnection
                Dim myob_customerCard As New RalleBex.Tables.CYMELIA_19.CustomerCard
                'bind the connection
                clMYOB.BindDB(MYOBDB)
                myob_customerCard._ConnectedDatabase = MYOBDB

                ' The cancel flag is checked once, after both remote lists are fetched. A cancel
                ' returns Nothing, the same value the error path returns.
                If bolGlobalCancel Then
                    Return Nothing
                End If

                'Make a generic customer list
                Dim lstGeneric As New List(Of GECustomerEntity)
                ' Each store customer becomes an individual entity. Its addresses are fetched with
                ' one extra remote call per customer.
                For Each sourceCustomer In arrCustomers
                    Dim clGeneric As New GECustomerEntity
                    With clGeneric
                        .internal_id = sourceCustomer.customer_id
                        .first_name = sourceCustomer.firstname
                        .last_name = sourceCustomer.lastname
                        .is_individual = True
                        .shipping_addresses = New List(Of GEAddress)
                        .customer_email = sourceCustomer.email

                        'Get the address list
                        Dim arrAddresses() As CustomerAddress
                        arrAddresses = CustomerAddress.List(MAGENTO_CONNECTION.ApiURL, MAGENTO_CONNECTION.SessionID, {clGeneric.internal_id})
                        For Each address In arrAddresses
                            ' The default billing address fills billing_address and phone1. Every
                            ' other address goes to shipping_addresses. If more than one address
                            ' is flagged as default billing, the last one wins.
                            If address.is_default_billing Then
                                .billing_address = ConvertAddressToGEAddress(address)
                                .phone1 = address.telephone
                            Else
                                .shipping_addresses.Add(ConvertAddressToGEAddress(address))
                            End If
                        Next
                    End With
                    ' With dynamic headers on, entity_number becomes the website's prefix followed
                    ' by the customer ID padded to seven digits. For example, website_id 3 mapped
                    ' to prefix "W" and customer 42 gives "W" & Right("000000042", 7) =
                    ' "W0000042". IDs longer than seven digits keep only their last seven.
                    If VALRALIA_OPTIONS.ShoppingCart.Magento1.GetConnectionOpt.is_dynamic_headers Then
                        Dim sDynamicID As String = ""
                        Dim sWebsiteID As String = "base"
                        ' Website IDs 0 and 1 both look up the "base" key. Higher IDs look up
                        ' their own number as text.
                        If sourceCustomer.website_id > 1 Then
                            sWebsiteID = sourceCustomer.website_id
                        End If
                        ' A missing or blank prefix leaves entity_number unset for that customer.
                        If VALRALIA_OPTIONS.ShoppingCart.Magento1.GetConnectionOpt.getMagentoWebsiteIDs.ContainsKey(sWebsiteID) AndAlso VALRALIA_OPTIONS.ShoppingCart.Magento1.GetConnectionOpt.getMagentoWebsiteIDs(sWebsiteID).Trim.Length > 0 Then
                            sDynamicID = VALRALIA_OPTIONS.ShoppingCart.Magento1.GetConnectionOpt.getMagentoWebsiteIDs(sWebsiteID).Trim
                            clGeneric.entity_number = sDynamicID & Right("0000000" & clGeneric.internal_id, 7)
                        End If
                    End If
                    lstGeneric.Add(clGeneric)
                Next
                Return lstGeneric

            Catch ex As Exception
                ' Any failure along the way is logged as severe, and the whole list is discarded.
                _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Severe, "Unhandled error getting customers")
                Return Nothing
            End Try
        End Function

        ''' <summary>
        ''' No ID is written back to the store for a customer; the call always reports success.
        ''' </summary>
        Protected Overrides Function setCustomerID(clWebsiteCustomerRecord As GECustomerEntity) As Boolean
            Return True
        End Function

        ''' <summary>
        ''' Splits the street field on line feeds and copies up to four lines into address_line_1 to
        ''' address_line_4 by late binding, so a fifth line is dropped. Any exception returns
        ''' Nothing, and the caller then stores that Nothing as a billing or shipping address.
        ''' </summary>
        Protected Function ConvertAddressToGEAddress(clMagentoAddress As CustomerAddress) As GEAddress
            Try
                Dim addy As New GEAddress
                Dim arrAddress() As String = clMagentoAddress.street.Split(vbLf)
                'load the first four lines of address
                For i As Integer = 1 To Math.Min(arrAddress.Count, 4)
                    ' The loop counter is 1-based for the property name and 0-based for the array
                    ' index. For example, i = 2 sets address_line_2 from arrAddress(1).
                    CallByName(addy, "address_line_" & i, CallType.Set, arrAddress(i - 1))
                Next
                ' The attention name is the first and last name joined by one space.
                addy.attn_name = clMagentoAddress.firstname & " " & clMagentoAddress.lastname
                addy.city_name = clMagentoAddress.city
                addy.post_code = clMagentoAddress.postcode
                addy.country_code = clMagentoAddress.country_id
                Return addy
            Catch ex As Exception
                Return Nothing
            End Try
        End Function

        Public Overrides Function LoadCardFromRow(drRow As DataRow, ByRef clMYOBCustomerCard As RalleBex.Tables.CYMELIA.BaseCustomerCard, bNewCard As Boolean) As Boolean
            Throw New NotImplementedException()
        End Function

#End Region

    End Class

    ''' <summary>
    ''' Maps store categories to accounting categories. Each mapping is a text line such as
    ''' "12,category-34;" (store ID 12, accounting ID 34) or "12,category-skip;". These lines live
    ''' in varCategoryIDList and in the per-profile cache file.
    ''' </summary>
    Public Class TransferDepartments
        Inherits GenericTransfers.TransferDepartments

#Region "Constructors"


#End Region

#Region "Properties"

        ''' <summary>
        ''' Root category IDs of the configured store websites, filled on first use by
        ''' GetBaseCategoryID and reused after that.
        ''' </summary>
        Protected _BaseCategoryID() As Integer

        Public Overrides ReadOnly Property IsEnabled As Boolean
            Get
                Return VALRALIA_OPTIONS.Transfers.enable_departments
            End Get
        End Property

#End Region

#Region "Public Methods"

        ''' <summary>
        ''' Get a list of items containing only the base department list from the cart
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks>avoid using this function to anything other than list out web categories for the frmCartCategories window, otherwise the stored categories will be replaced with dummy data.</remarks>
        Protected Overrides Function GetProductCategoryItems(bUseCategoryCache As Boolean) As List(Of GEDepartment)
            ' Starts with Nothing so that the store is queried further down only when the cache
            ' did not produce a list.
            Dim clCategoryList As List(Of GEDepartment) = Nothing

            Try
                ' AndAlso means the cache file is force-reread only when the caller asked for the
                ' cache. An empty list after reading also falls through to the store query.
                If bUseCategoryCache AndAlso LoadChildrenFromCache(True) AndAlso varCategoryIDList.Count > 0 Then
                    clCategoryList = New List(Of GEDepartment)
                    For Each item In varCategoryIDList
                        Dim clGeneric As New GEDepartment
                        ' A line "12,category-34;" loses its semicolon and splits into "12" and
                        ' "category-34", giving internal ID 12 and external ID "34". A skip line
                        ' gives the external ID "skip".
                        Dim lstCat() As String = item.replace(";", "").split(",")
                        ' A line with no comma still adds a department, but with neither ID set.
                        If lstCat.Count > 1 Then
                            clGeneric.internalIdField = lstCat(0)
                            clGeneric.externalIdField = lstCat(1).Replace("category-", "")
                        End If
                        clCategoryList.Add(clGeneric)
                    Next
                End If

            Catch ex As Exception
                ' A cache failure is logged only as a warning so that the method can go on to the
                ' store query.
                _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Warning, "Unable to load children from the cache")
            End Try

            Try

                If IsNothing(clCategoryList) Then


                    Dim arrCategories() As MGCategoryObject = Nothing
                    'Get a list of categories from magento
                    Try
                        ' Loads the roots and all their descendants. Any failure here stops the
                        ' whole department load.
                        arrCategories = GetAllChildren(GetBaseCategoryID, bUseCategoryCache)
                    Catch ex As Exception
                        _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Fatal, "Unable to load the category list from the base, cannot continue transfer.")
                        Return Nothing
                    End Try


                    clCategoryList = New List(Of GEDepartment)

                    ' GetAllChildren returns Nothing on failure. In that case an empty list is
                    ' returned and the cache file is left untouched.
                    If Not IsNothing(arrCategories) Then

                        Dim iRemoveIDName() As String = {"category-"}
                        For Each category In arrCategories
                            Dim clGeneric As New GEDepartment
                            With clGeneric
                                ' Both increment_id and category_id write internalIdField. Because
                                ' category_id is checked later, it wins whenever both are set.
                                If Not IsNothing(category.increment_id) Then
                                    .internalIdField = category.increment_id
                                End If
                                If Not IsNothing(category.name) Then
                                    .displayNameField = category.name
                                End If
                                If Not IsNothing(category.parent_id) Then
                                    .parent_id = category.parent_id
                                End If
                                If Not IsNothing(category.is_active) Then
                                    .isActiveField = category.is_active
                                End If

                                If Not IsNothing(category.category_id) Then
                                    .internalIdField = category.category_id
                                End If

                                ' The external ID is taken from meta_keywords. For example,
                                ' "category-34,other" splits on "category-" into "" and
                                ' "34,other", and the text before the first comma, "34", is kept.
                                ' Stubs made by GetAllChildren carry "category-skip," and so give
                                ' "skip".
                                If Not IsNothing(category.meta_keywords) AndAlso InStr(category.meta_keywords, "category-") > 0 Then
                                    Try
                                        Dim temp As String = (category.meta_keywords.ToString.Split(iRemoveIDName, StringSplitOptions.None))(1)
                                        .externalIdField = (temp.Split(",")(0))
                                    Catch ex As Exception
                                        _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Warning, "Meta keyworks not set for category (" & category.category_id.ToString)
                                    End Try
                                End If

                            End With
                            clCategoryList.Add(clGeneric)
                        Next


                        'save the categories to the cache.
                        If Not SaveChildrenToCache(clCategoryList) Then
                            _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Warning, "Error saving category cache")
                        End If

                    End If

                End If

                Return clCategoryList

            Catch ex As Exception
                _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Warning, "Unhandled Error loading Departments")
                Return Nothing
            End Try
        End Function

        ''' <summary>
        ''' Returns True at once if mappings are already loaded and no reload is forced. Otherwise
        ''' it replaces varCategoryIDList with the cache file's lines. A missing file returns True
        ''' and leaves the list as it was.
        ''' </summary>
        Public Function LoadChildrenFromCache(Optional bForce As Boolean = False) As Boolean

            Try
                'Begin by loading in the list of already imported categories
                Dim blnCacheAvailable As Boolean
                Dim intErrorCount As Integer = 0

                If varCategoryIDList.Count > 0 And Not bForce Then
                    Return True
                Else
                    'if we can use the cache, populate a list of already existing categories
                    blnCacheAvailable = True
                    ' The file name is prefixed with sProfile, so each profile keeps its own
                    ' category cache.
                    If clCommon.FileExists(VALRALIA_TEMP_PATH & "\" & sProfile & "magento_category_cache.txt") Then
                        Dim objCacheFile As IO.StreamReader
                        Try
                            objCacheFile = IO.File.OpenText(VALRALIA_TEMP_PATH & "\" & sProfile & "magento_category_cache.txt")
                        Catch ex As Exception
                            _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Warning, "Unable to open category cache (" & VALRALIA_TEMP_PATH & "\" & sProfile & "magento_category_cache.txt) for reading")
                            Return False
                        End Try

                        If IsNothing(varCategoryIDList) Then varCategoryIDList = New ArrayList
                        ' Clearing first makes a forced reload replace the list instead of adding
                        ' to it.
                        varCategoryIDList.Clear()
                        Dim sLine As String

                        Do While objCacheFile.Peek <> -1
                            Try
                                sLine = objCacheFile.ReadLine()
                                varCategoryIDList.Add(sLine)
                            Catch ex As Exception
                                ' A bad line is counted and logged, and reading goes on with the
                                ' next line.
                                intErrorCount += 1
                                _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Warning, "Unable to read " & intErrorCount & " from magento category cache")
                                blnCacheAvailable = False
                            End Try
                        Loop

                        Try
                            objCacheFile.Close()
                        Catch ex As Exception
                            _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Warning, "Unable to close category cache (" & VALRALIA_TEMP_PATH & "\" & sProfile & "magento_category_cache.txt) after reading")
                            Return False
                        End Try
                    End If
                    ' False if any line failed to read, even though the lines that were read stay
                    ' in varCategoryIDList.
                    Return blnCacheAvailable
                End If
            Catch ex As Exception
                _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Severe, "Unhandled Error" & " (" & VALRALIA_TEMP_PATH & "\" & sProfile & "magento_category_cache.txt)")
                Return False
            End Try

        End Function

        ''' <summary>
        ''' Overwrites the cache with one line per non-null department. Mapped departments write
        ''' "internal,category-external;" and the rest write "internal,category-skip;". For example,
        ''' internal 12 and external 34 write "12,category-34;".
        ''' </summary>
        Protected Overrides Function SaveChildrenToCache(clDepartments As List(Of GEDepartment)) As Boolean
            Try
                Dim blnSaveSuccess As Boolean = True
                If clDepartments Is Nothing Then
                    _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Severe, "No categories available to save to category cache")
                    Return False
                End If

                Dim sLine As String = ""
                Dim iRemoveIDName() As String = {"category-"}

                If clDepartments Is Nothing Then
                    _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Warning, "Unable to save category cache, no categories received")
                    Return False
                End If

                'make a reference to the file
                Dim objCacheFile As IO.StreamWriter

                Try
                    ' CreateText replaces any existing cache file, so departments left out of the
                    ' list lose their mapping.
                    objCacheFile = IO.File.CreateText(VALRALIA_TEMP_PATH & "\" & sProfile & "magento_category_cache.txt")
                Catch ex As Exception
                    _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Severe, "Unable to open category cache (" & VALRALIA_TEMP_PATH & "\" & sProfile & "magento_category_cache.txt) for writing")
                    Return False
                End Try

                Try

                    For Each category In clDepartments

                        If category IsNot Nothing Then

                            'replace the database line only if we have a magento id
                            If Not IsNothing(category.externalIdField) Then
                                Try
                                    sLine = category.internalIdField & "," & "category-" & category.externalIdField & ";"
                                    Try
                                        objCacheFile.WriteLine(sLine)
                                    Catch ex As Exception
                                        _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Warning, "Unable to write line " & sLine & " to category cache (" & VALRALIA_TEMP_PATH & "\" & sProfile & "magento_category_cache.txt)")
                                        ' A failed write is logged and turns the overall result to
                                        ' False, but the remaining departments are still written.
                                        blnSaveSuccess = False
                                    End Try
                                    Application.DoEvents()
                                    Continue For
                                Catch ex As Exception
                                    Continue For
                                End Try
                            End If


                            'none exists
                            sLine = category.internalIdField & "," & "category-skip" & ";"
                            objCacheFile.WriteLine(sLine)
                        End If

                    Next
                Catch ex As Exception
                    'pass
                End Try

                Try
                    ' A failure to close returns False even when every line was written.
                    objCacheFile.Close()
                Catch ex As Exception
                    _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Warning, "Unable to close category cache (" & VALRALIA_TEMP_PATH & "\" & sProfile & "magento_category_cache.txt) after writing")
                    Return False
                End Try

                Return blnSaveSuccess
            Catch ex As Exception
                _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Severe, "Unhandled Error")
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Pass in the magento category ID and get the MYOB Category ID
        ''' based off the cache
        ''' </summary>
        ''' <param name="MagentoCategoryID"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function GetMyobCategoryID(MagentoCategoryID As String) As Integer
            ' Scans the loaded mappings for a line whose first field equals the store ID. For
            ' "12,category-34;" and input "12", the second field loses "category-" and goes
            ' through clCommon.Chop. The method returns -1 for a skip line, the numeric value (34)
            ' otherwise, and 0 when nothing matches or an error occurs. Callers treat 0 as an
            ' unknown category.
            Try
                For Each line As String In varCategoryIDList
                    Dim arrCategory() As String = line.Split(",")
                    If arrCategory(0) = MagentoCategoryID Then
                        If clCommon.Chop(arrCategory(1).Replace("category-", "")) = "skip" Then
                            Return -1
                        End If
                        Return Val(clCommon.Chop(arrCategory(1).Replace("category-", "")))
                    End If
                    Application.DoEvents()
                Next
                Return 0
            Catch ex As Exception
                Return 0
            End Try
        End Function

        ''' <summary>
        ''' Pass in the myob category ID from the cache and get the magento ID
        ''' </summary>
        ''' <param name="MyobCategoryID"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function GetMagentoCategoryID(MyobCategoryID As String) As Integer
            Try
                For Each line As String In varCategoryIDList
                    Dim arrCategory() As String = line.Split(",")
                    ' Reverse lookup: "34" is compared as "category-34;" against each trimmed
                    ' second field, so "12,category-34;" returns 12. No match or an error gives 0.
                    If arrCategory(1).Trim = "category-" & (MyobCategoryID & ";").Trim Then
                        Return Val(arrCategory(0))
                    End If
                Next
                Return 0
            Catch ex As Exception
                Return 0
            End Try
        End Function


        ''' <summary>
        ''' Both add paths share one implementation; the recordset is not used to create the
        ''' category.
        ''' </summary>
        Protected Overrides Function AddItem(clDepartment As GEDepartment, rstRecordset As Recordset, ByRef MYSQLDB As clsDatabase) As Boolean
            Return AddGenericItem(clDepartment, rstRecordset, MYSQLDB)
        End Function

        Protected Overrides Function AddGenericItem(clDepartment As GEDepartment, oldrstRecordset As Recordset, ByRef MYSQLDB As clsDatabase) As Boolean
            Try
                Dim parent_id As Integer = 0
                Dim sParentIDs As String = ""
                ' The default sort setting is read per call from the profile's registry, with
                ' "None" passed as the fallback.
                Dim sDefaultSort As String = clCommon.GetReg(sProfile & "Cart", "mg_default_sort_by", "None")

                If IsNothing(_BaseCategoryID) Then
                    _BaseCategoryID = GetBaseCategoryID()
                End If

                Try
                    ' parent_id ends up as the last root in the array. With several store roots,
                    ' new categories are always created under the last one.
                    For Each id In _BaseCategoryID
                        parent_id = id
                        sParentIDs &= parent_id & ","
                    Next
                Catch ex As Exception

                End Try
                'New Category [varWebItem] As MGCategoryObject
                Dim varWebItem As New MGCategoryObject
                With varWebItem
                    .category_id = clDepartment.internalIdField '-- the ID Number associated with the category in your database (if you are working with a DB customized project)
                    .name = clDepartment.displayNameField '-- the name of the category as it will be displayed on the site
                    .is_active = 1 '-- if active, this should be "1", otherwise, a "0" (zero) will deactivate the item
                    .parent_id = parent_id '-- This is the category ID of the classification that this should be listed inside of
                    .description = .name '-text indicating what item is
                    .display_mode = "Products only"
                    ' With "none", available_sort_by is the single string "none". Any other
                    ' setting offers name, position and price sorting.
                    If sDefaultSort.ToLower = "none" Then
                        .available_sort_by = "none"
                    Else
                        .available_sort_by = New String() {"name", "position", "price"}
                    End If
                    .default_sort_by = sDefaultSort.ToLower
                    .include_in_menu = "1"
                    .level = 2
                    .groupscatalog_hide_group = "-2"
                    ' Writes the accounting ID into meta_keywords in the same "category-<id>,"
                    ' form that GetProductCategoryItems parses. For example, internal ID 34 gives
                    ' "category-34,", so a later read maps this store category back to department
                    ' 34.
                    .meta_keywords = "category-" & clDepartment.internalIdField & ","
                End With

                ' The create call's reply is converted to an integer, and only a positive ID
                ' counts as success. A reply that cannot be converted throws and returns False
                ' through the handler.
                Return CInt(MGCategoryObject.Create(MAGENTO_CONNECTION.ApiURL, MAGENTO_CONNECTION.SessionID, New Object() {parent_id, varWebItem})) > 0

            Catch ex As Exception
                _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Severe, "Unhandled Error")
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Returns the cached roots when the first one is positive. Otherwise it asks each
        ''' configured website key for its top-level categories and keeps the first category ID of
        ''' each without repeats. For example, "base" and "2" both returning category 2 give "2,"
        ''' and then {2}. If no store returns a category, the result is an empty array.
        ''' </summary>
        Public Function GetBaseCategoryID() As Integer()
            Try
                Dim sIDList As String = ""
                If IsNothing(_BaseCategoryID) Then
                    ' A one-element array holding 0 makes the check below query the store on first
                    ' use.
                    ReDim _BaseCategoryID(0)
                End If
                If _BaseCategoryID(0) <= 0 Then
                    Dim aStores As Dictionary(Of String, String) = VALRALIA_OPTIONS.ShoppingCart.Magento1.GetConnectionOpt.getMagentoWebsiteIDs
                    For Each kvStore As KeyValuePair(Of String, String) In aStores
                        Dim arrCategories() As MGCategoryObject = MGCategoryObject.CurrentLevel(MAGENTO_CONNECTION.ApiURL, MAGENTO_CONNECTION.SessionID, {kvStore.Key})
                        If arrCategories.Count > 0 AndAlso InStr("," & sIDList, "," & arrCategories(0).category_id & ",") <= 0 Then
                            sIDList &= arrCategories(0).category_id & ","
                        End If
                    Next
                    Dim tempHolder As String = clCommon.Chop(sIDList)
                    ' Entries that do not parse as integers are dropped before parsing, so a stray
                    ' empty piece cannot throw.
                    _BaseCategoryID = tempHolder.Split(",").Where(Function(str As String)
                                                                      Dim tmp As Integer
                                                                      Return Integer.TryParse(str, tmp)
                                                                  End Function).Select(Function(str As String) Integer.Parse(str)).ToArray
                End If

                Return _BaseCategoryID

            Catch ex As Exception
                _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Severe, "Unhandled Error")
                ' On error {0} is returned without being stored, so the next call retries.
                Return New Integer() {0}
            End Try
        End Function

        ''' <summary>
        ''' Returns the parent categories followed by their descendants. The first failing parent
        ''' stops everything with Nothing. Each descendant ID is then either loaded in full from the
        ''' store or, when the cache maps it, replaced by a stub that carries only the ID and its
        ''' "category-..." keywords. Every stub also adds a mapping line to varCategoryIDList.
        ''' </summary>
        Public Function GetAllChildren(iParentIDs As Integer(), bolUseCache As Boolean) As MGCategoryObject()

            Try
                Dim objCurrentParent As MGCategoryObject = Nothing
                Dim sCurrentChild As String
                Dim arrAllChildren() As MGCategoryObject = {}
                Dim iCategoryID As Integer
                Dim arrCategory As New MGCategoryObject
                Dim sCategory As String

                'load each chad initially into the array
                For Each iParent In iParentIDs
                    Try
                        objCurrentParent = MGCategoryObject.Info(MAGENTO_CONNECTION.ApiURL, MAGENTO_CONNECTION.SessionID, New String() {CStr(iParent)})
                    Catch ex As Exception
                        _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Fatal,
                                                       "The parent " & iParent & " wouldn't load, can't scan for children")
                        Return Nothing
                    End Try
                    If objCurrentParent Is Nothing Then
                        _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Fatal,
                                                      "The parent " & iParent & " wouldn't load, can't scan for children")
                        Return Nothing
                    End If
                    clCommon.AddToArray(arrAllChildren, objCurrentParent)
                    Application.DoEvents()
                Next

                'It is possible that there are no children
                Try
                    ' Without bForce, mappings already in memory are reused and the file is not
                    ' reread.
                    If bolUseCache Then LoadChildrenFromCache()
                Catch ex As Exception
                    _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Warning, "Unable to load children from the cache")
                End Try

                ' Only the last parent is checked here. An empty iParentIDs never sets it, so the
                ' method returns Nothing.
                If objCurrentParent Is Nothing Then
                    _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Fatal,
                                                      "Unable to get list of categories from Magento, couldn't get initial category from parents (" & iParentIDs.Count & ")")
                    Return Nothing
                End If

                ' The all_children of every parent loaded above are expanded. Each list is
                ' comma-separated, for example "3,4,5".
                Dim arrChildren() As String = String.Join(",", arrAllChildren.Select(Function(p As MGCategoryObject) p.all_children)).Split(",")
                Application.DoEvents()

                If IsNothing(varCategoryIDList) Then
                    varCategoryIDList = New ArrayList
                End If


                For Each sCurrentChild In arrChildren
                    ' Resets the ID for each child, so without the cache every child takes the
                    ' full-load path.
                    iCategoryID = 0

                    If bolUseCache Then iCategoryID = GetMyobCategoryID(sCurrentChild)

                    Select Case iCategoryID
                        Case 0 ' Does Not Exist
                            'load the category item from magento
                            clCommon.AddToArray(arrAllChildren, MGCategoryObject.Info(MAGENTO_CONNECTION.ApiURL, MAGENTO_CONNECTION.SessionID, {sCurrentChild}))
                        Case Is < 0 'optionally does not map to MYOB
                            arrCategory = New MGCategoryObject
                            arrCategory.category_id = sCurrentChild
                            arrCategory.meta_keywords = "category-skip,"
                            sCategory = arrCategory.category_id & "," & "category-skip" & ";"
                            'add the new category
                            varCategoryIDList.Add(sCategory)
                            clCommon.AddToArray(arrAllChildren, arrCategory)
                        ' A mapped child becomes a stub with its ID and "category-<accounting
                        ' id>,".
                        Case Else
                            arrCategory = New MGCategoryObject
                            arrCategory.category_id = sCurrentChild
                            arrCategory.meta_keywords = "category-" & iCategoryID & ","
                            sCategory = arrCategory.category_id & "," & "category-" & iCategoryID & ";"
                            varCategoryIDList.Add(sCategory)
                            clCommon.AddToArray(arrAllChildren, arrCategory)
                    End Select

                    ' Case 0 can append Nothing when the store lookup fails. The load is then
                    ' tried once more and appended again, so the array can hold a Nothing entry
                    ' followed by the retry's result.
                    If arrAllChildren(arrAllChildren.GetUpperBound(0)) Is Nothing Then
                        clCommon.AddToArray(arrAllChildren, MGCategoryObject.Info(MAGENTO_CONNECTION.ApiURL, MAGENTO_CONNECTION.SessionID, {sCurrentChild}))
                        If arrAllChildren(arrAllChildren.GetUpperBound(0)) Is Nothing Then
                            _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Warning,
                                                          "Error loading category (" & sCurrentChild & ")")
                        End If
                    End If
                    Application.DoEvents()
                Next

                ' Parents come first, then children in the order of their all_children lists.
                Return arrAllChildren

            Catch ex As Exception
                _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Severe, "Unhandled Error")
                Return Nothing
            End Try

        End Function

#End Region

    End Class

    ''' <summary>
    ''' Sends products to the store and keeps a per-profile product cache of "id,sku,version" lines
    ''' in CachedExistingProductList and in a temp file.
    ''' </summary>
    Public Class TransferItems
        Inherits GenericTransfers.TransferItems

#Region "Properties"
        Public sCustomerGroups As Dictionary(Of String, Integer)
        ''' <summary>
        ''' One product object is reused for every save; its connection is assigned again on each
        ''' AddGenericItem call.
        ''' </summary>
        Protected WebItem As New mg_product
        ''' <summary>
        ''' Customer group codes, upper-cased and trimmed, mapped to store group IDs. Filled once
        ''' per instance on the first item save.
        ''' </summary>
        Protected dicShopperGroups As Dictionary(Of String, Integer)

        Public Sub New()
            REGISTRY_KEY = clCommon.RegistryKey
        End Sub

        Public Overrides ReadOnly Property IsEnabled As Boolean
            Get
                Return VALRALIA_OPTIONS.Transfers.enable_items
            End Get
        End Property
#End Region

        ''' <summary>
        ''' Magento requires every department to be added before
        ''' Different items within departments can be added
        ''' At the same time, however new creation is best updated
        ''' Using a differet command
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Protected Overrides Function getCartCacheDepartments() As List(Of GEDepartment)
            ' Returns no cached departments for this cart.
            Return Nothing
        End Function

        ''' <summary>
        ''' Gets a list of every product currently in the cart.
        ''' </summary>
        ''' <returns>List of generic product items</returns>
        ''' <remarks>Currently magento never has more than one page</remarks>
        Protected Overrides Function GetProductItems() As List(Of GEItem)

            Try

                ' The cache is read only when the product cache option is on. A read failure is
                ' logged as a warning and the store is queried instead.
                If VALRALIA_OPTIONS.ShoppingCart.Magento1.GetItemOpt.use_product_cache Then LoadChildrenFromCache()

            Catch ex As Exception
                _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Warning, "Unable to load children from the cache")
            End Try
            ' A non-empty cached list is returned as it stands, so store products missing from the
            ' cache are not listed until the cache is empty or switched off.
            If Not IsNothing(CachedExistingProductList) AndAlso CachedExistingProductList.Count > 0 Then
                Return CachedExistingProductList
            End If

            Try


                Dim arrProductIDs() As MGProductObject = MGProductObject.List(MAGENTO_CONNECTION.ApiURL, MAGENTO_CONNECTION.SessionID)
                Dim existing_products As List(Of GEItem) = New List(Of GEItem)


                For Each objMagentoItem In arrProductIDs
                    Dim objWebItem As New GEItem
                    With objWebItem
                        .internalIdField = objMagentoItem.product_id
                        .sku = objMagentoItem.sku
                        .displayNameField = objMagentoItem.name
                        If Not IsNothing(CachedExistingProductList) Then

                            ' The version is copied from the cached entry with the same SKU. If
                            ' several match, the last one wins. Every product scans the whole
                            ' cache.
                            For Each item In CachedExistingProductList
                                If item.sku = .sku Then
                                    .version = item.version
                                End If
                                Application.DoEvents()
                            Next

                        End If
                    End With
                    existing_products.Add(objWebItem)

                    Application.DoEvents()
                Next

                Return existing_products

            Catch ex As Exception
                _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Severe, "Unhandled error getting the product list")
                Return Nothing
            End Try


        End Function

        ''' <summary>
        ''' Fills the save parameters from options and the registry, resolves customer group IDs for
        ''' prices and store IDs for categories, and then leaves the actual store write to
        ''' WebItem.SaveRecord. Any exception is logged with the SKU and returns False.
        ''' </summary>
        Protected Overrides Function AddGenericItem(clItem As GEItem, ByRef MySQLDB As clsDatabase, ByRef MyFTPControl As clsFTP, oParams As GEItemParams, ByRef FormProgressBar As ProgressBar, ByRef lblStatusLabel As ToolStripStatusLabel, Optional intRunNumber As Integer = 1) As Boolean
            Try
                Dim bolRecordExists As Boolean = oParams.NewRecord.Value
                WebItem.MGConnection = MAGENTO_CONNECTION

                Dim dicStores As Dictionary(Of String, String) = getMagentoWebsiteIDs()
                Dim sWebsites As String = ""
                ' Joins the configured website keys with commas, for example "base" and "2" give
                ' "base,2".
                For Each website As KeyValuePair(Of String, String) In dicStores
                    If sWebsites = "" Then
                        sWebsites = website.Key
                    Else
                        sWebsites = sWebsites & "," & website.Key
                    End If
                Next
                oParams.WebsiteIDs = sWebsites
                ' The attribute set ID comes from the profile's registry entry, with 4 passed as
                ' the fallback value, and goes through Val.
                oParams.AttributeSetID = Val(clCommon.GetReg(sProfile & "Cart", "mg_attribute_set_id", 4))
                oParams.IncTax = VALRALIA_OPTIONS.ShoppingCart.Magento1.GetItemOpt.prices_include_tax
                oParams.GroupPricing = VALRALIA_OPTIONS.ShoppingCart.Magento1.GetItemOpt.use_group_pricing
                oParams.UpdateCategoriesOnExisting = VALRALIA_OPTIONS.ShoppingCart.Magento1.GetItemOpt.update_categories_on_existing


                ' Loaded once per instance. Two group codes that match after upper-casing and
                ' trimming would make Add throw and fail the save through the handler.
                If IsNothing(dicShopperGroups) Then
                    dicShopperGroups = New Dictionary(Of String, Integer)
                    'Get the customer groups from the cart  
                    Dim customer_groups() As CustomerGroup = CustomerGroup.List(MAGENTO_CONNECTION.apiurl, MAGENTO_CONNECTION.SessionID, New String() {})
                    For Each c In customer_groups
                        dicShopperGroups.Add(c.customer_group_code.ToUpper.Trim, c.customer_group_id)
                    Next
                End If

                ' Prices with no group yet are matched to a store group by name, ignoring case. A
                ' name equal to the default price level name gets group 0. Names matching neither
                ' keep no group.
                For Each itmPrice In clItem.pricing
                    If IsNothing(itmPrice.customer_group) Then
                        If dicShopperGroups.ContainsKey(itmPrice.PriceName.ToUpper) Then
                            itmPrice.customer_group = dicShopperGroups(itmPrice.PriceName.ToUpper)
                        ElseIf itmPrice.PriceName.ToUpper.Trim = oParams.DefaultPriceLevelName.ToUpper.Trim Then
                            itmPrice.customer_group = 0
                        End If
                    End If
                Next

                If Not IsNothing(clItem.webCategoryIDs) Then
                    For i As Integer = 0 To clItem.webCategoryIDs.Count - 1
                        ' Only categories without an external ID are looked up, so existing
                        ' mappings are kept.
                        If IsNothing(clItem.webCategoryIDs(i).externalIdField) Then
                            clItem.webCategoryIDs(i).externalIdField = GetCategoryID(clItem.webCategoryIDs(i).internalIdField, 0, 0)
                        End If
                    Next
                End If

                Return WebItem.SaveRecord(clItem, oParams, _LogErrors)
            Catch ex As Exception
                _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Severe, "Unable to save item to website", "Sku: " & clItem.sku)
                Return False
            End Try
        End Function

        Protected Overrides Function AddBrivodexItem(oitem As Item, ByRef MySQLDB As clsDatabase, ByRef MyFTPControl As clsFTP, ByRef FormProgressBar As ProgressBar, ByRef lblStatusLabel As ToolStripStatusLabel, Optional intRunNumber As Integer = 1) As Boolean
            Throw New NotImplementedException
        End Function

        ''' <summary>
        ''' Writes the active products to the product cache and returns the result of that write.
        ''' With no active products it throws NotImplementedException.
        ''' </summary>
        Public Overrides Function ActivateProducts(oParams As GEItemParams, ByRef pwProgressWindow As ProgressWindow) As Boolean
            If Not IsNothing(ActiveProducts) Then
                Return SaveChildrenToCache(ActiveProducts)
            Else
                Throw New NotImplementedException
            End If
        End Function

        ''' <summary>
        ''' Load in the children from the cache
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function LoadChildrenFromCache(Optional bForce As Boolean = False) As Boolean
            Try
                ' The cached list is replaced on every call, even when no cache file exists, in
                ' which case it stays empty and the method returns True.
                CachedExistingProductList = New List(Of GEItem)
                'Begin by loading in the list of already imported products
                If clCommon.FileExists(VALRALIA_TEMP_PATH & "\" & sProfile & "magento_product_cache.txt") Then
                    Dim objCacheFile As IO.StreamReader
                    objCacheFile = IO.File.OpenText(VALRALIA_TEMP_PATH & "\" & sProfile & "magento_product_cache.txt")

                    While objCacheFile.Peek <> -1
                        Dim sLine As String = objCacheFile.ReadLine
                        Dim row As New GEItem
                        ' Fields are split on every comma and only the first three are read. For
                        ' example, "101,ABC-1,7" gives ID 101, SKU ABC-1 and version 7. Lines with
                        ' fewer than three fields are skipped.
                        Dim items() As String = sLine.Split(",")
                        If items.Count > 2 Then
                            row.internalIdField = items(0)
                            row.sku = items(1)
                            row.version = items(2)
                            CachedExistingProductList.Add(row)
                        End If
                    End While

                    objCacheFile.Close()
                End If
                Return True
            Catch ex As Exception
                _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Severe, "Unhandled Error, Cache (" & VALRALIA_TEMP_PATH & "\" & sProfile & "magento_product_cache.txt)")
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Overwrites the product cache with one "id,sku,version" line per product. A failed write
        ''' for one product is ignored. Any other failure, including a Nothing list, is logged and
        ''' returns False.
        ''' </summary>
        Protected Overrides Function SaveChildrenToCache(ProductList As List(Of GEItem)) As Boolean
            Try
                Dim objCacheFile As IO.StreamWriter = IO.File.CreateText(VALRALIA_TEMP_PATH & "\" & sProfile & "magento_product_cache.txt")
                For Each product In ProductList
                    Try
                        objCacheFile.WriteLine(product.internalIdField & "," & product.sku & "," & product.version)
                    Catch ex As Exception

                    End Try
                Next
                objCacheFile.Close()
                Return True
            Catch ex As Exception
                _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Severe, "Unhandled Error, Cache (" & VALRALIA_TEMP_PATH & "\" & sProfile & "magento_product_cache.txt)")
                Return False
            End Try
        End Function

        Protected Overrides Function AddItem(gcItem As GEItem, rstRecordset As Recordset, ByRef MySQLDB As clsDatabase, oParams As GEItemParams, ByRef MyFTPControl As clsFTP, ByRef pwProgressWindow As ProgressWindow, ByRef FormProgressBar As ProgressBar, ByRef lblStatusLabel As ToolStripStatusLabel, Optional intRunNumber As Integer = 1) As Boolean

        End Function

    End Class

    ''' <summary>
    ''' Pricing has no separate transfer here: every operation throws NotImplementedException. Item
    ''' prices are prepared with customer groups in TransferItems.AddGenericItem instead.
    ''' </summary>
    Public Class TransferPricing
        Inherits GenericTransfers.TransferPricing

        Public Overrides ReadOnly Property IsEnabled As Boolean
            Get
                Return VALRALIA_OPTIONS.Transfers.enable_pricing
            End Get
        End Property

        Public Overrides Function RunBrivodexFunction(ByRef oItem As Item, ByRef FormProgressBar As ProgressBar, ByRef lblStatusLabel As ToolStripStatusLabel) As TransferStatus
            Throw New NotImplementedException
        End Function

        Public Overrides Function AddGenericItem(clItemPrice As GEItemPrice, iItemID As Integer, oParams As GEParams) As Boolean
            Throw New NotImplementedException
        End Function

        Public Overrides Function AddProductPrices(clItem As GEItem, oParams As GEParams) As Boolean
            Throw New NotImplementedException
        End Function

    End Class

    Public Class TransferSales
        Inherits GenericTransfers.TransferSales

#Region "Constructors"

        ''' <summary>
        ''' Pairs each configured order status with the transferred status in the same position.
        ''' Statuses with no partner use the first transferred status. For example, order statuses
        ''' "pending, processing" with transferred status "complete" link both to "complete". Any
        ''' error while linking is ignored and leaves the links made so far.
        ''' </summary>
        Public Sub New()
            'This assumes the link text will always match the comma seperated list of magento status
            Dim sOrderStatus() As String = VALRALIA_OPTIONS.ShoppingCart.Magento1.Sales.order_status.Split(",")
            Dim sTransferredStatus() As String = VALRALIA_OPTIONS.ShoppingCart.Magento1.Sales.transferred_status.Split(",")
            Try
                For i As Integer = 0 To sOrderStatus.Count - 1
                    If sTransferredStatus.Count >= i + 1 Then
                        nvcOrderStatusLink.Add(sOrderStatus(i).Trim, sTransferredStatus(i).Trim)
                    Else
                        nvcOrderStatusLink.Add(sOrderStatus(i).Trim, sTransferredStatus(0).Trim)
                    End If
                Next
            Catch ex As Exception

            End Try
        End Sub

#End Region

#Region "Properties"

        Public Overrides ReadOnly Property IsEnabled As Boolean
            Get
                Return VALRALIA_OPTIONS.Transfers.enable_sales
            End Get
        End Property

#End Region

#Region "Public Methods"

        Protected Overrides Function getSaleList(oSurchargeItemList As List(Of GEItem)) As List(Of GESale)
            Try

                ' Only the first letter of the configured ID header is used, upper-cased; for
                ' example, "web" gives "W".
                Dim sHeader As String = UCase(Left(VALRALIA_OPTIONS.Accounting.Current.General.id_header, 1))
                Dim oParams As New GESaleParams
                oParams.Header = sHeader
                oParams.DynamicHeaders = VALRALIA_OPTIONS.ShoppingCart.Magento1.GetConnectionOpt.is_dynamic_headers
                oParams.WebsiteIDs = VALRALIA_OPTIONS.ShoppingCart.Magento1.GetConnectionOpt.getMagentoWebsiteIDs
                oParams.Surcharge = VALRALIA_OPTIONS.ShoppingCart.Magento1.GetSaleOpt.enable_surcharge
                oParams.AdjustTimezone = VALRALIA_OPTIONS.Transfers.adjust_timezone
                oParams.InvoiceNumberSource = VALRALIA_OPTIONS.Accounting.Current.Sales.InvoiceNumberSource
                oParams.SurchargeItems = New Dictionary(Of String, GEItem)
                ' Surcharge items are keyed by web description. Items without one are skipped, and
                ' of several with the same description the first is kept.
                For Each oItem As GEItem In oSurchargeItemList
                    If Not IsNothing(oItem.webDescriptionField) AndAlso Not oParams.SurchargeItems.ContainsKey(oItem.webDescriptionField) Then
                        oParams.SurchargeItems.Add(oItem.webDescriptionField, oItem)
                    End If
                Next

                Dim wiInvoice As New mg_invoice
                wiInvoice.MGConnection = MAGENTO_CONNECTION
                oParams.SaleStatus = VALRALIA_OPTIONS.ShoppingCart.Magento1.Sales.order_status
                oParams.OrderPONum = VALRALIA_OPTIONS.ShoppingCart.Magento1.GetSaleOpt.order_po_num
                oParams.UseVAT = VALRALIA_OPTIONS.ShoppingCart.Magento1.GetSaleOpt.use_cust_vat
                ' Reading orders and turning them into sales is left to mg_invoice.getItems,
                ' driven by the parameters set above.
                Return wiInvoice.getItems(oParams, _LogErrors)

            Catch ex As Exception
                _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Severe, "Unhandled error getting customers")
                Return Nothing
            End Try
        End Function

        Protected Overrides Function UpdateSaleStatus(clSale As GESale, sStatus As String) As Boolean
            Try
                Dim mgOrderResult As Boolean = True
                Try
                    ' Adds a comment with the new status to the linked store order. The order ID
                    ' passes through Val and CStr, so leading spaces are dropped and non-numeric
                    ' text becomes "0".
                    mgOrderResult = mg_order.AddComment(MAGENTO_CONNECTION.apiurl, MAGENTO_CONNECTION.SessionID, New String() {CStr(Val(clSale.linked_order_internal_id)), sStatus, "Invoice is now in the Accounting System", "0"})
                Catch ex As Exception
                    _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Warning, "Unhandled Error updating Magento flag")
                    Return False
                End Try

                ' Returns the store's reply to the comment call. A failed call is logged and
                ' returns False.
                Return mgOrderResult

            Catch ex As Exception
                Return False
            End Try
        End Function

#End Region

    End Class

    Public Class TransferStock
        Inherits GenericTransfers.TransferStock

#Region "Constructors"

        Public Sub New()
            REGISTRY_KEY = clCommon.RegistryKey
        End Sub

#End Region

#Region "Properties"

        Public Overrides ReadOnly Property IsEnabled As Boolean
            Get
                Return VALRALIA_OPTIONS.Transfers.enable_stock
            End Get
        End Property
#End Region

        ''' <summary>
        ''' Child stock uses the same update path as ordinary products.
        ''' </summary>
        Public Overrides Function UpdateChildStockLevels(ByRef pwProgressWindow As ProgressWindow, clProductsToUpdate As List(Of GEItem), ByRef FormProgressBar As ProgressBar, ByRef lblStatusLabel As ToolStripStatusLabel) As TransferStatus
            Return UpdateProductStockLevels(pwProgressWindow, clProductsToUpdate, FormProgressBar, lblStatusLabel)
        End Function

        Public Overrides Function UpdateProductStockLevels(ByRef pwProgressWindow As ProgressWindow, clProductsToUpdate As List(Of GEItem), ByRef FormProgressBar As ProgressBar, ByRef lblStatusLabel As ToolStripStatusLabel) As TransferStatus
            Try

                pwProgressWindow.ProcessTask.Text = "Updating product stock levels"
                Application.DoEvents()

                ' An empty list reports the transfer as skipped before the progress bar is
                ' touched.
                If clProductsToUpdate.Count = 0 Then
                    Return TransferStatus.TransferSkipped
                End If

                Dim bolImportProductSuccess As TransferStatus = TransferStatus.TransferSuccess

                Dim bolAlwaysInStock As Boolean = VALRALIA_OPTIONS.ShoppingCart.Magento1.GetItemOpt.always_in_stock

                Application.DoEvents()
                With pwProgressWindow.ProcessTaskProgressBar
                    .Value = 0
                    .Maximum = clProductsToUpdate.Count
                End With

                pwProgressWindow.ProcessTask.Text = "Updating product stock levels"
                Application.DoEvents()

                ' Sends one stock update per product, keyed by SKU. A failure is logged and
                ' counted and marks the overall result as an error, but the loop goes on with the
                ' next product.
                For Each item In clProductsToUpdate
                    Dim sStory As New ProductStock
                    With sStory
                        ' The store product ID is set only when the item has an external ID; the
                        ' update call itself is keyed by SKU.
                        If Not IsNothing(item.externalIdField) Then
                            .product_id = item.externalIdField
                        End If
                        .sku = item.sku
                        .qty = item.quantityAvailableField
                        .use_config_backorders = 1
                        .use_config_manage_stock = 1

                        ' Stock counts as in stock when the quantity is positive or when the
                        ' always-in-stock option is on. For example, quantity 0 or -2 with the
                        ' option off gives 0.
                        If .qty > 0 Or bolAlwaysInStock Then
                            .is_in_stock = 1
                        Else
                            .is_in_stock = 0
                        End If

                        If Not ProductStock.Update(MAGENTO_CONNECTION.apiurl, MAGENTO_CONNECTION.SessionID, New Object() {item.sku, sStory}) Then
                            _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Severe, "Error updating stock for item", "Sku: " & item.sku)
                            pwProgressWindow.Failed += 1
                            bolImportProductSuccess = TransferStatus.TransferError
                        Else
                            pwProgressWindow.Succeeded += 1
                        End If
                    End With
                    Application.DoEvents()

                    ' A cancel stops the loop, and the status gathered so far is returned.
                    If bolGlobalCancel Then Exit For
                Next
                pwProgressWindow.ProcessTaskProgress.Text = "Done"
                Application.DoEvents()
                Return bolImportProductSuccess

            Catch ex As Exception
                _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Severe, "Unhandled error updating stock items")
                Return TransferStatus.TransferError
            End Try

        End Function

        ''' <summary>
        ''' Queries store stock for the given SKUs and returns items carrying only SKU and quantity.
        ''' </summary>
        Protected Overrides Function GetProductStockItems(clItemList As List(Of GEItem)) As List(Of GEItem)
            Try
                Dim sProductIDList As String = ""
                For Each item As GEItem In clItemList
                    If sProductIDList = "" Then
                        sProductIDList = item.sku
                    Else
                        sProductIDList &= "," & item.sku
                    End If
                Next
                ' SKUs are joined with commas and split again, so a SKU containing a comma becomes
                ' two filter values. An empty input list gives one empty filter value.
                Dim arrFilters() As String = sProductIDList.Split(",")
                Dim arrProducts() As ProductStock = ProductStock.List(MAGENTO_CONNECTION.apiurl, MAGENTO_CONNECTION.SessionID, New Object() {arrFilters})
                Dim lstItems As New List(Of GEItem)

                For Each mg_product As ProductStock In arrProducts
                    Dim TempItem As New GEItem
                    With TempItem
                        .sku = mg_product.sku
                        .quantityAvailableField = mg_product.qty
                    End With

                    lstItems.Add(TempItem)

                    Application.DoEvents()

                Next

                Return lstItems

            Catch ex As Exception
                _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Severe, "Unhandled error getting stock items")
                Return Nothing
            End Try
        End Function

    End Class

    Public Class TransferTax
        Inherits GenericTransfers.TransferTax

        ''' <summary>
        ''' Tax runs entirely through the base class; the two tax operations below throw
        ''' NotImplementedException.
        ''' </summary>
        Public Overrides Function RunFunction(ByRef pwProgressWindow As ProgressWindow, ByRef FormProgressBar As ProgressBar, ByRef lblStatusLabel As ToolStripStatusLabel) As TransferStatus
            Return MyBase.RunFunction(pwProgressWindow, FormProgressBar, lblStatusLabel)
        End Function

        Public Overrides Function getTaxClasses() As List(Of GETax)
            Throw New NotImplementedException
        End Function

        Public Overrides Function AddTaxItem(clAccountingTax As GETax) As Boolean
            Throw New NotImplementedException
        End Function

        Public Overrides ReadOnly Property IsEnabled As Boolean
            Get
                Return VALRALIA_OPTIONS.Transfers.enable_tax
            End Get
        End Property
    End Class
#End Region

End Class
End Namespace
