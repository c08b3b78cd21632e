' Connects a Magento 2 store to the generic transfer framework. The outer cart class hands out one
' transfer object for each data area, and each nested class reads or writes one kind of record
' through the Magento2Conn REST wrappers. Customers move both ways: website customers become
' GECustomerEntity records, and accounting customers marked "*NONE" are created on the site and
' linked back by an external id. Categories and products keep plain-text cache files under the
' temp path, and item code loads the category cache before it resolves category ids. Sales pair
' each filtered order with its invoice, and stock is sent as one batch.
Imports RalleBex.Tables.GenericEntites
Imports IxraVel
Imports RalleBex

Namespace GenericTransfers.Magento.V2
    ''' <summary>
    ''' Supplies the Magento 2 transfer classes through the overridden get*Class properties. Its
    ''' constructor fixes the cart logo and cart type. Several nested classes also build a throwaway
    ''' instance of it just to call LoadWebsiteList.
    ''' </summary>
    Public Class GCMagentoV2
        Inherits Valralia.GenericTransfers.GenericCart

        ''' <summary>
        ''' Each of these getters builds a new nested transfer object on every read, so nothing
        ''' cached on one returned instance carries over to the object returned by the next read.
        ''' </summary>
        Public Overrides ReadOnly Property getCustomerClass As Valralia.GenericTransfers.TransferCustomers
            Get
                Return New TransferCustomers
            End Get
        End Property

        Public Overrides ReadOnly Property getDepartmentClass As Valralia.GenericTransfers.TransferDepartments
            Get
                Return New TransferDepartments
            End Get
        End Property

        Public Overrides ReadOnly Property getItemClass As Valralia.GenericTransfers.TransferItems
            Get
                Return New TransferItems
            End Get
        End Property

        ''' <summary>
        ''' Returns Nothing, so this cart supplies no manufacturer transfer object.
        ''' </summary>
        Public Overrides ReadOnly Property getManufacturerClass As Valralia.GenericTransfers.TransferManufacturers
            Get
                Return Nothing
            End Get
        End Property

        Public Overrides ReadOnly Property getPricingClass As Valralia.GenericTransfers.TransferPricing
            Get
                Return New TransferPricing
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

        Public Overrides ReadOnly Property getTaxClass As Valralia.GenericTransfers.TransferTax
            Get
                Return New TransferTax
            End Get
        End Property


        ''' <summary>
        ''' _cartlogo and _carttype are fields kept by the base cart class. Every GCMagentoV2 built
        ''' elsewhere in this file for a website lookup also runs this.
        ''' </summary>
        Public Sub New()
            _cartlogo = My.Resources.cart_magento2
            _carttype = UnifiedShoppingCarts.clsGECartRegistryUpgrades.ShoppingCartTypes.SHOPPING_CART_MAGENTO2

        End Sub

        ''' <summary>
        ''' Reads every website from the store and keys it by its code, so callers can turn a
        ''' configured website code into the numeric id. When two websites share a code, the first
        ''' one read is kept. Any exception, such as a failed request or an element that is not an
        ''' MGWebsiteObject, makes the whole result Nothing rather than a partial dictionary.
        ''' </summary>
        Public Function LoadWebsiteList() As Dictionary(Of String, UnifiedShoppingCarts.Magento.V2.MGWebsiteObject)
            Try
                LoadWebsiteList = New Dictionary(Of String, UnifiedShoppingCarts.Magento.V2.MGWebsiteObject)

                Dim cQuery As New UnifiedShoppingCarts.Magento.V2.MGWebsite With {
                    .MGConnection = Magento2Conn
                }
                ' No filter conditions are added to "?searchCriteria", so the query is not
                ' narrowed by any field.
                Dim Websites As List(Of Object) = cQuery.GetRecords("?searchCriteria").ToList

                For Each clsProduct As UnifiedShoppingCarts.Magento.V2.MGWebsiteObject In Websites
                    ' The website code is the key because configuration entries name websites by
                    ' code, and callers map them to website id through this dictionary.
                    If Not LoadWebsiteList.ContainsKey(clsProduct.code) Then LoadWebsiteList.Add(clsProduct.code, clsProduct)
                Next
            Catch ex As Exception

                LoadWebsiteList = Nothing
            End Try
        End Function

        ''' <summary>
        ''' Moves customers in both directions. getCustomerList reads website customers for the
        ''' forward transfer. RunReverseTransfer pushes eligible accounting customers to the site
        ''' through AddDBCustomer, which builds addresses with getAddress. Both directions depend on
        ''' the country tables that LoadCountryList fills.
        ''' </summary>
        Public Class TransferCustomers
            Inherits Valralia.GenericTransfers.TransferCustomers
            ''' <summary>
            ''' Maps each country's English name to the store's country id. getAddress looks a
            ''' country up by name, while ConvertAddressToGEAddress scans the values to go from id
            ''' back to name.
            ''' </summary>
            Protected clCountryList As Dictionary(Of String, String)
            ''' <summary>
            ''' Keyed by country id. It holds the regions the store lists for that country, or an
            ''' empty list, so getAddress can turn a state name into a region id.
            ''' </summary>
            Protected clCountryRegionList As Dictionary(Of String, List(Of UnifiedShoppingCarts.Magento.V2.MGDirectoryCountry.MGRegionObject))

            Public Sub New()
                MyBase.New()
                REGISTRY_KEY = clCommon.RegistryKey
            End Sub

            Public Overrides ReadOnly Property IsEnabled As Boolean
                Get
                    Return VALRALIA_OPTIONS.Transfers.enable_customers
                End Get
            End Property

            ''' <summary>
            ''' Builds a customer search limited to the configured store ids. The search is then
            ''' narrowed in one of three ways: by the emails on recent matching orders, by update
            ''' date since the last sync, or not at all on a full sync. Each customer returned
            ''' becomes a GECustomerEntity whose entity_number carries its website's prefix. On any
            ''' error the method logs it and returns Nothing.
            ''' </summary>
            Protected Overrides Function getCustomerList(oCustomerParams As GECustomerParams) As List(Of GECustomerEntity)
                Try

                    Dim Magento2Customers As New UnifiedShoppingCarts.Magento.V2.MGCustomer With {
                        .MGConnection = Magento2Conn
                    }

                    ' ConvertAddressToGEAddress reads clCountryList, so the country tables are
                    ' loaded once for each object before any address is converted.
                    If clCountryList Is Nothing Then LoadCountryList()


                    Dim criterias As New List(Of UnifiedShoppingCarts.Magento.V2.MGCriteriaItem)
                    ' store_id takes a comma-separated list, so "1,2" becomes a two-value filter.
                    ' MagentoCustomersCriteria refers to this same List object, so the email or
                    ' date filters added later extend this list.
                    criterias.Add(New UnifiedShoppingCarts.Magento.V2.MGCriteriaItem With {
                        .field_name = "store_id",
                        .value = VALRALIA_OPTIONS.ShoppingCart.Magento2.GetConnectionOpt.store_id.Split(",")
                    })
                    Dim MagentoCustomersCriteria As List(Of UnifiedShoppingCarts.Magento.V2.MGCriteriaItem) = criterias

                    Dim id_header As String = VALRALIA_OPTIONS.Accounting.Current.General.id_header
                    Dim dicWebsiteIDs As Dictionary(Of String, String) = getMagentoWebsiteIDs()
                    Dim webClass As New GCMagentoV2
                    Dim dicWebsiteList As Dictionary(Of String, UnifiedShoppingCarts.Magento.V2.MGWebsiteObject) = webClass.LoadWebsiteList

                    Dim newDicWebsiteIDs As New Dictionary(Of String, String)

                    ' Rekeys the website prefix table by numeric website id, because customers
                    ' carry website_id. A key that matches a website code is replaced by that
                    ' website's id, and any other key is kept as given. A blank prefix falls back
                    ' to the general id_header. Example: an entry "base" with value "W", where
                    ' website base has id 1, becomes "1" with value "W".
                    For Each sKey In dicWebsiteIDs
                        Dim sWebsiteID As String = sKey.Key
                        If dicWebsiteList.ContainsKey(sKey.Key) Then
                            sWebsiteID = dicWebsiteList(sKey.Key).id
                        End If
                        If sKey.Value.Trim.Length > 0 Then
                            newDicWebsiteIDs.Add(sWebsiteID, sKey.Value.Trim)
                        Else
                            newDicWebsiteIDs.Add(sWebsiteID, id_header)
                        End If
                    Next

                    Dim lstCustomers As New List(Of GECustomerEntity)
                    ' Unless the cart option or the caller asks for every customer, only customers
                    ' who appear on orders matching the sales filter are read. Otherwise the
                    ' search reads customers updated since the last sync, or every customer when
                    ' the caller sets SyncAllCustomers.
                    If Not CType(VALRALIA_OPTIONS.ShoppingCart.Magento2.GetCustOpt, UnifiedShoppingCarts.RegOptions.ShoppingCartOptions.ShoppingCartOptionsCustomers).sync_all_customers And Not oCustomerParams.SyncAllCustomers Then

                        Dim MagentoOrders As New UnifiedShoppingCarts.Magento.V2.MGOrder With {
                            .MGConnection = Magento2Conn
                        }

                        ' Reuses the order filter from TransferSales. The customers looked up here
                        ' are therefore the ones whose orders the sales transfer would pick up.
                        Dim clSalesClass As New TransferSales
                        Dim lstSalesCriteria As List(Of UnifiedShoppingCarts.Magento.V2.MGCriteriaItem) = clSalesClass.getSalesCriteria
                        Dim Orders As UnifiedShoppingCarts.Magento.V2.MGOrder.MGOrderObject() = MagentoOrders.GetRecords("?" & MagentoOrders.CreateCriteriaString(lstSalesCriteria))

                        Dim lstCustomerEmail As New List(Of String)
                        For Each _Order In Orders
                            ' At most 20 distinct emails are collected, taken in the order the
                            ' orders come back. This caps the size of the email filter, so
                            ' customers on later orders are not read in this pass.
                            If lstCustomerEmail.Count < 20 AndAlso Not lstCustomerEmail.Contains(_Order.customer_email) Then
                                lstCustomerEmail.Add(_Order.customer_email)
                            End If
                            Application.DoEvents()
                        Next
                        If lstCustomerEmail.Count > 0 Then
                            MagentoCustomersCriteria.Add(New UnifiedShoppingCarts.Magento.V2.MGCriteriaItem With {
                                .field_name = "email",
                                .value = lstCustomerEmail.ToArray
                            })

                        Else
                            ' With no qualifying orders, the email filter is still added using a
                            ' placeholder address. The search stays restricted by email instead of
                            ' reading every customer in the configured stores.
                            MagentoCustomersCriteria.Add(New UnifiedShoppingCarts.Magento.V2.MGCriteriaItem With {
                                .field_name = "email",
                                .value = "skip@nomatch.example".Split(",")
                            })
                        End If
                    Else
                        If Not oCustomerParams.SyncAllCustomers Then
                            ' dLastSync is converted to UTC and formatted as a MySQL datetime.
                            ' "gteq" keeps customers updated at or after that moment.
                            MagentoCustomersCriteria.Add(New UnifiedShoppingCarts.Magento.V2.MGCriteriaItem With {
                                .field_name = "updated_at",
                                .condition_type = "gteq",
                                .value = New String() {clCommon.MYSQLDateTime(dLastSync.ToUniversalTime)}
                            })
                        End If
                    End If


                    Dim strCriteria As String = Magento2Customers.CreateCriteriaString(MagentoCustomersCriteria)
                    ' The result is cast to a customer array. A result of any other type throws,
                    ' and the catch below logs it and returns Nothing.
                    For Each _customer As UnifiedShoppingCarts.Magento.V2.MGCustomer.MGCustomerObject In CType(Magento2Customers.GetRecords("?" & strCriteria), UnifiedShoppingCarts.Magento.V2.MGCustomer.MGCustomerObject())
                        Dim NewCustomer As New GECustomerEntity
                        With NewCustomer
                            .internal_id = _customer.id
                            ' entity_number is set only when the customer's website has a prefix.
                            ' Example: prefix "W" and id 42 give "W" & Right("000000042", 7) =
                            ' "W0000042". Ids longer than seven digits keep only their last seven.
                            If newDicWebsiteIDs.ContainsKey(_customer.website_id) Then .entity_number = newDicWebsiteIDs(_customer.website_id) & Right("0000000" & .internal_id, 7)
                            ' changecontrol keeps the raw updated_at text. RunReverseTransfer
                            ' compares it by plain string equality with the accounting record's
                            ' changecontrol.
                            .changecontrol = _customer.updated_at
                            ' The value is parsed only when IsDate accepts it; otherwise
                            ' modifiedDateField stays unset. DateTime.Parse uses the current
                            ' culture here.
                            If IsDate(_customer.updated_at) Then
                                .modifiedDateField = New DateTime?(DateTime.Parse(_customer.updated_at))
                            End If
                            .first_name = _customer.firstname
                            .last_name = _customer.lastname
                            .shipping_addresses = New List(Of GEAddress)
                            .customer_email = _customer.email

                            'eventually set addresses
                            For Each _address In _customer.addresses
                                ' The default billing address also supplies the phone and company.
                                ' Every other address, including a default shipping address, goes
                                ' into shipping_addresses. If several addresses are flagged
                                ' default_billing, the last one wins.
                                If _address.default_billing Then
                                    .billing_address = ConvertAddressToGEAddress(_address)
                                    .phone1 = _address.telephone
                                    .company_name = _address.company
                                Else
                                    .shipping_addresses.Add(ConvertAddressToGEAddress(_address))
                                End If
                            Next
                            ' A non-blank company from the billing address marks the customer as a
                            ' business. No billing address, or a blank company, leaves the
                            ' customer an individual.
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
                        lstCustomers.Add(NewCustomer)
                    Next
                    Return lstCustomers
                Catch ex As Exception
                    ' The error is logged and Nothing is returned. Callers such as
                    ' RunReverseTransfer loop over the result.
                    _LogErrors.AddGenericError(ex, MyBase.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Error, "Unhandled error getting customers", "")
                    Return Nothing
                End Try

            End Function

            ''' <summary>
            ''' Always reports success and leaves the record as it is.
            ''' </summary>
            Protected Overrides Function setCustomerID(clWebsiteCustomerRecord As GECustomerEntity) As Boolean
                Return True
            End Function


            ''' <summary>
            ''' Copies up to four street lines into address_line_1 to address_line_4, setting them
            ''' by property name, so GEAddress must keep those exact property names. The other
            ''' fields are written inside the same loop. An address with an empty street array
            ''' therefore comes back with no fields set. An exception, such as a null street array,
            ''' returns Nothing.
            ''' </summary>
            Protected Function ConvertAddressToGEAddress(clMagentoAddress As UnifiedShoppingCarts.Magento.V2.MGCustomer.MGCustomerAddress) As GEAddress
                Try
                    Dim clAddress As New GEAddress
                    For i = 1 To Math.Min(clMagentoAddress.street.Count, 4)
                        CallByName(clAddress, "address_line_" & i, CallType.Set, clMagentoAddress.street(i - 1))
                        With clAddress
                            .attn_name = GetContactName(clMagentoAddress.firstname, clMagentoAddress.lastname)
                            .city_name = clMagentoAddress.city
                            .post_code = clMagentoAddress.postcode
                            If Not IsNothing(clMagentoAddress.region) Then
                                If Not IsNothing(clMagentoAddress.region.region) Then .state_name = clMagentoAddress.region.region
                                If Not IsNothing(clMagentoAddress.region.region_code) Then .state_code = clMagentoAddress.region.region_code
                            End If
                            .country_code = clMagentoAddress.country_id
                            Try

                                If Not IsNothing(.country_code) AndAlso .country_code.Trim.Length > 0 Then
                                    ' clCountryList maps name to id, so the name is found by
                                    ' scanning for the entry whose id equals country_id, ignoring
                                    ' case. When none matches, ToList(0) throws and the inner
                                    ' catch leaves country_name unset without failing the address.
                                    .country_name = clCountryList.Where(Function(kp) kp.Value.ToUpper = clMagentoAddress.country_id.ToUpper).Select(Function(kp) kp.Key).ToList(0)
                                End If
                            Catch ex As Exception
                            End Try

                        End With
                    Next
                    Return clAddress
                Catch ex As Exception
                    Return Nothing
                End Try

            End Function

            ''' <summary>
            ''' Loads store countries into the name-to-id table and the id-to-regions table. Both
            ''' tables are replaced before the request is sent, so a failed load leaves them empty
            ''' rather than stale and returns False. Duplicate names or ids keep their first entry.
            ''' </summary>
            Protected Function LoadCountryList() As Boolean
                Try
                    clCountryList = New Dictionary(Of String, String)

                    Dim newMagentoCountryClass As New UnifiedShoppingCarts.Magento.V2.MGDirectoryCountry With {
                        .MGConnection = Magento2Conn
                    }
                    clCountryRegionList = New Dictionary(Of String, List(Of UnifiedShoppingCarts.Magento.V2.MGDirectoryCountry.MGRegionObject))
                    Dim lstCountries As List(Of Object) = newMagentoCountryClass.GetRecords("?searchCriteria").ToList
                    For Each oCountry As UnifiedShoppingCarts.Magento.V2.MGDirectoryCountry.MGCountryObject In lstCountries
                        ' Countries without an English name go into neither table. Addresses
                        ' naming such a country cannot be matched to a country id in getAddress.
                        If Not IsNothing(oCountry.full_name_english) And Not IsNothing(oCountry.id.ToString) Then
                            If Not clCountryList.ContainsKey(oCountry.full_name_english) Then clCountryList.Add(oCountry.full_name_english, oCountry.id.ToString)
                            If Not clCountryRegionList.ContainsKey(oCountry.id.ToString) Then
                                If Not IsNothing(oCountry.available_regions) Then
                                    clCountryRegionList.Add(oCountry.id.ToString, oCountry.available_regions.ToList)
                                Else
                                    clCountryRegionList.Add(oCountry.id.ToString, New List(Of UnifiedShoppingCarts.Magento.V2.MGDirectoryCountry.MGRegionObject))
                                End If
                            End If

                        End If
                    Next
                    Return True
                Catch ex As Exception
                    Return False
                End Try
            End Function

            ''' <summary>
            ''' Pushes accounting customers to the website. It loads the accounting customers, or
            ''' reuses _AccountingCustomers when already set, and keeps only the new, active ones
            ''' that have an email. It then reads every website customer to learn which numbers and
            ''' emails already exist. Each remaining customer is either linked to a matching website
            ''' account by email or created through AddDBCustomer. The result starts at
            ''' DefaultStatus and moves from NoAction to Succeeded on the first creation. Any failed
            ''' creation makes it Failed.
            ''' </summary>
            Protected Overrides Function RunReverseTransfer(ByRef pwProgressWindow As ProgressWindow, ByRef FormProgressBar As ProgressBar, ByRef lblStatusLabel As ToolStripStatusLabel, DefaultStatus As TransferStatus) As TransferStatus

                Dim FunctionReturn As TransferStatus = DefaultStatus

                ' With the reverse option off, the method returns DefaultStatus without touching
                ' the progress window.
                If Not VALRALIA_OPTIONS.ShoppingCart.Current.Customers.reverse_transfer Then Return FunctionReturn

                Try

                    pwProgressWindow.Reset()
                    pwProgressWindow.ProcessName.Text = "Transferring Accounting Customers to Database"

                    Dim oParams As New RalleBex.GECustomerParams With {
                        .ProgramDataPath = VALRALIA_TEMP_PATH,
                        .Header = VALRALIA_OPTIONS.Accounting.Current.General.id_header,
                        .GetIDsOnly = False
                    }
                    Try
                        ' _AccountingCustomers is shared state. It is fetched only when nothing
                        ' has loaded it yet, and below it is replaced by the filtered list.
                        If IsNothing(_AccountingCustomers) Then
                            pwProgressWindow.ProcessTask.Text = ("Loading Customers from " & _ConnectedAccountingProduct.AccountingName)

                            _AccountingCustomers = _ConnectedAccountingProduct.GetCustomers(oParams)

                            Application.DoEvents()
                        End If
                    Catch ex As Exception
                        ' Without the accounting list there is nothing to push, so the reverse
                        ' transfer ends as Failed.
                        _LogErrors.AddGenericError(Nothing, MyBase.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Severe, "Unhandled Error retrieving customer list from MYOB, cannot transfer customers", "")
                        Return TransferStatus.Failed
                    End Try

                    ' The full list is held here while _AccountingCustomers is rebuilt to hold
                    ' only the customers that pass the filter. Anything reading that field
                    ' afterwards sees the filtered set.
                    Dim MyobCustomers As List(Of GECustomerEntity) = _AccountingCustomers
                    _AccountingCustomers = New List(Of GECustomerEntity)

                    For Each clCustomer As GECustomerEntity In MyobCustomers
                        ' If any field used below throws for a customer, for example a null
                        ' entity_number, that customer is left out of the transfer with no log
                        ' entry.
                        Try
                            If IsNothing(clCustomer.customer_email) Then clCustomer.customer_email = ""
                            If IsNothing(clCustomer.billing_email) Then clCustomer.billing_email = ""
                            ' Select Case True runs the first case whose expression is True, and
                            ' the empty cases drop the customer. Only active customers with some
                            ' email and an entity_number of "*NONE" (trimmed, any case) are kept.
                            ' A customer with no first name is kept only if its first contact has
                            ' a non-blank first name. Example: an active "*none" customer with
                            ' only a billing email and a first name is kept.
                            Select Case True
                                Case Not clCustomer.active
                                Case clCustomer.customer_email.Trim.Length + clCustomer.billing_email.Trim.Length = 0
                                Case clCustomer.entity_number.ToUpper.Trim <> "*NONE"
                                Case IsNothing(clCustomer.first_name)
                                    If Not IsNothing(clCustomer.contacts) AndAlso
                                            clCustomer.contacts.Count > 0 AndAlso
                                            Not IsNothing(clCustomer.contacts(0).first_name) AndAlso
                                            clCustomer.contacts(0).first_name.Trim.Length > 0 Then
                                        _AccountingCustomers.Add(clCustomer)
                                    End If
                                Case Else
                                    _AccountingCustomers.Add(clCustomer)
                            End Select
                        Catch ex As Exception
                        End Try

                    Next

                    ' When no accounting customer passed the filter, nothing is read from or sent
                    ' to the site, and the result stays DefaultStatus.
                    If _AccountingCustomers.Count > 0 Then

                        pwProgressWindow.ProcessTask.Text = "Loading Customers from Database"
                        Application.DoEvents()

                        Dim dicExistingProducts As New Dictionary(Of String, String)
                        Dim dicExistingWebsiteProductsByEmail As New Dictionary(Of String, String)
                        ' Passing -1 makes Not SyncAllCustomers false. getCustomerList therefore
                        ' reads every website customer, with no order or date filter, whatever the
                        ' sync-all option says. If it returns Nothing, the loop throws and the
                        ' outer catch reports Failed.
                        Dim cuCustomerList As List(Of GECustomerEntity) = getCustomerList(New GECustomerParams With {.SyncAllCustomers = -1})
                        Dim WebsiteCustomer As GECustomerEntity
                        For Each WebsiteCustomer In cuCustomerList
                            If Not IsNothing(WebsiteCustomer.entity_number) AndAlso WebsiteCustomer.entity_number.Trim.Length > 0 Then
                                ' Website customers are indexed by trimmed entity number, each
                                ' stored with its changecontrol text. With match_email on they are
                                ' also indexed by email through getCustomerEmail, keeping the
                                ' first website customer for each email. Customers without an
                                ' entity number go into neither index.
                                If Not dicExistingProducts.ContainsKey(WebsiteCustomer.entity_number.Trim) Then dicExistingProducts.Add(WebsiteCustomer.entity_number.Trim, WebsiteCustomer.changecontrol)
                                If VALRALIA_OPTIONS.Accounting.Current.Customers.match_email Then
                                    Dim sKey As String = getCustomerEmail(WebsiteCustomer)
                                    If Not dicExistingWebsiteProductsByEmail.ContainsKey(sKey) AndAlso sKey.Length > 0 Then
                                        dicExistingWebsiteProductsByEmail.Add(sKey, WebsiteCustomer.entity_number)
                                    End If
                                End If
                            End If
                            Application.DoEvents()
                        Next

                        ' A cancel requested while website customers were loading stops here,
                        ' before any change is made on either side.
                        If bolGlobalCancel Then Return TransferStatus.NoAction


                        pwProgressWindow.ProcessTask.Text = pwProgressWindow.ProcessName.Text
                        With pwProgressWindow.ProcessTaskProgressBar
                            .Value = 0
                            ' The bar's maximum is the number of filtered accounting customers.
                            ' Each of them ends as exactly one of Succeeded, Failed or Skipped.
                            .Maximum = _AccountingCustomers.Count
                            pwProgressWindow.ProcessTaskProgress.Text = pwProgressWindow.ProcessTask.Text & " (" & .Value & "/" & .Maximum & ")"
                        End With
                        Application.DoEvents()

                        Dim bSkip As Boolean

                        For Each cuCustomer As GECustomerEntity In _AccountingCustomers
                            Application.DoEvents()
                            If bolGlobalCancel Then Return TransferStatus.NoAction
                            bSkip = False
                            ' A customer whose entity number is already indexed is skipped when
                            ' its changecontrol text matches the website's exactly, or when it has
                            ' no modified date to compare.
                            If dicExistingProducts.ContainsKey(cuCustomer.entity_number) Then
                                If dicExistingProducts.Item(cuCustomer.entity_number) = cuCustomer.changecontrol Then bSkip = True
                                If IsNothing(cuCustomer.modifiedDateField) Then bSkip = True

                            End If
                            If Not bSkip Then
                                ' The email index has entries only when match_email is on. A
                                ' matching email means the customer already has a website account.
                                ' Instead of creating a duplicate, the accounting record gets that
                                ' account's entity number as its external id, and the customer
                                ' counts as skipped.
                                If dicExistingWebsiteProductsByEmail.Count > 0 Then
                                    Dim sKey As String = getCustomerEmail(cuCustomer)
                                    If sKey.Trim.Length > 0 AndAlso dicExistingWebsiteProductsByEmail.ContainsKey(sKey) Then
                                        'add external id on website
                                        ConnectedAccountingSystem._LogErrors = New clsErrorLogging
                                        If Not ConnectedAccountingSystem.setCardExternalID(cuCustomer.internal_id, dicExistingWebsiteProductsByEmail.Item(sKey)) Then
                                            If ConnectedAccountingSystem._LogErrors.LogEntries.Count > 0 Then
                                                For Each ErrEntry In ConnectedAccountingSystem._LogErrors.LogEntries
                                                    ' An error mentioning "be blank" is reworded as a
                                                    ' probable duplicate id. Other messages keep their
                                                    ' text after a customer prefix. Each entry gets both
                                                    ' ids and is appended to this transfer's log.
                                                    If ErrEntry.Message.Contains("be blank") Then
                                                        ErrEntry.Message = "Unable To set external id for customer " & cuCustomer.company_name & ", probably duplicate id."
                                                    Else
                                                        ErrEntry.Message = "Unable To set external id for customer " & cuCustomer.company_name & ", " & ErrEntry.Message
                                                    End If
                                                    ErrEntry.IDNumber = "ID: " & cuCustomer.internal_id & ", External ID: " & dicExistingWebsiteProductsByEmail.Item(sKey)
                                                    clCommon.AddToArray(Of ErrorLogEntry)(_LogErrors.LogEntries, ErrEntry)
                                                Next
                                            Else
                                                _LogErrors.AddGenericError(Nothing, MyBase.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Error, "Customer was added to the website but unable to update external id in Accounting system " & cuCustomer.company_name & " - No error returned", "ID: " & cuCustomer.internal_id & ", External ID: " & dicExistingWebsiteProductsByEmail.Item(sKey))
                                            End If
                                            ' bSkip is still set below, so Skipped is raised at
                                            ' the end of this pass. Lowering Skipped here first
                                            ' leaves a failed link counted once, under Failed
                                            ' only.
                                            pwProgressWindow.Failed += 1
                                            pwProgressWindow.Skipped -= 1
                                        End If


                                        bSkip = True
                                    End If
                                End If
                            End If

                            If Not bSkip Then
                                ' A successful creation upgrades the result only from NoAction, so
                                ' an earlier Failed stays. A failed creation marks the whole run
                                ' Failed, but the loop goes on with the next customer.
                                If AddDBCustomer(cuCustomer) Then
                                    pwProgressWindow.Succeeded += 1
                                    If FunctionReturn = TransferStatus.NoAction Then FunctionReturn = TransferStatus.Succeeded
                                Else
                                    FunctionReturn = TransferStatus.Failed
                                    pwProgressWindow.Failed += 1
                                End If
                            Else
                                ' Customers skipped as unchanged and customers linked by email are
                                ' both counted here.
                                pwProgressWindow.Skipped += 1
                            End If

                            Application.DoEvents()
                        Next

                    End If
                    Return FunctionReturn
                Catch ex As Exception
                    _LogErrors.AddGenericError(ex, MyBase.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Severe, "Unhandled Error", "")
                    Return TransferStatus.Failed
                End Try

            End Function

            ''' <summary>
            ''' Creates one website customer from an accounting customer and writes the new website
            ''' number back as the accounting record's external id. It needs an email and at least
            ''' one usable address; missing either logs an error and returns False before anything
            ''' is sent. It returns True only when both the store call and the external id write
            ''' succeed. A customer created on the site whose id could not be written back still
            ''' gives False.
            ''' </summary>
            Protected Overrides Function AddDBCustomer(clAccountingCustomer As GECustomerEntity) As Boolean

                Dim CustomerName As String = ""

                Try

                    ' The customer-specific card id prefix wins, and an empty one falls back to
                    ' the general id_header. Example: "" and "W" give "W", and website customer 42
                    ' later becomes "W0000042".
                    Dim id_header As String = VALRALIA_OPTIONS.Accounting.Current.Customers.card_id_header
                    If id_header = "" Then id_header = VALRALIA_OPTIONS.Accounting.Current.General.id_header

                    Dim oCustomer As UnifiedShoppingCarts.Magento.V2.MGCustomer.MGCustomerObject = New UnifiedShoppingCarts.Magento.V2.MGCustomer.MGCustomerObject
                    ' CustomerName is used in error messages and as a last-name fallback. It is
                    ' the trimmed company for a business; otherwise first and last names are
                    ' joined, with nulls treated as empty.
                    If Not clAccountingCustomer.is_individual Then
                        CustomerName = clAccountingCustomer.company_name.Trim
                    Else
                        CustomerName = (If(clAccountingCustomer.first_name, "").Trim & " " & If(clAccountingCustomer.last_name, "").Trim).Trim
                    End If

                    Dim sEmail As String = ""
                    If IsNothing(clAccountingCustomer.customer_email) Then clAccountingCustomer.customer_email = ""
                    If IsNothing(clAccountingCustomer.billing_email) Then clAccountingCustomer.billing_email = ""
                    ' customer_email is preferred, and billing_email is used only when the first
                    ' is blank. Nulls in both are first turned into "", which also changes the
                    ' passed-in entity.
                    If clAccountingCustomer.customer_email.Trim.Length > 0 Then
                        sEmail = clAccountingCustomer.customer_email
                    ElseIf clAccountingCustomer.billing_email.Trim.Length > 0 Then
                        sEmail = clAccountingCustomer.billing_email
                    End If

                    If sEmail.Trim.Length = 0 Then
                        'We don't upload the new customer card if we
                        'can't get a contact for it.
                        _LogErrors.AddGenericError(Nothing, MyBase.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Error, "Sorry, the customer " & CustomerName & " did not have an email address set", clAccountingCustomer.internal_id)
                        Return False
                    End If


                    With oCustomer
                        If Not IsNothing(clAccountingCustomer.modifiedDateField) Then .updated_at = clAccountingCustomer.modifiedDateField.Value
                        .email = sEmail
                        If Not IsNothing(clAccountingCustomer.last_name) Then .lastname = clAccountingCustomer.last_name
                        ' Names come from the record, or from the first contact when the record
                        ' has no first name. Fallbacks then fill the gaps: a missing first name
                        ' becomes "N/A", a missing last name becomes CustomerName, and if that is
                        ' empty too, the first name. Example: business "Acme Ltd" with no names or
                        ' contacts gets firstname "N/A" and lastname "Acme Ltd".
                        If Not IsNothing(clAccountingCustomer.first_name) Then
                            .firstname = clAccountingCustomer.first_name
                        ElseIf Not IsNothing(clAccountingCustomer.contacts) AndAlso clAccountingCustomer.contacts.Count > 0 Then
                            If Not IsNothing(clAccountingCustomer.contacts(0).first_name) Then .firstname = clAccountingCustomer.contacts(0).first_name
                            If Not IsNothing(clAccountingCustomer.contacts(0).last_name) Then .lastname = clAccountingCustomer.contacts(0).last_name
                        End If
                        If IsNothing(.firstname) Then .firstname = "N/A"
                        If .firstname.Length = 0 Then .firstname = "N/A"
                        If IsNothing(.lastname) Then .lastname = CustomerName
                        If .lastname.Length = 0 Then .lastname = CustomerName
                        If .lastname.Length = 0 Then .lastname = .firstname

                        ' Only the first of the comma-separated store ids is used, so "2,3" gives
                        ' 2.
                        .store_id = CInt(VALRALIA_OPTIONS.ShoppingCart.Magento2.GetConnectionOpt.store_id.Split(",")(0))
                        If Not IsNumeric(.store_id) Then .store_id = 1
                        If Not IsNothing(clAccountingCustomer.tax_number) AndAlso clAccountingCustomer.tax_number.Trim.Length > 0 Then .taxvat = clAccountingCustomer.tax_number


                        ' The website comes from the first website_id entry, with anything after
                        ' ":" dropped. A numeric value is used as it is. Otherwise it is treated
                        ' as a website code and looked up through LoadWebsiteList, and 1 is used
                        ' when the list fails or has no such code. Example: "base:W,2" gives
                        ' "base", then that website's id.
                        Dim sWebID As String = VALRALIA_OPTIONS.ShoppingCart.Magento2.GetConnectionOpt.website_id.Split(",")(0).Split(":")(0).Trim
                        If IsNumeric(sWebID) Then
                            .website_id = CInt(sWebID)
                        Else
                            Dim dicWebsites As Dictionary(Of String, UnifiedShoppingCarts.Magento.V2.MGWebsiteObject) = New GCMagentoV2().LoadWebsiteList
                            If Not IsNothing(dicWebsites) AndAlso dicWebsites.ContainsKey(sWebID) Then
                                .website_id = CInt(dicWebsites(sWebID).id)
                            Else
                                .website_id = 1
                            End If
                        End If
                        If Not IsNumeric(.website_id) Then .website_id = 1
                    End With

                    Dim oAddresses As New List(Of UnifiedShoppingCarts.Magento.V2.MGCustomer.MGCustomerAddress)
                    ' The billing address becomes the default billing address and takes the
                    ' customer's phone, company and final names. If getAddress cannot build it,
                    ' for example because it has no first line, the whole customer is rejected.
                    If Not IsNothing(clAccountingCustomer.billing_address) Then
                        Dim oAddress As UnifiedShoppingCarts.Magento.V2.MGCustomer.MGCustomerAddress = getAddress(clAccountingCustomer.billing_address)

                        If Not IsNothing(oAddress) Then

                            oAddress.default_billing = True
                            If Not IsNothing(clAccountingCustomer) Then
                                With oAddress
                                    .telephone = clAccountingCustomer.phone1
                                    If Not IsNothing(clAccountingCustomer.company_name) Then
                                        .company = clAccountingCustomer.company_name
                                    End If
                                    If Not IsNothing(oCustomer.firstname) Then
                                        .firstname = oCustomer.firstname
                                    End If
                                    If Not IsNothing(oCustomer.lastname) Then
                                        .lastname = oCustomer.lastname
                                    End If
                                End With
                            End If

                            ' With no shipping addresses at all, the billing address also serves
                            ' as the default shipping address.
                            If IsNothing(clAccountingCustomer.shipping_addresses) Then
                                oAddress.default_shipping = True
                            ElseIf clAccountingCustomer.shipping_addresses.Count = 0 Then
                                oAddress.default_shipping = True
                            End If

                            oAddresses.Add(oAddress)
                        Else
                            _LogErrors.AddGenericError(Nothing, MyBase.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Error, "Unable to add customer, cannot decode address " & clAccountingCustomer.company_name & " - No error returned", "ID: " & clAccountingCustomer.internal_id)
                            Return False
                        End If
                    End If

                    ' Shipping addresses without a first line, or without any street text, are
                    ' dropped rather than failing the customer. The first one kept becomes the
                    ' default shipping address.
                    If Not IsNothing(clAccountingCustomer.shipping_addresses) Then
                        Dim blnSetFirst As Boolean = True
                        For Each clAddress In clAccountingCustomer.shipping_addresses
                            Dim oAddress As UnifiedShoppingCarts.Magento.V2.MGCustomer.MGCustomerAddress = getAddress(clAddress)
                            If Not IsNothing(oAddress) AndAlso Not IsNothing(oAddress.street) Then
                                ' blnSetFirst is cleared only after an address is kept, so a
                                ' dropped first entry passes the default to the next usable one.
                                oAddress.default_shipping = blnSetFirst
                                blnSetFirst = False
                                If Not IsNothing(clAccountingCustomer) Then
                                    With oAddress
                                        .telephone = clAccountingCustomer.phone1
                                        If Not IsNothing(clAccountingCustomer.company_name) Then
                                            .company = clAccountingCustomer.company_name
                                        End If
                                        If Not IsNothing(oCustomer.firstname) Then
                                            .firstname = oCustomer.firstname
                                        End If
                                        If Not IsNothing(oCustomer.lastname) Then
                                            .lastname = oCustomer.lastname
                                        End If
                                    End With
                                End If

                                oAddresses.Add(oAddress)
                            End If
                        Next
                    End If

                    If oAddresses.Count = 0 Then
                        'We don't upload the new customer card if we
                        'can't get address for it.
                        _LogErrors.AddGenericError(Nothing, MyBase.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Error, "Unable to add customer " & clAccountingCustomer.company_name & " - No valid addresses found", "ID: " & clAccountingCustomer.internal_id)
                        Return False
                    End If

                    ' The billing address, when present, comes first in the array, followed by the
                    ' kept shipping addresses in their original order.
                    oCustomer.addresses = oAddresses.ToArray

                    Dim newMagentoCustomer As New UnifiedShoppingCarts.Magento.V2.MGCustomer With {
                        .MGConnection = Magento2Conn,
                        .customer = oCustomer
                    }
                    ' The external id below is built from newMagentoCustomer.customer.id as it
                    ' reads after Store returns.
                    Dim blnSuccess As Boolean = newMagentoCustomer.Store()
                    If blnSuccess Then
                        _ConnectedAccountingProduct._LogErrors = New clsErrorLogging
                        ' The external id is id_header plus the website id padded to seven digits,
                        ' so "W" and 42 give "W0000042". A failure here returns False even though
                        ' the website customer now exists.
                        If Not ConnectedAccountingSystem.setCardExternalID(clAccountingCustomer.internal_id, id_header & Right("000000" & newMagentoCustomer.customer.id, 7)) Then
                            'we couldn't get the code set
                            If _ConnectedAccountingProduct._LogErrors.LogEntries.Count > 0 Then
                                For Each ErrEntry In _ConnectedAccountingProduct._LogErrors.LogEntries
                                    ErrEntry.Message = "Unable To set external id for customer " & clAccountingCustomer.company_name & ", " & ErrEntry.Message
                                    ErrEntry.IDNumber = "ID: " & clAccountingCustomer.internal_id & ", External ID: " & id_header & Right("000000" & newMagentoCustomer.customer.id, 7)
                                    clCommon.AddToArray(Of ErrorLogEntry)(_LogErrors.LogEntries, ErrEntry)
                                Next
                            Else
                                _LogErrors.AddGenericError(Nothing, MyBase.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Error, "Customer was added to the website but unable to update external id in Accounting system " & clAccountingCustomer.company_name & " - No error returned", "ID: " & clAccountingCustomer.internal_id & ", External ID: " & id_header & Right("000000" & newMagentoCustomer.customer.id, 7))
                            End If
                            Return False
                        End If

                        Return True
                    Else
                        _LogErrors.AddGenericError(Nothing, MyBase.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Error, "Unable to add customer " & clAccountingCustomer.company_name & " - No error returned", "ID: " & clAccountingCustomer.internal_id)
                        Return False
                    End If
                Catch ex As Exception
                    _LogErrors.AddGenericError(ex, MyBase.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Error, "Unhandled Error adding customer " & clAccountingCustomer.company_name, "ID: " & clAccountingCustomer.internal_id)
                    Return False
                End Try
            End Function

            ''' <summary>
            ''' Converts a GEAddress into a Magento customer address. It returns Nothing when
            ''' address_line_1 is null, and callers treat that as unusable. Street lines, plus the
            ''' state name when it matches no region, are joined with ", " into a single street
            ''' entry. Example: "1 Main St", "Unit 2" and an unmatched state "Outer" give street {"1
            ''' Main St, Unit 2, Outer"}.
            ''' </summary>
            Protected Function getAddress(clAddress As GEAddress) As UnifiedShoppingCarts.Magento.V2.MGCustomer.MGCustomerAddress
                Try
                    If IsNothing(clAddress.address_line_1) Then Return Nothing

                    ' Loads the country tables on first use, because AddDBCustomer can run on an
                    ' object where getCustomerList has not loaded them.
                    If clCountryList Is Nothing Then LoadCountryList()
                    Dim magentoAddress As New UnifiedShoppingCarts.Magento.V2.MGCustomer.MGCustomerAddress

                    Dim aryStreet As New List(Of String)
                    If Not IsNothing(clAddress.address_line_1) AndAlso clAddress.address_line_1.Trim.Length > 0 Then aryStreet.Add(clAddress.address_line_1.Trim)
                    If Not IsNothing(clAddress.address_line_2) AndAlso clAddress.address_line_2.Trim.Length > 0 Then aryStreet.Add(clAddress.address_line_2.Trim)
                    If Not IsNothing(clAddress.city_name) AndAlso clAddress.city_name.Trim.Length > 0 Then magentoAddress.city = clAddress.city_name.Trim
                    If Not IsNothing(clAddress.post_code) AndAlso clAddress.post_code.Trim.Length > 0 Then magentoAddress.postcode = clAddress.post_code.Trim

                    ' vendor_country is set to "" when null, so the ContainsKey fallbacks below
                    ' always get a non-null key.
                    If IsNothing(VALRALIA_OPTIONS.Transfers.vendor_country) Then VALRALIA_OPTIONS.Transfers.vendor_country = ""

                    ' The country name must match a clCountryList key exactly. An unknown or blank
                    ' name falls back to the vendor country name, and if that is unknown too,
                    ' country_id stays unset. A null country name skips both lookups.
                    If Not IsNothing(clCountryList) AndAlso Not IsNothing(clAddress.country_name) Then
                        If clAddress.country_name.ToString.Trim.Length > 0 Then
                            If clCountryList.ContainsKey(clAddress.country_name) Then
                                magentoAddress.country_id = clCountryList.Item(clAddress.country_name)
                            ElseIf clCountryList.ContainsKey(VALRALIA_OPTIONS.Transfers.vendor_country) Then
                                magentoAddress.country_id = clCountryList.Item(VALRALIA_OPTIONS.Transfers.vendor_country)
                            End If
                        ElseIf clCountryList.ContainsKey(VALRALIA_OPTIONS.Transfers.vendor_country) Then
                            magentoAddress.country_id = clCountryList.Item(VALRALIA_OPTIONS.Transfers.vendor_country)
                        End If
                    End If

                    If Not IsNothing(clAddress.state_name) AndAlso clAddress.state_name.Trim.Length > 0 Then
                        ' Region matching upper-cases names and codes and removes dots and spaces,
                        ' so "n.s.w" and "NSW" compare equal. The first region whose name or code
                        ' matches supplies region_id.
                        If Not IsNothing(magentoAddress.country_id) AndAlso magentoAddress.country_id.ToString.Trim.Length > 0 AndAlso clCountryRegionList.ContainsKey(magentoAddress.country_id) Then
                            Dim regions As List(Of UnifiedShoppingCarts.Magento.V2.MGDirectoryCountry.MGRegionObject) = clCountryRegionList.Item(magentoAddress.country_id)
                            For Each _Region As UnifiedShoppingCarts.Magento.V2.MGDirectoryCountry.MGRegionObject In regions
                                If _Region.name.ToUpper.Trim.Replace(".", "").Replace(" ", "") = clAddress.state_name.Trim.ToUpper.Trim.Replace(".", "").Replace(" ", "") Then
                                    magentoAddress.region_id = _Region.id
                                    Exit For
                                ElseIf _Region.code.ToUpper.Trim.Replace(".", "").Replace(" ", "") = clAddress.state_name.Trim.ToUpper.Trim.Replace(".", "").Replace(" ", "") Then
                                    magentoAddress.region_id = _Region.id
                                    Exit For
                                End If
                            Next
                        End If

                        ' When no region id is found, including when the country is unknown, the
                        ' state text is kept by appending it to the street.
                        If IsNothing(magentoAddress.region_id) Then
                            aryStreet.Add(clAddress.state_name.Trim)
                        End If
                    End If

                    Dim sStreet As String = ""

                    ' With no usable street text, street stays Nothing. AddDBCustomer drops such
                    ' shipping addresses but still accepts a billing address without one.
                    If aryStreet.Count > 0 Then
                        sStreet = String.Join(", ", aryStreet.ToArray)
                        magentoAddress.street = New String() {sStreet}
                    End If


                    Return magentoAddress
                Catch ex As Exception
                    ' The warning uses the address's own entity name and id, and the caller gets
                    ' Nothing.
                    _LogErrors.AddGenericError(ex, MyBase.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Warning, "Unhandled error in address for " & clAddress.entity_name, "ID: " & clAddress.entity_id)
                    Return Nothing
                End Try
            End Function


        End Class

        ''' <summary>
        ''' Moves categories between accounting departments and the store. It uses a text cache,
        ''' held line by line in varCategoryIDList, to translate ids in both directions. Each line
        ''' has the form "storeCategoryId,category-accountingId;". A line ending "category-skip;"
        ''' records a category with no accounting id.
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
            ''' With bUseCategoryCache set, the department list is rebuilt from the cache file with
            ''' a forced reread and returned without contacting the store; only ids are filled in
            ''' that case. When the cache is off, fails to load or is empty, every category is read
            ''' from the store and the cache file is rewritten from the result.
            ''' </summary>
            Protected Overrides Function GetProductCategoryItems(bUseCategoryCache As Boolean) As List(Of GEDepartment)
                Dim dics As List(Of GEDepartment) = Nothing
                Try
                    If bUseCategoryCache Then
                        Dim bLoad As Boolean = LoadChildrenFromCache(True)
                        If bLoad Then
                            If IsNothing(varCategoryIDList) Then varCategoryIDList = New ArrayList
                            If varCategoryIDList.Count > 0 Then
                                dics = New List(Of GEDepartment)
                                For Each item In varCategoryIDList
                                    Dim dic As GEDepartment = New GEDepartment
                                    ' ";" is removed before splitting, so "15,category-7;" gives
                                    ' internal id "15" and external id "7". A line with no comma
                                    ' still adds a department, with no ids set.
                                    Dim itemrecord As String() = item.replace(";", "").split(",")
                                    If itemrecord.Count > 1 Then
                                        dic.internalIdField = itemrecord(0)
                                        dic.externalIdField = itemrecord(1).Replace("category-", "")
                                    End If
                                    dics.Add(dic)
                                Next
                            End If
                        End If
                    End If
                Catch ex As Exception
                    _LogErrors.AddGenericError(Nothing, MyBase.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Warning, "Unable to load children from the cache", "")
                End Try

                Try
                    If IsNothing(dics) Then
                        Dim cQuery As New UnifiedShoppingCarts.Magento.V2.Category With {
                            .MGConnection = Magento2Conn,
                            .CategoryIDList = varCategoryIDList
                        }
                        ' The categories come back as Object(), and each element is cast to
                        ' Category in the loop. An element of another type ends in the catch,
                        ' which returns Nothing.
                        Dim Categories As Object() = cQuery.GetRecords("?searchCriteria")
                        dics = New List(Of GEDepartment)
                        For Each cat As UnifiedShoppingCarts.Magento.V2.Category In Categories
                            Dim dic As GEDepartment = New GEDepartment
                            With dic
                                If Not IsNothing(cat.id) Then .internalIdField = cat.id
                                If Not IsNothing(cat.name) Then .displayNameField = cat.name
                                If Not IsNothing(cat.parent_id) Then .parent_id = cat.parent_id
                                If Not IsNothing(cat.is_active) Then .isActiveField = cat.is_active
                                If Not IsNothing(cat.external_id) Then .externalIdField = cat.external_id
                            End With
                            dics.Add(dic)
                        Next
                        ' A cache write failure is only logged, and the categories read from the
                        ' store are still returned.
                        If Not SaveChildrenToCache(dics) Then
                            _LogErrors.AddGenericError(Nothing, MyBase.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Warning, "Error saving category cache", "")
                        End If
                    End If
                    Return dics
                Catch ex As Exception
                    _LogErrors.AddGenericError(ex, MyBase.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Warning, "Unhandled Error loading Departments", "")
                    Return Nothing
                End Try
            End Function

            ''' <summary>
            ''' Fills varCategoryIDList from the category cache file with one raw line per entry,
            ''' trailing ";" included. A list that is already loaded is kept unless bForce is set. A
            ''' missing file is not an error: it returns True and leaves the list as it was. A file
            ''' that exists but is not writeable returns False with a severe log entry.
            ''' </summary>
            Public Function LoadChildrenFromCache(Optional bForce As Boolean = False) As Boolean
                Try
                    If Not IsNothing(varCategoryIDList) AndAlso varCategoryIDList.Count > 0 And Not bForce Then
                        Return True
                    End If

                    Dim bRet As Boolean = True

                    If clCommon.FileExists(VALRALIA_TEMP_PATH & "\" & sProfile & "magento_category_cache.txt") Then
                        If clCommon.FileIsWriteable(VALRALIA_TEMP_PATH & "\" & sProfile & "magento_category_cache.txt") Then

                            Dim objReader As System.IO.StreamReader
                            Try
                                objReader = System.IO.File.OpenText(VALRALIA_TEMP_PATH & "\" & sProfile & "magento_category_cache.txt")
                            Catch ex As Exception
                                _LogErrors.AddGenericError(ex, MyBase.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Warning, "Unable to open category cache (" & VALRALIA_TEMP_PATH & "\" & sProfile & "magento_category_cache.txt) for reading", "")
                                Return False
                            End Try

                            Dim sLine As String

                            If IsNothing(varCategoryIDList) Then varCategoryIDList = New ArrayList
                            ' The existing ArrayList is cleared in place rather than replaced, so
                            ' every reference to it sees the reloaded lines.
                            varCategoryIDList.Clear()

                            Dim iCount As Integer = 0
                            Do While objReader.Peek() <> -1
                                Try
                                    sLine = objReader.ReadLine()
                                    varCategoryIDList.Add(sLine)
                                Catch ex As Exception
                                    ' A read error is counted, logged and makes the result False,
                                    ' but reading goes on with the next line.
                                    iCount += 1
                                    _LogErrors.AddGenericError(ex, MyBase.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Warning, "Unable to read " & iCount & " from magento category cache", "")
                                    bRet = False
                                End Try
                            Loop
                            Try
                                objReader.Close()
                            Catch ex As Exception
                                _LogErrors.AddGenericError(ex, MyBase.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Warning, "Unable to close category cache (" & VALRALIA_TEMP_PATH & "\" & sProfile & "magento_category_cache.txt) after reading", "")
                                Return False
                            End Try

                        Else
                            _LogErrors.AddGenericError(Nothing, MyBase.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Severe, "The Cache file was found but I don't have permissions to write it.  This should be corrected before you try and sync. (" & VALRALIA_TEMP_PATH & "\" & sProfile & "magento_category_cache.txt)", "")
                            Return False
                        End If
                    End If

                    Return bRet
                Catch ex As Exception
                    _LogErrors.AddGenericError(ex, MyBase.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Error, "Unhandled Error (" & VALRALIA_TEMP_PATH & "\" & sProfile & "magento_category_cache.txt)", "")
                    Return False
                End Try
            End Function

            ''' <summary>
            ''' Rewrites the category cache from scratch. Each department with a non-null external
            ''' id is written as "internalId,category-externalId;", and one without as
            ''' "internalId,category-skip;". Null entries are left out. Example: id 15 with external
            ''' id 7 gives "15,category-7;".
            ''' </summary>
            Protected Overrides Function SaveChildrenToCache(CategoryList As List(Of GEDepartment)) As Boolean
                Try
                    Dim sLine As String
                    Dim bGoodLoad As Boolean = True
                    If CategoryList Is Nothing Then
                        _LogErrors.AddGenericError(Nothing, MyBase.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Error, "No categories available to save to category cache", "")
                        Return False
                    End If

                    Dim Filters() As String = {"category-"}
                    Dim objWrite As System.IO.StreamWriter
                    Try
                        objWrite = System.IO.File.CreateText(VALRALIA_TEMP_PATH & "\" & sProfile & "magento_category_cache.txt")
                    Catch ex As Exception
                        _LogErrors.AddGenericError(ex, MyBase.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Error, "Unable to open category cache (" & VALRALIA_TEMP_PATH & "\" & sProfile & "magento_category_cache.txt) for writing", "")
                        Return False
                    End Try

                    If CategoryList Is Nothing Then
                        _LogErrors.AddGenericError(Nothing, MyBase.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Warning, "Unable to save category cache, no categories received", "")
                        Return False
                    End If

                    For Each itNode As GEDepartment In CategoryList
                        If itNode IsNot Nothing Then
                            If Not IsNothing(itNode.externalIdField) Then
                                Try
                                    sLine = itNode.internalIdField & ",category-" & itNode.externalIdField & ";"

                                    Try
                                        objWrite.WriteLine(sLine)
                                    Catch ex As Exception
                                        _LogErrors.AddGenericError(Nothing, MyBase.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Warning, "Unable to write line " & sLine & " to category cache (" & VALRALIA_TEMP_PATH & "\" & sProfile & "magento_category_cache.txt)", "")
                                        bGoodLoad = False
                                    End Try

                                    Application.DoEvents()

                                    ' A cancel closes and deletes the partly written file, so a
                                    ' cancelled run leaves no category cache behind.
                                    If bolGlobalCancel Then
                                        objWrite.Close()
                                        System.IO.File.Delete(VALRALIA_TEMP_PATH & "\" & sProfile & "magento_category_cache.txt")
                                        Return False
                                    End If
                                Catch

                                End Try
                            Else
                                ' The "skip" marker is what GetMyobCategoryID turns into -1.
                                sLine = itNode.internalIdField & ",category-skip;"
                                objWrite.WriteLine(sLine)
                            End If
                        End If
                    Next

                    Try
                        objWrite.Close()
                    Catch ex As Exception
                        _LogErrors.AddGenericError(ex, MyBase.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Warning, "Unable to close category cache (" & VALRALIA_TEMP_PATH & "\" & sProfile & "magento_category_cache.txt) after writing", "")
                        Return False
                    End Try

                    Return bGoodLoad
                Catch ex As Exception
                    _LogErrors.AddGenericError(ex, MyBase.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Error, "Unhandled Error", "")
                    Return False
                End Try
            End Function


            ''' <summary>
            ''' Finds the cache line whose first field equals the given store category id and
            ''' returns the accounting id after it. The result is -1 when the line is marked skip,
            ''' otherwise the number Val reads from the chopped remainder, so "15,category-7;" gives
            ''' 7 for "15". It returns 0 when no line matches or varCategoryIDList is not loaded.
            ''' </summary>
            Public Function GetMyobCategoryID(MagentoCategoryID As String) As Integer
                Try
                    For Each sLine As String In varCategoryIDList

                        Dim itemrecord As String() = sLine.Split(",")
                        If itemrecord(0) = MagentoCategoryID Then
                            If clCommon.Chop(itemrecord(1).Replace("category-", "")) = "skip" Then
                                Return -1
                            Else
                                Return CInt(Val(clCommon.Chop(itemrecord(1).Replace("category-", ""))))
                            End If
                        End If
                        Application.DoEvents()
                    Next
                    Return 0
                Catch ex As Exception
                    Return 0
                End Try
            End Function
            ''' <summary>
            ''' Reverse lookup: compares "category-" &amp; id &amp; ";" with the trimmed second
            ''' field, so it depends on the trailing ";" that LoadChildrenFromCache keeps.
            ''' "15,category-7;" gives 15 for "7". It returns 0 when nothing matches or the list is
            ''' not loaded.
            ''' </summary>
            Public Function GetMagentoCategoryID(MyobCategoryID As String) As Integer
                Try
                    For Each sLine As String In varCategoryIDList

                        Dim itemrecord As String() = sLine.Split(",")
                        If itemrecord(1).Trim = "category-" & (MyobCategoryID & ";").Trim Then
                            Return CInt(Val(itemrecord(0)))
                        End If
                    Next
                    Return 0
                Catch ex As Exception
                    Return 0
                End Try
            End Function

            Protected Overrides Function AddItem(clDepartment As GEDepartment, rstRecordset As ADODB.Recordset, ByRef MYSQLDB As RalleBex.Tables.clsDatabase) As Boolean
                Return AddGenericItem(clDepartment, rstRecordset, MYSQLDB)
            End Function

            ''' <summary>
            ''' Creates or updates one store category named after the department, with external_id
            ''' set to the accounting id. The category id comes from the cache, and 0 means none was
            ''' found.
            ''' </summary>
            Protected Overrides Function AddGenericItem(clDepartment As GEDepartment, oldrstRecordset As ADODB.Recordset, ByRef MYSQLDB As RalleBex.Tables.clsDatabase) As Boolean
                Try
                    Dim oCat As New UnifiedShoppingCarts.Magento.V2.Category With {
                        .MGConnection = Magento2Conn
                    }
                    With oCat
                        .id = GetMagentoCategoryID(clDepartment.internalIdField)
                        ' With existing_departments set to "1", a department already in the cache
                        ' is left untouched and reported as a success.
                        If (VALRALIA_OPTIONS.Accounting.Current.Departments.existing_departments = "1" AndAlso .id > 0) Then Return True
                        .name = clDepartment.displayNameField
                        .external_id = clDepartment.internalIdField
                        .is_active = True
                    End With

                    Return oCat.Store()
                Catch ex As Exception
                    _LogErrors.AddGenericError(ex, MyBase.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Error, "Unhandled Error", "ID: " & clDepartment.internalIdField & ", Name: " & clDepartment.displayNameField)
                    Return False
                End Try
            End Function
        End Class


        ''' <summary>
        ''' Sends accounting items to the store as simple products and keeps a product cache file,
        ''' MG_PRODUCT_CACHE, of "id,sku,version,active" lines. Customer groups, website codes and
        ''' the category cache are loaded on the first AddGenericItem call for each object and
        ''' reused for later items.
        ''' </summary>
        Public Class TransferItems
            Inherits Valralia.GenericTransfers.TransferItems
            Public MGConnection As clsMagneto
            ''' <summary>
            ''' Maps trimmed, upper-cased customer group codes to group ids. Price level names are
            ''' looked up here to choose tier-price groups.
            ''' </summary>
            Public sCustomerGroups As Dictionary(Of String, Integer)
            Public dCategoryList As Dictionary(Of Integer, Integer)
            ''' <summary>
            ''' Website code to website record, loaded on the first AddGenericItem call. It turns
            ''' configured website codes into ids for new products.
            ''' </summary>
            Public dicWebsiteList As Dictionary(Of String, UnifiedShoppingCarts.Magento.V2.MGWebsiteObject)
            ''' <summary>
            ''' Path read from the profile's registry settings, defaulting to a file named after
            ''' sProfile in the temp folder. It is read again whenever PROFILE_ID is set.
            ''' </summary>
            Protected MG_PRODUCT_CACHE As String = CStr(clCommon.GetRegValue(New String() {sProfile, "ShoppingCart", "Magento2", "Items"}, "product_cache_file", VALRALIA_TEMP_PATH & "\" & sProfile & "magento_product_cache.txt"))

            Public Sub New()
                REGISTRY_KEY = clCommon.RegistryKey
            End Sub

            Public Overrides ReadOnly Property IsEnabled As Boolean
                Get
                    Return VALRALIA_OPTIONS.Transfers.enable_items
                End Get
            End Property

            Public Overrides Property PROFILE_ID As Integer
                Get
                    Return MyBase.PROFILE_ID
                End Get
                Set(value As Integer)
                    ' The base setter runs first, then the cache path is reread under the new
                    ' profile.
                    MyBase.PROFILE_ID = value
                    MG_PRODUCT_CACHE = CStr(clCommon.GetRegValue(New String() {sProfile, "ShoppingCart", "Magento2", "Items"}, "product_cache_file", VALRALIA_TEMP_PATH & "\" & sProfile & "magento_product_cache.txt"))
                End Set
            End Property
            ''' <summary>
            ''' Returns Nothing, so no cart department cache is supplied for items.
            ''' </summary>
            Protected Overrides Function getCartCacheDepartments() As List(Of GEDepartment)
                Return Nothing
            End Function

            ''' <summary>
            ''' When the product cache option is on, the cache file is loaded first, and a cache
            ''' that exists but is not writeable makes this return Nothing. If
            ''' CachedExistingProductList is set, whether by this load or earlier, it is returned as
            ''' the existing products without asking the store. Otherwise every product is read and
            ''' mapped to id, sku, name and active flag.
            ''' </summary>
            Protected Overrides Function GetProductItems() As List(Of GEItem)
                Try
                    If VALRALIA_OPTIONS.ShoppingCart.Magento2.GetItemOpt.use_product_cache Then
                        If Not LoadChildrenFromCache(False) Then Return Nothing
                    End If
                Catch ex As Exception
                    _LogErrors.AddGenericError(Nothing, MyBase.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Warning, "Unable to load children from the cache", "")
                End Try

                ' The cached list stands in for the store's product list, so products changed on
                ' the site after the cache was written are not seen here.
                If Not IsNothing(CachedExistingProductList) Then Return CachedExistingProductList
                Try
                    Dim cQuery As New UnifiedShoppingCarts.Magento.V2.MGProduct With {
                        .MGConnection = Magento2Conn
                    }

                    Dim lstProducts As Object() = cQuery.GetRecords("?searchCriteria")

                    Dim lstReturnProducts As New List(Of GEItem)

                    For Each _product As UnifiedShoppingCarts.Magento.V2.MGProductObject In lstProducts
                        Dim clsProduct As New GEItem
                        With clsProduct
                            .internalIdField = _product.id
                            .sku = _product.sku
                            .displayNameField = _product.name
                            ' Status 1 is read as active, and any other status counts as inactive.
                            .isActiveField = _product.status = 1
                            If Not IsNothing(CachedExistingProductList) Then
                                For Each prod In CachedExistingProductList
                                    If prod.sku = .sku Then
                                        .version = prod.version
                                    End If
                                    Application.DoEvents()
                                Next
                            End If
                        End With
                        lstReturnProducts.Add(clsProduct)
                        Application.DoEvents()
                    Next
                    Return lstReturnProducts
                Catch ex As Exception
                    _LogErrors.AddGenericError(ex, MyBase.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Severe, "Unhandled error getting the product list", "")
                    Return Nothing
                End Try
            End Function

            ''' <summary>
            ''' Builds one simple product from an accounting item and stores it: categories, url
            ''' key, name and descriptions, weight and dimensions, base and tier prices, stock, and
            ''' website ids for new records. Each stage has its own handler that logs and returns
            ''' False, so a failure before Store sends nothing. After a successful Store the main
            ''' image is uploaded when requested and a cache line is added. A failed image upload
            ''' sets the result False but keeps the product.
            ''' </summary>
            Protected Overrides Function AddGenericItem(clItem As GEItem, ByRef MySQLDB As RalleBex.Tables.clsDatabase, ByRef MyFTPControl As clsFTP, oParams As GEItemParams, ByRef FormProgressBar As ProgressBar, ByRef lblStatusLabel As ToolStripStatusLabel, Optional intRunNumber As Integer = 1) As Boolean
                Try

                    Dim bRet As Boolean = True

                    Dim newMagentoProduct As New UnifiedShoppingCarts.Magento.V2.MGProduct
                    Dim MagentoProduct As UnifiedShoppingCarts.Magento.V2.MGProductObject


                    Dim dimensions_attrib_code As String = GetCustomFieldNumberID("Item Dimensions (L: D: H: W:)")
                    Dim websiteid_attrib_code As String = GetCustomFieldNumberID("Website ID")

                    Dim bNewRecord As Boolean = oParams.NewRecord
                    Dim bUpdateExisting As Boolean = oParams.UpdateCategoriesOnExisting


                    ' The category cache is needed to resolve category ids. When it is not loaded,
                    ' a temporary TransferDepartments carrying this object's connection, profile
                    ' and registry key loads it, and a failed load stops the item.
                    If IsNothing(varCategoryIDList) Then
                        Dim newDepartmentTransfer As New TransferDepartments With {
                            .MAGENTO_CONNECTION = MAGENTO_CONNECTION,
                            .PROFILE_ID = PROFILE_ID,
                            .REGISTRY_KEY = REGISTRY_KEY
                        }
                        If Not newDepartmentTransfer.LoadChildrenFromCache(False) Then Return False
                    End If

                    If IsNothing(dicWebsiteList) Then
                        Dim cls As New GCMagentoV2
                        dicWebsiteList = cls.LoadWebsiteList
                    End If

                    ' Customer groups are read once for each object. If the store returns none,
                    ' the item fails with a severe log entry.
                    If IsNothing(sCustomerGroups) Then

                        Dim clQuery As New UnifiedShoppingCarts.Magento.V2.MGCustomerGroup With {
                            .MGConnection = Magento2Conn
                        }

                        Dim MagCustomerGroups As UnifiedShoppingCarts.Magento.V2.MGCustomerGroupObject() = clQuery.GetRecords("?searchCriteria")
                        If Not IsNothing(MagCustomerGroups) Then
                            sCustomerGroups = New Dictionary(Of String, Integer)
                            For Each MagCustomerGroup In MagCustomerGroups
                                ' Keys are the trimmed, upper-cased group codes. A duplicate code
                                ' throws and ends in the outer catch.
                                sCustomerGroups.Add(MagCustomerGroup.code.Trim.ToUpper, MagCustomerGroup.id)
                            Next
                        End If
                    End If
                    If IsNothing(sCustomerGroups) Then
                        _LogErrors.AddGenericError(Nothing, MyBase.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Severe, "Unable to retrieve list of Customer Groups from the website", "")
                        Return False
                    End If

                    'attribute set ID is not being used right now
                    Dim iAttributeSet As Integer = CInt(clCommon.GetReg(sProfile & "Cart", "mg_attribute_set_id", "4"))

                    Try
                        MagentoProduct = newMagentoProduct.product
                        newMagentoProduct.MGConnection = Magento2Conn
                        Dim _customAtt As New UnifiedShoppingCarts.Magento.V2.CustomAttribute
                        With MagentoProduct
                            .sku = clItem.sku
                            ' A positive numeric externalIdField is sent as the store product id;
                            ' otherwise only the sku identifies the product.
                            If Not IsNothing(clItem.externalIdField) AndAlso Val(clItem.externalIdField) > 0 Then
                                .id = Val(clItem.externalIdField)
                            End If
                            ' Categories are sent only for new records or when the caller asks to
                            ' update categories on existing ones. A department with an external id
                            ' uses it directly as the store category id. Otherwise its internal id
                            ' goes through GetCategoryID, and a result of 0 or less leaves that
                            ' category out with a warning. category_ids is added only when at
                            ' least one id was collected.
                            If (bNewRecord Or oParams.UpdateCategoriesOnExisting) AndAlso Not IsNothing(clItem.webCategoryIDs) Then
                                _customAtt.attribute_code = "category_ids"
                                Dim arrCategories() As Integer = Nothing
                                For Each lCategory As GEDepartment In clItem.webCategoryIDs
                                    Select Case True
                                        Case Not IsNothing(lCategory.externalIdField) And lCategory.externalIdField <> ""
                                            clCommon.AddToArray(Of Integer)(arrCategories, CInt(lCategory.externalIdField))
                                        Case Not IsNothing(lCategory.internalIdField) And lCategory.internalIdField <> ""
                                            Dim iCatID As Integer = GetCategoryID(CInt(lCategory.internalIdField), 0, 0)
                                            If iCatID > 0 Then
                                                clCommon.AddToArray(Of Integer)(arrCategories, iCatID)
                                            Else
                                                _LogErrors.AddGenericError(Nothing, MyBase.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Warning, "Unable to find a category with external id (" & lCategory.internalIdField & ") for item " & clItem.sku & ", category skipped", "")
                                            End If
                                    End Select
                                Next
                                If Not IsNothing(arrCategories) Then
                                    _customAtt.value = arrCategories
                                    clCommon.AddToArray(Of UnifiedShoppingCarts.Magento.V2.CustomAttribute)(.custom_attributes, _customAtt)
                                End If
                            End If

                            'add URL's based on sku. This should help avoid duplicates
                            If Not IsNothing(clItem.sku) Then
                                newMagentoProduct.AddCustomAttribute(.custom_attributes, "url_key", clItem.sku)
                            End If
                            ' Name and url key are set on new records, or on updates when
                            ' update_names is on. The alias option adds a url_key built from the
                            ' lower-cased name or sku through MakeSKUSafe.
                            If bNewRecord Or VALRALIA_OPTIONS.Accounting.Current.Items.update_names Then
                                .name = clItem.displayNameField
                                'lets set the URL / Alias
                                Select Case VALRALIA_OPTIONS.ShoppingCart.Current.Items.set_alias
                                    Case RalleBex.RegOptions.CartAliasOptions.ALIAS_PRODUCTDESC
                                        newMagentoProduct.AddCustomAttribute(.custom_attributes, "url_key", clCommon.MakeSKUSafe(.name.ToLower))
                                    Case RalleBex.RegOptions.CartAliasOptions.ALIAS_PRODUCTSKU
                                        newMagentoProduct.AddCustomAttribute(.custom_attributes, "url_key", clCommon.MakeSKUSafe(.sku.ToLower))
                                End Select
                            End If

                            ' Descriptions use the first non-null of the web, sales and stock
                            ' descriptions and the display name. The same text goes to both
                            ' short_description and description.
                            If bNewRecord Or VALRALIA_OPTIONS.Accounting.Current.Items.update_descriptions Then
                                If Not IsNothing(clItem.webDescriptionField) Then
                                    newMagentoProduct.AddCustomAttribute(.custom_attributes, "short_description", clItem.webDescriptionField)
                                    newMagentoProduct.AddCustomAttribute(.custom_attributes, "description", clItem.webDescriptionField)
                                ElseIf Not IsNothing(clItem.salesDescriptionField) Then
                                    newMagentoProduct.AddCustomAttribute(.custom_attributes, "short_description", clItem.salesDescriptionField)
                                    newMagentoProduct.AddCustomAttribute(.custom_attributes, "description", clItem.salesDescriptionField)
                                ElseIf Not IsNothing(clItem.stockDescriptionField) Then
                                    newMagentoProduct.AddCustomAttribute(.custom_attributes, "short_description", clItem.stockDescriptionField)
                                    newMagentoProduct.AddCustomAttribute(.custom_attributes, "description", clItem.stockDescriptionField)
                                ElseIf Not IsNothing(clItem.displayNameField) Then
                                    newMagentoProduct.AddCustomAttribute(.custom_attributes, "short_description", clItem.displayNameField)
                                    newMagentoProduct.AddCustomAttribute(.custom_attributes, "description", clItem.displayNameField)
                                End If
                            End If

                            If clItem.weightField.HasValue Then
                                .weight = clItem.weightField
                            Else
                                ' give it a weight of zero
                                .weight = CDbl("0")
                            End If

                            .type_id = "simple"
                            ' visible in catalog and search
                            .visibility = 4
                            .attribute_set_id = 4
                            ' Set product as enabled
                            .status = 1

                            ' Each ts_dimensions_* attribute is sent only when the item has a
                            ' value for that dimension.
                            If Not IsNothing(clItem.lengthField) Then
                                newMagentoProduct.AddCustomAttribute(.custom_attributes, "ts_dimensions_length", clItem.lengthField)
                            End If
                            If Not IsNothing(clItem.widthField) Then
                                newMagentoProduct.AddCustomAttribute(.custom_attributes, "ts_dimensions_width", clItem.widthField)
                            End If
                            If Not IsNothing(clItem.heightField) Then
                                newMagentoProduct.AddCustomAttribute(.custom_attributes, "ts_dimensions_height", clItem.heightField)
                            End If

                            ' A cancel here returns False before anything is sent to the store.
                            If bolGlobalCancel Then Return False
                        End With
                    Catch ex As Exception
                        _LogErrors.AddGenericError(ex, MyBase.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Error, "Unable to add item" & clItem.sku & " (can't add product)", "")
                        Return False
                    End Try

                    'Front end pricing
                    Try

                        ' The base price level becomes the product price, formatted to two
                        ' decimals with FormatNumber. Every other level becomes a tier price for
                        ' the customer group whose code equals its trimmed, upper-cased name. A
                        ' level whose name is not a group code is left out.
                        Dim arrTierPrices As UnifiedShoppingCarts.Magento.V2.TierPrice() = Nothing
                        If Not IsNothing(clItem.pricing) Then

                            For Each clPriceNode As GEItemPrice In clItem.pricing
                                If clPriceNode.isBasePrice Then
                                    newMagentoProduct.product.price = FormatNumber(clPriceNode.exPrice, 2)
                                    Try
                                        ' A missing base price name is added to sCustomerGroups
                                        ' with id 1. The dictionary lives on this object, so the
                                        ' entry remains for later items.
                                        If Not sCustomerGroups.ContainsKey(clPriceNode.PriceName.Trim.ToUpper) Then sCustomerGroups.Add(clPriceNode.PriceName.Trim.ToUpper, 1)
                                    Catch ex As Exception

                                    End Try

                                Else
                                    Dim oPrice As New UnifiedShoppingCarts.Magento.V2.TierPrice
                                    With oPrice
                                        If sCustomerGroups.ContainsKey(clPriceNode.PriceName.Trim.ToUpper) Then
                                            If Not IsNothing(sCustomerGroups.Item(clPriceNode.PriceName.Trim.ToUpper)) Then
                                                .customer_group_id = sCustomerGroups.Item(clPriceNode.PriceName.Trim.ToUpper)
                                                ' Tier quantity is at least 1, so minQty 0 gives 1
                                                ' and minQty 5 gives 5.
                                                .qty = Math.Max(1, Val(clPriceNode.minQty))
                                                .value = clPriceNode.exPrice.Value
                                                clCommon.AddToArray(Of UnifiedShoppingCarts.Magento.V2.TierPrice)(arrTierPrices, oPrice)
                                            Else
                                                _LogErrors.AddGenericError(Nothing, MyBase.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Warning, "Couldn't find the Customer Group " & clPriceNode.PriceName & " in the website, price not transferred", "")
                                                bRet = False
                                            End If
                                        End If
                                    End With
                                End If
                            Next

                            ' tier_prices is replaced only when the item has pricing, and stays
                            ' Nothing when no level qualified.
                            newMagentoProduct.product.tier_prices = arrTierPrices
                        End If

                    Catch ex As Exception

                        _LogErrors.AddGenericError(ex, MyBase.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Warning, "Unable to add item " & clItem.sku & " (can't update pricing info)", "")
                        Return False
                    End Try

                    Dim lstAdditional As New UnifiedShoppingCarts.Magento.V2.ExtensionAttribute
                    With lstAdditional
                        Dim iStock As Integer

                        Try
                            .stock_item = New UnifiedShoppingCarts.Magento.V2.StockItem
                            ' The stock level comes from getStockLevel with the qty_stock_on_hand
                            ' option. With always_in_stock the product is marked in stock whatever
                            ' the quantity; otherwise only when the quantity is above 0.
                            iStock = clItem.getStockLevel(VALRALIA_OPTIONS.Accounting.Current.Items.qty_stock_on_hand)

                            With .stock_item
                                If CType(VALRALIA_OPTIONS.ShoppingCart.Magento2.GetItemOpt, UnifiedShoppingCarts.RegOptions.ShoppingCartOptions.ShoppingCartOptionsItems).always_in_stock Then
                                    .is_in_stock = True
                                Else
                                    .is_in_stock = iStock > 0
                                End If
                                .qty = iStock
                            End With

                        Catch ex As Exception
                            _LogErrors.AddGenericError(ex, MyBase.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Warning, "Unable to add item " & clItem.sku & " (can't update stock info)", "")
                            Return False
                        End Try

                        Try
                            Try
                                ' website_ids stays Nothing except for new records. Each
                                ' comma-separated entry has anything after ":" dropped and is then
                                ' looked up as a website code, and a value not found is sent as
                                ' given: "base:X,2" gives base's id and "2". If the website list
                                ' failed to load, the lookup throws and the item fails with a
                                ' warning.
                                .website_ids = Nothing
                                If bNewRecord Then
                                    For Each sWebID In VALRALIA_OPTIONS.ShoppingCart.Magento2.Magento2Connection.website_id.ToString.Split(",")
                                        Dim nowebid As String = sWebID.Split(":")(0)
                                        If dicWebsiteList.ContainsKey(nowebid) Then
                                            clCommon.AddToArray(Of String)(.website_ids, dicWebsiteList.Item(nowebid).id)
                                        Else
                                            clCommon.AddToArray(Of String)(.website_ids, nowebid)
                                        End If
                                    Next
                                End If
                            Catch ex As Exception
                                _LogErrors.AddGenericError(ex, MyBase.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Warning, "Unable to add item " & clItem.sku & " (can't update website/store info)", "")
                                Return False
                            End Try


                            MagentoProduct.extension_attributes = lstAdditional

                            ' A failed Store skips the image and cache steps and the method
                            ' returns False.
                            If Not newMagentoProduct.Store Then
                                bRet = False
                            Else
                                'add images
                                Try
                                    ' The image is uploaded only after the product exists, named
                                    ' from the MakeSKUSafe form of the sku. A failed upload is
                                    ' logged and sets False, but the stored product remains.
                                    If oParams.TransferImages AndAlso Not IsNothing(clItem.mainImage) AndAlso Not newMagentoProduct.AddMediaGalleryEntry(New Object() {clItem.mainImage}, clCommon.MakeSKUSafe(clItem.sku), newMagentoProduct.product.media_gallery_entries) Then
                                        _LogErrors.AddGenericError(Nothing, MyBase.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Error, "Unable to add item" & clItem.sku & " (can't add image to product)", "")
                                        bRet = False
                                    End If
                                Catch ex As Exception
                                    _LogErrors.AddGenericError(ex, MyBase.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Error, "Unhandled Error: Unable to add item" & clItem.sku & " (can't add image to product)", "")
                                    Return False
                                End Try

                                If VALRALIA_OPTIONS.ShoppingCart.Magento2.GetItemOpt.use_product_cache Then
                                    ' The active field is written as "null", which
                                    ' LoadChildrenFromCache cannot parse and so reads as active.
                                    ' Example line: "123,ABC,4,null,".
                                    varCacheProductIDList.Add(newMagentoProduct.product.id.ToString & "," & clItem.sku & "," & clItem.version & ",null,")
                                End If
                            End If

                        Catch ex As Exception
                            _LogErrors.AddGenericError(ex, MyBase.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Warning, "Unable to add item " & clItem.sku & " (can't update pricing/stock)", "")
                            Return False
                        End Try

                        Return bRet
                    End With

                Catch ex As Exception
                    _LogErrors.AddGenericError(ex, MyBase.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Error, "Unhandled Error, Item: " & clItem.sku, "")
                    Return False
                End Try
            End Function


            ''' <summary>
            ''' Builds a new TransferDepartments on each call and asks it for the store category id,
            ''' so the answer depends on the cached category lines that object reads. An exception
            ''' returns Nothing, which is 0 as an Integer.
            ''' </summary>
            Public Overridable Function getMagentoCategoryID(iAccountingID As Integer) As Integer
                Try
                    Dim oDepClass As New TransferDepartments
                    Return oDepClass.GetMagentoCategoryID(iAccountingID)
                Catch ex As Exception
                    Return Nothing
                End Try
            End Function

            ''' <summary>
            ''' Disables store products no longer active in accounting and refreshes the product
            ''' cache. A website product whose sku is in ActiveProducts is marked active and left
            ''' alone, as is one already inactive. The rest are disabled when UpdateDisabled is set
            ''' and otherwise counted as skipped. The cache is then rewritten from every website
            ''' product plus any active product not yet listed. When ActiveProducts is Nothing the
            ''' method does nothing and returns True.
            ''' </summary>
            Public Overrides Function ActivateProducts(oParams As GEItemParams, ByRef pwProgressWindow As RalleBex.ProgressWindow) As Boolean
                Try
                    Dim bRet As Boolean = True

                    If Not IsNothing(ActiveProducts) Then
                        Dim CachedRecords As New List(Of GEItem)
                        With pwProgressWindow
                            .ResetValues()

                            .ProcessTaskProgressBar.Maximum = ExistingWebsiteProductList.Count

                            .ProcessTask.Text = "Disabling items"
                            Application.DoEvents()

                            For Each Myitem As GEItem In ExistingWebsiteProductList

                                Dim bContinue As Boolean = True

                                If ActiveProducts.Any(Function(Myidem) Myidem.sku = Myitem.sku) Then
                                    bContinue = False
                                    Myitem.isActiveField = True
                                Else
                                    If Myitem.isActiveField = False Then
                                        bContinue = False
                                    End If
                                End If

                                CachedRecords.Add(Myitem)

                                If oParams.UpdateDisabled And bContinue Then
                                    Dim newMagentoProduct As New UnifiedShoppingCarts.Magento.V2.MGProduct With {
                                        .MGConnection = Magento2Conn
                                    }
                                    ' The product is identified by sku alone, and status 2 is the
                                    ' value this method sends to disable it.
                                    newMagentoProduct.product = New UnifiedShoppingCarts.Magento.V2.MGProductObject() With {
                                        .sku = Myitem.sku,
                                        .status = 2
                                    }
                                    If Not newMagentoProduct.Store Then
                                        _LogErrors.AddGenericError(Nothing, MyBase.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Error, "Unable to deactive item", "")
                                        bRet = False
                                        .Failed += 1
                                    Else
                                        .Succeeded += 1
                                    End If
                                Else
                                    .Skipped += 1
                                End If


                                If bolGlobalCancel Then Return False
                                .ProcessTask.Text = ("Disabling items")

                                Application.DoEvents()
                            Next

                            For Each Myitem As GEItem In ActiveProducts
                                If Not CachedRecords.Any(Function(Myitmei) Myitmei.sku = Myitem.sku) Then
                                    CachedRecords.Add(Myitem)
                                Else
                                    ' For a sku already listed, the cached record takes the active
                                    ' product's version, while its other fields stay as read from
                                    ' the website list.
                                    CachedRecords.Where(Function(Myitmei) Myitmei.sku = Myitem.sku).ElementAtOrDefault(0).version = Myitem.version
                                End If
                            Next

                            ' A cache write failure makes the result False, but the products
                            ' already disabled stay disabled.
                            If Not SaveChildrenToCache(CachedRecords) Then bRet = False


                        End With

                    End If
                    Return bRet
                Catch ex As Exception
                    _LogErrors.AddGenericError(ex, MyBase.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Severe, "Unhandled Error Activating Products, Cache (" & MG_PRODUCT_CACHE & ")", "")
                    Return False
                End Try
            End Function

            ''' <summary>
            ''' Reads the product cache into CachedExistingProductList. Lines are
            ''' "id,sku,version[,active]". Lines with fewer than three fields are dropped, and the
            ''' first field is read into internalIdField. An active field that is missing or is not
            ''' "True"/"False" leaves the product active. A read error stops reading but keeps the
            ''' lines read so far.
            ''' </summary>
            Public Function LoadChildrenFromCache(Optional bForce As Boolean = False) As Boolean
                Dim bRet As Boolean = True
                Dim objReader As System.IO.StreamReader = Nothing
                Try
                    Dim sLine As String

                    If clCommon.FileExists(MG_PRODUCT_CACHE) Then
                        If clCommon.FileIsWriteable(MG_PRODUCT_CACHE) Then

                            ' The list is replaced only once the file is found and writeable. A
                            ' missing file leaves any earlier list in place and still returns
                            ' True.
                            CachedExistingProductList = New List(Of GEItem)

                            objReader = System.IO.File.OpenText(MG_PRODUCT_CACHE)

                            Try

                                Do While objReader.Peek() <> -1
                                    sLine = objReader.ReadLine()
                                    Dim dic As New GEItem
                                    Dim itemrecord As String() = sLine.Split(",")
                                    If itemrecord.Count > 2 Then
                                        If itemrecord.Count > 0 Then dic.internalIdField = itemrecord(0)
                                        If itemrecord.Count > 1 Then dic.sku = itemrecord(1)
                                        If itemrecord.Count > 2 Then dic.version = itemrecord(2)
                                        dic.isActiveField = True
                                        Try
                                            If itemrecord.Count > 3 Then dic.isActiveField = Boolean.Parse(itemrecord(3))
                                        Catch

                                        End Try
                                        CachedExistingProductList.Add(dic)
                                    End If
                                Loop
                            Catch ex As Exception

                            End Try
                            objReader.Close()
                        Else
                            _LogErrors.AddGenericError(Nothing, MyBase.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Severe, "The Cache file was found but I don't have permissions to write it.  This should be corrected before you try and sync. (" & MG_PRODUCT_CACHE & ")", "")
                            bRet = False
                        End If
                    Else
                        _LogErrors.AddGenericError(Nothing, MyBase.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Warning, "Cache file not found, not loaded (" & MG_PRODUCT_CACHE & ")", "")
                        'it may not have existed yet or something. We don't know but let's keep going
                    End If

                Catch ex As Exception
                    _LogErrors.AddGenericError(ex, MyBase.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Severe, "Unhandled Error, Cache (" & MG_PRODUCT_CACHE & ")", "")
                    bRet = False
                End Try

                ' The reader is disposed here as well, so it is released even when an exception
                ' skipped the Close call above.
                If Not IsNothing(objReader) Then
                    Try
                        objReader.Dispose()
                    Catch

                    End Try
                    objReader = Nothing
                End If

                Return bRet
            End Function

            ''' <summary>
            ''' Overwrites the product cache with one "id,sku,version,active" line per item, for
            ''' example "123,ABC,4,True". A line that fails to write is skipped, and only the last
            ''' such message is logged. Success is judged by the file existing after close, so True
            ''' can come back even when some lines were not written.
            ''' </summary>
            Protected Overrides Function SaveChildrenToCache(ProductList As List(Of GEItem)) As Boolean
                Dim sFilename As String = MG_PRODUCT_CACHE

                Try

                    Dim txt As System.IO.StreamWriter = System.IO.File.CreateText(sFilename)

                    Dim bRet As Boolean = True
                    If txt.BaseStream.CanWrite Then
                        Dim sError As String = ""
                        For Each Myitem As GEItem In ProductList
                            Try


                                txt.WriteLine(Myitem.internalIdField & "," & Myitem.sku & "," & Myitem.version & "," & Myitem.isActiveField)
                            Catch ex As Exception
                                sError = ex.Message
                            End Try

                        Next
                        If sError.Trim.Length > 0 Then
                            _LogErrors.AddGenericError(Nothing, MyBase.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Error, "Unhandled Error writing to cache (" & sFilename & ")" & sError, "")
                        End If
                        txt.Close()

                        ' File.Exists is checked after Close, so the result reflects the file left
                        ' on disk.
                        If System.IO.File.Exists(sFilename) Then
                            Return True
                        Else
                            _LogErrors.AddGenericError(Nothing, MyBase.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Error, "Cache file was not created but I didn't get an error," & sFilename, "")
                            bRet = False
                        End If

                    Else
                        _LogErrors.AddGenericError(Nothing, MyBase.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Error, "Unable to open cache for writing (" & sFilename & ")", "")
                        bRet = False
                    End If

                    Return bRet
                Catch ex As Exception
                    _LogErrors.AddGenericError(ex, MyBase.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Error, "Unhandled Error, Cache (" & sFilename & ")", "")
                    Return False
                End Try
            End Function

            Protected Overrides Function AddItem(gcItem As GEItem, rstRecordset As ADODB.Recordset, ByRef MySQLDB As RalleBex.Tables.clsDatabase, oParams As GEItemParams, ByRef MyFTPControl As clsFTP, ByRef pwProgressWindow As RalleBex.ProgressWindow, ByRef FormProgressBar As ProgressBar, ByRef lblStatusLabel As ToolStripStatusLabel, Optional intRunNumber As Integer = 1) As Boolean

            End Function
        End Class


        ''' <summary>
        ''' Adds no Magento-specific pricing logic; only its enabled flag is tied to the pricing
        ''' option.
        ''' </summary>
        Public Class TransferPricing
            Inherits Valralia.GenericTransfers.TransferPricing


            Public Overrides ReadOnly Property IsEnabled As Boolean
                Get
                    Return VALRALIA_OPTIONS.Transfers.enable_pricing
                End Get
            End Property
        End Class

        ''' <summary>
        ''' Reads invoiced orders from the store as GESale records and writes order status back.
        ''' Orders are chosen by getSalesCriteria, which getCustomerList also uses to find customers
        ''' with recent orders.
        ''' </summary>
        Public Class TransferSales
            Inherits Valralia.GenericTransfers.TransferSales

            ''' <summary>
            ''' Pairs each configured order status with the status to set after transfer, by
            ''' position. When the transferred list is shorter, the extra order statuses use its
            ''' first entry. Example: order statuses "processing,pending" with transferred
            ''' "complete" give processing to complete and pending to complete. An exception stops
            ''' the pairing and keeps the pairs added so far.
            ''' </summary>
            Public Sub New()
                Dim OrderStatus As String() = VALRALIA_OPTIONS.ShoppingCart.Magento2.Sales.order_status.Split(",")
                Dim SaleStatus As String() = VALRALIA_OPTIONS.ShoppingCart.Magento2.Sales.transferred_status.Split(",")
                Try
                    For i = 0 To OrderStatus.Count - 1
                        If SaleStatus.Count >= i + 1 Then
                            nvcOrderStatusLink.Add(OrderStatus(i).Trim, SaleStatus(i).Trim)
                        Else
                            nvcOrderStatusLink.Add(OrderStatus(i).Trim, SaleStatus(0).Trim)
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
            ''' Builds two filters: status in the trimmed configured order statuses, and store_id in
            ''' the configured store list, which is not trimmed. Example: " processing, pending"
            ''' gives "processing" and "pending". On an exception an empty list is returned.
            ''' </summary>
            Public Function getSalesCriteria() As List(Of UnifiedShoppingCarts.Magento.V2.MGCriteriaItem)
                Try


                    Dim criterias As New List(Of UnifiedShoppingCarts.Magento.V2.MGCriteriaItem)
                    criterias.Add(New UnifiedShoppingCarts.Magento.V2.MGCriteriaItem With {
                        .field_name = "status",
                        .value = VALRALIA_OPTIONS.ShoppingCart.Magento2.Sales.order_status.Split(",").Select(Function(s As String) s.Trim).ToArray
                    })
                    criterias.Add(New UnifiedShoppingCarts.Magento.V2.MGCriteriaItem With {
                        .field_name = "store_id",
                        .value = VALRALIA_OPTIONS.ShoppingCart.Magento2.GetConnectionOpt.store_id.Split(",")
                    })
                    Return criterias
                Catch ex As Exception
                    Return New List(Of UnifiedShoppingCarts.Magento.V2.MGCriteriaItem)
                End Try
            End Function

            ''' <summary>
            ''' Reads the filtered orders and, for each one, fetches its invoice. A GESale is built
            ''' from the invoice totals and lines plus order-level customer, shipping and payment
            ''' data. An order whose invoice cannot be fetched or mapped is logged and left out, so
            ''' the list holds only orders that mapped fully. Nothing is returned only when the
            ''' order query itself fails.
            ''' </summary>
            Protected Overrides Function getSaleList(oSurchargeItemList As List(Of GEItem)) As List(Of GESale)
                Try
                    Dim ordersTransfer As New UnifiedShoppingCarts.Magento.V2.MGOrder With {
                        .MGConnection = Magento2Conn
                    }
                    Dim invoicesTransfer As New UnifiedShoppingCarts.Magento.V2.MGInvoice With {
                        .MGConnection = Magento2Conn
                    }

                    Dim salesCriteria As List(Of UnifiedShoppingCarts.Magento.V2.MGCriteriaItem) = getSalesCriteria()
                    Dim strCriteria As String = ordersTransfer.CreateCriteriaString(salesCriteria)
                    Dim salesOrders As UnifiedShoppingCarts.Magento.V2.MGOrder.MGOrderObject() = ordersTransfer.GetRecords("?" & strCriteria)

                    ' Only the first letter of id_header is used, upper-cased, so "web" gives "W".
                    ' It prefixes customer and document numbers.
                    Dim id_header As String = UCase(Left(VALRALIA_OPTIONS.Accounting.Current.General.id_header, 1))

                    Dim arySales As New List(Of GESale)
                    For Each salesOrder As UnifiedShoppingCarts.Magento.V2.MGOrder.MGOrderObject In salesOrders
                        Try
                            Dim invoice As UnifiedShoppingCarts.Magento.V2.MGInvoice.MGInvoiceObject = invoicesTransfer.getInvoiceForOrder(salesOrder.entity_id)
                            Dim sale_trans As New GESale

                            With sale_trans
                                '============================================== SALE ======================================
                                .internal_id = invoice.increment_id
                                ' internal_id holds the invoice number, while linked_order_id
                                ' keeps the order id that UpdateSaleStatus uses to change the
                                ' order's status.
                                .linked_order_id = invoice.order_id
                                .sale_exclusive_total_lines = invoice.subtotal
                                .sale_inclusive_total_lines = invoice.subtotal_incl_tax
                                ' With adjust_timezone on, the invoice time is treated as GMT and
                                ' converted to local time; otherwise it is used as stored.
                                If VALRALIA_OPTIONS.Transfers.adjust_timezone Then
                                    .sale_date = ConvertToLocalTime(CDate(invoice.created_at), "GMT")
                                Else
                                    .sale_date = CDate(invoice.created_at)
                                End If
                                .sale_status = salesOrder.status


                                .customer_entity = New GECustomerEntity
                                With .customer_entity
                                    .is_individual = True
                                    If Not IsNothing(salesOrder.billing_address.company) AndAlso salesOrder.billing_address.company.Trim.Length > 0 Then
                                        .company_name = salesOrder.billing_address.company
                                        .is_individual = False
                                    End If
                                    .internal_id = salesOrder.customer_id
                                    ' Built the same way as customer numbers in getCustomerList
                                    ' but with the one-letter prefix, so "W" and customer 42 give
                                    ' "W0000042".
                                    .entity_number = id_header & Right("0000000" & salesOrder.customer_id, 7)
                                    .first_name = salesOrder.billing_address.firstname
                                    .last_name = salesOrder.billing_address.lastname


                                    .billing_address = New GEAddress
                                    ' Up to four street lines are copied into address_line_1 to
                                    ' address_line_4 by property name. An empty street array
                                    ' copies none.
                                    For i = 0 To Math.Min(3, salesOrder.billing_address.street.Count - 1)
                                        CallByName(.billing_address, "address_line_" & (i + 1), CallType.Set, salesOrder.billing_address.street(i))
                                    Next

                                    .billing_address.city_name = salesOrder.billing_address.city
                                    .billing_address.post_code = salesOrder.billing_address.postcode
                                    .billing_address.country_code = salesOrder.billing_address.country_id
                                    .phone1 = salesOrder.billing_address.telephone
                                    .billing_email = salesOrder.billing_address.email
                                End With

                                ' With invoice_numbers "C", the number goes into document_number:
                                ' the order number when order_po_num is NUMBER_CUSTOM, otherwise
                                ' the invoice number. Any other setting leaves document_number
                                ' empty and puts the same choice into cust_po_number. Example:
                                ' prefix "W" and invoice 100000123 give "W0000123", keeping the
                                ' last seven digits.
                                Select Case VALRALIA_OPTIONS.Accounting.Current.Sales.invoice_numbers
                                    Case "C"
                                        Select Case CType(VALRALIA_OPTIONS.ShoppingCart.Magento2.GetSaleOpt, UnifiedShoppingCarts.RegOptions.ShoppingCartOptions.ShoppingCartOptionsSales).order_po_num
                                            Case RalleBex.OrderPONumberOptions.NUMBER_CUSTOM
                                                If IsNothing(.document_number) Then .document_number = id_header & Right("0000000" & salesOrder.increment_id, 7)
                                            Case RalleBex.OrderPONumberOptions.NUMBER_INVOICE
                                                If IsNothing(.document_number) Then .document_number = id_header & Right("0000000" & invoice.increment_id, 7)
                                            Case Else
                                                Try
                                                    .document_number = id_header & Right("0000000" & invoice.increment_id, 7)
                                                Catch ex As Exception

                                                End Try

                                        End Select
                                    Case Else
                                        .document_number = Nothing

                                        Select Case CType(VALRALIA_OPTIONS.ShoppingCart.Magento2.GetSaleOpt, UnifiedShoppingCarts.RegOptions.ShoppingCartOptions.ShoppingCartOptionsSales).order_po_num
                                            Case RalleBex.OrderPONumberOptions.NUMBER_CUSTOM
                                                .cust_po_number = id_header & Right("0000000" & salesOrder.increment_id, 7)
                                            Case RalleBex.OrderPONumberOptions.NUMBER_INVOICE
                                                .cust_po_number = id_header & Right("0000000" & invoice.increment_id, 7)
                                            Case Else
                                                .cust_po_number = id_header & Right("0000000" & invoice.increment_id, 7)
                                        End Select
                                End Select


                                ' Original prices are indexed by order item id so each invoice
                                ' line can get its standard price. The first entry for each id is
                                ' kept.
                                Dim cachePrice As New Dictionary(Of Integer, Double)
                                For Each item As UnifiedShoppingCarts.Magento.V2.MGOrder.Item1 In salesOrder.items
                                    If Not cachePrice.ContainsKey(item.item_id) Then cachePrice.Add(item.item_id, item.original_price)
                                Next

                                ' Only the first shipping assignment's address is used. With none,
                                ' shipping_address stays unset.
                                If salesOrder.extension_attributes.shipping_assignments.Count > 0 Then
                                    Dim shipping_address As UnifiedShoppingCarts.Magento.V2.MGOrder.Address = salesOrder.extension_attributes.shipping_assignments(0).shipping.address

                                    sale_trans.shipping_address = New GEAddress
                                    With sale_trans.shipping_address
                                        For i = 1 To Math.Min(4, shipping_address.street.Count)
                                            CallByName(sale_trans.shipping_address, "address_line_" & i, CallType.Set, shipping_address.street(i - 1))
                                        Next

                                        .post_code = shipping_address.postcode
                                        .city_name = shipping_address.city
                                        .attn_name = (shipping_address.firstname & " " & shipping_address.lastname).Trim

                                        If Not IsNothing(shipping_address.region) Then .state_name = shipping_address.region
                                        If Not IsNothing(shipping_address.region_code) Then .state_code = shipping_address.region_code

                                        ' A non-blank company becomes the entity name, with the
                                        ' contact in attn_name; otherwise the contact name is used
                                        ' as the entity name too.
                                        If Not IsNothing(shipping_address.company) Then
                                            If shipping_address.company.Trim.Length > 0 Then
                                                .entity_name = shipping_address.company
                                                .attn_name = (shipping_address.firstname & " " & shipping_address.lastname).Trim
                                            Else
                                                .entity_name = (shipping_address.firstname & " " & shipping_address.lastname).Trim
                                            End If
                                        Else
                                            .entity_name = (shipping_address.firstname & " " & shipping_address.lastname).Trim
                                        End If
                                    End With
                                End If

                                sale_trans.item_list = New List(Of GESaleItem)
                                For Each itemnode As UnifiedShoppingCarts.Magento.V2.MGInvoice.Item In invoice.items
                                    'logically, if the qty and pricing is $0 there is no point in adding the item but we have to keep it so that the invoice mirrors the website
                                    Dim sale_item As New GESaleItem With {
                                        .sku = itemnode.sku,
                                        .quantity = itemnode.qty,
                                        .item_name = itemnode.name,
                                        .tax_exclusive_price = Val(itemnode.price.ToString),
                                        .tax_inclusive_price = Val(itemnode.price_incl_tax.ToString)
                                    }

                                    ' The standard inclusive price scales the original price by
                                    ' the line's own tax ratio: original 20 with price 10, or 11
                                    ' including tax, gives 20 × 1.1 = 22. With a zero exclusive
                                    ' price the inclusive standard price is not set.
                                    If cachePrice.ContainsKey(itemnode.order_item_id) Then
                                        sale_item.tax_exclusive_standard_price = cachePrice.Item(itemnode.order_item_id)
                                        If sale_item.tax_exclusive_price > 0 Then sale_item.tax_inclusive_standard_price = sale_item.tax_exclusive_standard_price * (sale_item.tax_inclusive_price / sale_item.tax_exclusive_price)
                                    End If

                                    sale_item.tax_exclusive_total = Val(itemnode.row_total.ToString)
                                    sale_item.tax_inclusive_total = Val(itemnode.row_total_incl_tax.ToString)

                                    sale_trans.item_list.Add(sale_item)


                                    Application.DoEvents()
                                Next

                                .freight_exclusive_amount = invoice.shipping_amount
                                .freight_inclusive_amount = invoice.shipping_incl_tax

                                '=========================FINAL TOTAL
                                .sale_inclusive_total = invoice.grand_total
                                ' The exclusive total is the grand total minus the invoice tax, so
                                ' a grand total of 110 with tax 10 gives 100.
                                .sale_exclusive_total = .sale_inclusive_total - invoice.tax_amount

                                If Not IsNothing(invoice.shipping_tax_amount) Then .freight_tax_amount = invoice.shipping_tax_amount

                                If Not IsNothing(invoice.comments) Then
                                    .sale_comment = ""
                                    ' Comments are joined as given, with no separator between
                                    ' them.
                                    For Each Comment In invoice.comments
                                        .sale_comment &= Comment.ToString
                                    Next
                                End If

                                If Not IsNothing(salesOrder.shipping_description) Then
                                    .shipping_method_name = salesOrder.shipping_description
                                End If


                                If Not IsNothing(salesOrder.payment) Then
                                    .payment = New GEPayment With {
                                          .payment_method_name = salesOrder.payment.method,
                                          .payment_amount = salesOrder.payment.amount_paid,
                                          .payment_method_internal_id = salesOrder.payment.entity_id
                                      }
                                    ' Each additional_information line overwrites the description,
                                    ' so the last line is the one kept.
                                    For Each line In salesOrder.payment.additional_information
                                        .payment.payment_method_description = line
                                    Next

                                End If
                            End With

                            arySales.Add(sale_trans)
                        Catch ex As Exception
                            _LogErrors.AddGenericError(ex, MyBase.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Error, "Unable to load invoice for order", "Order ID: " & salesOrder.increment_id)
                        End Try
                    Next

                    Return arySales
                Catch ex As Exception
                    _LogErrors.AddGenericError(ex, MyBase.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Error, "Unhandled error getting sales list", "")
                    Return Nothing
                End Try
            End Function

            ''' <summary>
            ''' Sets the order status on the store, using linked_order_id, the order id taken from
            ''' the invoice. Any exception returns False without a log entry.
            ''' </summary>
            Protected Overrides Function UpdateSaleStatus(clSale As GESale, sStatus As String) As Boolean
                Try
                    Dim ordersTransfer As New UnifiedShoppingCarts.Magento.V2.MGOrder With {
                        .MGConnection = Magento2Conn
                    }
                    Return ordersTransfer.UpdateStatus(clSale.linked_order_id, sStatus)
                Catch ex As Exception
                    Return False
                End Try
            End Function

        End Class

        ''' <summary>
        ''' Sends stock levels to the store and reads them back by sku. Child and product updates
        ''' both go through the same batch method.
        ''' </summary>
        Public Class TransferStock
            Inherits Valralia.GenericTransfers.TransferStock


            Public Sub New()
                MyBase.New()
                REGISTRY_KEY = clCommon.RegistryKey
            End Sub
            Public Overrides ReadOnly Property IsEnabled As Boolean
                Get
                    Return VALRALIA_OPTIONS.Transfers.enable_stock
                End Get
            End Property

            Public Overrides Function UpdateChildStockLevels(ByRef pwProgressWindow As RalleBex.ProgressWindow, clProductsToUpdate As List(Of GEItem), ByRef FormProgressBar As ProgressBar, ByRef lblStatusLabel As ToolStripStatusLabel) As TransferStatus
                Return UpdateProductStockLevels(pwProgressWindow, clProductsToUpdate, FormProgressBar, lblStatusLabel)
            End Function

            ''' <summary>
            ''' Collects one source item per product and sends them all in a single SetStock call,
            ''' so one failure marks the whole batch Failed. Status is 1 when always_in_stock is on
            ''' or the quantity is above 0, otherwise 0: quantity 0 gives 0 and quantity 3 gives 1.
            ''' An empty list returns NoAction without contacting the store. A cancel during
            ''' collection returns NoAction before anything is sent.
            ''' </summary>
            Public Overrides Function UpdateProductStockLevels(ByRef pwProgressWindow As RalleBex.ProgressWindow, clProductsToUpdate As List(Of GEItem), ByRef FormProgressBar As ProgressBar, ByRef lblStatusLabel As ToolStripStatusLabel) As TransferStatus
                'update stock item details

                Try

                    pwProgressWindow.ProcessTask.Text = "Updating product stock levels"
                    Application.DoEvents()

                    If clProductsToUpdate.Count = 0 Then
                        Return TransferStatus.NoAction
                    End If


                    Dim stpFunctionReturn As TransferStatus = TransferStatus.Succeeded
                    Dim newMagentoProduct As New UnifiedShoppingCarts.Magento.V2.MGProduct

                    pwProgressWindow.ProcessTask.Text = ("Updating product stock levels..." & "(" & clProductsToUpdate.Count & " records)")
                    Application.DoEvents()

                    Dim sourceItems As New UnifiedShoppingCarts.Magento.V2.MGProduct.MG2StockItems

                    For Each MyItem As GEItem In clProductsToUpdate
                        Dim thisstock As New UnifiedShoppingCarts.Magento.V2.MGProduct.MG2StockItem
                        With thisstock
                            .sku = MyItem.sku
                            If CType(VALRALIA_OPTIONS.ShoppingCart.Magento2.GetItemOpt, UnifiedShoppingCarts.RegOptions.ShoppingCartOptions.ShoppingCartOptionsItems).always_in_stock Then
                                .status = 1
                            Else
                                .status = 0
                                If MyItem.quantityAvailableField > 0 Then .status = 1
                            End If
                            .quantity = MyItem.quantityAvailableField
                            ' Every item is written to the source code "default", so the
                            ' quantities land on that one stock source.
                            .source_code = "default"
                        End With
                        clCommon.AddToArray(Of UnifiedShoppingCarts.Magento.V2.MGProduct.MG2StockItem)(sourceItems.sourceItems, thisstock)


                        Application.DoEvents()
                        If bolGlobalCancel Then Return TransferStatus.NoAction
                    Next

                    newMagentoProduct.MGConnection = Magento2Conn
                    If Not newMagentoProduct.SetStock(sourceItems) Then
                        stpFunctionReturn = TransferStatus.Failed
                    End If


                    pwProgressWindow.ProcessTask.Text = "Updated product stock levels (" & clProductsToUpdate.Count & " records) "
                    pwProgressWindow.ProcessTaskProgressBar.Value = pwProgressWindow.ProcessTaskProgressBar.Maximum
                    Application.DoEvents()

                    Return stpFunctionReturn

                Catch ex As Exception

                    _LogErrors.AddGenericError(ex, MyBase.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Error, "Unhandled error updating stock items", "")

                    Return TransferStatus.Failed
                End Try

            End Function

            ''' <summary>
            ''' Reads all stock records and returns them as items carrying only sku and available
            ''' quantity. Nothing is returned when the store gives no stock array or the call
            ''' throws.
            ''' </summary>
            Protected Overrides Function GetProductStockItems(clItemList As List(Of GEItem)) As List(Of GEItem)
                Try


                    Dim oStockClient As New UnifiedShoppingCarts.Magento.V2.MGProduct With {
                        .MGConnection = Magento2Conn
                    }
                    Dim oStock As UnifiedShoppingCarts.Magento.V2.MGStockObject() = oStockClient.GetStock("?searchCriteria")
                    Dim clReturnStock As New List(Of GEItem)
                    If Not IsNothing(oStock) Then
                        For Each clMGStockLevel As UnifiedShoppingCarts.Magento.V2.MGStockObject In oStock
                            Dim clStockRecord As New GEItem
                            clStockRecord.sku = clMGStockLevel.sku
                            clStockRecord.quantityAvailableField = clMGStockLevel.quantity
                            clReturnStock.Add(clStockRecord)
                            Application.DoEvents()
                        Next

                    Else
                        Return Nothing
                    End If

                    Return clReturnStock
                Catch ex As Exception
                    _LogErrors.AddGenericError(ex, MyBase.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Error, "Unhandled error getting stock items", "")
                    Return Nothing
                End Try
            End Function
        End Class

        ''' <summary>
        ''' Adds no tax logic of its own: RunFunction defers to the base class, and IsEnabled
        ''' follows the tax option.
        ''' </summary>
        Public Class TransferTax
            Inherits Valralia.GenericTransfers.TransferTax

            Public Overrides Function RunFunction(ByRef pwProgressWindow As ProgressWindow, ByRef FormProgressBar As ProgressBar, ByRef lblStatusLabel As ToolStripStatusLabel) As TransferStatus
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
