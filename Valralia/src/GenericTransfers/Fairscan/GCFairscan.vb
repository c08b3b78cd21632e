' Plugs one shopping-cart type into the generic transfer framework. GCFairscan sets its logo and
' cart type, and each getter returns a fresh nested transfer object, or Nothing for manufacturers.
' Customer and sale reads go to the cart's local database through AccessDB and the
' UnifiedShoppingCarts.Fairscan table wrappers. The reverse customer transfer pulls customer cards
' from _ConnectedAccountingProduct and writes them into the debtor table. Stock reads and writes
' go instead through the Magento V1 stock API on MAGENTO_CONNECTION. Long loops call
' Application.DoEvents and check bolGlobalCancel, so the progress window stays responsive and a
' cancel stops work between records.
Imports IxraVel.GlobalVars
Imports IxraVel
Imports UnifiedShoppingCarts.RegOptions
Imports RalleBex
Imports RalleBex.Tables
Imports RalleBex.Tables.GenericEntites

Namespace GenericTransfers.Fairscan
Public Class GCFairscan
    Inherits GenericCart
    ''' <summary>
    ''' Fills the inherited _cartlogo and _carttype fields that identify this cart type to the base
    ''' GenericCart.
    ''' </summary>
    Sub New()
        _cartlogo = My.Resources.cart_fairscan
        _carttype = UnifiedShoppingCarts.clsGECartRegistryUpgrades.ShoppingCartTypes.Fairscan
    End Sub

    ''' <summary>
    ''' Each getter builds a new instance on every read, so settings made on one returned transfer
    ''' object are not seen by the next read of the same property.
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

    Public Overrides ReadOnly Property getManufacturerClass As Valralia.GenericTransfers.TransferManufacturers
        Get
            ' Manufacturer transfer has no class for this cart type, so callers receive Nothing
            ' instead of a transfer object.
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
    ''' Customer transfer in both directions. getCustomerList reads new cart customers for sending
    ''' to accounting, RunReverseTransfer and AddDBCustomer copy accounting customers into the
    ''' debtor table, and setCustomerID writes the accounting ID back onto a new-customer row.
    ''' </summary>
    Class TransferCustomers
        Inherits Valralia.GenericTransfers.TransferCustomers
        Sub New()
            MyBase.New()
            ' Runs after MyBase.New, so this registry key replaces any value the base constructor
            ' set.
            REGISTRY_KEY = clCommon.RegistryKey
        End Sub
        ''' <summary>
        ''' The customer area runs only while the enable_customers transfer option is on; each
        ''' nested class reads its own enable flag the same way.
        ''' </summary>
        Public Overrides ReadOnly Property IsEnabled As Boolean
            Get
                Return VALRALIA_OPTIONS.Transfers.enable_customers
            End Get
        End Property

        ''' <summary>
        ''' Returns only new-customer rows still marked unexported whose DebtorCode appears on a
        ''' cart sale header, mapped to GECustomerEntity. The result is an empty list when no
        ''' headers exist, and Nothing when the accounting system is unsupported, the user cancels,
        ''' or any step throws.
        ''' </summary>
        Protected Overrides Function getCustomerList(oCustomerParams As GECustomerParams) As List(Of GECustomerEntity)
            Dim oCustomerList As List(Of GECustomerEntity)
            Try
                Application.DoEvents()
                ' Only the first character of the configured ID header is used, upper-cased, so an
                ' id_header of "web" gives "W".
                Dim sIDHeaderRange As String = UCase(Left(VALRALIA_OPTIONS.Accounting.Current.General.id_header, 1))
                Dim clParams As New GESaleParams With {
                    .Header = sIDHeaderRange,
                    .DynamicHeaders = VALRALIA_OPTIONS.ShoppingCart.Fairscan.GetConnectionOpt.is_dynamic_headers,
                    .Surcharge = VALRALIA_OPTIONS.ShoppingCart.Fairscan.GetSaleOpt.enable_surcharge,
                    .AdjustTimezone = VALRALIA_OPTIONS.Transfers.adjust_timezone,
                    .InvoiceNumberSource = VALRALIA_OPTIONS.Accounting.Current.Sales.InvoiceNumberSource
                }
                ' Unlike getSaleList, no Criteria entry is added here, so the header read is
                ' limited only by what clParams carries.
                Dim clHeaders As List(Of GESale) = New UnifiedShoppingCarts.Fairscan.fs_header() With {._ConnectedDatabase = AccessDB}.getItems(clParams, _LogErrors)
                Dim lCustomerIDs As New List(Of String)
                ' Returning early keeps the IN list below from ever being built from an empty ID
                ' set.
                If clHeaders.Count = 0 Then
                    Return New List(Of GECustomerEntity)
                End If
                For Each oHeader As GESale In clHeaders
                    If lCustomerIDs.Contains(oHeader.customer_entity.internal_id) = False Then
                        ' Each ID is stored with single quotes doubled so it can sit inside the
                        ' quoted SQL literal list; an ID of AB'1 is stored as AB''1.
                        lCustomerIDs.Add(oHeader.customer_entity.internal_id.Replace("'", "''"))
                    End If
                Next
                ' With IDs C1 and C2 the filter becomes WHERE Exported = False AND DebtorCode IN
                ' ('C1','C2'), so only unexported new-customer rows linked to a sale header come
                ' back.
                Dim drCustomers As DataTable = New UnifiedShoppingCarts.Fairscan.fs_newcust() With {._ConnectedDatabase = AccessDB}.GetDataRecords(" WHERE Exported = False AND DebtorCode IN ('" & String.Join("','", lCustomerIDs.ToArray) & "')", "", True)

                Dim clAccountingConnection As New RalleBex.Common.clsMYOBConnection
                Dim clAccountingCards As RalleBex.Tables.GenericTable
                ' Only the Legacy and Brivodex accounting systems are accepted; any other system
                ' ends the method with Nothing before a single customer is built.
                Select Case _ConnectedAccountingProduct.AccountingSystemID
                    Case GEAccountingSystem.AccountingSystemType.Legacy
                        clAccountingCards = New RalleBex.Tables.CYMELIA_19.CustomerCard
                    Case GEAccountingSystem.AccountingSystemType.Brivodex
                        clAccountingCards = New RalleBex.Tables.CYMELIA_Brivodex.CustomerCard
                    Case Else
                        Return Nothing
                End Select
                clAccountingConnection.BindDB(MYOBDB)
                ' A cancel here returns Nothing, which differs from the empty list returned when
                ' there are no sale headers.
                If bolGlobalCancel Then
                    Return Nothing
                End If
                oCustomerList = New List(Of GECustomerEntity)

                For Each drRow As DataRow In drCustomers.Rows
                    Dim clWebCustomer As New GECustomerEntity

                    With clWebCustomer
                        ' internal_id holds the new_cust_id row key, which setCustomerID later
                        ' converts back with CInt to reach the same row.
                        .internal_id = drRow("new_cust_id")
                        .company_name = drRow("Customer")
                        ' A contact is attached only when the column is non-empty; otherwise
                        ' contacts keeps the entity's default.
                        If getDBValue(drRow("contact")) <> "" Then
                            .contacts = New List(Of GEContactEntity) From {
                                        New GEContactEntity With {.first_name = getDBValue(drRow("contact"))}
                                    }
                        End If
                        ' Cart customers are always sent as companies, with the Customer column as
                        ' the company name.
                        .is_individual = False
                        ' Add2 is taken as the city, and no second street line or country is
                        ' filled from this table.
                        .billing_address = New GEAddress With {
                                        .address_line_1 = getDBValue(drRow("Add1")),
                                        .city_name = getDBValue(drRow("Add2")),
                                        .state_code = getDBValue(drRow("State")),
                                        .post_code = getDBValue(drRow("PostCode"))
                                    }
                        .phone1 = getDBValue(drRow("Phone"))
                        .phone2 = getDBValue(drRow("Mobile"))
                        .fax = getDBValue(drRow("Fax"))
                        .customer_email = getDBValue(drRow("email"))
                    End With
                    oCustomerList.Add(clWebCustomer)
                Next
                Return oCustomerList
            Catch ex As Exception
                _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, RalleBex.ErrorSeverity.Error, "Unhandled error getting customers", "")
            End Try
            Return Nothing
        End Function

        ''' <summary>
        ''' Copies customers from the connected accounting product into the cart's debtor table. It
        ''' loads all accounting customers and indexes existing debtor rows by external_id with
        ''' their changecontrol value. It then skips customers whose ID and version both match and
        ''' sends the rest to AddDBCustomer. A cancel at any checkpoint returns NoAction, even if
        ''' some rows were already written.
        ''' </summary>
        Protected Overrides Function RunReverseTransfer(ByRef pwProgressWindow As RalleBex.ProgressWindow, ByRef FormProgressBar As System.Windows.Forms.ProgressBar, ByRef lblStatusLabel As System.Windows.Forms.ToolStripStatusLabel, DefaultStatus As IxraVel.TransferStatus) As IxraVel.TransferStatus
            Dim curStatus As TransferStatus = DefaultStatus
            Try
                pwProgressWindow.Reset()
                pwProgressWindow.ProcessName.Text = "Transferring Accounting Customers to Database"
                Dim clSQLNetConnection As New Common.clsMYSQLNetConnection
                ' The full id_header is passed here, unlike the one-letter header used by
                ' getCustomerList, and GetIDsOnly is set False.
                Dim oCustomerParams As New GECustomerParams With {
                    .ProgramDataPath = VALRALIA_TEMP_PATH,
                    .Header = VALRALIA_OPTIONS.Accounting.Current.General.id_header,
                    .GetIDsOnly = False
                }
                Dim clAccountingCustomers As List(Of GECustomerEntity)
                Try
                    pwProgressWindow.ProcessTask.Text = "Loading Customers from " & _ConnectedAccountingProduct.AccountingName
                    clAccountingCustomers = _ConnectedAccountingProduct.GetCustomers(oCustomerParams)
                    Application.DoEvents()
                Catch ex As Exception
                    _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, RalleBex.ErrorSeverity.Error, "Unhandled Error retrieving customer list from MYOB, cannot transfer customers", "")
                    ' A failure to load accounting customers ends the whole transfer as Failure
                    ' before the debtor table is touched.
                    Return TransferStatus.Failure
                End Try
                ' An empty list returns the caller's DefaultStatus unchanged; a Nothing list
                ' throws on Count, and the outer Catch turns that into Failure.
                If Not clAccountingCustomers.Count > 0 Then
                    Return curStatus
                End If
                pwProgressWindow.ProcessTask.Text = "Loading Customers from Database"
                Application.DoEvents()

                Dim oDebtor As New UnifiedShoppingCarts.Fairscan.fs_debtor With {
                    ._ConnectedDatabase = AccessDB
                }
                Dim dictExistingCusts As New Dictionary(Of String, String)
                Dim dtExistingCusts As DataTable = oDebtor.GetDataRecords("", "", True)
                For Each drRow As DataRow In dtExistingCusts.Rows
                    ' Rows with a blank external_id are ignored and the first row per external_id
                    ' wins, so later duplicates never replace its changecontrol value.
                    If getDBValue(drRow("external_id")) <> "" AndAlso dictExistingCusts.ContainsKey(drRow("external_id")) = False Then
                        dictExistingCusts.Add(drRow("external_id"), getDBValue(drRow("changecontrol")))
                    End If
                    Application.DoEvents()
                Next
                If bolGlobalCancel Then
                    Return TransferStatus.NoAction
                End If
                pwProgressWindow.ProcessTask.Text = pwProgressWindow.ProcessName.Text
                With pwProgressWindow.ProcessTaskProgressBar
                    .Value = 0
                    .Maximum = clAccountingCustomers.Count
                    ' Shows the starting count, for example "Transferring Accounting Customers to
                    ' Database (0/25)" for 25 customers.
                    pwProgressWindow.ProcessTaskProgress.Text = pwProgressWindow.ProcessName.Text & " (" & .Value & "/" & .Maximum & ")"
                    Application.DoEvents()
                End With

                For Each objAccountingCustomer As GECustomerEntity In clAccountingCustomers

                    Application.DoEvents()
                    If bolGlobalCancel Then
                        Return TransferStatus.NoAction
                    End If
                    Dim bolCustomerExists As Boolean = False
                    ' A customer counts as existing only when its internal_id is known and the
                    ' stored changecontrol equals its version. A stored 3 against version 4 sends
                    ' it to AddDBCustomer again, which finds the row by external_id.
                    If dictExistingCusts.ContainsKey(objAccountingCustomer.internal_id) AndAlso dictExistingCusts.Item(objAccountingCustomer.internal_id) = objAccountingCustomer.version Then
                        bolCustomerExists = True
                    End If

                    If bolCustomerExists = False Then
                        If AddDBCustomer(objAccountingCustomer) Then
                            pwProgressWindow.Succeeded += 1
                            ' Status only moves up from NoAction to Successful, while any failure
                            ' sets Failure for good. Starting from NoAction, the results success,
                            ' failure, success give Successful, then Failure, and Failure stays.
                            If curStatus = TransferStatus.NoAction Then
                                curStatus = TransferStatus.Successful
                            End If
                        Else
                            curStatus = TransferStatus.Failure
                            pwProgressWindow.Failed += 1
                        End If
                    Else
                        ' Customers whose ID and version already match are counted as skipped and
                        ' not written.
                        pwProgressWindow.Skipped += 1
                    End If
                    Application.DoEvents()
                Next
                Return curStatus
            Catch ex As Exception
                _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, RalleBex.ErrorSeverity.Error, "Unhandled Error", "")
                Return TransferStatus.Failure
            End Try
        End Function

        ''' <summary>
        ''' Builds a debtor record from one accounting customer, finds any existing debtor row for
        ''' it, and stores it. Returns False when no name can be formed, when Store fails, or when
        ''' anything throws.
        ''' </summary>
        Protected Overrides Function AddDBCustomer(clAccountingCustomer As GECustomerEntity) As Boolean
            Try
                'Get the name to set for accountcode etc.
                Dim sFriendlyName As String = ""
                ' company_name wins whenever it is not Nothing, even if empty. In that case the
                ' person names are not tried, and the check below rejects the record.
                If Not IsNothing(clAccountingCustomer.company_name) Then
                    sFriendlyName = clAccountingCustomer.company_name
                Else

                    If Not IsNothing(clAccountingCustomer.first_name) Then
                        ' With company_name Nothing, first_name X and last_name Nothing, this
                        ' builds "X ", which the Trim leaves as "X"; with both names set it gives
                        ' "X Y".
                        sFriendlyName = clAccountingCustomer.first_name & " "
                    End If
                    If Not IsNothing(clAccountingCustomer.last_name) Then
                        sFriendlyName &= clAccountingCustomer.last_name
                    End If
                    sFriendlyName = Trim(sFriendlyName)
                End If
                'Ensure name is at least set
                If sFriendlyName.Trim().Length = 0 Then
                    _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Warning, "No name found for customer record", clAccountingCustomer.entity_number)
                    Return False
                End If
                ' The same friendly name feeds accountcode, shortname and SortVal. ChangeControl
                ' takes the accounting version, so RunReverseTransfer skips this customer next
                ' time while the version is unchanged.
                Dim oDebtor As New UnifiedShoppingCarts.Fairscan.fs_debtor With {
                    ._ConnectedDatabase = AccessDB,
                    .Licensee = VALRALIA_OPTIONS.ShoppingCart.Fairscan.GetCustomerOpt.licensee,
                    .accountcode = sFriendlyName,
                    .shortname = sFriendlyName,
                    .SortVal = sFriendlyName,
                    .external_id = clAccountingCustomer.internal_id,
                    .cardid = clAccountingCustomer.entity_number,
                    .ChangeControl = clAccountingCustomer.version
                }
                'Check if the record already is in the database
                oDebtor.id = oDebtor.GetIDByField(clAccountingCustomer.internal_id, "external_id")
                ' Lookups run in the order external_id, cardid, email, then accountcode by company
                ' name. Each runs only while the previous one returned 0, which is treated as no
                ' match, so the first hit decides which row is stored.
                If oDebtor.id = 0 And Not IsNothing(clAccountingCustomer.entity_number) Then
                    oDebtor.id = oDebtor.GetIDByField(clAccountingCustomer.entity_number, "cardid")
                End If
                If oDebtor.id = 0 And Not IsNothing(clAccountingCustomer.customer_email) Then
                    oDebtor.id = oDebtor.GetIDByField(clAccountingCustomer.customer_email, "email")
                End If
                'Fallback for older transfers that didn't pass the accounting ID
                If oDebtor.id = 0 And Not IsNothing(clAccountingCustomer.company_name) Then
                    oDebtor.id = oDebtor.GetIDByField(clAccountingCustomer.company_name, "accountcode")
                End If
                ' Address fields map across by position: address_line_1 into na_company,
                ' address_line_2 into na_street, city into na_suburb and state_name into
                ' na_country.
                If Not IsNothing(clAccountingCustomer.billing_address) Then
                    oDebtor.na_company = clAccountingCustomer.billing_address.address_line_1
                    oDebtor.na_street = clAccountingCustomer.billing_address.address_line_2
                    oDebtor.na_suburb = clAccountingCustomer.billing_address.city_name
                    oDebtor.na_country = clAccountingCustomer.billing_address.state_name
                    oDebtor.postcode = clAccountingCustomer.billing_address.post_code
                End If
                If Not IsNothing(clAccountingCustomer.customer_terms) Then
                    If Not IsNothing(clAccountingCustomer.customer_terms.volume_discount) Then
                        oDebtor.cgd_disc_value = clAccountingCustomer.customer_terms.volume_discount
                    End If
                    If Not IsNothing(clAccountingCustomer.customer_terms.balance_due_days) Then
                        ' balance_due_days is nullable, so its Value is read only after the
                        ' Nothing check.
                        oDebtor.Option2 = clAccountingCustomer.customer_terms.balance_due_days.Value
                    End If
                End If
                If Not IsNothing(clAccountingCustomer.phone1) Then
                    oDebtor.na_phone = clAccountingCustomer.phone1
                End If
                If Not IsNothing(clAccountingCustomer.phone2) Then
                    oDebtor.mobile = clAccountingCustomer.phone2
                End If
                If Not IsNothing(clAccountingCustomer.fax) Then
                    oDebtor.na_fax_no = clAccountingCustomer.fax
                End If
                ' customer_email is preferred; billing_email is used only when customer_email is
                ' Nothing.
                If Not IsNothing(clAccountingCustomer.customer_email) Then
                    oDebtor.Email = clAccountingCustomer.customer_email
                ElseIf Not IsNothing(clAccountingCustomer.billing_email) Then
                    oDebtor.Email = clAccountingCustomer.billing_email
                End If
                If Not IsNothing(clAccountingCustomer.sales_person_name) Then
                    oDebtor.salesperson_name = clAccountingCustomer.sales_person_name
                End If
                If Not IsNothing(clAccountingCustomer.notes) Then
                    oDebtor.Notes = clAccountingCustomer.notes
                End If
                ' Store's outcome is the method's result. On failure, the database's own error
                ' entries are copied into this transfer's log so they appear with the transfer
                ' errors.
                Dim bolStoreStatus As Boolean = oDebtor.Store(True, "", False)
                If bolStoreStatus = False Then
                    If Not IsNothing(AccessDB.LogErrors) Then
                        For Each clLogError As ErrorLogEntry In AccessDB.LogErrors.LogEntries
                            clCommon.AddToArray(Of ErrorLogEntry)(_LogErrors.LogEntries, clLogError)
                        Next
                    Else
                        _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Warning, "Unknown Error saving record to database", "")
                    End If
                End If
                Return bolStoreStatus
            Catch ex As Exception
                _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Warning, "Unhandled Error", "")
            End Try
            Return False
        End Function

        ''' <summary>
        ''' internal_id came from new_cust_id in getCustomerList, so CInt turns it back into the row
        ''' key. A non-numeric ID throws out of this method, since it has no Try.
        ''' </summary>
        Protected Overrides Function setCustomerID(clWebsiteCustomerRecord As GECustomerEntity) As Boolean
            Return New UnifiedShoppingCarts.Fairscan.fs_newcust() With {._ConnectedDatabase = AccessDB}.setExternalID(CInt(clWebsiteCustomerRecord.internal_id), clWebsiteCustomerRecord.external_id)
        End Function

        Protected Function ConvertAddressToGEAddress(clMagentoAddress As UnifiedShoppingCarts.Magento.V1.CustomerAddress) As GEAddress
            Try
                Dim clGeneralAddress As New GEAddress
                Dim lstAddressLines As String() = clMagentoAddress.street.Split(vbLf)
                For i As Integer = 1 To Math.Min(lstAddressLines.Count, 4)
                    CallByName(clGeneralAddress, "address_line_" & i, CallType.Set, lstAddressLines(i - 1))
                Next
                ' attn_name joins first and last name with one space, so a missing first name
                ' leaves a leading space.
                clGeneralAddress.attn_name = clMagentoAddress.firstname & " " & clMagentoAddress.lastname
                clGeneralAddress.city_name = clMagentoAddress.city
                clGeneralAddress.post_code = clMagentoAddress.postcode
                clGeneralAddress.country_code = clMagentoAddress.country_id
                Return clGeneralAddress
            Catch ex As Exception

            End Try
            Return Nothing
        End Function
    End Class
    ''' <summary>
    ''' Department transfer that hands each department to the base AddGenericItem unchanged.
    ''' </summary>
    Class TransferDepartments
        Inherits Valralia.GenericTransfers.TransferDepartments
        Sub New()
            MyBase.New()
        End Sub
        Public Overrides ReadOnly Property IsEnabled As Boolean
            Get
                Return VALRALIA_OPTIONS.Transfers.enable_departments
            End Get
        End Property

        Protected Overrides Function AddItem(clDepartment As GEDepartment, rstRecordset As ADODB.Recordset, ByRef MYSQLDB As Tables.clsDatabase) As Boolean
            Return AddGenericItem(clDepartment, rstRecordset, MYSQLDB)
        End Function

        Protected _BaseCategoryID As Integer()
    End Class
    ''' <summary>
    ''' Item transfer whose cache lookup returns Nothing, so no cached cart departments are offered
    ''' for matching.
    ''' </summary>
    Class TransferItems
        Inherits Valralia.GenericTransfers.TransferItems
        Public sCustomerGroups As Dictionary(Of String, Integer)
        Protected WebItem As New UnifiedShoppingCarts.Magento.V1.mg_product
        Protected dicShopperGroups As Dictionary(Of String, Integer)

        Sub New()
            MyBase.New()
            REGISTRY_KEY = clCommon.RegistryKey
        End Sub

        Public Overrides ReadOnly Property IsEnabled As Boolean
            Get
                Return VALRALIA_OPTIONS.Transfers.enable_items
            End Get
        End Property

        Protected Overrides Function getCartCacheDepartments() As List(Of GEDepartment)
            Return Nothing
        End Function

        ''' <summary>
        ''' Returns True without contacting the cart, so activation counts as done for this cart
        ''' type.
        ''' </summary>
        Public Overrides Function ActivateProducts(oParams As GEItemParams, ByRef pwProgressWindow As ProgressWindow) As Boolean
            Return True
        End Function

        Protected Overrides Function AddItem(gcItem As GEItem, rstRecordset As ADODB.Recordset, ByRef MySQLDB As Tables.clsDatabase, oParams As GEItemParams, ByRef MyFTPControl As clsFTP, ByRef pwProgressWindow As ProgressWindow, ByRef FormProgressBar As System.Windows.Forms.ProgressBar, ByRef lblStatusLabel As System.Windows.Forms.ToolStripStatusLabel, Optional intRunNumber As Integer = 1) As Boolean

        End Function

    End Class
    ''' <summary>
    ''' Pricing transfer that adds only its enable flag; all transfer work comes from the base
    ''' TransferPricing.
    ''' </summary>
    Class TransferPricing
        Inherits Valralia.GenericTransfers.TransferPricing

        Sub New()
            MyBase.New()
        End Sub

        Public Overrides ReadOnly Property IsEnabled As Boolean
            Get
                Return VALRALIA_OPTIONS.Transfers.enable_pricing
            End Get
        End Property

    End Class
    ''' <summary>
    ''' Sale transfer that reads unexported sale headers from the cart database and writes each
    ''' handled sale's external ID back to its header row.
    ''' </summary>
    Class TransferSales
        Inherits Valralia.GenericTransfers.TransferSales

        Sub New()
            MyBase.New()
        End Sub

        Public Overrides ReadOnly Property IsEnabled As Boolean
            Get
                Return VALRALIA_OPTIONS.Transfers.enable_sales
            End Get
        End Property

        ''' <summary>
        ''' Builds the same header parameters as getCustomerList, then adds a surcharge lookup and
        ''' an Exported = False criterion, and returns the headers as GESale objects. Any exception,
        ''' including one from a Nothing surcharge list, is logged and yields Nothing.
        ''' </summary>
        Protected Overrides Function getSaleList(oSurchargeItemList As List(Of GEItem)) As List(Of GESale)
            Dim listSales As List(Of GESale)
            Try
                Dim sIDHeaderRange As String = UCase(Left(VALRALIA_OPTIONS.Accounting.Current.General.id_header, 1))
                Dim clParams As New GESaleParams With {
                    .Header = sIDHeaderRange,
                    .DynamicHeaders = VALRALIA_OPTIONS.ShoppingCart.Fairscan.GetConnectionOpt.is_dynamic_headers,
                    .Surcharge = VALRALIA_OPTIONS.ShoppingCart.Fairscan.GetSaleOpt.enable_surcharge,
                    .AdjustTimezone = VALRALIA_OPTIONS.Transfers.adjust_timezone,
                    .InvoiceNumberSource = VALRALIA_OPTIONS.Accounting.Current.Sales.InvoiceNumberSource,
                    .SurchargeItems = New Dictionary(Of String, GEItem)
                }
                'Surcharge is a fixed name, not an ID
                For Each oItem As GEItem In oSurchargeItemList
                    ' Items without a description are left out and the first item per description
                    ' wins, so duplicate descriptions never throw on Add.
                    If IsNothing(oItem.webDescriptionField) = False Then
                        If clParams.SurchargeItems.ContainsKey(oItem.webDescriptionField) = False Then
                            clParams.SurchargeItems.Add(oItem.webDescriptionField, oItem)
                        End If
                    End If
                Next
                ' This criterion keeps already exported sales out of the list; getCustomerList
                ' does not add it.
                clParams.Criteria.Add("Header.Exported = False")
                listSales = New UnifiedShoppingCarts.Fairscan.fs_header() With {._ConnectedDatabase = AccessDB}.getItems(clParams, _LogErrors)
            Catch ex As Exception
                _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, RalleBex.ErrorSeverity.Warning, "Unhandled error getting customers", "")
                Return Nothing
            End Try
            Return listSales
        End Function

        ''' <summary>
        ''' Writes clSale.external_id onto the header row keyed by clSale.internal_id; an exception
        ''' is logged as Fatal and reported as False.
        ''' </summary>
        Protected Overrides Function UpdateSaleStatus(clSale As GESale, sStatus As String) As Boolean
            Try
                Return New UnifiedShoppingCarts.Fairscan.fs_header() With {._ConnectedDatabase = AccessDB}.setExternalID(clSale.internal_id, clSale.external_id)
            Catch ex As Exception
                _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, RalleBex.ErrorSeverity.Fatal, "Unhandled Error updating sale status", "")
            End Try
            Return False
        End Function

    End Class

    ''' <summary>
    ''' Stock transfer that reads and writes stock through the Magento V1 ProductStock API on
    ''' MAGENTO_CONNECTION rather than the cart database.
    ''' </summary>
    Public Class TransferStock
        Inherits Valralia.GenericTransfers.TransferStock
        Sub New()
            MyBase.New()
            REGISTRY_KEY = clCommon.RegistryKey
        End Sub

        Public Overrides ReadOnly Property IsEnabled As Boolean
            Get
                Return VALRALIA_OPTIONS.Transfers.enable_stock
            End Get
        End Property

        ''' <summary>
        ''' Child items go through the same update path as parent products.
        ''' </summary>
        Public Overrides Function UpdateChildStockLevels(ByRef pwProgressWindow As ProgressWindow, clProductsToUpdate As List(Of GEItem), ByRef FormProgressBar As System.Windows.Forms.ProgressBar, ByRef lblStatusLabel As System.Windows.Forms.ToolStripStatusLabel) As TransferStatus
            Return UpdateProductStockLevels(pwProgressWindow, clProductsToUpdate, FormProgressBar, lblStatusLabel)
        End Function

        ''' <summary>
        ''' Sends one ProductStock update per item and counts each success or failure in the
        ''' progress window. An empty list returns NoAction, and any failed update makes the result
        ''' Failure while the loop keeps going. A cancel stops the loop but still returns the status
        ''' reached so far.
        ''' </summary>
        Public Overrides Function UpdateProductStockLevels(ByRef pwProgressWindow As ProgressWindow, clProductsToUpdate As List(Of GEItem), ByRef FormProgressBar As System.Windows.Forms.ProgressBar, ByRef lblStatusLabel As System.Windows.Forms.ToolStripStatusLabel) As TransferStatus
            Try
                pwProgressWindow.ProcessTask.Text = "Updating product stock levels"
                Application.DoEvents()
                If clProductsToUpdate.Count = 0 Then
                    Return TransferStatus.NoAction
                End If
                Dim curStatus As TransferStatus = TransferStatus.Successful
                ' This flag is read from the Magento1 item options and forces every item to be
                ' reported in stock.
                Dim bolAlwaysInStock As Boolean = VALRALIA_OPTIONS.ShoppingCart.Magento1.GetItemOpt.always_in_stock
                Application.DoEvents()
                With pwProgressWindow.ProcessTaskProgressBar
                    .Value = 0
                    .Maximum = clProductsToUpdate.Count
                    pwProgressWindow.ProcessTask.Text = "Updating product stock levels"
                    Application.DoEvents()

                    For Each clProduct As GEItem In clProductsToUpdate
                        Dim clNewProduct As UnifiedShoppingCarts.Magento.V1.ProductStock = New UnifiedShoppingCarts.Magento.V1.ProductStock
                        With clNewProduct
                            ' product_id is set only when an external ID exists; the sku is always
                            ' set and is also the key passed to Update.
                            If Not IsNothing(clProduct.externalIdField) Then
                                .product_id = clProduct.externalIdField
                            End If
                            .sku = clProduct.sku
                            ' quantityAvailableField is nullable, so a Nothing quantity throws
                            ' here and the whole call ends as Failure through the Catch.
                            .qty = clProduct.quantityAvailableField.Value
                            .use_config_backorders = 1
                            .use_config_manage_stock = 1
                            ' qty 0 with the option off sends is_in_stock 0; qty 0 with the option
                            ' on, or qty 3 either way, sends 1.
                            If CDbl(.qty) > 0 Or bolAlwaysInStock Then
                                .is_in_stock = 1
                            Else
                                .is_in_stock = 0
                            End If
                        End With
                        If UnifiedShoppingCarts.Magento.V1.ProductStock.Update(MAGENTO_CONNECTION.apiurl, MAGENTO_CONNECTION.SessionID, clProduct.sku, clNewProduct) = False Then
                            _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, RalleBex.ErrorSeverity.Warning, "Error updating stock for item", "Sku: " & clProduct.sku)
                            pwProgressWindow.Failed += 1
                            curStatus = TransferStatus.Failure
                        Else
                            pwProgressWindow.Succeeded += 1
                        End If
                        Application.DoEvents()
                        If bolGlobalCancel Then
                            Exit For
                        End If
                    Next
                End With

                pwProgressWindow.ProcessTaskProgress.Text = "Done"
                Application.DoEvents()

                Return curStatus
            Catch ex As Exception
                _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, RalleBex.ErrorSeverity.Warning, "Unhandled error updating stock items", "")
            End Try
            Return TransferStatus.Failure
        End Function

        ''' <summary>
        ''' Fetches current stock for the given items' SKUs in one List call and returns GEItems
        ''' holding only sku and quantity; any exception returns Nothing.
        ''' </summary>
        Protected Overrides Function GetProductStockItems(clItemList As List(Of GEItem)) As List(Of GEItem)
            Try
                Dim sSkulist As String = ""
                For Each clItem As GEItem In clItemList
                    If sSkulist = "" Then
                        sSkulist = clItem.sku
                    Else
                        sSkulist &= "," & clItem.sku
                    End If
                Next
                ' The comma-joined SKU string passes through clCommon.Chop and is split back on
                ' commas into the array sent to List.
                Dim sSkuArray As String() = clCommon.Chop(sSkulist).Split(",")
                Dim clMagentoStockItems() As UnifiedShoppingCarts.Magento.V1.ProductStock = UnifiedShoppingCarts.Magento.V1.ProductStock.List(MAGENTO_CONNECTION.apiurl, MAGENTO_CONNECTION.SessionID, New Object() {sSkuArray})
                Dim oReturnItems As New List(Of GEItem)
                For Each oItem As UnifiedShoppingCarts.Magento.V1.ProductStock In clMagentoStockItems
                    Dim clItem As New GEItem
                    clItem.sku = oItem.sku
                    ' CInt rounds a fractional quantity to the nearest integer, with halves going
                    ' to the even number, so 2.5 becomes 2 and 3.5 becomes 4.
                    clItem.quantityAvailableField = CInt(oItem.qty)
                    oReturnItems.Add(clItem)
                    Application.DoEvents()
                Next
                Return oReturnItems
            Catch ex As Exception
                _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, RalleBex.ErrorSeverity.Warning, "Unhandled error getting stock items", "")
            End Try
            Return Nothing
        End Function
    End Class

    ''' <summary>
    ''' Tax transfer whose RunFunction only forwards to the base version, so its behaviour is the
    ''' base class's apart from the enable_tax flag.
    ''' </summary>
    Class TransferTax
        Inherits Valralia.GenericTransfers.TransferTax

        Sub New()
            MyBase.New()
        End Sub

        Public Overrides Function RunFunction(ByRef pwProgressWindow As RalleBex.ProgressWindow, ByRef FormProgressBar As System.Windows.Forms.ProgressBar, ByRef lblStatusLabel As System.Windows.Forms.ToolStripStatusLabel) As TransferStatus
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
