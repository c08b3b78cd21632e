' Keeps customer records in step between the website's VirtueMart/Joomla MySQL tables and
' NetSuite, in both directions. RunFunction first pulls customers from a NetSuite saved search
' into website logins, VirtueMart user rows, shopper groups and address rows. It then pushes
' industry values as NetSuite customer categories, website customers as NetSuite customers, and
' sub-card users as NetSuite contacts, and finally calls a stored procedure for child addresses.
' All steps share the inherited MYSQLDB and NETSUITE_CONNECTION, the global bolGlobalCancel flag,
' the _LogErrors log and one progress window. The two systems are linked through external IDs
' built from a header or "SUBCONTACT_" plus the website user ID padded to seven digits, which
' later steps cut back out of the string.
Imports System.Security.Cryptography
Imports System.Text
Imports RalleBex

''' <summary>
''' Customer transfer job built on clsTransferCustomers. Its methods report problems through
''' _LogErrors and return a status or Boolean rather than letting exceptions escape, so one bad
''' record does not stop the others.
''' </summary>
Public Class clsVM_to_NS_TransferCustomers
    Inherits clsTransferCustomers

    ''' <summary>
    ''' Builds the order record against the table prefix from the VirtueMart connection options and
    ''' links orders to users through the user_id foreign key.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me.DatabaseCustomerRecord = New VMUserInfo
        Me.DatabaseOrderRecord = New UnifiedShoppingCarts.Virtuemart.V2.vm_order(VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix)
        DatabaseCustomerRecord._INDEX_FIELD = "user_info_id"
        DatabaseOrderRecord._INDEX_FIELD = "user_id"
        Me.DatabaseOrderRecord._FOREIGN_KEY_NAME = "user_id"
        Me.DatabaseCustomerRecord = New VM2_UserInfo
    End Sub

    ''' <summary>
    ''' Lets the caller skip this job entirely when customer transfers are turned off in the
    ''' options.
    ''' </summary>
    Public Overrides ReadOnly Property IsEnabled As Boolean
        Get
            Return VALRALIA_OPTIONS.Transfers.enable_customers
        End Get
    End Property

#Region "Transfer Cutomer from Website to Netsuite"

    Public Overrides Function LoadCardFromRow(drRow As DataRow, ByRef clMYOBCustomerCard As RalleBex.Tables.CYMELIA.BaseCustomerCard, bNewCard As Boolean) As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Runs the whole two-way sync in a fixed order: NetSuite to website, a child-record check,
    ''' categories, website customers to NetSuite, sub-card contacts and then child addresses. It
    ''' returns Failed as soon as a gate step fails. A failed customer row does not stop the loop,
    ''' but it does stop the sub-card and child-address steps that follow it.
    ''' </summary>
    Public Overrides Function RunFunction(ByRef pwProgressWindow As RalleBex.ProgressWindow, ByRef FormProgressBar As ProgressBar, ByRef lblStatusLabel As ToolStripStatusLabel) As IxraVel.TransferStatus
        pwProgressWindow.Reset()
        pwProgressWindow.ProcessName.Text = Me._Description
        pwProgressWindow.ProcessImage.Image = My.Resources.transfer_customers
        pwProgressWindow.TransferDirectionImage.Image = My.Resources.transfer_direction_both

        Dim iReturnValue As IxraVel.TransferStatus = IxraVel.TransferStatus.Successful

        ' The NetSuite-to-website pass runs first and gets the window's own task bar rather than
        ' FormProgressBar. Only a Failed result stops here; a Cancelled result falls through and
        ' is caught by the bolGlobalCancel checks further down.
        iReturnValue = Me.RunCustomersToWebsite(pwProgressWindow, pwProgressWindow.ProcessTaskProgressBar, lblStatusLabel)

        If (iReturnValue = IxraVel.TransferStatus.Failed) Then
            Return iReturnValue
        End If

        Try
            ' An industry field ID above zero means industries are configured. Categories are then
            ' sent before any customer, because each customer record points at its category by the
            ' industry value.
            Dim iVMIndustryUserField As Integer = VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetCustomerOpt.industry_id

            ' A failed child-record check stops the push to NetSuite before anything is written.
            ' CheckValidChildren returns False on any exception it catches.
            If (Not Me.CheckValidChildren) Then
                Return IxraVel.TransferStatus.Failed
            End If

            Dim connMYSQLConnection As New RalleBex.Common.clsMYSQLNetConnection
            Dim nsCustomer As New RalleBex.Tables.NetsuiteTables.NetsuiteCustomer
            Dim nsCustomerFields As New DataTable

            connMYSQLConnection.BindDB(Me.MYSQLDB)
            Me.DatabaseCustomerRecord._ConnectedDatabase = Me.MYSQLDB

            If iVMIndustryUserField > 0 Then
                If TransferIndustries(pwProgressWindow) = IxraVel.TransferStatus.Failed Then
                    Return IxraVel.TransferStatus.Failed
                End If
            End If

            pwProgressWindow.Reset()
            pwProgressWindow.ProcessName.Text = Me._Description
            pwProgressWindow.TransferDirectionImage.Image = My.Resources.transfer_direction_both

            ' Only website customers whose address_1 is not blank, and whose users row has block =
            ' 0, are selected. The users table name is built from the configured table prefix.
            Dim dtCustomerRecords As DataTable = Me.DatabaseCustomerRecord.GetDataRecords(" AND TRIM(address_1) <> '' AND virtuemart_user_id in (select id from " & VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "users where block = 0) ")

            If (dtCustomerRecords Is Nothing) Then
                ' Nothing back from GetDataRecords is treated as a query failure, not as an empty
                ' list. An empty table skips the customer loop and goes on to sub-cards.
                _LogErrors.AddGenericError(Nothing, "clsVM_to_NS_TransferCustomers", "RunFunction", ErrorSeverity.Warning,
                                           "Unable to retrieve list of customers, did you set an order status?", "")
                Return IxraVel.TransferStatus.Failed
            End If

            If (bolGlobalCancel) Then
                Return IxraVel.TransferStatus.Cancelled
            End If

            If (dtCustomerRecords.Rows.Count > 0) Then
                pwProgressWindow.ProcessTask.Text = "Loading list of customers from Netsuite"
                Application.DoEvents()
                Dim nsRecord As New RalleBex.Tables.NetsuiteTables.NetsuiteCustomer
                nsRecord._NetSuiteConnection = Me.NETSUITE_CONNECTION

                If (bolGlobalCancel) Then
                    Return IxraVel.TransferStatus.Cancelled
                End If

                ' The progress bar maximum is the number of selected rows. The Succeeded and
                ' Failed counters on the window are bumped per row below.
                pwProgressWindow.ResetValues()
                With pwProgressWindow.ProcessTaskProgressBar
                    .Value = 0
                    .Maximum = dtCustomerRecords.Rows.Count
                End With

                pwProgressWindow.ProcessImage.Image = My.Resources.transfer_customers
                pwProgressWindow.ProcessTask.Text = "Add Customers to Netsuite"
                pwProgressWindow.ProcessTaskProgress.Text = pwProgressWindow.ProcessTask.Text & " (" & pwProgressWindow.ProcessTaskProgressBar.Value & "/" & pwProgressWindow.ProcessTaskProgressBar.Maximum & ")"
                Application.DoEvents()

                ' Cancellation is checked before each row, so a cancel leaves earlier rows already
                ' written to NetSuite.
                For Each drRow In dtCustomerRecords.Rows
                    If (bolGlobalCancel) Then
                        Return IxraVel.TransferStatus.Cancelled
                    End If

                    Try
                        ' The "Current:" suffix is added only while it is absent. The first row's
                        ' name and ID therefore stay on the label for the rest of the loop. Errors
                        ' from a missing name column are swallowed here.
                        If (Not pwProgressWindow.ProcessTaskProgress.Text.ToString.Contains("Current:")) Then
                            pwProgressWindow.ProcessTaskProgress.Text &= ", Current: " & drRow("name").ToString() & " [" & drRow("virtuemart_user_id").ToString() & "]"
                        End If
                    Catch ex As Exception

                    End Try

                    ' One failing customer marks the whole run Failed but does not stop the loop,
                    ' so every row is still attempted.
                    If (Me.AddCustomerToNetsuite(drRow)) Then
                        pwProgressWindow.Succeeded += 1
                    Else
                        iReturnValue = IxraVel.TransferStatus.Failed
                        pwProgressWindow.Failed += 1
                    End If
                Next
            End If

            ' Sub-card contacts are sent only when every earlier step succeeded, because they
            ' attach to NetSuite customers that the loop above must have created.
            If (iReturnValue = IxraVel.TransferStatus.Successful) Then
                iReturnValue = Me.TransferSubCards(pwProgressWindow)
            End If

            ' The child-address stored procedure runs last and only after sub-cards succeeded.
            If (iReturnValue = IxraVel.TransferStatus.Successful) Then
                iReturnValue = Me.UpdateChildAddresses(pwProgressWindow)
            End If

            Return iReturnValue
        Catch ex As Exception
            ' Any exception escaping the steps above turns into a logged warning and a Failed
            ' result.
            _LogErrors.AddGenericError(ex, "clsVM_to_NS_TransferCustomers", "RunFunction", ErrorSeverity.Warning, "Unhandled Error in Card Transfer", "")
            Return IxraVel.TransferStatus.Failed
        End Try
    End Function

    ''' <summary>
    ''' Sends website sub-card users to NetSuite as contacts under their primary user's NetSuite
    ''' customer. A row whose primary customer has no NetSuite ID is counted failed and skipped. A
    ''' contact whose add or update fails makes the returned status Failed.
    ''' </summary>
    Protected Function TransferSubCards(ByRef pwProgressWindow As RalleBex.ProgressWindow) As IxraVel.TransferStatus
        Try
            Dim iReturnValue As IxraVel.TransferStatus = IxraVel.TransferStatus.Successful

            Dim dbUser As New VM2_UserInfo
            dbUser._ConnectedDatabase = Me.MYSQLDB

            Application.DoEvents()
            ' getSubCards supplies the rows read below: primary_user_id, virtuemart_user_id,
            ' names, email, phones and user_external_id.
            Dim dtSubCards As DataTable = dbUser.getSubCards

            pwProgressWindow.ResetValues()
            pwProgressWindow.ProcessTask.Text = "Transfer Sub Cards"
            With pwProgressWindow.ProcessTaskProgressBar
                .Value = 0
                .Maximum = dtSubCards.Rows.Count
            End With

            pwProgressWindow.ProcessTaskProgress.Text = pwProgressWindow.ProcessTask.Text & " (" & pwProgressWindow.ProcessTaskProgressBar.Value & "/" & pwProgressWindow.ProcessTaskProgressBar.Maximum & ")"
            Application.DoEvents()

            For Each drUser In dtSubCards.Rows
                Dim nsSubcon As New com.netsuite.webservices.Contact
                ' Loads the primary user's record into dbUser before its NetSuite customer ID is
                ' looked up for the company reference.
                dbUser.Load("0", drUser("primary_user_id").ToString)

                pwProgressWindow.ProcessTaskProgress.Text = pwProgressWindow.ProcessTask.Text & " [" & drUser("virtuemart_user_id").ToString() & "]"
                Application.DoEvents()

                With nsSubcon
                    .firstName = drUser("first_name").ToString()
                    .lastName = drUser("last_name").ToString()
                    .company = New com.netsuite.webservices.RecordRef
                    ' GetCustomerExternalID returns the NetSuite internal ID stored locally for
                    ' the primary user. A zero or empty value is caught by the Val check below.
                    .company.internalId = dbUser.GetCustomerExternalID(drUser("primary_user_id").ToString, False)
                    .email = drUser("user_email").ToString
                    .phone = drUser("phone_1").ToString
                    .mobilePhone = drUser("phone_2").ToString
                    ' External ID is "SUBCONTACT_" plus the user ID left-padded to seven digits,
                    ' e.g. user 42 gives "SUBCONTACT_0000042". AddContactToNetsuite later splits
                    ' on "_" to get "0000042" back.
                    .externalId = "SUBCONTACT_" & Right("0000000" & drUser("virtuemart_user_id").ToString, 7)

                    ' A positive stored NetSuite ID makes this an update of an existing contact
                    ' instead of a search and add.
                    If (Val(drUser("user_external_id").ToString) > 0) Then
                        .internalId = drUser("user_external_id").ToString
                    End If
                End With

                ' Val of an empty or missing company ID is 0, so contacts without a transferred
                ' primary customer are logged and counted failed instead of being sent.
                If (Val(nsSubcon.company.internalId) = 0) Then
                    _LogErrors.AddGenericError(Nothing, "clsVM_to_NS_TransferCustomers", "TransferSubCards", ErrorSeverity.Warning,
                                           "Unable to transfer Subcontact " & nsSubcon.externalId & ", can't find primary customer " & drUser("primary_user_id").ToString & " in Netsuite.", "")
                    pwProgressWindow.Failed += 1
                Else
                    ' bAddresses True makes AddContactToNetsuite write the contact and company IDs
                    ' and the address IDs back to the website after a successful save.
                    Select Case AddContactToNetsuite(nsSubcon, drUser("virtuemart_user_id").ToString, True)
                        Case IxraVel.TransferStatus.Failed
                            iReturnValue = IxraVel.TransferStatus.Failed
                            pwProgressWindow.Failed += 1
                        Case Else
                            pwProgressWindow.Succeeded += 1
                    End Select
                End If

                ' Cancellation is checked after each row, so the current row is always finished
                ' before stopping.
                If (bolGlobalCancel) Then
                    Return IxraVel.TransferStatus.Cancelled
                End If
            Next

            Return iReturnValue

        Catch ex As Exception
            _LogErrors.AddGenericError(ex, "clsVM_to_NS_TransferCustomers", "TransferSubCards", ErrorSeverity.Warning,
                                    "Unhandled Error", "")
            Return IxraVel.TransferStatus.Failed
        End Try
    End Function

    ''' <summary>
    ''' Counts as a single step on the progress bar. It succeeds only if the update_child_addresses
    ''' stored procedure call returns True.
    ''' </summary>
    Protected Function UpdateChildAddresses(ByRef pwProgressWindow As RalleBex.ProgressWindow) As IxraVel.TransferStatus
        Try
            pwProgressWindow.ResetValues()
            pwProgressWindow.ProcessTask.Text = "Update Child Addresses"
            With pwProgressWindow.ProcessTaskProgressBar
                .Value = 0
                .Maximum = 1
            End With

            ' All child-address work happens inside the database procedure; this method only
            ' reports the outcome.
            If (Me.MYSQLDB.ExecuteSQL("CALL update_child_addresses")) Then
                pwProgressWindow.Succeeded += 1
                Return IxraVel.TransferStatus.Successful
            End If

            pwProgressWindow.Failed += 1
            _LogErrors.AddGenericError(Nothing, "clsVM_to_NS_TransferCustomers", "UpdateChildAddresses", ErrorSeverity.Critical,
                                           "Unable to update child addresses", "")
            Return IxraVel.TransferStatus.Failed

        Catch ex As Exception
            _LogErrors.AddGenericError(ex, "clsVM_to_NS_TransferCustomers", "TransferSubCards", ErrorSeverity.Warning,
                                    "Unhandled Error", "")
            Return IxraVel.TransferStatus.Failed
        End Try
    End Function

    Protected Overrides Function AddCustomer(drRow As DataRow, Optional bNewCard As Boolean = True) As Boolean
        Try
            Return False
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Builds a NetSuite customer from one website row and adds it, or updates it when a NetSuite
    ''' ID is already stored. It then writes the NetSuite IDs back to the website row and, for newly
    ''' added customers, creates a primary contact and attaches it with the primary role. Returns
    ''' True only when every one of those steps succeeds.
    ''' </summary>
    Public Function AddCustomerToNetsuite(drRow As DataRow) As Boolean
        Try
            ' Without a vendor country there is no reference for choosing the tax code below, so
            ' no customer is sent.
            If VALRALIA_OPTIONS.Transfers.vendor_country = "" Then
                _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.Warning,
                                       "Vendor Country has not been set, cannot transfer customers", "")
                Return False
            End If

            ' The vendor country is the home country. iVendorCountry starts equal to it and is
            ' overwritten by each address's country below, so the last address read decides the
            ' tax code.
            Dim iNZCountryID As Integer = getCountryID(VALRALIA_OPTIONS.Transfers.vendor_country)
            Dim iVendorCountry As Integer = iNZCountryID

            Dim iReturnValue As IxraVel.TransferStatus = IxraVel.TransferStatus.Successful
            Dim nsRecord As New com.netsuite.webservices.Customer
            Dim nsTable As New RalleBex.Tables.NetsuiteTables.NetsuiteCustomer
            nsTable._NetSuiteConnection = Me.NETSUITE_CONNECTION

            ' bPerson is True when neither the customer nor the contact NetSuite ID on the row is
            ' positive, e.g. 0 + 0 = 0. That selects the add path; any stored ID selects the
            ' update path.
            Dim bPerson As Boolean = (Val(drRow("ns_cust_external_id").ToString) + Val(drRow("ns_contact_external_id").ToString) <= 0)

            Dim searchRecord As New com.netsuite.webservices.CustomerSearch
            Dim iVMCustomerGroupID As Integer = VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetCustomerOpt.account_shoppergroup_id
            Dim sInvoiceDeliveryMethod As String = VALRALIA_OPTIONS.Accounting.Netsuite.getCustomerOpts.customer_invoice_delivery
            Dim iNSTaxCode As Integer = VALRALIA_OPTIONS.Accounting.Netsuite.getCustomerOpts.tax_code_id
            Dim arrNSTermCOD As List(Of Integer) = VALRALIA_OPTIONS.Accounting.Netsuite.getCustomerOpts.on_account_terms_id
            Dim dbUser As New VM2_UserInfo
            dbUser._ConnectedDatabase = Me.MYSQLDB

            With nsRecord
                ' A stored positive NetSuite ID is sent as internalId so the update targets the
                ' existing record.
                If Val(drRow("ns_cust_external_id").ToString.Trim) > 0 Then
                    .internalId = drRow("ns_cust_external_id").ToString
                End If
                ' External ID is the configured header plus top_user_id padded to seven digits,
                ' e.g. top user 42 gives header & "0000042". The reverse pass reads these last
                ' seven characters back.
                .externalId = VALRALIA_OPTIONS.Accounting.Netsuite.General.id_header & Right("0000000" & drRow("top_user_id").ToString, 7)
                ' Names longer than 32 characters are cut to 29 characters plus "...", giving
                ' exactly 32. A trimmed 40-character surname becomes its first 29 characters
                ' followed by "...".
                If drRow("last_name").ToString.Trim.Length > 32 Then
                    .lastName = drRow("last_name").ToString.Trim.Substring(0, 29) & "..."
                Else
                    .lastName = drRow("last_name").ToString.Trim
                End If
                If drRow("first_name").ToString.Trim.Trim.Length > 32 Then
                    .firstName = drRow("first_name").ToString.Trim.Substring(0, 29) & "..."
                Else
                    .firstName = drRow("first_name").ToString
                End If
                .phone = drRow("phone_1").ToString
                .altPhone = drRow("phone_2").ToString
                .fax = drRow("fax").ToString

                ' The category is referenced by external ID, which TransferIndustries sets to the
                ' website industry value.
                If (drRow("Industry").ToString.Trim.Length > 0) Then
                    .category = New com.netsuite.webservices.RecordRef
                    .category.externalId = drRow("Industry").ToString
                End If

                ' Each website address row becomes one NetSuite addressbook entry. AddToArray
                ' grows the array, and the entry at the upper bound (the one just appended) is
                ' then filled in.
                Dim drAddresses As DataTable = New VM2_UserInfo With {._ConnectedDatabase = MYSQLDB}.GetAddresses(drRow("top_user_id"))
                If Not IsNothing(drAddresses) Then
                    .addressbookList = New com.netsuite.webservices.CustomerAddressbookList
                    For Each drAddress In drAddresses.Rows
                        With .addressbookList
                            AddToArray(.addressbook, New com.netsuite.webservices.CustomerAddressbook)
                        End With
                        With .addressbookList.addressbook(.addressbookList.addressbook.GetUpperBound(0))
                            .addressbookAddress = New com.netsuite.webservices.Address
                            ' The "BT" row is the default billing address with a fixed label.
                            ' Other rows keep their own type name and start with the company as
                            ' addressee.
                            If drAddress("address_type").ToString.ToUpper = "BT" Then
                                .defaultBilling = True
                                .label = "Billing Address"
                            Else
                                .defaultBilling = False
                                .label = drAddress("address_type_name").ToString.Trim
                                .addressbookAddress.addressee = drAddress("company").ToString
                            End If
                            ' The Specified flags make the web service send defaultBilling and
                            ' defaultShipping. No entry is ever marked as default shipping.
                            .defaultBillingSpecified = True
                            .defaultShipping = False
                            .defaultShippingSpecified = True

                            With .addressbookAddress
                                ' With no company, the addressee is the person's name. For a new
                                ' customer (bPerson) the billing row also sets companyName from
                                ' title and name, or from the company when one is present.
                                If drAddress("company").ToString = "" Then
                                    .addressee = Trim(drAddress("first_name").ToString & " " & drAddress("last_name").ToString)
                                    If drAddress("address_type").ToString.ToUpper = "BT" And bPerson Then
                                        nsRecord.companyName = Trim(drAddress("title").ToString & " " & drAddress("first_name").ToString & " " & drAddress("last_name").ToString)
                                    End If
                                Else
                                    .addressee = drAddress("company").ToString
                                    If drAddress("address_type").ToString.ToUpper = "BT" And bPerson Then
                                        nsRecord.companyName = drAddress("company").ToString
                                    End If
                                End If
                                .attention = Trim(drAddress("first_name").ToString & " " & drAddress("last_name").ToString)
                                .addr1 = drAddress("address_1").ToString
                                .addr2 = drAddress("address_2").ToString

                                ' address_3 is read inside Try so a result set without that column
                                ' still produces an address.
                                Try
                                    .addr3 = drAddress("address_3").ToString
                                Catch ex As Exception
                                End Try
                                ' Empty address lines are closed up one step at a time. With addr1
                                ' "", addr2 "" and addr3 "12 Main St", the first step moves the
                                ' text to addr2 and the second moves it to addr1, leaving addr2
                                ' and addr3 empty.
                                If (.addr3.Trim.Length > 0 And .addr2.Trim.Length = 0) Then
                                    .addr2 = .addr3
                                    .addr3 = ""
                                End If
                                If (.addr2.Trim.Length > 0 And .addr1.Trim.Length = 0) Then
                                    .addr1 = .addr2
                                    .addr2 = ""
                                End If

                                ' The building name custom field is added only when the column
                                ' exists; a missing column is swallowed.
                                Try
                                    clCommon.AddToArray(.customFieldList, New com.netsuite.webservices.StringCustomFieldRef With {.scriptId = "custrecord_building_name", .value = drAddress("building_name").ToString})
                                Catch ex As Exception
                                End Try
                                ' custrecord_external_id carries the website
                                ' virtuemart_userinfo_id. The reverse transfer reads it to match
                                ' NetSuite addresses to website address rows.
                                Dim scEXTID As New com.netsuite.webservices.StringCustomFieldRef With {.scriptId = "custrecord_external_id", .value = drAddress("virtuemart_userinfo_id")}
                                clCommon.AddToArray(.customFieldList, scEXTID)
                                .addrPhone = drAddress("phone_1").ToString
                                .city = drAddress("city").ToString
                                .state = drAddress("state_name").ToString
                                .zip = drAddress("zip").ToString
                                ' countrySpecified is True only when the enum name returned by
                                ' getCountryID matches "_" plus the lower-cased country name
                                ' without spaces, e.g. "New Zealand" must give "_newzealand".
                                ' Otherwise the country is not sent. Lookup errors are swallowed.
                                Try
                                    .country = getCountryID(drAddress("country_name").ToString)
                                    iVendorCountry = .country
                                    .countrySpecified = (.country.ToString.ToLower.Trim = "_" & drAddress("country_name").ToString.Trim.Replace(" ", "").ToLower)
                                Catch ex As Exception
                                End Try
                            End With
                            ' Addresses that belong to a user other than the top user are labelled
                            ' with that person's full name and first address line, overriding the
                            ' labels set above.
                            If drAddress("virtuemart_user_id") <> drRow("top_user_id") Then
                                .label = drAddress("FullName").ToString.Trim & ", " & .addressbookAddress.addr1.Trim
                            End If
                        End With
                    Next
                End If

                ' The billing email address is preferred and user_email is the fallback. A missing
                ' column leaves email unset.
                Try
                    If (drRow("billing_email_address").ToString.Length > 0) Then
                        .email = drRow("billing_email_address").ToString
                    Else
                        .email = drRow("user_email").ToString
                    End If
                Catch ex As Exception
                End Try
            End With

            ' iAttempt counts retries shared by the add or update call below. It is reset before
            ' the contact attach further down.
            Dim iAttempt As Integer = 0
            Dim writeResponse As com.netsuite.webservices.WriteResponse

            ' Only new customers get invoice delivery, tax item, price level and the due-date
            ' offset field; updates send just the fields built above.
            If bPerson Then
                With nsRecord
                    .printTransactionsSpecified = False
                    .emailTransactionsSpecified = False
                    ' "P" prints, "E" emails and "B" does both. Any other value leaves both
                    ' Specified flags False, so NetSuite keeps its own defaults.
                    Select Case sInvoiceDeliveryMethod
                        Case "P"
                            .printTransactions = True
                            .printTransactionsSpecified = True
                            .emailTransactions = False
                            .emailTransactionsSpecified = True
                        Case "E"
                            .printTransactions = False
                            .printTransactionsSpecified = True
                            .emailTransactions = True
                            .emailTransactionsSpecified = True
                        Case "B"
                            .printTransactions = True
                            .printTransactionsSpecified = True
                            .emailTransactions = True
                            .emailTransactionsSpecified = True
                        Case Else

                    End Select

                    ' A customer whose last address is in the vendor country gets the configured
                    ' tax code. Any other country gets the NetSuite sales tax item found for a
                    ' rate of 0.
                    .taxItem = New com.netsuite.webservices.RecordRef
                    If (iVendorCountry = iNZCountryID) Then
                        .taxItem.internalId = iNSTaxCode
                    Else
                        Dim nsSalesTaxItem As com.netsuite.webservices.SalesTaxItem = getSalesTaxCodeByRate(0, Me.NETSUITE_CONNECTION)
                        .taxItem.internalId = nsSalesTaxItem.internalId
                    End If

                    ' A positive website shopper group ID is sent as the NetSuite price level
                    ' internal ID. The reverse pass maps price levels back through the shopper
                    ' group external_id.
                    Dim iShopperGroupID As Integer = dbUser.getShopperGroupID(drRow("virtuemart_user_id").ToString)
                    If (iShopperGroupID > 0) Then
                        .priceLevel = New com.netsuite.webservices.RecordRef With {.internalId = iShopperGroupID}
                    End If

                    ' custentity_oo_ea_duedateoffset is always sent as 0 for new customers.
                    Dim OBOffset As New com.netsuite.webservices.LongCustomFieldRef
                    OBOffset.scriptId = "custentity_oo_ea_duedateoffset"
                    OBOffset.value = 0

                    clCommon.AddToArray(.customFieldList, OBOffset)
                End With

' The label is the retry target. A failed call re-runs RunAdd after the error handler accepts the
' error.
LoopEnd:
                Try
                    writeResponse = Me.NETSUITE_CONNECTION.RunAdd(nsRecord)

                Catch ex As Exception
                    ' Retries run while iAttempt is at most 2 and HandleNetsuiteError does not
                    ' return NoHandle, so at most four calls are made (attempts 0 to 3). Because
                    ' Or does not short-circuit, the handler is consulted on every failure.
                    If (iAttempt > 2 Or clNSErrorHandler.HandleNetsuiteError(ex.Message) = RalleBex.clsNSErrorHandler.NetsuiteErrorHandling.NoHandle) Then
                        _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.Severe, "Unhandled Error", "")
                        writeResponse = Nothing
                    Else
                        iAttempt += 1
                        GoTo LoopEnd
                    End If
                End Try
            Else
                ' On update, replaceAll makes NetSuite replace the whole address book with the
                ' list built above instead of merging into it.
                nsRecord.addressbookList.replaceAll = True
UpdateLoopEnd:
                Try
                    writeResponse = Me.NETSUITE_CONNECTION.RunUpdate(nsRecord)
                Catch ex As Exception
                    If (iAttempt > 2 Or clNSErrorHandler.HandleNetsuiteError(ex.Message) = RalleBex.clsNSErrorHandler.NetsuiteErrorHandling.NoHandle) Then
                        _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.Severe, "Unhandled Error", "")
                        writeResponse = Nothing
                    Else
                        iAttempt += 1
                        GoTo UpdateLoopEnd
                    End If
                End Try
            End If

            ' writeResponse is Nothing when every retry failed, which falls through to Return
            ' False.
            If (Not IsNothing(writeResponse)) Then
                If writeResponse.status.isSuccess Then

                    'if we have transfered a customer record we must be sure to get the record from Netsuite to determine if it contains a primary contact reference
                    'if it does we will create a contact as the primary contact so that we can update the customer records primary billing contact upon transfer to the website
                    Dim nsCustomersMain As New RalleBex.Tables.NetsuiteTables.NetsuiteCustomer
                    nsCustomersMain._NetSuiteConnection = Me.NETSUITE_CONNECTION
                    Dim nsCustomerMain As com.netsuite.webservices.Customer
                    ' The saved customer is fetched back so its real internal ID, address IDs and
                    ' lastName can be used below.
                    nsCustomerMain = nsCustomersMain.getCustomer(writeResponse.baseRef)
                    Dim dbUserMain As New VM2_UserInfo With {._ConnectedDatabase = Me.MYSQLDB}
                    ' The website row is reloaded and its modified and created stamps reset before
                    ' Store, so this write-back is not picked up as a local change. The NetSuite
                    ' customer ID and address IDs are then saved on it.
                    dbUserMain.Load(drRow("virtuemart_userinfo_id"))
                    dbUserMain.modified_on = CDate("#12:00:00 am#")
                    dbUserMain.modified_by = 0
                    dbUserMain.created_by = 0
                    dbUserMain.Store()
                    dbUserMain.SetCustomerExternalID(nsCustomerMain.internalId, 0, False)
                    ' A failed address ID write-back marks the result Failed, but the contact
                    ' steps below still run.
                    If Not dbUserMain.SetAddressIDs(nsCustomerMain, Nothing) Then
                        _LogErrors.AddGenericError(Nothing, "clsVM_to_NS_TransferCustomers", "AddCustomerToNetsuite", ErrorSeverity.Severe,
                                           "Unable to set the Address id for user " & drRow("user_id").ToString & "", "")
                        iReturnValue = IxraVel.TransferStatus.Failed
                    End If

                    Dim bContactMade As Boolean = False
                    ' A non-empty lastName on the fetched customer means NetSuite holds it as an
                    ' individual, so no separate contact is created or attached.
                    If (Not IsNothing(nsCustomerMain.lastName)) Then
                        bContactMade = True
                    End If

                    ' Names are copied from the website row with the same 32-character limit used
                    ' above. Only the new contact built below reads them.
                    nsCustomerMain.lastName = drRow("last_name").ToString
                    If nsCustomerMain.lastName.Length > 32 Then
                        nsCustomerMain.lastName = nsCustomerMain.lastName.Substring(0, 29) & "..."
                    End If
                    nsCustomerMain.firstName = drRow("first_name").ToString
                    If nsCustomerMain.firstName.Length > 32 Then
                        nsCustomerMain.firstName = nsCustomerMain.firstName.Substring(0, 29) & "..."
                    End If
                    Dim contactMain As New com.netsuite.webservices.Contact
                    If Not bContactMade Then
                        contactMain.firstName = nsCustomerMain.firstName
                        contactMain.lastName = nsCustomerMain.lastName
                        With contactMain
                            .company = New com.netsuite.webservices.RecordRef With {.internalId = nsCustomerMain.internalId}
                            .email = drRow("user_email").ToString
                            .phone = drRow("phone_1").ToString
                            .mobilePhone = drRow("phone_2").ToString
                            .externalId = "SUBCONTACT_" & Right("0000000" & drRow("virtuemart_user_id").ToString, 7)
                        End With
                        ' The product of the trimmed name lengths is above 0 only when both names
                        ' are present, e.g. "Ann" with an empty surname gives 3 * 0 = 0 and the
                        ' contact is refused.
                        If contactMain.firstName.Trim.Length * contactMain.lastName.Trim.Length > 0 Then
                            iReturnValue = Me.AddContactToNetsuite(contactMain, drRow("user_id").ToString, False)
                        Else
                            _LogErrors.AddGenericError(Nothing, "clsVM_to_NS_TransferCustomers", "AddCustomerToNetsuite", ErrorSeverity.Warning,
                                                   "Unable to create a contact for user " & drRow("user_id").ToString & ", they don't have a first and/or last name", "")
                            iReturnValue = IxraVel.TransferStatus.Failed
                        End If
                    End If

                    ' The primary contact role is attached only for newly added customers whose
                    ' contact step succeeded and that were not stored as individuals.
                    If iReturnValue = IxraVel.TransferStatus.Successful And bPerson And Not bContactMade Then
                        Dim attachRecord As New com.netsuite.webservices.AttachContactReference
                        Dim attachTo As New com.netsuite.webservices.RecordRef 'The customer or vendor that you want to attach a contact to
                        attachTo.internalId = nsCustomerMain.internalId 'The ID of the customer or vendor that you want to attach a contact to
                        attachTo.type = com.netsuite.webservices.RecordType.customer 'The customer
                        attachTo.typeSpecified = True
                        attachRecord.attachTo = attachTo

                        ' The contact is referenced by the external ID it was just saved with, so
                        ' no second lookup of its internal ID is needed.
                        attachRecord.contact = New com.netsuite.webservices.RecordRef With {.externalId = contactMain.externalId, .type = com.netsuite.webservices.RecordType.contact, .typeSpecified = True}

                        attachRecord.contactRole = New com.netsuite.webservices.RecordRef
                        attachRecord.contactRole.internalId = -10 'The contact role ID, -10 is the primary role
                        attachRecord.contactRole.type = com.netsuite.webservices.RecordType.contactRole 'The contact role
                        attachRecord.contactRole.typeSpecified = True
                        'Attach the record to the customer or vendor
                        iAttempt = 0
                        ' Same retry rule as the add and update calls: give up after attempt 3 or
                        ' when the error handler returns NoHandle, and return False at once.
                        While True
                            Try
                                writeResponse = Me.NETSUITE_CONNECTION.RunAttach(attachRecord)
                                Exit While
                            Catch ex As Exception
                                If (iAttempt > 2 Or clNSErrorHandler.HandleNetsuiteError(ex.Message) = RalleBex.clsNSErrorHandler.NetsuiteErrorHandling.NoHandle) Then
                                    _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.Severe, "Unhandled Error", "")
                                    Return False
                                Else
                                    iAttempt += 1
                                End If
                            End Try
                        End While

                        ' A rejected attach logs each status detail with the website user ID and
                        ' marks the result Failed.
                        If (Not writeResponse.status.isSuccess) Then
                            For Each status In writeResponse.status.statusDetail
                                _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.Warning,
                                                       "Customer (Adding primary role): " & status.code & " - " & status.message, "VM User ID:  " & drRow("virtuemart_user_id").ToString)
                            Next
                            iReturnValue = IxraVel.TransferStatus.Failed
                        Else
                            Dim nsCustomers As New RalleBex.Tables.NetsuiteTables.NetsuiteCustomer
                            nsCustomers._NetSuiteConnection = Me.NETSUITE_CONNECTION
                        End If
                    End If
                    Return iReturnValue
                End If

                ' A NetSuite rejection of the add or update logs every status detail against the
                ' website user ID and returns False.
                For Each status In writeResponse.status.statusDetail
                    _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.Warning,
                                        status.code & " - " & status.message, "VM User ID:  " & drRow("virtuemart_user_id").ToString)
                Next
            End If
            Return False
        Catch ex As Exception
            _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.Warning,
                                       "Unhandled Error", "VMUser ID:  " & drRow("virtuemart_user_id").ToString)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Finds an existing NetSuite contact for clContact, then updates it, or adds it when none is
    ''' found. iUserID is the website user to write IDs back to when bAddresses is True. The search
    ''' order is: external ID, then the same email on a customer contact, then (only when bAddresses
    ''' is False) the primary-role contact of the company.
    ''' </summary>
    Public Function AddContactToNetsuite(clContact As com.netsuite.webservices.Contact, iUserID As Integer, bAddresses As Boolean) As IxraVel.TransferStatus
        Try
            Dim iReturnValue As IxraVel.TransferStatus = IxraVel.TransferStatus.Successful

            Dim iMYSQLUserInfoID As Integer = 0
            ' The first search looks for an exact external ID match such as "SUBCONTACT_0000042".
            Dim searchCont As New com.netsuite.webservices.ContactSearchBasic
            searchCont.externalId = New com.netsuite.webservices.SearchMultiSelectField
            searchCont.externalId.operator = com.netsuite.webservices.SearchMultiSelectFieldOperator.anyOf
            searchCont.externalId.operatorSpecified = True
            Dim recExtId As New com.netsuite.webservices.RecordRef
            recExtId.externalId = clContact.externalId
            searchCont.externalId.searchValue = {recExtId}

            Dim nsContact As New RalleBex.Tables.NetsuiteTables.NetsuiteContact
            nsContact._NetSuiteConnection = Me.NETSUITE_CONNECTION

            Dim foundContact As com.netsuite.webservices.Contact = nsContact.getContactItem(searchCont)
            If Not IsNothing(foundContact) Then
                clContact.internalId = foundContact.internalId
            Else
                ' The second search drops the external ID and looks for a customer contact with
                ' the same trimmed email.
                searchCont.externalId = Nothing
                searchCont.email = New com.netsuite.webservices.SearchStringField
                searchCont.email.searchValue = clContact.email.Trim
                searchCont.email.operator = com.netsuite.webservices.SearchStringFieldOperator.[is]
                searchCont.email.operatorSpecified = True

                searchCont.type = New com.netsuite.webservices.SearchEnumMultiSelectField
                searchCont.type.operator = com.netsuite.webservices.SearchEnumMultiSelectFieldOperator.anyOf
                searchCont.type.operatorSpecified = True
                searchCont.type.searchValue = {"_customer"}

                foundContact = nsContact.getContactItem(searchCont)
                If Not IsNothing(foundContact) Then
                    clContact.internalId = foundContact.internalId
                Else
                    If Not bAddresses Then
                        ' A company ID of 0 means there is no customer to attach to, so the
                        ' contact is neither searched by role nor added.
                        If clContact.company.internalId = 0 Then
                            _LogErrors.AddGenericError(Nothing, "clsVM_to_NS_TransferCustomers", "AddContactToNetsuite", ErrorSeverity.Warning,
                                           "Can't add Contact, " & clContact.externalId & " to Netsuite.  No company value is specified.", "")
                            Return IxraVel.TransferStatus.Failed
                        Else

                            ' The third search finds the contact already holding the primary role
                            ' on this customer. A match reuses it instead of creating a second
                            ' primary contact.
                            Dim roleRef As New com.netsuite.webservices.RecordRef
                            searchCont = New com.netsuite.webservices.ContactSearchBasic
                            searchCont.contactRole = New com.netsuite.webservices.SearchMultiSelectField
                            searchCont.contactRole.operator = com.netsuite.webservices.SearchMultiSelectFieldOperator.anyOf
                            searchCont.contactRole.operatorSpecified = True

                            roleRef.internalId = -10 'The contact role ID. -10 is the Primary contact role
                            roleRef.type = com.netsuite.webservices.RecordType.contactRole 'The contact role
                            roleRef.typeSpecified = True

                            searchCont.contactRole.searchValue = {roleRef}

                            searchCont.company = New com.netsuite.webservices.SearchMultiSelectField
                            searchCont.company.operator = com.netsuite.webservices.SearchMultiSelectFieldOperator.anyOf
                            searchCont.company.operatorSpecified = True
                            recExtId = New com.netsuite.webservices.RecordRef
                            recExtId.type = com.netsuite.webservices.RecordType.customer
                            recExtId.typeSpecified = True
                            recExtId.internalId = clContact.company.internalId

                            searchCont.company.searchValue = {recExtId}

                            foundContact = nsContact.getContactItem(searchCont)
                            If Not IsNothing(foundContact) Then
                                clContact.internalId = foundContact.internalId
                            End If
                        End If
                    End If
                End If
            End If

            Dim bCreateNewContact As Boolean = False
            ' Any search that found a contact has filled internalId. Only when all searches
            ' missed, and no ID came in on clContact, is a new contact added.
            If IsNothing(clContact.internalId) Then
                bCreateNewContact = True
            End If

            Dim dbUser As New VM2_UserInfo
            dbUser._ConnectedDatabase = Me.MYSQLDB
            Try
                ' A company reference equal to the contact's own ID is dropped. The Try absorbs
                ' the error when company is Nothing.
                If clContact.company.internalId = clContact.internalId Then
                    clContact.company = Nothing
                End If
            Catch ex As Exception

            End Try

            Dim iAttempt As Integer = 0
            Dim writeResponse As com.netsuite.webservices.WriteResponse = Nothing
            ' Add or update with the shared retry rule: up to four calls. The method returns
            ' Failed once attempt 3 fails or the error handler returns NoHandle.
            While True
                If (bCreateNewContact) Then
                    Try
                        writeResponse = nsContact._NetSuiteConnection.RunAdd(clContact)
                        Exit While
                    Catch ex As Exception
                        If (iAttempt > 2 Or clNSErrorHandler.HandleNetsuiteError(ex.Message) = RalleBex.clsNSErrorHandler.NetsuiteErrorHandling.NoHandle) Then
                            _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.Severe, "Unhandled Error", "")
                            Return IxraVel.TransferStatus.Failed
                        Else
                            iAttempt += 1
                        End If
                    End Try
                Else
                    Try
                        writeResponse = nsContact._NetSuiteConnection.RunUpdate(clContact)
                        Exit While
                    Catch ex As Exception
                        If (iAttempt > 2 Or clNSErrorHandler.HandleNetsuiteError(ex.Message) = RalleBex.clsNSErrorHandler.NetsuiteErrorHandling.NoHandle) Then
                            _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.Severe, "Unhandled Error", "")
                            Return IxraVel.TransferStatus.Failed
                        Else
                            iAttempt += 1
                        End If
                    End Try
                End If
            End While

            If writeResponse.status.isSuccess Then
                ' For sub-card contacts the saved contact is fetched back to get its company and
                ' internal IDs. The website row is loaded with a userinfo ID of 0 and iUserID,
                ' stamps reset and stored, then the NetSuite IDs and addresses are written to it.
                If (bAddresses) Then
                    Dim nsContactRef As New com.netsuite.webservices.RecordRef
                    nsContactRef.internalId = CType(writeResponse.baseRef, com.netsuite.webservices.RecordRef).internalId
                    nsContactRef.type = com.netsuite.webservices.RecordType.contact
                    nsContactRef.typeSpecified = True
                    foundContact = nsContact.getItem(nsContactRef)
                    If Not IsNothing(foundContact) Then
                        Dim dbMainUser As New VM2_UserInfo With {._ConnectedDatabase = Me.MYSQLDB}
                        dbMainUser.Load(iMYSQLUserInfoID, iUserID)
                        dbMainUser.modified_on = CDate("#12:00:00 am#")
                        dbMainUser.modified_by = 0
                        dbMainUser.created_by = 0
                        dbMainUser.Store()
                        dbMainUser.SetCustomerExternalID(foundContact.company.internalId, foundContact.internalId, True)
                        dbMainUser.SetAddressIDs(Nothing, foundContact)
                    End If
                End If
                ' The modified flags are reset for the user ID cut from the external ID, e.g.
                ' "SUBCONTACT_0000042" split on "_" gives "0000042".
                dbUser.ResetModifiedFlags(0, clContact.externalId.Split("_")(1))
                Return IxraVel.TransferStatus.Successful
            End If

            ' Only the first status detail message goes into the log for a rejected contact.
            _LogErrors.AddGenericError(Nothing, "clsVM_to_NS_TransferCustomers", "AddContactToNetsuite.Update()", ErrorSeverity.Warning, "Error adding Contact to Netsuite: " & writeResponse.status.statusDetail(0).message, "External ID:" & clContact.externalId)

            iReturnValue = IxraVel.TransferStatus.Failed
            Return iReturnValue
        Catch ex As Exception
            _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.Warning, "Unhandled Error", "")
            Return IxraVel.TransferStatus.Failed
        End Try
    End Function

    ''' <summary>
    ''' Sends website industry values that have no NetSuite ID yet (external_id = 0) to NetSuite as
    ''' customer categories. An existing category with the same external ID is reused; otherwise a
    ''' new one is created. The resulting NetSuite internal ID is then stored on the website value.
    ''' </summary>
    Public Function TransferIndustries(ByRef pwProgressWindow As RalleBex.ProgressWindow) As IxraVel.TransferStatus
        Try
            pwProgressWindow.Reset()
            pwProgressWindow.ProcessTask.Text = "Transferring Customer Categories"

            Dim iVMIndustryUserField As Integer = VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetCustomerOpt.industry_id

            Dim tblWebsiteIndustries As New VM2_VMUserFieldValue
            tblWebsiteIndustries._ConnectedDatabase = MYSQLDB

            ' Rows are taken only for the configured industry user field. An empty result means
            ' all values are already linked and the method returns Successful.
            Dim dtIndustries As DataTable = tblWebsiteIndustries.GetDataRecords("WHERE virtuemart_userfield_id = " & iVMIndustryUserField & " AND external_id = 0")
            If dtIndustries.Rows.Count = 0 Then
                Return IxraVel.TransferStatus.Successful
            End If

            Dim nsTable As New RalleBex.Tables.NetsuiteTables.NetsuiteCustomerCategory
            nsTable._NetSuiteConnection = Me.NETSUITE_CONNECTION
            Dim nsSearch As New com.netsuite.webservices.CustomerCategorySearchBasic
            nsSearch.isInactive = New com.netsuite.webservices.SearchBooleanField
            nsSearch.isInactive.searchValue = False
            nsSearch.isInactive.searchValueSpecified = True

            Dim iReturnValue As IxraVel.TransferStatus = IxraVel.TransferStatus.Successful

            With pwProgressWindow.ProcessTaskProgressBar
                .Value = 0
                .Maximum = dtIndustries.Rows.Count
            End With
            pwProgressWindow.ProcessTaskProgress.Text = pwProgressWindow.ProcessTask.Text & " (" & pwProgressWindow.ProcessTaskProgressBar.Value & "/" & pwProgressWindow.ProcessTaskProgressBar.Maximum & ")"

            Application.DoEvents()

            ' Active categories are fetched once before the loop. A Nothing result is treated as
            ' an empty list, so every row then goes down the add branch.
            Dim nsListToCheck As List(Of com.netsuite.webservices.CustomerCategory) = nsTable.getCustomerCategories(nsSearch)
            For Each drIndustry In dtIndustries.Rows
                Dim bFoundItem As Boolean = False
                Dim iFoundID As Integer = 0
                For Each nsCategory In If(nsListToCheck, New List(Of com.netsuite.webservices.CustomerCategory))
                    ' The external ID must be the fieldvalue itself, as a category added below
                    ' takes it and a customer names its category by it.
                    If nsCategory.externalId = drIndustry("fieldvalue").ToString Then
                        bFoundItem = True
                        iFoundID = nsCategory.internalId
                        ' A matched category is counted as Skipped here, and also as Succeeded or
                        ' Failed once its ID is stored below.
                        pwProgressWindow.Skipped += 1
                        Exit For
                    End If
                Next
                If Not bFoundItem Then
                    Dim nsCategoryToAdd As New com.netsuite.webservices.CustomerCategory

                    With nsCategoryToAdd
                        ' New categories take the industry value as external ID and its title as
                        ' name. Titles over 31 characters become the first 28 plus "...", 31 in
                        ' all.
                        .externalId = drIndustry("fieldvalue").ToString
                        .name = drIndustry("fieldtitle").ToString.Trim
                        If .name.Length > 31 Then
                            .name = Left(.name, 28) & "..."
                        End If
                        .isInactive = False
                        .isInactiveSpecified = True
                    End With

                    Dim iAttempt As Integer = 0
                    Dim writeResponse As com.netsuite.webservices.WriteResponse = Nothing
                    While True
                        Try
                            writeResponse = nsTable._NetSuiteConnection.RunAdd(nsCategoryToAdd)
                            Exit While
                        Catch ex As Exception
                            If (iAttempt > 2 Or clNSErrorHandler.HandleNetsuiteError(ex.Message) = RalleBex.clsNSErrorHandler.NetsuiteErrorHandling.NoHandle) Then
                                _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.Severe, "Unhandled Error", "")
                                Return IxraVel.TransferStatus.Failed
                            Else
                                iAttempt += 1
                            End If
                        End Try
                    End While

                    If (writeResponse.status.isSuccess) Then
                        ' The internal ID returned by NetSuite is saved on the website value, so
                        ' later runs no longer select it.
                        If (Not tblWebsiteIndustries.setExternalID(drIndustry("virtuemart_userfield_value_id").ToString, CType(writeResponse.baseRef, com.netsuite.webservices.RecordRef).internalId)) Then
                            pwProgressWindow.Failed += 1
                            _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.Warning,
                                                   "Unable to transfer Category " & drIndustry("fieldvalue").ToString & ", Couldn't set the external_id in the website (1)",
                                                   "Web Cat ID: " & drIndustry("fieldvalue").ToString)
                            iReturnValue = IxraVel.TransferStatus.Failed
                        Else
                            pwProgressWindow.Succeeded += 1
                        End If
                    Else
                        For Each status In writeResponse.status.statusDetail
                            _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.Warning,
                                                   "Unable to transfer Category " & drIndustry("fieldvalue").ToString & ", " & status.code & ": " & status.message,
                                                   "Web Cat ID: " & drIndustry("fieldvalue").ToString)
                        Next
                        iReturnValue = IxraVel.TransferStatus.Failed
                    End If
                Else
                    ' A matched category only needs its existing internal ID stored on the website
                    ' value; nothing is sent to NetSuite.
                    If (tblWebsiteIndustries.setExternalID(drIndustry("virtuemart_userfield_value_id").ToString, iFoundID)) Then
                        pwProgressWindow.Succeeded += 1
                    Else
                        pwProgressWindow.Failed += 1
                        _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.Warning,
                                                   "Unable to transfer Category " & drIndustry("fieldvalue").ToString & ", Couldn't set the external_id in the website (2)",
                                                   "Web Cat ID: " & drIndustry("fieldvalue").ToString)
                    End If
                End If
                Application.DoEvents()
            Next
            pwProgressWindow.ProcessTaskProgress.Text = "Done"
            Return iReturnValue
        Catch ex As Exception
            _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.Warning, "Unhandled Error", "")
            Return IxraVel.TransferStatus.Failed
        End Try
    End Function
#End Region

#Region "Transfer Netsuite Customers to Website"

    ''' <summary>
    ''' Pulls customers from the configured NetSuite saved search and creates or updates each one on
    ''' the website. It then refreshes sub-card pricing. A failed customer marks the run Failed but
    ''' the loop goes on.
    ''' </summary>
    Public Overridable Function RunCustomersToWebsite(ByRef pwProgressWindow As RalleBex.ProgressWindow, ByRef FormProgressBar As ProgressBar, ByRef lblStatusLabel As ToolStripStatusLabel) As IxraVel.TransferStatus
        Dim iReturnValue As IxraVel.TransferStatus = IxraVel.TransferStatus.Successful
        Try
            Dim iCustomerSavedSearch As Integer = VALRALIA_OPTIONS.Accounting.Netsuite.getCustomerOpts.customer_saved_search_id
            ' A saved search ID of 0 means none is configured, and there is nothing to read
            ' customers from.
            If iCustomerSavedSearch = 0 Then
                _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.Warning,
                                           "Customer Saved Search has not been specified, can't transfer customers", "")
                Return IxraVel.TransferStatus.Failed
            End If

            Dim connMYSQLConnection As New RalleBex.Common.clsMYSQLNetConnection
            Dim nsCustomerTable As New RalleBex.Tables.NetsuiteTables.NetsuiteCustomer
            nsCustomerTable._NetSuiteConnection = Me.NETSUITE_CONNECTION
            Dim nsCustomerFields As New DataTable
            Dim arrCustomers As com.netsuite.webservices.SearchRow()
            Dim nsCustomer_Search As New com.netsuite.webservices.CustomerSearchAdvanced

            connMYSQLConnection.BindDB(Me.MYSQLDB)
            Me.DatabaseCustomerRecord._ConnectedDatabase = Me.MYSQLDB

            nsCustomer_Search.savedSearchId = iCustomerSavedSearch

            pwProgressWindow.Reset()
            pwProgressWindow.ProcessName.Text = "Transferring Netsuite Customers to Website"
            pwProgressWindow.ProcessTask.Text = "Getting Customers from Netsuite"
            Application.DoEvents()
            ' The saved search returns search rows only. AddNetsuiteCustomerToWebsite loads each
            ' full customer by internal ID.
            arrCustomers = nsCustomerTable.getCustomersFromSavedSearch(nsCustomer_Search)

            If arrCustomers Is Nothing Then
                _LogErrors.AddGenericError(Nothing, "clsVM_to_NS_TransferCustomers", "RunCustomersToWebsite", ErrorSeverity.Warning,
                                           "Unable to retrieve list of customers from Netsuite?", "")
                Return IxraVel.TransferStatus.Failed
            End If

            If (bolGlobalCancel) Then
                Return IxraVel.TransferStatus.Failed
            End If

            If (arrCustomers.Count > 0) Then
                pwProgressWindow.ProcessTask.Text = "Loading list of customers from Netsuite, please wait"
                Application.DoEvents()
                Dim nsRecord As New RalleBex.Tables.NetsuiteTables.NetsuiteCustomer
                nsRecord._NetSuiteConnection = Me.NETSUITE_CONNECTION

                If (bolGlobalCancel) Then
                    Return IxraVel.TransferStatus.Cancelled
                End If

                With pwProgressWindow.ProcessTaskProgressBar
                    .Value = 0
                    .Maximum = arrCustomers.Count
                End With

                pwProgressWindow.ProcessTaskProgress.Text = pwProgressWindow.ProcessTask.Text & " (" & pwProgressWindow.ProcessTaskProgressBar.Value & "/" & pwProgressWindow.ProcessTaskProgressBar.Maximum & ")"

                Application.DoEvents()
                For Each nsCustomer As com.netsuite.webservices.CustomerSearchRow In arrCustomers
                    Application.DoEvents()
                    If (bolGlobalCancel) Then
                        Return IxraVel.TransferStatus.Cancelled
                    End If

                    ' Customers whose entity ID contains "**" are counted as skipped and never
                    ' sent to the website.
                    If nsCustomer.basic.entityId(0).searchValue.IndexOf("**") < 0 Then
                        If (Me.AddNetsuiteCustomerToWebsite(nsCustomer)) Then
                            pwProgressWindow.Succeeded += 1
                        Else
                            iReturnValue = IxraVel.TransferStatus.Failed
                            pwProgressWindow.Failed += 1
                        End If
                    Else
                        pwProgressWindow.Skipped += 1
                    End If
                    Application.DoEvents()
                Next

            End If

            ' Sub-card pricing is recalculated after the loop even when some customers failed or
            ' none were returned. Failure here overrides the loop result with Failed.
            Dim vmUserGroup As New VM2_VMUser_Shopper_Group
            vmUserGroup._ConnectedDatabase = Me.MYSQLDB

            If Not vmUserGroup.SetSubCardPricing Then
                _LogErrors.AddGenericError(Nothing, "clsVM_to_NS_TransferCustomers", "SubCardSync", ErrorSeverity.Warning, "Unhandled Error", "")
                Return IxraVel.TransferStatus.Failed
            End If

            Return iReturnValue
        Catch ex As Exception
            _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.Warning, "Unhandled Error", "")
            Return IxraVel.TransferStatus.Failed
        End Try
    End Function

    ''' <summary>
    ''' Creates or updates one website account from a NetSuite customer: login user, VirtueMart user
    ''' and group map, shopper group, account-customer flag and addresses. It writes the website ID
    ''' back to NetSuite as external ID and removes website addresses NetSuite no longer holds. Hard
    ''' errors return False. Non-fatal store failures let the method finish but still return False.
    ''' </summary>
    Protected Function AddNetsuiteCustomerToWebsite(nsPartialCustomer As com.netsuite.webservices.CustomerSearchRow) As Boolean
        Try

            Dim arrCODTermIDs As List(Of Integer) = VALRALIA_OPTIONS.Accounting.Netsuite.getCustomerOpts.on_account_terms_id
            Dim iVMIndustryUserField As Integer = VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetCustomerOpt.industry_id
            Dim iVMCUstomerGroup As Integer = VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetCustomerOpt.industry_id
            Dim iShopperGroup As Integer = VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetCustomerOpt.shopper_group_id


            Dim bCreditCardsUsed As Boolean = True
            Dim dbUser As New VM2_UserInfo
            dbUser._ConnectedDatabase = Me.MYSQLDB

            Dim nContact As New RalleBex.Tables.NetsuiteTables.NetsuiteContact
            nContact._NetSuiteConnection = Me.NETSUITE_CONNECTION

            Dim dbStates As New VM2_States
            dbStates._ConnectedDatabase = Me.MYSQLDB

            Dim dbCountries As New VM2_Countries
            dbCountries._ConnectedDatabase = Me.MYSQLDB

            'Netsuite Processing

            If nsPartialCustomer.basic.entityId(0).searchValue.IndexOf("*") > 0 Then
                Return True
            End If

            ' A shopper group is required because every new website user is mapped into it.
            If iShopperGroup <= 0 Then
                _LogErrors.AddGenericError(Nothing, "clsVM_to_NS_TransferCustomers", "RunCustomersToWebsite", ErrorSeverity.Warning, "Customer Website Group not set, cannot send customers to website", "")
                Return False
            End If

            Dim nsCustomers As New RalleBex.Tables.NetsuiteTables.NetsuiteCustomer
            nsCustomers._NetSuiteConnection = Me.NETSUITE_CONNECTION
            Dim nsCustomerRef As New com.netsuite.webservices.RecordRef

            nsCustomerRef.internalId = nsPartialCustomer.basic.internalId(0).searchValue.internalId
            nsCustomerRef.type = com.netsuite.webservices.RecordType.customer
            nsCustomerRef.typeSpecified = True

            ' The full customer record is loaded so that address book, custom fields, price level,
            ' terms and credit hold are available.
            Dim nsCustomer As com.netsuite.webservices.Customer = nsCustomers.getCustomer(nsCustomerRef)
            If (IsNothing(nsCustomer)) Then
                _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.Warning,
                    "Unable to load customer from Netsuite", "Internet ID: " & nsCustomerRef.internalId)
                Return False
            End If

            If (IsNothing(nsCustomer.addressbookList)) Then
                _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.Warning,
                    "Unable to load find any addresses for customer from Netsuite", "Internet ID: " & nsCustomerRef.internalId)
                Return False
            End If

            'Goal gather the website user ID
            Application.DoEvents()

            Dim conSearch = New com.netsuite.webservices.ContactSearchBasic
            conSearch.company = New com.netsuite.webservices.SearchMultiSelectField
            Dim iPrimaryWebUserContactID As Integer = 0
            ' The primary website user is a select custom field holding a contact internal ID. The
            ' loop stops at the first match, and a customer without it is rejected.
            For Each customField As com.netsuite.webservices.CustomFieldRef In nsCustomer.customFieldList
                If customField.scriptId = "custentity_primary_website_user" Then
                    iPrimaryWebUserContactID = Val(DirectCast(customField, com.netsuite.webservices.SelectCustomFieldRef).value.internalId)
                    Exit For
                End If
            Next

            If iPrimaryWebUserContactID = 0 Then
                _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.Warning,
                  "Customer (" & nsCustomer.companyName & ") does not have a primary website user setup",
                  "ID: " & nsCustomer.internalId)
                Return False
            End If

            Dim nsPrimaryWebUser As com.netsuite.webservices.Contact = nContact.getItem(New com.netsuite.webservices.RecordRef With {.internalId = iPrimaryWebUserContactID, .type = com.netsuite.webservices.RecordType.contact, .typeSpecified = True})

            Application.DoEvents()

            ' Email becomes the login name of new accounts and is used to look up existing ones,
            ' so it is required.
            If (IsNothing(nsCustomer.email)) Then
                _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.Warning,
                    "Customer (" & nsCustomer.companyName & ") must have an email address",
                    "ID: " & nsCustomer.internalId)
                Return False
            End If
            Dim sPW As String = ""
            ' A new login gets a random password of 16 random bytes written as two uppercase hex
            ' digits each, 32 characters in all; a byte of 10 is written "0A".
            Using rngPassword As RandomNumberGenerator = RandomNumberGenerator.Create()
                Dim bytes(15) As Byte
                rngPassword.GetBytes(bytes)

                ' Create a new Stringbuilder to collect the bytes
                ' and create a string.
                Dim sBuilder As New StringBuilder()

                ' Loop through each random byte
                ' and format each one as a hexadecimal string.
                For i As Integer = 0 To bytes.Length - 1
                    sBuilder.Append(bytes(i).ToString("X2"))
                Next

                sPW = sBuilder.ToString()
            End Using

            ' The website user is looked up by NetSuite customer ID and lower-cased, trimmed
            ' email. A result of 0 means no website account exists yet.
            Dim iVMUserID As Integer = dbUser.getUserID(VM2_UserInfo.AddressType.CustomerDetails, nsCustomer.internalId, nsCustomer.email.ToLower.Trim, 0)

            If (IsNothing(nsPrimaryWebUser)) Then
                _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.Warning,
                    "Invalid/missing primary user on account for user (" & nsCustomer.companyName & ")",
                    "InternalID: " & nsCustomer.internalId)
                Return False
            Else
                ' The contact's external ID ends in the padded website user ID, e.g.
                ' "SUBCONTACT_0000042" gives 42. Right on Nothing gives "", and Val of that is 0,
                ' which falls back to the looked-up user.
                Dim dWebUserID As Double = Val(Right(nsPrimaryWebUser.externalId, 7))
                If dWebUserID = 0 Then
                    dWebUserID = iVMUserID
                End If

                ' When NetSuite names a different primary user, that user becomes the account and
                ' the website hierarchy is rearranged. Only a Failed result aborts; Cancelled
                ' carries on.
                If dWebUserID <> iVMUserID Then
                    iVMUserID = dWebUserID
                    If (UpdateWebsitePrimaryUser(dWebUserID, nsCustomer) = IxraVel.TransferStatus.Failed) Then
                        _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.Warning,
                                    "Unable to update the primary user on account for user (" & nsCustomer.companyName & ")",
                                    "InternalID: " & nsCustomer.internalId)
                        Return False
                    End If
                End If
            End If

            Application.DoEvents()

            Dim clUser As New JoomlaUser
            With clUser
                ._ConnectedDatabase = Me.MYSQLDB
                .id = iVMUserID
                ' For a new login the email is both username and email, the random password is set
                ' with requireReset = 1, and the name comes from the customer if it is a person or
                ' from the primary contact otherwise.
                If .id = 0 Then
                    .username = nsCustomer.email.ToLower.Trim
                    .password = sPW
                    .requireReset = 1
                    If nsCustomer.isPerson Then
                        .name = Trim(nsCustomer.firstName & " " & nsCustomer.lastName)
                    Else
                        .name = Trim(nsPrimaryWebUser.firstName & " " & nsPrimaryWebUser.lastName)
                    End If
                    .email = .username
                    .ns_cust_external_id = nsCustomer.internalId
                Else
                    ' An existing login is reloaded and keeps its data. The name is filled only
                    ' when it is blank.
                    .Load(CStr(.id))
                    If (.name.Trim = "") Then
                        If nsCustomer.isPerson Then
                            .name = Trim(nsCustomer.firstName & " " & nsCustomer.lastName)
                        Else
                            .name = Trim(nsPrimaryWebUser.firstName & " " & nsPrimaryWebUser.lastName)
                        End If
                    End If
                    Dim sVMIndustryFieldValue As String = ""
                    For Each customField As com.netsuite.webservices.CustomFieldRef In nsCustomer.customFieldList
                        If (customField.scriptId = "") Then
                        End If
                    Next
                End If

                If Not .Store() Then
                    _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.Warning,
                                    "Unable to add the user account for user (" & nsCustomer.companyName & ")",
                                    "InternalID: " & nsCustomer.internalId)

                    Return False
                End If
            End With
            Application.DoEvents()
            ' A new login also needs a VirtueMart user row with shopper permissions. The same
            ' random string is stored as customer_number.
            If iVMUserID = 0 Then
                'Check if the VM User record exists when the login record doesn't
                Dim vmUser As New VM2_VMUser
                vmUser._ConnectedDatabase = Me.MYSQLDB
                vmUser.virtuemart_user_id = clUser.id
                vmUser.customer_number = sPW
                vmUser.perms = "shopper"
                vmUser.created_on = Now()
                vmUser.modified_on = Nothing

                ' A failed VirtueMart user store is logged and makes the final result False
                ' without stopping the rest of the update.
                If Not vmUser.Store() Then
                    _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.Warning,
                                    "Unable to add the vm user record for user (" & nsCustomer.companyName & ")",
                                    "InternalID: " & nsCustomer.internalId & ")")
                    bCreditCardsUsed = False
                Else
                    ' The new user is mapped to the configured group. Failure here returns False
                    ' at once, since the login would exist without a group.
                    Dim vmGroupMap As New VM2_User_Group_Map
                    vmGroupMap._ConnectedDatabase = Me.MYSQLDB
                    vmGroupMap.user_id = clUser.id
                    vmGroupMap.group_id = iShopperGroup
                    If Not vmGroupMap.Store(False) Then
                        _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.Warning,
                                                       "Unable to create user mapping in the website, user was created but is not in a group for user (" & nsCustomer.companyName & ")",
                                                       "InternalID: " & nsCustomer.internalId)
                        Return False
                    End If
                End If
            End If

            Application.DoEvents()

            ' The NetSuite price level is matched to a website shopper group through that group's
            ' external_id.
            If Not IsNothing(nsCustomer.priceLevel) Then
                Dim dbShopperGroup As New VM2_Shopper_Group
                dbShopperGroup._ConnectedDatabase = Me.MYSQLDB

                Dim ddUsersGroup As New VM2_VMUser_Shopper_Group
                With ddUsersGroup
                    ._ConnectedDatabase = Me.MYSQLDB
                    .virtuemart_user_id = clUser.id
                    .virtuemart_shoppergroup_id = dbShopperGroup.GetIDByField(nsCustomer.priceLevel.internalId, "external_id")
                    ' Reusing the user's primary group row ID makes Store replace the existing
                    ' primary group instead of adding another row.
                    .id = ddUsersGroup.getPrimaryGroupID(clUser.id)

                    ' No matching shopper group means the price level is not mirrored, so
                    ' NetSuite-based pricing is removed from the user.
                    If .virtuemart_shoppergroup_id = 0 Then
                        ddUsersGroup.RemoveNSPricing(clUser.id)
                    Else
                        If Not .Store() Then
                            _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.Warning,
                                                           "Unable to add the shopper group for user (" & nsCustomer.companyName & ")",
                                                           "InternalID: " & nsCustomer.internalId)
                            bCreditCardsUsed = False
                        End If
                    End If
                End With

            End If
            Application.DoEvents()

            Dim bPutOnStop As Boolean = False
            ' A customer whose credit hold override is on is never flagged as an account customer,
            ' whatever its terms.
            If nsCustomer.creditHoldOverride = com.netsuite.webservices.CustomerCreditHoldOverride._on Then
                bPutOnStop = True
            End If

            ' Otherwise the user is an account customer only when its NetSuite terms ID is in the
            ' configured on-account terms list. A customer with no terms is not one.
            If Not IsNothing(nsCustomer.terms) And Not bPutOnStop Then
                dbUser.SetAccountCustomer(clUser.id, arrCODTermIDs.Contains(nsCustomer.terms.internalId))
            Else
                dbUser.SetAccountCustomer(clUser.id, False)
            End If
            Application.DoEvents()
            ' A minimal update sends only the new external ID and clears custentity_modified,
            ' leaving the other NetSuite fields as they are.
            Dim nsCUstomerUpdate As New com.netsuite.webservices.Customer
            nsCUstomerUpdate.internalId = nsCustomer.internalId
            ' External ID is the header plus the website user ID padded to seven digits. The
            ' address clean-up below and later runs read the last seven characters back.
            nsCUstomerUpdate.externalId = VALRALIA_OPTIONS.Accounting.Current.General.id_header & Right("0000000" & clUser.id, 7)
            Dim bool As New com.netsuite.webservices.BooleanCustomFieldRef
            bool.scriptId = "custentity_modified"
            bool.value = False
            clCommon.AddToArray(nsCUstomerUpdate.customFieldList, bool)
            Application.DoEvents()

            Dim writeResponse As com.netsuite.webservices.WriteResponse = Nothing
            Dim iAttempt As Integer = 0
            ' Same retry rule as the other NetSuite writes: at most four calls, stopping early
            ' when the error handler returns NoHandle.
            While True
                Try
                    writeResponse = Me.NETSUITE_CONNECTION.RunUpdate(nsCUstomerUpdate)
                    Exit While
                Catch ex As Exception
                    If (iAttempt > 2 Or clNSErrorHandler.HandleNetsuiteError(ex.Message) = RalleBex.clsNSErrorHandler.NetsuiteErrorHandling.NoHandle) Then
                        _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.Severe, "Unhandled Error", "")
                        Return False
                    Else
                        iAttempt += 1
                    End If
                End Try
            End While
            Application.DoEvents()

            If Not writeResponse.status.isSuccess Then
                _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.Warning,
                                        "I created a new customer (" & nsCustomer.entityId & ") in the website, but I wasn't able to update it's external id in Netsuite for user (" & nsCustomer.companyName & ")",
                                        "InternalID: " & nsCustomer.internalId)
                Return False
            End If


            If Not IsNothing(nsCustomer.addressbookList) Then
                ' Each NetSuite address is matched to a website address row, creating one when no
                ' match exists. The default billing address becomes the "BT" row and every other
                ' address an "ST" row.
                For Each nsCustomerAddressBook In nsCustomer.addressbookList.addressbook
                    Application.DoEvents()
                    dbUser = New VM2_UserInfo
                    With dbUser
                        ._ConnectedDatabase = Me.MYSQLDB
                        Dim iExternalID As Integer = 0
                        Dim sBuildingName As String = ""
                        ' custrecord_external_id holds the website userinfo ID that
                        ' AddCustomerToNetsuite sent, and custrecord_building_name the building
                        ' name. Both are optional.
                        If Not IsNothing(nsCustomerAddressBook.addressbookAddress.customFieldList) Then
                            For Each customField As com.netsuite.webservices.CustomFieldRef In nsCustomerAddressBook.addressbookAddress.customFieldList
                                If customField.scriptId = "custrecord_external_id" AndAlso Not IsNothing(DirectCast(customField, com.netsuite.webservices.StringCustomFieldRef).value) Then
                                    iExternalID = Val(DirectCast(customField, com.netsuite.webservices.StringCustomFieldRef).value)
                                End If
                                If customField.scriptId = "custrecord_building_name" AndAlso Not IsNothing(DirectCast(customField, com.netsuite.webservices.StringCustomFieldRef).value) Then
                                    sBuildingName = DirectCast(customField, com.netsuite.webservices.StringCustomFieldRef).value
                                End If

                            Next
                        End If

                        If nsCustomerAddressBook.defaultBilling Then
                            .address_type = "BT"
                            ' The billing row is searched for in order: the lookup by NetSuite
                            ' address ID, email and external ID; then the external ID on its own;
                            ' then the user's existing billing row. Only when all give 0 is a new
                            ' row created for this user.
                            .virtuemart_userinfo_id = .getUserInfoID(VM2_UserInfo.AddressType.BillingAddress, nsCustomerAddressBook.internalId, nsCustomer.email, iExternalID)
                            If .virtuemart_userinfo_id = 0 Then
                                .virtuemart_userinfo_id = iExternalID
                            End If
                            If .virtuemart_userinfo_id = 0 Then
                                .virtuemart_userinfo_id = .GetBillingAddressUserInfoID(clUser.id)
                            End If
                            If .virtuemart_userinfo_id = 0 Then
                                .virtuemart_user_id = clUser.id
                            End If
                            .ns_cust_address_external_id = nsCustomerAddressBook.internalId
                            If .virtuemart_userinfo_id = 0 Then
                                .address_type_name = "Billing Address"
                                ' A new billing row gets the "Billing Address" label and a random
                                ' 30-character user_info_id.
                                .user_info_id = GetRandomString(30)
                            End If
                            Dim dbUserFieldValue As New VM2_VMUserFieldValue
                            dbUserFieldValue._ConnectedDatabase = Me.MYSQLDB
                            If Not IsNothing(nsCustomer.category) Then
                                ' The NetSuite category internal ID is turned back into the
                                ' website industry value through the external ID stored by
                                ' TransferIndustries.
                                .Industry = dbUserFieldValue.getFieldValueByExternalID(iVMIndustryUserField, nsCustomer.category.internalId)
                            End If
                            ' Billing names come from the customer when it is a person, otherwise
                            ' from the primary contact. Company and phones always come from the
                            ' customer.
                            If nsCustomer.isPerson Then
                                .first_name = nsCustomer.firstName
                                .last_name = nsCustomer.lastName
                            Else
                                If Not IsNothing(nsPrimaryWebUser) Then
                                    .first_name = nsPrimaryWebUser.firstName
                                    .last_name = nsPrimaryWebUser.lastName
                                End If
                            End If
                            .company = nsCustomer.companyName
                            .phone_1 = nsCustomer.phone
                            .phone_2 = nsCustomer.altPhone
                        Else
                            .address_type = "ST"
                            .virtuemart_userinfo_id = .getUserInfoID(VM2_UserInfo.AddressType.ShippingAddress, nsCustomerAddressBook.internalId, nsCustomer.email, iExternalID)
                            If IsNothing(.virtuemart_user_id) Then
                                .virtuemart_user_id = clUser.id
                            End If
                            If .virtuemart_user_id = 0 Then
                                .virtuemart_user_id = clUser.id
                            End If
                            ' A shipping label is "attention, addr1", or "Ship To, addr1" without
                            ' attention, or "Ship address" without addr1. With a blank NetSuite
                            ' label the label is set only for new rows, so existing rows keep
                            ' theirs.
                            If nsCustomerAddressBook.label.Length > 0 Then
                                If Not IsNothing(nsCustomerAddressBook.addressbookAddress.addr1) Then
                                    If Not IsNothing(nsCustomerAddressBook.addressbookAddress.attention) Then
                                        .address_type_name = nsCustomerAddressBook.addressbookAddress.attention.Trim & ", " & nsCustomerAddressBook.addressbookAddress.addr1.Trim

                                    Else
                                        .address_type_name = "Ship To, " & nsCustomerAddressBook.addressbookAddress.addr1.Trim
                                    End If
                                Else
                                    .address_type_name = "Ship address"
                                End If
                            Else
                                If .virtuemart_userinfo_id = 0 Then
                                    If Not IsNothing(nsCustomerAddressBook.addressbookAddress.addr1) Then
                                        If Not IsNothing(nsCustomerAddressBook.addressbookAddress.attention) Then
                                            .address_type_name = nsCustomerAddressBook.addressbookAddress.attention.Trim & ", " & nsCustomerAddressBook.addressbookAddress.addr1.Trim

                                        Else
                                            .address_type_name = "Ship To, " & nsCustomerAddressBook.addressbookAddress.addr1.Trim
                                        End If
                                    Else
                                        .address_type_name = "Ship address"
                                    End If
                                End If
                            End If
                            .ns_cust_address_external_id = nsCustomerAddressBook.internalId

                            Try
                                ' The attention text is split on spaces. The last word is the last
                                ' name and the rest the first name, e.g. "Mary Ann Smith" gives
                                ' "Smith" and "Mary Ann". A missing attention throws and skips
                                ' name, company and phone.
                                Dim sToken As String() = nsCustomerAddressBook.addressbookAddress.attention.ToString.Split(" ")
                                Dim sName As String = nsCustomerAddressBook.addressbookAddress.attention.ToString
                                .last_name = sToken(sToken.GetUpperBound(0))
                                .first_name = Trim(Left(sName, Len(sName) - Len(.last_name)))
                                .company = nsCustomerAddressBook.addressbookAddress.addressee
                                .phone_1 = nsCustomerAddressBook.addressbookAddress.addrPhone
                            Catch ex As Exception
                            End Try
                        End If
                        If Not IsNothing(.last_name) And Not IsNothing(.first_name) Then
                            .name = Trim(.first_name & " " & .last_name)
                        End If
                        .address_1 = Trim(nsCustomerAddressBook.addressbookAddress.addr1)
                        .address_2 = Trim(nsCustomerAddressBook.addressbookAddress.addr2)
                        .address_3 = Trim(nsCustomerAddressBook.addressbookAddress.addr3)
                        .building_name = Trim(sBuildingName)
                        ' Empty address lines are closed up the same way as on the way out: addr3
                        ' moves to an empty addr2, then addr2 to an empty addr1.
                        If .address_3.Trim.Length > 0 And .address_2.Trim.Length = 0 Then
                            .address_2 = .address_3
                            .address_3 = ""
                        End If
                        If .address_2.Trim.Length > 0 And .address_1.Trim.Length = 0 Then
                            .address_1 = .address_2
                            .address_2 = ""
                        End If
                        .city = Trim(nsCustomerAddressBook.addressbookAddress.city)
                        .zip = Trim(nsCustomerAddressBook.addressbookAddress.zip)
                        If Not IsNothing(nsCustomerAddressBook.addressbookAddress.state) Then
                            ' State and country are matched to website IDs by name, using the text
                            ' form of the NetSuite values.
                            .virtuemart_state_id = dbStates.getID("", nsCustomerAddressBook.addressbookAddress.state.ToString)
                        End If
                        If Not IsNothing(nsCustomerAddressBook.addressbookAddress.country) Then
                            .virtuemart_country_id = dbCountries.getID("", nsCustomerAddressBook.addressbookAddress.country.ToString)
                        End If
                        ' A zero userinfo ID means a new row, so only new rows get a creation
                        ' time; every row gets a fresh modified time.
                        If .virtuemart_userinfo_id = 0 Then
                            .created_on = Now()
                        End If
                        .modified_by = 0
                        .modified_on = Now()
                        .billing_email_address = nsCustomer.email

                        ' An address without an owning user is a hard error. It stops this
                        ' customer, leaving the remaining addresses and the clean-up undone.
                        If .virtuemart_user_id = 0 Then
                            _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.Severe, "Now user id set for new address", "Cust Internal ID:" & nsPartialCustomer.basic.internalId(0).searchValue.internalId)
                            Return False
                        Else
                            If Not .Store() Then
                                bCreditCardsUsed = False
                            End If
                        End If

                    End With

                Next

                Application.DoEvents()

                ' Collects the NetSuite address IDs as a comma list, e.g. "101,102,105", for
                ' removing website addresses not in it.
                Dim sInternalIDsUsed As String = ""
                Dim dbInUseCheck As New VM2_UserInfo
                dbInUseCheck._ConnectedDatabase = Me.MYSQLDB
                For Each nsCustomerAddressBook In nsCustomer.addressbookList.addressbook

                    If sInternalIDsUsed = "" Then
                        sInternalIDsUsed = nsCustomerAddressBook.internalId
                    Else
                        sInternalIDsUsed &= "," & nsCustomerAddressBook.internalId
                    End If
                    Dim iExternalID As Integer = 0
                    If Not IsNothing(nsCustomerAddressBook.addressbookAddress.customFieldList) Then
                        For Each customField As com.netsuite.webservices.CustomFieldRef In nsCustomerAddressBook.addressbookAddress.customFieldList
                            If customField.scriptId = "custrecord_external_id" AndAlso Not IsNothing(DirectCast(customField, com.netsuite.webservices.StringCustomFieldRef).value) Then
                                iExternalID = Val(DirectCast(customField, com.netsuite.webservices.StringCustomFieldRef).value)
                            End If
                        Next
                    End If

                    ' Without the custom field, a numeric addr3 is used as the website userinfo
                    ' ID.
                    If iExternalID = 0 AndAlso
                        Not IsNothing(nsCustomerAddressBook.addressbookAddress.addr3) AndAlso
                        IsNumeric(nsCustomerAddressBook.addressbookAddress.addr3) Then
                        iExternalID = nsCustomerAddressBook.addressbookAddress.addr3
                    End If

                    If iExternalID > 0 Then
                        dbInUseCheck.Load(iExternalID)
                        ' A website address found this way that has no NetSuite address ID yet is
                        ' linked to this NetSuite address.
                        If dbInUseCheck.virtuemart_userinfo_id > 0 AndAlso Val(dbInUseCheck.ns_cust_address_external_id) <= 0 Then
                            dbInUseCheck.ns_cust_address_external_id = nsCustomerAddressBook.internalId
                            dbInUseCheck.Store()
                        End If
                    End If
                    Application.DoEvents()
                Next
                If sInternalIDsUsed.Trim.Length > 0 And Not IsNothing(nsCustomer.externalId) Then
                    Try
                        ' Old website addresses are removed for the user taken from the last seven
                        ' characters of the customer's external ID, keeping only those in the
                        ' list. Errors here are swallowed.
                        dbInUseCheck.RemoveOldAddresses(Right(nsCustomer.externalId, 7), sInternalIDsUsed, True)
                    Catch ex As Exception
                    End Try
                End If
            End If

            Application.DoEvents()
            ' True unless a VirtueMart user, shopper group or address store failed along the way.
            Return bCreditCardsUsed
        Catch ex As Exception
            _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.Warning, "Unable to add/update customer ", "ID: " & nsPartialCustomer.basic.entityId(0).searchValue.ToString)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Moves the primary-user role on the website to iUserID when NetSuite names that user as the
    ''' customer's primary website user. The change needs the user's billing row, which must
    ''' currently point at a primary user.
    ''' </summary>
    Protected Function UpdateWebsitePrimaryUser(iUserID As Integer, nsCustomer As com.netsuite.webservices.Customer) As IxraVel.TransferStatus
        Try
            Dim vmBase As New VM2_UserInfo With {._ConnectedDatabase = Me.MYSQLDB}
            Dim iBaseID As Integer = vmBase.GetBillingAddressUserInfoID(iUserID)
            If iBaseID > 0 Then
                vmBase.Load(iBaseID)

                ' A positive primary_user_id means the user is currently a child. NetSuite's
                ' default billing address ID is passed so the new primary row can be linked to it.
                If vmBase.primary_user_id > 0 Then
                    Dim iNSBillingAddress As Integer = 0
                    For Each nsCustomerAddressBook In nsCustomer.addressbookList.addressbook
                        If nsCustomerAddressBook.defaultBilling Then
                            iNSBillingAddress = nsCustomerAddressBook.internalId
                            Exit For
                        End If
                    Next
                    If vmBase.SetNewPrimaryUser(iUserID, vmBase.primary_user_id, nsCustomer.internalId, iNSBillingAddress) Then
                        Return IxraVel.TransferStatus.Successful
                    Else
                        _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.Severe, "Couldn't set a new User ID", "VM User ID: " & iUserID)
                        Return IxraVel.TransferStatus.Failed
                    End If
                Else
                    ' A user with no primary is already a parent. This is logged for examination
                    ' and returns Cancelled, which the caller does not treat as a failure.
                    _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.Examine, "Existing user is already a parent", "VM User ID: " & iUserID)
                    Return IxraVel.TransferStatus.Cancelled
                End If
            Else
                _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.Severe, "Couldn't find a billing address for the user", "VM User ID: " & iUserID)
                Return IxraVel.TransferStatus.Failed
            End If
        Catch ex As Exception
            _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.Severe, "Unhandled error updating Website Uer", "VM User ID: " & iUserID)
            Return IxraVel.TransferStatus.Failed
        End Try
    End Function

    ''' <summary>
    ''' Returns the database check of child user records. Any exception is logged and the method
    ''' ends without a return value, so it gives False and RunFunction stops the push to NetSuite.
    ''' </summary>
    Protected Function CheckValidChildren() As Boolean
        Try
            Dim dbUsers As New VM2_UserInfo With {._ConnectedDatabase = Me.MYSQLDB}
            Return dbUsers.CheckValidChildren
        Catch ex As Exception
            If Not IsNothing(ex.InnerException) Then
                ' For an inner message like "Users (12,15) do not exist", the text before the
                ' first ")" is "Users (12,15" and the part after "(" is "12,15". That list of user
                ' IDs is logged as the detail.
                If InStr(ex.InnerException.Message.ToString, "do not exist") > 0 Then
                    Dim sMessage As String() = ex.InnerException.Message.Split(")")
                    Dim sName As String = sMessage(0)
                    If InStr(sName, "(") > 0 Then
                        _LogErrors.AddGenericError(ex.InnerException, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.Warning, "", "User ID(s): " & sName.Split("(")(1))
                    Else
                        _LogErrors.AddGenericError(ex.InnerException, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.Warning, "", "")
                    End If
                Else
                    _LogErrors.AddGenericError(ex.InnerException, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.Warning, "", "")

                End If
            Else
                _LogErrors.AddGenericError(ex.InnerException, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.Warning, "", "")
            End If
        End Try
    End Function

#End Region

End Class
