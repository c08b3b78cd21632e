' Runs three bulk transfer jobs against NetSuite from a WinForms screen: deleting contacts,
' copying open invoices from the MYOB_Database source, and sending related-product links from the
' website's MySQL tables. Each job drives the caller's progress bar and status label, calling
' Application.DoEvents after each update so the form repaints during the long loops. Each job adds
' per-record errors to a text buffer and shows them at the end in a modal frmWarnings dialog.
' DeleteContacts opens a new NetsuiteDB connection itself, while ImportOpenInvoice and
' ImportRelatedProducts reuse NetsuiteDB._NetsuiteConnection, so NetsuiteDB must already be
' connected before either is called. Lookups between systems use NameValueCollections whose keys
' carry a prefix such as "C:" or "I:".
Imports Valralia.USSCXML
Imports RalleBex
Imports RalleBex.Tables
Imports Valralia.USSCBC
Imports UnifiedShoppingCarts.classes.general
Imports UnifiedShoppingCarts.classes.mailchimp
Imports UnifiedShoppingCarts.classes.netsuite.webservices
Imports UnifiedShoppingCarts.classes.paydirect
Imports UnifiedShoppingCarts.classes.virtuemart
Imports RalleBex.PrisaVel
Imports RalleBex.Tables.NetsuiteTables
Imports UnifiedShoppingCarts.classes.paypal
Imports UnifiedShoppingCarts.classes.bigcommerce.v2
Imports IxraVel.Serializable
Imports SlackMessenger
Imports System.Net.Mail
Imports System.Net.Mime
Imports System.Reflection
Imports System.Web
Imports System.Xml.Serialization
Imports IxraVel.USSOAP
Imports Valralia.Zoho_OAuth.config
Imports Newtonsoft.Json
Imports Valralia.Zoho_OAuth
Imports Valralia.Zoho_OAuth.classes

Partial Module modTransfer

    ''' <summary>
    ''' Connects to NetSuite, fetches contacts through getItems and deletes them one web service
    ''' call at a time, counting successes and failures. Returns False if the connection fails.
    ''' Returns True once the warnings dialog closes. If an exception escapes, a message box is
    ''' shown and the function falls through to the Boolean default, False.
    ''' </summary>
    Public Function DeleteContacts(ByRef FormProgressBar As ProgressBar, ByRef lblStatusLabel As ToolStripStatusLabel) As Boolean
        Try

            Dim sErrors As String = ""
            Dim iImports As Integer = 0
            Dim iFailures As Integer = 0

            lblStatusLabel.Text = "Deleting Contacts (Connecting to Netsuite)"
            Application.DoEvents()
            NetsuiteDB = New clsNetSuite
            NetsuiteDB.RegistryKey = "HKEY_CURRENT_USER"
            NetsuiteDB.PROFILE = sProfile
            ' Connection settings come from VALRALIA_OPTIONS. A failed connect returns False
            ' without showing any message, so the caller must report it.
            If NetsuiteDB.NewConnect(New RalleBex.GENetsuiteParams With {.Email = VALRALIA_OPTIONS.Accounting.Netsuite.NetsuiteConnection.email, _
                                                                             .AccountID = VALRALIA_OPTIONS.Accounting.Netsuite.NetsuiteConnection.account_id, _
                                                                             .SandboxMode = VALRALIA_OPTIONS.Accounting.Netsuite.NetsuiteConnection.sandbox_mode, _
                                                                             .Password = VALRALIA_OPTIONS.Accounting.Netsuite.NetsuiteConnection.password, _
                                                                             .ProgramDataPath = VALRALIA_TEMP_PATH}) = False Then
                Return False
            End If

            Dim Customer As New Tables.NetsuiteTables.NetsuiteContact
            ' The contact table works over the same web service connection that NetsuiteDB has
            ' just opened, so the later delete calls and the search share one session.
            Customer._NetSuiteConnection = NetsuiteDB._NetsuiteConnection

            ' No criteria are set on this search before it is passed to getItems.
            Dim Search As New com.netsuite.webservices.ContactSearchBasic

            lblStatusLabel.Text = "Deleting Contacts (Getting Contacts from Netsuite)"
            Application.DoEvents()


            Dim aResults As List(Of com.netsuite.webservices.Contact) = Customer.getItems(Search)


            ' The progress bar's Maximum is the result count. The guard before each increment
            ' keeps Value from going past Maximum, because setting a larger Value throws
            ' ArgumentOutOfRangeException.
            FormProgressBar.Maximum = aResults.Count
            FormProgressBar.Visible = True
            FormProgressBar.Value = 0

            ' One DeletionReason object, with reason code internal id 1, is reused for every
            ' delete call. Only its memo is set again inside the loop.
            Dim delReason = New com.netsuite.webservices.DeletionReason()
            delReason.deletionReasonCode = New com.netsuite.webservices.RecordRef()
            delReason.deletionReasonCode.internalId = 1


            For Each oContact In aResults
                ' typeSpecified must be True for the XML serializer to send the optional type
                ' enum. Without it, the reference goes out with only the internal id.
                Dim typeRef As New com.netsuite.webservices.RecordRef()
                typeRef.internalId = oContact.internalId
                typeRef.type = com.netsuite.webservices.RecordType.contact
                typeRef.typeSpecified = True
                delReason.deletionReasonMemo = "Remove All Contacts"
                Dim response As com.netsuite.webservices.WriteResponse = NetsuiteDB._NetsuiteConnection.delete(typeRef, delReason)
                If Not response.status.isSuccess Then
                    ' Each status detail adds one line to the error text. The line names the
                    ' company when present, otherwise first and last name. If building a line
                    ' throws, that detail is dropped silently, but the contact is still counted as
                    ' one failure.
                    For Each writeStatus In response.status.statusDetail
                        Try
                            If Not IsNothing(oContact.company) Then
                                sErrors &= "Error deleting item " & oContact.company.ToString & "(" & oContact.internalId.ToString & "): " & writeStatus.code & " - " & writeStatus.message & vbNewLine
                            Else
                                sErrors &= "Error deleting item " & oContact.firstName.ToString & " " & oContact.lastName.ToString & "(" & oContact.internalId.ToString & "): " & writeStatus.code & " - " & writeStatus.message & vbNewLine
                            End If
                        Catch ex As Exception

                        End Try
                    Next
                    iFailures += 1
                Else
                    iImports += 1
                End If
                If FormProgressBar.Value < FormProgressBar.Maximum Then
                    FormProgressBar.Value += 1
                End If
                lblStatusLabel.Text = "Deleting Contacts (" & FormProgressBar.Value & "/" & FormProgressBar.Maximum & "), Succeeded: " & iImports & ", Failed: " & iFailures
                Application.DoEvents()
            Next

            ' The dialog is shown modally even when sErrors is empty, so the function does not
            ' return until the user closes it.
            Dim datagrid As New frmWarnings()
            With My.Application.Info
            End With
            datagrid.ShowEmail = False
            datagrid.StringOnlyOutputErrors = sErrors
            datagrid.ShowDialog()
            Return True
        Catch ex As Exception
            MsgBox("Failure, " & ex.Message)
        End Try

    End Function

    ''' <summary>
    ''' Copies open invoices to NetSuite. It reads sales with a positive outstanding balance and
    ''' status 'O'. It maps each sale's card record to a card identification, and then to a NetSuite
    ''' customer through saved search 103. Sales whose invoice number already appears as an external
    ''' id in saved search 108 are skipped. Only sales for cards whose identification starts with
    ''' "W" are sent. Both recordsets are closed in Finally whatever the outcome.
    ''' </summary>
    Public Function ImportOpenInvoice(ByRef FormProgressBar As ProgressBar, ByRef lblStatusLabel As ToolStripStatusLabel) As Boolean
        Dim oMYOBCustomers As ADODB.Recordset = Nothing
        Dim oMYOBSales As ADODB.Recordset = Nothing
        Try

            Dim sErrors As String = ""
            Dim iImports As Integer = 0
            Dim iFailures As Integer = 0
            Dim iSkipped As Integer = 0

            lblStatusLabel.Text = "Transfering Sales (Getting Sales from MYOB)"
            Application.DoEvents()

            Dim Table As New RalleBex.Tables.CYMELIA_19.Item
            Table._ConnectedDatabase = MYOB_Database

            Dim sSalesSQL As String = "SELECT Sales.*  " & _
                                        "FROM MYOB.Sales AS Sales  " & _
                                        "WHERE OutstandingBalance > 0 AND InvoiceStatusID = 'O'  " & _
                                        "ORDER BY CardRecordID, InvoiceNumber;"

            ' Maps "C:" plus CardRecordID to CardIdentification. For example, card record 42
            ' becomes key "C:42". A missing key returns Nothing from Item, and the sale loop
            ' relies on that.
            Dim oMYOBCustomersList As New System.Collections.Specialized.NameValueCollection
            oMYOBCustomers = MYOB_Database.GetRecordset("SELECT * FROM MYOB.Customers ORDER BY CardIdentification", "")
            While Not oMYOBCustomers.EOF
                oMYOBCustomersList.Add("C:" & oMYOBCustomers.Fields("CardRecordID").Value, oMYOBCustomers.Fields("CardIdentification").Value)
                oMYOBCustomers.MoveNext()
            End While
            oMYOBSales = MYOB_Database.GetRecordset(sSalesSQL, "")

            Dim Customer As NetsuiteTable = New NetsuiteTables.NetsuiteCustomer
            Customer._NetSuiteConnection = NetsuiteDB._NetsuiteConnection

            lblStatusLabel.Text = "Transfering Sales (Getting Customers from Netsuite)"
            Application.DoEvents()
            Dim search As New com.netsuite.webservices.CustomerSearchAdvanced
            search.savedSearchId = 103

            Customer.getCustomersFromSavedSearch(search, 100)

            Dim sCustomerList As String = ""
            Dim oCustomers As com.netsuite.webservices.SearchRow() = Customer.getCustomersFromSavedSearch(search, 100)
            Dim oNetsuiteCustomers As System.Collections.Specialized.NameValueCollection = New System.Collections.Specialized.NameValueCollection

            ' Every saved-search row is cast to CustomerSearchRow and its first external id and
            ' internal id are read. The external id is the value that a sale's card identification
            ' must equal for the sale to be sent.
            For Each customerRef In oCustomers
                Dim customerSearchRow As com.netsuite.webservices.CustomerSearchRow = customerRef
                sCustomerList &= "|" & customerSearchRow.basic.externalId(0).searchValue.externalId & "|"
                oNetsuiteCustomers.Add(customerSearchRow.basic.externalId(0).searchValue.externalId, customerSearchRow.basic.internalId(0).searchValue.internalId)
            Next

            lblStatusLabel.Text = "Transfering Sales (Getting Sale Bills from Netsuite)"
            Application.DoEvents()
            Dim SalesSearch As New com.netsuite.webservices.TransactionSearchAdvanced
            SalesSearch.savedSearchId = 108
            Dim NetsuiteBill As New NetsuiteTables.NetsuiteSale
            NetsuiteBill._NetSuiteConnection = NetsuiteDB._NetsuiteConnection


            Dim aGESales As List(Of RalleBex.Tables.GenericEntites.GESale) = NetsuiteBill.getSalesFromSavedSearch(SalesSearch)
            Dim oNetsuiteBills As System.Collections.Specialized.NameValueCollection = New System.Collections.Specialized.NameValueCollection
            ' Only the first internal id is kept for each external id, because Item is checked
            ' before Add. Duplicates would otherwise be joined into one comma-separated value.
            If Not IsNothing(aGESales) Then
                For Each oGESale In aGESales
                    If IsNothing(oNetsuiteBills) Then
                        oNetsuiteBills.Add(oGESale.external_id, oGESale.internal_id)
                    ElseIf IsNothing(oNetsuiteBills.Item(oGESale.external_id)) Then
                        oNetsuiteBills.Add(oGESale.external_id, oGESale.internal_id)
                    End If
                Next
            End If


            lblStatusLabel.Text = "Transfering Open Invoices (0/" & oMYOBSales.RecordCount & ")"
            Application.DoEvents()
            FormProgressBar.Maximum = oMYOBSales.RecordCount
            FormProgressBar.Value = 0
            Application.DoEvents()
            While Not oMYOBSales.EOF
                ' The invoice number is shown on the label while the sale is processed. The full
                ' status line written after the sale replaces it.
                lblStatusLabel.Text &= "[" & oMYOBSales.Fields("InvoiceNumber").Value.ToString & "]"
                Application.DoEvents()
                ' A sale goes on only if its card is known locally and its invoice number is not
                ' already a NetSuite sale external id. For example, invoice "00123" with key
                ' "C:42" present and no "00123" bill continues. Otherwise the sale is counted as
                ' skipped. And evaluates both sides, which is harmless here because both are plain
                ' lookups.
                If Not IsNothing(oMYOBCustomersList.Item("C:" & oMYOBSales.Fields("CardRecordID").Value)) And IsNothing(oNetsuiteBills.Item(oMYOBSales.Fields("InvoiceNumber").Value.ToString)) Then
                    ' Cards whose identification does not start with "W" are counted as skipped,
                    ' not failed.
                    If oMYOBCustomersList.Item("C:" & oMYOBSales.Fields("CardRecordID").Value).ToString.StartsWith("W") Then
                        If Not IsNothing(oNetsuiteCustomers.Item(oMYOBCustomersList.Item("C:" & oMYOBSales.Fields("CardRecordID").Value))) Then
                            Dim oSaleResponse As com.netsuite.webservices.WriteResponse = Nothing
                            Try
                                ' AddInvoiceToNetsuite receives the recordset at its current row,
                                ' the NetSuite customer internal id and the error buffer. If it
                                ' throws, the message is recorded and oSaleResponse stays Nothing.
                                ' The sale then also gets a "No response received" line and is
                                ' counted as one failure.
                                oSaleResponse = AddInvoiceToNetsuite(oMYOBSales, oNetsuiteCustomers.Item(oMYOBCustomersList.Item("C:" & oMYOBSales.Fields("CardRecordID").Value)), sErrors)
                            Catch ex As Exception
                                sErrors &= "Unknown error occured, (), " & ex.Message & " "
                            End Try

                            If Not IsNothing(oSaleResponse) Then
                                If Not oSaleResponse.status.isSuccess Then
                                    For Each writeStatus In oSaleResponse.status.statusDetail
                                        sErrors &= "Item: " & oMYOBSales.Fields("InvoiceNumber").Value.ToString & " (" & writeStatus.code & ") - " & writeStatus.message & vbNewLine
                                    Next
                                    iFailures += 1
                                Else
                                    iImports += 1
                                End If
                            Else
                                iFailures += 1
                                sErrors &= "Invoice: No response received adding invoice " & oMYOBSales.Fields("InvoiceNumber").Value & vbNewLine
                            End If
                        Else
                            iFailures += 1
                            ' The card is known locally but has no NetSuite customer with the same
                            ' external id.
                            sErrors &= "Invoice: " & oMYOBSales.Fields("InvoiceNumber").Value.ToString & ", was assigned to a customer I couldn't find in Netsuite" & vbNewLine
                        End If
                    Else
                        iSkipped += 1
                    End If
                Else
                    iSkipped += 1
                End If

                ' The progress bar advances for every sale, whether it succeeded, failed or was
                ' skipped, so the n/total figure counts rows looked at.
                If FormProgressBar.Value < FormProgressBar.Maximum Then
                    FormProgressBar.Value += 1
                End If
                lblStatusLabel.Text = "Transfering Open Invoices (" & FormProgressBar.Value & "/" & FormProgressBar.Maximum & "), Succeeded: " & iImports & ", Failed: " & iFailures & ", Skipped: " & iSkipped
                Application.DoEvents()

                ' Cancel is checked after the current sale has been counted and before MoveNext,
                ' so a cancelled run still reports its partial totals in the dialog.
                If Valralia.bolGlobalCancel Then Exit While
                oMYOBSales.MoveNext()
            End While

            Dim datagrid As New frmWarnings()
            With My.Application.Info
            End With
            datagrid.ShowEmail = False
            datagrid.StringOnlyOutputErrors = sErrors
            datagrid.ShowDialog()
            Return True
        Catch ex As Exception
            MsgBox("Failure, " & ex.Message)
        Finally
            ' Each recordset is closed only if it was created and is still open. This runs on
            ' success, on a caught exception and on early cancel.
            If Not IsNothing(oMYOBCustomers) AndAlso oMYOBCustomers.State <> ADODB.ObjectStateEnum.adStateClosed Then oMYOBCustomers.Close()
            If Not IsNothing(oMYOBSales) AndAlso oMYOBSales.State <> ADODB.ObjectStateEnum.adStateClosed Then oMYOBSales.Close()
        End Try

    End Function

    ''' <summary>
    ''' Sends related-product links to NetSuite items. It queries the website tables for published
    ''' products and their related products, then loads NetSuite items through the
    ''' customsearch_allitems saved search. Website SKUs are matched to NetSuite item ids, and
    ''' UpdateRelatedItemInfo is called for each match. The result handling is the same as for open
    ''' invoices, except that a Nothing response adds no error text.
    ''' </summary>
    Public Function ImportRelatedProducts(ByRef FormProgressBar As ProgressBar, ByRef lblStatusLabel As ToolStripStatusLabel) As Boolean
        Try

            Dim sErrors As String = ""
            Dim iImports As Integer = 0
            Dim iFailures As Integer = 0
            Dim iSkipped As Integer = 0

            lblStatusLabel.Text = "Transfering Related Product Information (Getting Items from Website)"
            Application.DoEvents()

            ' Related products are custom field rows with custom id 1, where customfield_value
            ' holds the related product's id. GROUP_CONCAT joins the related products' external
            ' ids with ", ", giving one row per parent product. Rows where either product has no
            ' positive external_id are left out. Table names take the configured table prefix.
            Dim sSQL As String = "SELECT p.external_id, p.product_sku, p.virtuemart_product_id, GROUP_CONCAT(c.external_id SEPARATOR ', ') as related_internal_ids FROM `" & VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "virtuemart_product_customfields` as cf join " & _
                                            VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "virtuemart_products as p on p.virtuemart_product_id = cf.virtuemart_product_id join " & _
                                            VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "virtuemart_products as c on c.virtuemart_product_id = cf.customfield_value WHERE cf.virtuemart_custom_id = 1 and p.published = 1 and p.external_id > 0 and c.external_id > 0 GROUP BY p.external_id, p.product_sku, p.virtuemart_product_id"

            Dim oResult As DataTable = MYSQLDB.getDataTable(sSQL, "")
            Dim Customer As New NetsuiteTables.SerializedNetsuiteItem
            Customer._NetSuiteConnection = NetsuiteDB._NetsuiteConnection

            lblStatusLabel.Text = "Transfering Items (Getting Items from Netsuite)"
            Application.DoEvents()

            ' The item id criterion, "isNot *", is sent together with the saved search script id.
            ' GetAllItemsFromSearch returns basic search rows, or Nothing, which leaves the lookup
            ' empty.
            Dim search As New com.netsuite.webservices.ItemSearchAdvanced
            search.criteria = New com.netsuite.webservices.ItemSearch
            search.criteria.basic = New com.netsuite.webservices.ItemSearchBasic
            search.criteria.basic.itemId = New com.netsuite.webservices.SearchStringField
            search.criteria.basic.itemId.operator = com.netsuite.webservices.SearchStringFieldOperator.isNot
            search.criteria.basic.itemId.operatorSpecified = True
            search.criteria.basic.itemId.searchValue = "*"
            search.savedSearchScriptId = "customsearch_allitems" 'get all items

            Dim aResults As com.netsuite.webservices.ItemSearchRowBasic() = Customer.GetAllItemsFromSearch(search, True)

            Dim oNetsuiteItems As System.Collections.Specialized.NameValueCollection = New System.Collections.Specialized.NameValueCollection
            If Not IsNothing(aResults) Then
                For Each oItem In aResults
                    ' The key is "I:" plus the NetSuite item id, and the value is the internal id,
                    ' a colon, then the item type. For example, item "AB-1" with internal id 55
                    ' becomes "I:AB-1" mapped to "55:" followed by the type. That value is passed
                    ' as is to UpdateRelatedItemInfo.
                    oNetsuiteItems.Add("I:" & oItem.itemId(0).searchValue, oItem.internalId(0).searchValue.internalId & ":" & oItem.type(0).searchValue)
                Next
            End If

            lblStatusLabel.Text = "Transfering Items (0/" & oResult.Rows.Count & ")"
            Application.DoEvents()
            FormProgressBar.Maximum = oResult.Rows.Count
            FormProgressBar.Value = 0
            Application.DoEvents()
            Dim index As Integer = 0
            For Each oRow As DataRow In oResult.Rows
                If FormProgressBar.Value >= index Then
                    lblStatusLabel.Text &= "[" & oRow("product_sku").ToString & "]"
                    Application.DoEvents()
                    ' The website SKU must equal the NetSuite item id exactly. If there is no
                    ' match, the product is counted as skipped.
                    Dim sNetsuiteItem As String = oNetsuiteItems.Item("I:" & oRow("product_sku").ToString)
                    If Not IsNothing(sNetsuiteItem) Then
                        ' The result is cast to WriteResponse. A Nothing response counts as a
                        ' failure but adds no line to sErrors.
                        Dim oItemResponse As com.netsuite.webservices.WriteResponse = CType(UpdateRelatedItemInfo(oRow, sNetsuiteItem, sErrors), com.netsuite.webservices.WriteResponse)

                        If Not IsNothing(oItemResponse) Then
                            If Not oItemResponse.status.isSuccess Then
                                For Each writeStatus In oItemResponse.status.statusDetail
                                    sErrors &= "Item: " & oRow("product_sku").ToString & " (" & writeStatus.code & ") - " & writeStatus.message & vbNewLine
                                Next
                                iFailures += 1
                            Else
                                iImports += 1
                            End If
                        Else
                            iFailures += 1
                        End If
                    Else
                        iSkipped += 1
                    End If
                End If

                If FormProgressBar.Value < FormProgressBar.Maximum Then
                    FormProgressBar.Value += 1
                End If
                lblStatusLabel.Text = "Transfering Items (" & FormProgressBar.Value & "/" & FormProgressBar.Maximum & "), Succeeded: " & iImports & ", Failed: " & iFailures & ", Skipped: " & iSkipped
                Application.DoEvents()

                ' Cancel is checked after the current row is counted, so the summary dialog still
                ' shows totals up to that row.
                If Valralia.bolGlobalCancel Then Exit For
            Next

            ' Shown modally with every collected error, even if there are none, before the
            ' function returns True.
            Dim datagrid As New frmWarnings()
            With My.Application.Info
            End With
            datagrid.ShowEmail = False
            datagrid.StringOnlyOutputErrors = sErrors
            datagrid.ShowDialog()
            Return True
        Catch ex As Exception
            MsgBox("Failure, " & ex.Message)
        End Try

    End Function

End Module
