' Base classes for moving data between a web shop and a connected accounting product. A cart
' subclass of GenericCart supplies one transfer object for each kind of data. TransferCustomers
' pushes website customers into the accounting product, matching them by card number, version or
' lookup. For cards it does not update, it writes the card ID back to the site.
' TransferDepartments reads item categories from an accounting custom list and adds the ones the
' site lacks. Both drive the shared progress window, check bolGlobalCancel between steps, log to
' _LogErrors, and leave the site-side reads and writes to subclasses.
Imports System.Drawing
Imports System.Reflection
Imports UnifiedShoppingCarts.clsGECartRegistryUpgrades
Imports RalleBex
Imports RalleBex.Tables
Imports Valralia.GenericTransfers
Imports RalleBex.Tables.GenericEntites
Imports IxraVel

Namespace GenericTransfers
    ''' <summary>
    ''' Describes one shopping cart by logo and cart type, and hands out its transfer objects;
    ''' subclasses set _cartlogo and _carttype and return their own transfer subclasses from the
    ''' abstract getters.
    ''' </summary>
    Public MustInherit Class GenericCart

#Region "Properties"
        Protected _cartlogo As Image
        Protected _carttype As UnifiedShoppingCarts.clsGECartRegistryUpgrades.ShoppingCartTypes

        Public ReadOnly Property CartLogo As Image
            Get
                Return _cartlogo
            End Get
        End Property

        Public ReadOnly Property CartType As ShoppingCartTypes
            Get
                Return _carttype
            End Get
        End Property

        ''' <summary>
        ''' Each abstract getter returns the cart-specific subclass of the matching transfer base,
        ''' so callers can run any transfer without knowing which cart is connected.
        ''' </summary>
        Public MustOverride ReadOnly Property getCustomerClass As TransferCustomers

        Public MustOverride ReadOnly Property getDepartmentClass As TransferDepartments

        Public MustOverride ReadOnly Property getItemClass As TransferItems

        Public MustOverride ReadOnly Property getManufacturerClass As TransferManufacturers

        Public MustOverride ReadOnly Property getPricingClass As TransferPricing

        Public MustOverride ReadOnly Property getSaleClass As TransferSales

        Public MustOverride ReadOnly Property getStockClass As TransferStock

        Public MustOverride ReadOnly Property getTaxClass As TransferTax
#End Region

    End Class

    ''' <summary>
    ''' Customer transfer base: RunFunction holds the whole matching and upload flow, and a subclass
    ''' only fetches website customers, writes card IDs back and optionally copies customers in
    ''' reverse.
    ''' </summary>
    Public MustInherit Class TransferCustomers
        Inherits clsTransferCustomers

#Region "Properties"
        Protected _transferlogo As Image
        ''' <summary>
        ''' Filled by RunFunction from the accounting product's customer list; it is a field rather
        ''' than a local, so a subclass's RunReverseTransfer can reach the same list afterwards.
        ''' </summary>
        Protected _AccountingCustomers As List(Of GECustomerEntity)

        Public Overridable ReadOnly Property TransferLogo As Image
            Get
                Return _transferlogo
            End Get
        End Property
#End Region

        ''' <summary>
        ''' Only the customers transfer sets its logo here; TransferDepartments leaves _transferlogo
        ''' as Nothing unless a subclass sets it.
        ''' </summary>
        Public Sub New()
            _transferlogo = My.Resources.transfer_customers
        End Sub

        ''' <summary>
        ''' Returning Nothing makes RunFunction log an error and return Failed, while an empty list
        ''' ends the upload with Cancelled.
        ''' </summary>
        Protected MustOverride Function getCustomerList(oCustomerParams As GECustomerParams) As List(Of GECustomerEntity)

        ''' <summary>
        ''' Called only for customers that are not uploaded, after external_id holds the matched
        ''' accounting card ID; returning False counts the customer as failed.
        ''' </summary>
        Protected MustOverride Function setCustomerID(clWebsiteCustomerRecord As GECustomerEntity) As Boolean

        ''' <summary>
        ''' Adds or updates one accounting customer in the shop's own customer table, for the shops
        ''' whose RunReverseTransfer copies customers back; the base adds none.
        ''' </summary>
        Protected Overridable Function AddDBCustomer(clAccountingCustomer As GECustomerEntity) As Boolean
            Return False
        End Function

#Region "Procedures"

        ''' <summary>
        ''' Builds two lookups keyed by card number from the accounting customers (card ID and
        ''' version), then walks the website customers. For each one it decides between creating a
        ''' card, updating one, or skipping and linking. It records successes, failures and skips on
        ''' the progress window. The status starts as Success and only moves to Failed, and
        ''' RunReverseTransfer runs last unless something failed.
        ''' </summary>
        Public Overrides Function RunFunction(ByRef pwProgressWindow As ProgressWindow, ByRef FormProgressBar As ProgressBar, ByRef lblStatusLabel As ToolStripStatusLabel) As TransferStatus
            Try

                Dim TransferStatus As TransferStatus = TransferStatus.Success

                'Setup Progress Bar
                pwProgressWindow.ProcessName.Text = "Transferring Customers"
                pwProgressWindow.ProcessImage.Image = My.Resources.transfer_customers
                pwProgressWindow.TransferDirectionImage.Image = My.Resources.transfer_direction_right
                Application.DoEvents()

                'Get customers from the Ecommerce Site
                Dim oCustomerParams As New GECustomerParams
                With oCustomerParams
                    .ProgramDataPath = VALRALIA_TEMP_PATH
                    .Header = VALRALIA_OPTIONS.Accounting.Current.General.id_header
                    ' These parameters are used only for the accounting read; GetIDsOnly asks for
                    ' the light card list that the two lookups need, not full card records.
                    .GetIDsOnly = True
                End With

                'Create a new Database object
                Dim clMYSQL As New Common.clsMYSQLNetConnection()
                ' Maps an accounting card number (entity_number) to that card's internal_id; the
                ' first card wins for any duplicated number.
                Dim ContainsKey As New Dictionary(Of String, String)
                ' Maps a card number to the accounting card's version, for cards that carry one;
                ' matching versions later mean the card is skipped as unchanged.
                Dim ContainsVersion As New Dictionary(Of String, String)
                Dim count As UInt32

                pwProgressWindow.ProcessTask.Text = "Loading Customers from Website"
                Application.DoEvents()

                Dim WebSiteCustomerList As List(Of GECustomerEntity) = getCustomerList(New GECustomerParams())

                If WebSiteCustomerList Is Nothing Then
                    _LogErrors.AddGenericError(Nothing, Me.GetType.Name, MethodInfo.GetCurrentMethod.Name, ErrorSeverity.Medium, "Unable to retrieve customer list from the website, cannot transfer customers", "")
                    Return TransferStatus.Failed
                End If
                ' An empty website list skips everything below and sets the status to Cancelled,
                ' which is not Failed, so the reverse transfer still runs.
                If (WebSiteCustomerList.Count > 0) Then

                    pwProgressWindow.ProcessTaskProgressBar.Maximum = WebSiteCustomerList.Count
                    Application.DoEvents()
                    If bolGlobalCancel Then
                        Return TransferStatus.Cancelled
                    End If

                    Try
                        pwProgressWindow.ProcessTask.Text = "Loading Customers from " & _ConnectedAccountingProduct.AccountingName
                        ' Any exception here is logged and ends the transfer as Failed, and so
                        ' does a Nothing result checked just below.
                        _AccountingCustomers = _ConnectedAccountingProduct.GetCustomers(oCustomerParams)
                        Application.DoEvents()
                    Catch ex As Exception
                        _LogErrors.AddGenericError(Nothing, Me.GetType.Name, MethodInfo.GetCurrentMethod.Name, ErrorSeverity.Medium, "Unhandled Error retrieving customer list from MYOB, cannot transfer customers", "")
                        Return TransferStatus.Failed
                    End Try
                    If IsNothing(_AccountingCustomers) Then
                        _LogErrors.AddGenericError(Nothing, Me.GetType.Name, MethodInfo.GetCurrentMethod.Name, ErrorSeverity.Medium, "Unable to retrieve customer list from MYOB, cannot transfer customers", "")
                        Return TransferStatus.Failed
                    End If

                    pwProgressWindow.ProcessTask.Text = pwProgressWindow.ProcessName.Text

                    count = 0
                    ' Cards without a card number cannot be matched and are left out of both
                    ' lookups.
                    For Each Customer As GECustomerEntity In _AccountingCustomers
                        If (Not IsNothing(Customer.entity_number)) Then
                            count += 1
                            Console.WriteLine(Customer.entity_number)
                            If (Not ContainsKey.ContainsKey(Customer.entity_number)) Then
                                ContainsKey.Add(Customer.entity_number, Customer.internal_id)
                            Else
                                Console.WriteLine("Duplicate: " & Customer.entity_number)
                            End If
                            If (Not IsNothing(Customer.version)) Then
                                If (Not ContainsVersion.ContainsKey(Customer.entity_number)) Then
                                    ContainsVersion.Add(Customer.entity_number, Customer.version)
                                Else
                                    Console.WriteLine("Duplicate: " & Customer.entity_number)
                                End If
                            End If
                        End If
                    Next

                    Application.DoEvents()
                    Dim id As String
                    ' Prefix for generated card numbers: the first letter of the customer card
                    ' header, upper-cased, or of the general ID header when the first is blank;
                    ' for example "cust" gives "C".
                    id = UCase(Left(VALRALIA_OPTIONS.Accounting.Current.Customers.card_id_header, 1))
                    If (id.Trim() = "") Then
                        id = UCase(Left(VALRALIA_OPTIONS.Accounting.Current.General.id_header, 1))
                    End If


                    Application.DoEvents()
                    Dim geParams As GESaleParams = New GESaleParams()
                    ' The first card lookup forces a refresh, and the flag is then cleared after
                    ' the first call so later lookups can reuse what was loaded; MatchEmail
                    ' follows the match_email option.
                    geParams.ForceRefresh = True
                    geParams.MatchEmail = VALRALIA_OPTIONS.Accounting.Current.Customers.match_email

                    For Each clWebsiteCustomerRecord As GECustomerEntity In WebSiteCustomerList

                        Application.DoEvents()
                        If bolGlobalCancel Then
                            Return TransferStatus.Cancelled
                        End If

                        'Check the cash customer id  
                        If (VALRALIA_OPTIONS.Accounting.Current.Sales.cash_customer_id.Trim.Length > 0) Then
                            ' A website customer whose number equals the configured cash customer
                            ' card is neither updated nor linked, and it is not counted on the
                            ' progress window.
                            If (clWebsiteCustomerRecord.entity_number = VALRALIA_OPTIONS.Accounting.Current.Sales.cash_customer_id) Then
                                Continue For 'Never overwrite this ONE card
                            End If
                        End If

                        ' A website customer with no card number but with an internal ID gets one
                        ' built from the prefix. With prefix "C" and internal_id 42, "0000000" &
                        ' "42" is cut to its last 7 characters, giving "C0000042". IDs of 8 or
                        ' more characters use the last 14 instead, so 123456789 gives
                        ' "C123456789".
                        If (IsNothing(clWebsiteCustomerRecord.entity_number) AndAlso Not IsNothing(clWebsiteCustomerRecord.internal_id)) Then
                            If (clWebsiteCustomerRecord.internal_id.ToString.Length < 8) Then
                                clWebsiteCustomerRecord.entity_number = id & Right("0000000" & clWebsiteCustomerRecord.internal_id, 7)
                            Else
                                clWebsiteCustomerRecord.entity_number = id & Right(clWebsiteCustomerRecord.internal_id, 14)
                            End If
                        End If

                        'Make the customer id
                        If (clWebsiteCustomerRecord.entity_number.Trim().Length = 0) Then
                            ' A card number that is present but blank is rebuilt in the same
                            ' padded 7-digit form.
                            clWebsiteCustomerRecord.entity_number = id & Right("0000000" & clWebsiteCustomerRecord.internal_id, 7)
                        End If

                        Dim CustomerCardID As String = ""
                        ' bUpdate starts True, so a customer is uploaded unless one of the checks
                        ' below turns it off; bFound marks an existing accounting card.
                        Dim bUpdate As Boolean = True
                        Dim bFound As Boolean = False

                        'Decisions
                        ' Is this a new customer
                        ' Yes... ID matches, record unchanged
                        ' No.... something changed (or did not match)

                        'does this customer already exist in MYOB
                        If (ContainsKey.ContainsKey(clWebsiteCustomerRecord.entity_number)) Then

                            ' Known card number: it is updated unless new_cards_only is set. If
                            ' both sides have versions and they are equal, the card is skipped. If
                            ' they differ, the accounting version is copied onto the website
                            ' record before the upload.
                            bUpdate = Not VALRALIA_OPTIONS.Accounting.Current.Customers.new_cards_only
                            bFound = True
                            CustomerCardID = ContainsKey(clWebsiteCustomerRecord.entity_number)

                            If (ContainsVersion.ContainsKey(clWebsiteCustomerRecord.entity_number)) Then
                                If (Not clWebsiteCustomerRecord.version = ContainsVersion(clWebsiteCustomerRecord.entity_number)) Then
                                    clWebsiteCustomerRecord.version = ContainsVersion(clWebsiteCustomerRecord.entity_number)
                                Else
                                    'do not update customers that have not changed
                                    bUpdate = False
                                End If
                            End If

                        Else
                            'we need to do this to get all available card information not just what is in this object
                            clWebsiteCustomerRecord.external_id = ""

                            ' For unknown numbers, external_id is cleared first so the accounting
                            ' product looks the card up from the record's other details. The
                            ' geParams above control the refresh and whether email is used for
                            ' matching.
                            CustomerCardID = _ConnectedAccountingProduct.getAccountingCardInternalID(clWebsiteCustomerRecord, False, geParams)
                            geParams.ForceRefresh = False

                            ' A lookup hit is treated as an existing card and updated only when
                            ' update_cardid is set. Otherwise the customer is skipped and, in the
                            ' else branch below, linked to that card through setCustomerID.
                            If CustomerCardID.Trim.Length > 0 Then
                                'must update if we matched on email
                                If VALRALIA_OPTIONS.Accounting.Current.Customers.update_cardid Then
                                    bFound = True
                                    bUpdate = True
                                Else
                                    bUpdate = False
                                End If

                                _LogErrors.AddGenericError(Nothing, Me.GetType.Name, MethodInfo.GetCurrentMethod.Name, ErrorSeverity.Low, "Customer not found, but matched with customer (by email?)", "ID: " & CustomerCardID)

                            End If
                        End If

                        ' Appends every processed card number to the progress text, so the label
                        ' keeps growing over the run.
                        pwProgressWindow.ProcessTaskProgress.Text &= " [" & clWebsiteCustomerRecord.entity_number & "]"

                        'Setup overrides
                        If oCustomerParams.SyncAllCustomers > 0 Then
                            ' The override order matters: SyncAllCustomers forces an update, then
                            ' new_cards_only turns it off again for any found card, so
                            ' new_cards_only wins.
                            bUpdate = True
                        End If

                        If (VALRALIA_OPTIONS.Accounting.Current.Customers.new_cards_only And bFound) Then
                            bUpdate = False
                        End If

                        If bUpdate Then

                            'Select the rest of the information from the database
                            'Or if the record doesn't exist (new customer) create the record
                            If Not bFound Then

                                ' New cards get the configured default tax codes, payment terms
                                ' (only if the site sent none), invoice delivery and price level.
                                ' internal_id is cleared so the accounting product does not take
                                ' the website's own ID as its card ID.
                                clWebsiteCustomerRecord.tax_code = VALRALIA_OPTIONS.Accounting.Current.Customers.cust_taxcode
                                clWebsiteCustomerRecord.shipping_tax_code = VALRALIA_OPTIONS.Accounting.Current.Customers.cust_freight_taxcode
                                clWebsiteCustomerRecord.internal_id = Nothing

                                If (IsNothing(clWebsiteCustomerRecord.customer_terms)) Then
                                    clWebsiteCustomerRecord.customer_terms = New GETerms() With
                                    {
                                     .terms_id = VALRALIA_OPTIONS.Accounting.Current.Customers.customer_payment_terms,
                                     .balance_due_days = VALRALIA_OPTIONS.Accounting.Current.Customers.customer_due_days
                                    }
                                End If

                                clWebsiteCustomerRecord.printing_status = VALRALIA_OPTIONS.Accounting.Current.Customers.customer_invoice_delivery

                                clWebsiteCustomerRecord.price_level = VALRALIA_OPTIONS.Accounting.Current.Items.default_price_level

                                clWebsiteCustomerRecord.internal_id = Nothing
                            Else
                                'dont update these if the existing card matched on email,
                                'otherwise it will rename the card
                                If Not VALRALIA_OPTIONS.Accounting.Current.Customers.update_name Then
                                    ' For an existing card, setting these fields to Nothing on the
                                    ' outgoing record stops PutCustomer from receiving the website
                                    ' name or email when the matching options are off.
                                    clWebsiteCustomerRecord.company_name = Nothing
                                    clWebsiteCustomerRecord.first_name = Nothing
                                    clWebsiteCustomerRecord.last_name = Nothing
                                End If

                                If Not VALRALIA_OPTIONS.Accounting.Current.Customers.update_email Then
                                    clWebsiteCustomerRecord.billing_email = Nothing
                                    clWebsiteCustomerRecord.customer_email = Nothing
                                End If

                                ' Points the upload at the accounting card found above, so
                                ' PutCustomer writes to that card.
                                clWebsiteCustomerRecord.external_id = CustomerCardID
                            End If

                            ' A non-blank identifiers option replaces the website's value on every
                            ' uploaded record.
                            If (Not IsNothing(VALRALIA_OPTIONS.Accounting.Current.Customers.identifiers) AndAlso
                                VALRALIA_OPTIONS.Accounting.Current.Customers.identifiers.Trim.Length > 0) Then
                                clWebsiteCustomerRecord.identifiers = VALRALIA_OPTIONS.Accounting.Current.Customers.identifiers
                            End If

                            ' A fresh error log before each PutCustomer means any entries read
                            ' after a failure belong to this customer alone.
                            _ConnectedAccountingProduct._LogErrors = New clsErrorLogging()
                            Dim bSuccess As Boolean = _ConnectedAccountingProduct.PutCustomer(clWebsiteCustomerRecord)

                            If Not bSuccess Then
                                If (Not IsNothing(_ConnectedAccountingProduct._LogErrors.LogEntries)) Then
                                    ' Each entry is tagged with the card number and copied into
                                    ' this transfer's own log, then the accounting log is replaced
                                    ' so later customers start empty.
                                    For Each logEntry As ErrorLogEntry In _ConnectedAccountingProduct._LogErrors.LogEntries
                                        logEntry.IDNumber = "ID: " & clWebsiteCustomerRecord.entity_number
                                        clCommon.AddToArray(_LogErrors.LogEntries, logEntry)
                                    Next
                                    _ConnectedAccountingProduct._LogErrors = New clsErrorLogging()
                                End If

                                TransferStatus = TransferStatus.Failed
                                pwProgressWindow.Failed += 1
                            Else
                                ' Records the uploaded number, so a later website record with the
                                ' same number is treated as an existing card rather than created
                                ' again; this happens only when the lookup was not empty.
                                If (ContainsKey.Count > 0) AndAlso (Not ContainsKey.ContainsKey(clWebsiteCustomerRecord.entity_number)) Then
                                    ContainsKey.Add(clWebsiteCustomerRecord.entity_number, Nothing)
                                End If

                                pwProgressWindow.Succeeded += 1
                            End If

                        Else
                            ' Skipped customers are linked by putting the matched card ID into
                            ' external_id if the site had none or a blank one, and then asking the
                            ' subclass to store it on the site.
                            If (IsNothing(clWebsiteCustomerRecord.external_id)) Then
                                clWebsiteCustomerRecord.external_id = CustomerCardID
                            End If

                            If clWebsiteCustomerRecord.external_id.Trim.Length = 0 Then
                                clWebsiteCustomerRecord.external_id = CustomerCardID
                            End If

                            If Not setCustomerID(clWebsiteCustomerRecord) Then
                                _LogErrors.AddGenericError(Nothing, Me.GetType.Name, MethodInfo.GetCurrentMethod.Name, ErrorSeverity.High, "Can't set external id on card record", "ID:" & clWebsiteCustomerRecord.internal_id)
                                pwProgressWindow.Failed += 1
                                TransferStatus = TransferStatus.Failed
                            Else
                                pwProgressWindow.Skipped += 1
                            End If
                        End If

                        Application.DoEvents()
                    Next

                Else
                    ' An empty website list ends the transfer as Cancelled.
                    TransferStatus = TransferStatus.Cancelled
                End If

                ' Both the reverse transfer and the unhandled-error path return a status; any
                ' exception in the main body is logged and returns Failed.
                If TransferStatus <> TransferStatus.Failed Then
                    TransferStatus = RunReverseTransfer(pwProgressWindow, FormProgressBar, lblStatusLabel, TransferStatus)
                End If

                Return TransferStatus
            Catch ex As Exception
                _LogErrors.AddGenericError(ex, Me.GetType.Name, MethodInfo.GetCurrentMethod.Name, ErrorSeverity.Medium, "Unhandled Error", "")
                Return TransferStatus.Failed
            End Try
        End Function

#Region "What does this do"

        ''' <summary>
        ''' Hook for subclasses that also copy accounting customers back to the site. It receives
        ''' the status reached so far, and the base returns that status unchanged.
        ''' </summary>
        Protected Overridable Function RunReverseTransfer(ByRef pwProgressWindow As ProgressWindow, ByRef FormProgressBar As ProgressBar, ByRef lblStatusLabel As ToolStripStatusLabel, DefaultStatus As TransferStatus) As TransferStatus
            Return DefaultStatus
        End Function

#End Region
#End Region
    End Class

    ''' <summary>
    ''' Category transfer base: reads categories from the accounting product's "Item Category"
    ''' custom list and adds to the website each one whose ID the site does not already hold.
    ''' </summary>
    Public MustInherit Class TransferDepartments
        Inherits clsTransferDepartments

#Region "Properties"
        Protected _transferlogo As Image

        Public Overridable ReadOnly Property TransferLogo As Image
            Get
                Return _transferlogo
            End Get
        End Property
#End Region

        ''' <summary>
        ''' Unlike TransferCustomers, this constructor sets no logo.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

#Region "Procedures"

        ''' <summary>
        ''' Resets the progress window and resolves the category custom list, then loads the website
        ''' categories (Nothing fails) and the accounting categories. It adds every accounting
        ''' category whose internal ID is missing from the site's external IDs. A failed add stops
        ''' all later transfer functions.
        ''' </summary>
        Public Overrides Function RunFunction(ByRef pwProgressWindow As ProgressWindow, ByRef FormProgressBar As ProgressBar, ByRef lblStatusLabel As ToolStripStatusLabel) As TransferStatus

            Try
                Dim TransferStatus As TransferStatus = TransferStatus.Success

                pwProgressWindow.Reset()

                'Setup Progress Bar
                pwProgressWindow.ProcessName.Text = "Transferring Item Categories"
                pwProgressWindow.ProcessImage.Image = My.Resources.transfer_departments
                pwProgressWindow.TransferDirectionImage.Image = My.Resources.transfer_direction_left
                Application.DoEvents()

                ' A custom list number of zero or less means no category list is chosen in the
                ' accounting product, which ends the transfer as Failed with the message below.
                CustomListID = modTransfer.GetCustomListNumberID("Item Category")
                If (CustomListID > 0) Then

                    'Get Departments from the Ecommerce Site
                    pwProgressWindow.ProcessTask.Text = "Loading categories from Website"
                    Application.DoEvents()

                    ' Whether to read categories from the cache. The second cart option block is
                    ' read after the first, so when both exist its setting wins. Any exception
                    ' leaves the earlier value, which starts as False.
                    Dim bucc As Boolean = False
                    If (Not IsNothing(VALRALIA_OPTIONS.ShoppingCart.Magento1)) Then
                        Try
                            bucc = VALRALIA_OPTIONS.ShoppingCart.Magento1.GetDeptOpt.use_category_cache
                        Catch ex As Exception
                        End Try
                    End If
                    If (Not IsNothing(VALRALIA_OPTIONS.ShoppingCart.Magento2)) Then
                        Try
                            bucc = VALRALIA_OPTIONS.ShoppingCart.Magento2.getDeptOpt.use_category_cache
                        Catch ex As Exception
                        End Try
                    End If

                    ' The base GetProductCategoryItems returns Nothing, so without an override the
                    ' transfer always fails at the check below.
                    Dim cats As List(Of GEDepartment) = GetProductCategoryItems(bucc)

                    If cats Is Nothing Then
                        _LogErrors.AddGenericError(Nothing, Me.GetType.Name, MethodInfo.GetCurrentMethod.Name, ErrorSeverity.Medium, "Unable to retreive category list from the website, cannot transfer categories", "")
                        Return TransferStatus.Failed
                    End If

                    If bolGlobalCancel Then
                        Return TransferStatus.Cancelled
                    End If


                    'Get Items from MYOB
                    Dim rstSlimMyobItems As List(Of GEDepartment)

                    Try
                        pwProgressWindow.ProcessTask.Text = "Loading categories from " & _ConnectedAccountingProduct.AccountingName

                        ' The search uses the category custom list number both as the item
                        ' category and as the list ID, with the current profile.
                        Dim CategorySearchParams = New GEDepartmentParams With {
                            .ProgramDataPath = VALRALIA_TEMP_PATH,
                            .ItemCategory = CustomListID,
                            .CategoryListID = CustomListID,
                            .Profile = sProfile
                        }

                        Dim sku_field_id As Integer = GetCustomFieldNumberID("Parent SKU")

                        ' The criteria combine the category list, the "Parent SKU" custom field
                        ' number and the time of the last successful item sync.
                        CategorySearchParams.Criteria = _ConnectedAccountingProduct.GetItemCriteria(CustomListID, sku_field_id, VALRALIA_OPTIONS.Transfers.last_successful_item_sync)

                        rstSlimMyobItems = _ConnectedAccountingProduct.GetDepartments(CategorySearchParams)

                        Application.DoEvents()

                    Catch ex As Exception
                        _LogErrors.AddGenericError(ex, Me.GetType.Name, MethodInfo.GetCurrentMethod.Name, ErrorSeverity.Medium, "Unable to retrieve custom list from MYOB, cannot transfer categorie(s)", "")
                        Return TransferStatus.Failed
                    End Try

                    ' Holds the external IDs of the categories already on the website; searched
                    ' with IndexOf below.
                    Dim ContainsKey As New ArrayList


                    Try
                        ' A blank string sits at index 0 as a sentinel, so IndexOf returns -1 for
                        ' a missing ID and 0 for a blank one. The test "<= 0" treats both as not
                        ' yet on the site; for example, ID "7" found at index 3 is skipped.
                        ContainsKey.Insert(0, "")

                        For Each Item As GEDepartment In cats
                            If (Not IsNothing(Item.externalIdField)) Then
                                ContainsKey.Add(Item.externalIdField)
                            End If
                            Application.DoEvents()
                            If bolGlobalCancel Then
                                Return TransferStatus.Cancelled
                            End If
                        Next

                    Catch ex As Exception
                        _LogErrors.AddGenericError(Nothing, Me.GetType.Name, MethodInfo.GetCurrentMethod.Name, ErrorSeverity.Medium, "Unable to load existing items from website, cannot transfer categories", "")
                        Return TransferStatus.Failed
                    End Try

                    ' The bar maximum is the number of accounting categories, because that is the
                    ' list walked below.
                    pwProgressWindow.ProcessTaskProgressBar.Maximum = rstSlimMyobItems.Count
                    pwProgressWindow.ProcessTaskProgress.Text = "Transferring Item Categories " & pwProgressWindow.ProcessTaskProgressBar.Value & " of " & pwProgressWindow.ProcessTaskProgressBar.Maximum
                    Application.DoEvents()

                    If bolGlobalCancel Then
                        Return TransferStatus.Cancelled
                    End If

                    For Each Item As GEDepartment In rstSlimMyobItems
                        If bolGlobalCancel Then
                            Return TransferStatus.Cancelled
                        End If

                        ' Calls AddItem with no old recordset; every outcome bumps the matching
                        ' progress counter and any failure marks the status as Failed.
                        If (ContainsKey.IndexOf(Item.internalIdField) <= 0) Then

                            If AddItem(Item, Nothing, MYSQLDB) Then
                                pwProgressWindow.Succeeded += 1
                            Else
                                pwProgressWindow.Failed += 1
                                TransferStatus = TransferStatus.Failed
                            End If
                        Else
                            pwProgressWindow.Skipped += 1
                        End If

                        Application.DoEvents()
                        ' Cancellation is checked at the start of each pass and again at its end;
                        ' here it leaves the loop and falls through to the cache and failure
                        ' checks instead of returning at once.
                        If bolGlobalCancel Then Exit For
                    Next

                    'If we already added one or more categories, the assume that the back links (parent) were also added so don't bother
                    If (pwProgressWindow.Succeeded > 0) Then
                        ' When anything was added, the website list is reloaded bypassing the
                        ' cache and handed to SaveChildrenToCache.
                        cats = GetProductCategoryItems(False)
                        SaveChildrenToCache(cats)
                    End If

                    If (pwProgressWindow.Failed > 0) Then
                        ' Setting the global cancel flag on any failure stops later transfer
                        ' functions in the same run from starting.
                        bolGlobalCancel = True 'dont run another function
                        Return TransferStatus.Failed 'only run this once
                    End If

                Else
                    _LogErrors.AddGenericError(Nothing, Me.GetType.Name, MethodInfo.GetCurrentMethod.Name, ErrorSeverity.Medium, "Unable to transfer categories.  You haven't selected a custom list in MYOB for the categories.", "")
                    Return TransferStatus.Failed
                End If

                Return TransferStatus

            Catch ex As Exception
                _LogErrors.AddGenericError(ex, Me.GetType.Name, MethodInfo.GetCurrentMethod.Name, ErrorSeverity.High, "Unhandled Error", "")
                Return TransferStatus.Failed
            End Try
        End Function

        ''' <summary>
        ''' Subclasses return the website's categories; Nothing means they could not be read.
        ''' </summary>
        Protected Overridable Function GetProductCategoryItems(bUseCategoryCache As Boolean) As List(Of GEDepartment)
            Return Nothing
        End Function

#Region "Retrieving from the database"
        ''' <summary>
        ''' Base version adds nothing and reports False.
        ''' </summary>
        Protected Overridable Function AddGenericItem(ByVal clDepartment As GEDepartment, oldrstRecordset As ADODB.Recordset, ByRef MYSQLDB As clsDatabase) As Boolean
            Return False
        End Function

        ''' <summary>
        ''' Base version stores nothing and returns False; RunFunction ignores the result.
        ''' </summary>
        Protected Overridable Function SaveChildrenToCache(clDepartments As List(Of GEDepartment)) As Boolean
            Return False
        End Function

#End Region

#End Region

    End Class

End Namespace
