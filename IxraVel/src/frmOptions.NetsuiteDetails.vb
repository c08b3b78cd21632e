' Fills the Netsuite section of the options form with choices, some fixed and some fetched live
' from Netsuite. It runs only when Netsuite is the accounting product. It reuses or creates the
' shared connection held on NetsuiteDB, connects with the e-mail and account id stored in the
' registry, and stops early if that fails. Fixed choices are built as comma-joined
' "index|text|value" strings for AddToComboList, and live ones come from the generic LoadNetsuite
' loaders. The freight and coupon item lists depend on saved-search ids already stored in the
' registry, and the terms and tax code lists are built by hand from getItems results.
Imports RalleBex
Imports RalleBex.Tables
Imports RalleBex.Tables.NetsuiteTables
Imports RalleBex.com.netsuite.webservices
Imports System.ComponentModel
Imports System.Drawing.Design
Imports System.Data.SqlClient
Partial Public Class frmOptions
    Inherits System.Windows.Forms.Form
#Region "Netsuite Options"

    ''' <summary>
    ''' Any failure inside the outer Try is reported in one message box, and the lists filled before
    ''' the failure keep their entries.
    ''' </summary>
    Private Sub LoadNetsuiteDetails()
        If AccountProduct = AccountingProductOptions.Netsuite Then
            ' The connection lives on NetsuiteDB and is shared, so it is created only the first
            ' time and reused on later calls.
            If IsNothing(NetsuiteDB._NetsuiteConnection) Then
                NetsuiteDB._NetsuiteConnection = New clsUSNetsuiteService
            End If
            ' Created here rather than only inside the terms block because the error-log check
            ' after that block reads nssalestaxcode even when the block is skipped, so it must
            ' never be Nothing there.
            Dim nssalestaxcode As New NetsuiteSalesTaxCode
            nssalestaxcode._NetSuiteConnection = NetsuiteDB._NetsuiteConnection
            Dim customersby As String = ""
            Dim i As Integer = 0
            Try


                ' Email and account id come from the registry key PROFILE & "\Netsuite" and
                ' default to empty strings. Sandbox mode is always off for this connection,
                ' whatever ns_mode is set to.
                Dim nsParam As New GENetsuiteParams
                With nsParam
                    .Email = clCommon.GetReg(PROFILE & "\Netsuite", "ns_email", "")
                    .AccountID = clCommon.GetReg(PROFILE & "\Netsuite", "ns_accountid", "")
                    .SandboxMode = False

                End With
                ' If NewConnect returns False, the user is told and nothing below runs, so no list
                ' is filled and no control is hidden.
                If Not NetsuiteDB.NewConnect(nsParam) Then
                    MsgBox("Sorry, unable to connect to Netsuite, can't load options ")
                    Exit Sub
                End If
                Dim idHeader As String = ""
                ' Builds 26 entries mapping position to the letters A to Z, with the same letter
                ' as text and value. For example, i = 2 gives "2|C|C", and the string ends with
                ' "25|Z|Z".
                For i = 0 To 25
                    If idHeader = "" Then
                        idHeader &= i & "|" & Chr(65 + i) & "|" & Chr(65 + i)
                    Else
                        idHeader &= "," & i & "|" & Chr(65 + i) & "|" & Chr(65 + i)
                    End If
                    Application.DoEvents()
                Next
                ' Fixed lists whose index and stored value match, for example "1|Sandbox|1".
                AddToComboList("ns_mode", "0|Production|0,1|Sandbox|1")
                AddToComboList("ns_inv_payments", "0|Never|0,1|Always|1,2|Web Payment Method|2")
                ' One entry per SalesOrderOrderStatus member. The first field is the member's
                ' position, the text is its name with underscores removed, and the third field is
                ' produced by Integer.Parse of the enum value rather than by the position.
                Dim values As System.Array = System.[Enum].GetValues(GetType(SalesOrderOrderStatus))
                Dim SalesItemsByType As String = ""
                Dim i2 As Integer = 0
                For Each mValue As Object In values
                    If SalesItemsByType = "" Then
                        SalesItemsByType = i2 & "|" & mValue.ToString.Replace("_", "") & "|" & Integer.Parse(mValue)
                    Else
                        SalesItemsByType &= "," & i2 & "|" & mValue.ToString.Replace("_", "") & "|" & Integer.Parse(mValue)

                    End If
                    i2 += 1
                Next
                AddToComboList("ns_inv_salestype", SalesItemsByType)
                AddToComboList("ns_id_header", idHeader)
                ' Each call fills one control from the shared connection, passing "name" and
                ' "InternalID" as field names. The trailing SearchRecordType picks which kind of
                ' saved search (customer, item, transaction and so on) that control is offered.
                LoadNetsuiteItemListItem(Of NetsuiteSearch)(ns_cust_customer_saved_search, NetsuiteDB._NetsuiteConnection, "name", "InternalID", , SearchRecordType.customer)
                Application.DoEvents()
                LoadNetsuiteItemListItem(Of NetsuiteDepartments)(ns_department, NetsuiteDB._NetsuiteConnection, "name", "InternalID")
                Application.DoEvents()
                LoadNetsuiteItemListItem(Of NetsuiteClassifications)(ns_class, NetsuiteDB._NetsuiteConnection, "name", "InternalID")
                Application.DoEvents()
                LoadNetsuiteItemListItem(Of NetsuiteSearch)(ns_item_item_saved_search, NetsuiteDB._NetsuiteConnection, "name", "InternalID", , SearchRecordType.item)
                Application.DoEvents()
                LoadNetsuiteItemListItem(Of NetsuiteSearch)(ns_inv_item_freight_saved_search, NetsuiteDB._NetsuiteConnection, "name", "InternalID", , SearchRecordType.item)
                Application.DoEvents()
                LoadNetsuiteItemListItem(Of NetsuiteSearch)(ns_inv_item_coupon_saved_search, NetsuiteDB._NetsuiteConnection, "name", "InternalID", , SearchRecordType.item)
                Application.DoEvents()
                LoadNetsuiteItemListItem(Of NetsuiteSearch)(ns_item_inventory_saved_search, NetsuiteDB._NetsuiteConnection, "name", "InternalID", , SearchRecordType.item)
                Application.DoEvents()
                LoadNetsuiteItemListItem(Of NetsuiteSearch)(ns_item_kit_saved_search, NetsuiteDB._NetsuiteConnection, "name", "InternalID", , SearchRecordType.item)
                Application.DoEvents()
                LoadNetsuiteItemListItem(Of NetsuiteSearch)(ns_dispatch_saved_search, NetsuiteDB._NetsuiteConnection, "name", "InternalID", , SearchRecordType.Transaction)
                Application.DoEvents()
                LoadNetsuiteItemListItem(Of NetsuiteSearch)(ns_receipt_saved_search, NetsuiteDB._NetsuiteConnection, "name", "InternalID", , SearchRecordType.Transaction)
                Application.DoEvents()
                LoadNetsuiteItemListItem(Of NetsuiteSearch)(ns_item_eta, NetsuiteDB._NetsuiteConnection, "name", "InternalID", , SearchRecordType.Transaction)
                Application.DoEvents()
                LoadNetsuiteItemListItem(Of NetsuiteSearch)(ns_item_addon_saved_search, NetsuiteDB._NetsuiteConnection, "name", "InternalID", , SearchRecordType.item)
                Application.DoEvents()

                ' The serial-number search uses SearchRecordType.inventoryNumber, while the two
                ' searches after it use item.
                LoadNetsuiteItemListItem(Of NetsuiteSearch)(ns_item_serial_search_id, NetsuiteDB._NetsuiteConnection, "name", "InternalID", , SearchRecordType.inventoryNumber)
                Application.DoEvents()
                LoadNetsuiteItemListItem(Of NetsuiteSearch)(ns_item_serial_location_search_id, NetsuiteDB._NetsuiteConnection, "name", "InternalID", , SearchRecordType.item)
                Application.DoEvents()
                LoadNetsuiteItemListItem(Of NetsuiteSearch)(ns_item_noserial_inventory_transfer_search_id, NetsuiteDB._NetsuiteConnection, "name", "InternalID", , SearchRecordType.item)
                Application.DoEvents()


                ' The two dashboard controls are filled with the check-list loader instead of the
                ' item-list loader, so more than one saved search can be picked.
                LoadNetsuiteCheckListItem(Of NetsuiteSearch)(ns_dashboard_transaction, NetsuiteDB._NetsuiteConnection, "name", "InternalID", , SearchRecordType.Transaction)
                Application.DoEvents()
                LoadNetsuiteCheckListItem(Of NetsuiteSearch)(ns_dashboard_item, NetsuiteDB._NetsuiteConnection, "name", "InternalID", , SearchRecordType.item)
                Application.DoEvents()
                LoadNetsuiteItemListItem(Of NetsuiteSearch)(ns_item_inventory_transfer_search_id, NetsuiteDB._NetsuiteConnection, "name", "InternalID", , SearchRecordType.Transaction)
                Application.DoEvents()

                LoadNetsuiteItemListItem(Of NetsuiteSearch)(ns_invoices_to_email_saved_search, NetsuiteDB._NetsuiteConnection, "name", "InternalID", , SearchRecordType.Transaction)
                Application.DoEvents()
                LoadNetsuiteItemListItem(Of NetsuiteSearch)(ns_credits_to_email_saved_search, NetsuiteDB._NetsuiteConnection, "name", "InternalID", , SearchRecordType.Transaction)
                Application.DoEvents()
                LoadNetsuiteItemListItem(Of NetsuiteSearch)(ns_salesorder_incoming_saved_search, NetsuiteDB._NetsuiteConnection, "name", "InternalID", , SearchRecordType.Transaction)
                Application.DoEvents()
                LoadNetsuiteItemListItem(Of NetsuiteSearch)(ns_salesorder_outgoing_saved_search, NetsuiteDB._NetsuiteConnection, "name", "InternalID", , SearchRecordType.Transaction)
                Application.DoEvents()
                LoadNetsuiteItemListItem(Of NetsuiteSearch)(ns_salesorder_to_invoice_saved_search, NetsuiteDB._NetsuiteConnection, "name", "InternalID", , SearchRecordType.Transaction)
                Application.DoEvents()
                LoadNetsuiteItemListItem(Of NetsuiteSearch)(ns_invoices_paid_invoices, NetsuiteDB._NetsuiteConnection, "name", "InternalID", , SearchRecordType.Transaction)
                Application.DoEvents()

                ' SalesItemsByType is reused to hold the items-per-row choices 0 to 10, where
                ' index, text and value are all equal: "0|0|0" up to "10|10|10", giving 11
                ' entries.
                SalesItemsByType = ""
                i = 0
                For i = 0 To 10
                    If SalesItemsByType = "" Then
                        SalesItemsByType &= i & "|" & i & "|" & i
                    Else
                        SalesItemsByType &= "," & i & "|" & i & "|" & i

                    End If
                    Application.DoEvents()
                Next
                AddToComboList("ns_wc_items_per_row", SalesItemsByType)

                ' The array adds fixed entries written as "text|value" besides the loaded rows.
                ' Here "Use Netsuite Default" carries the value -1.
                LoadNetsuiteItemListItem(Of NetsuiteTerms)(ns_wc_category_layout_id, NetsuiteDB._NetsuiteConnection, "name", "InternalID", {"Use Netsuite Default|-1"})
                Application.DoEvents()
                LoadNetsuiteItemListItem(Of NetsuiteSalesTaxCode)(ns_cust_taxcode, NetsuiteDB._NetsuiteConnection, "itemId", "InternalID")
                Application.DoEvents()
                ' The employee list uses "entityID" as its text field, and its extra entry "Not
                ' Specified" has an empty value.
                LoadNetsuiteItemListItem(Of NetsuiteEmployee)(ns_wc_product_layout_id, NetsuiteDB._NetsuiteConnection, "entityID", "InternalID", {"Not Specified|"}, SearchRecordType.employee)
                Application.DoEvents()
                ' The customer delivery list stores the letter codes P, E, B and A. The invoice
                ' delivery list below stores 0 to 3 for the same labels, plus -1 for the card
                ' default.
                customersby = "0|To be Printed|P,1|To be Emailed|E,2|To be Printed and Emailed|B,3|Already Printed or Sent|A"
                AddToComboList("ns_cust_inv_delivery", customersby)

                ' Two fixed entries come first: -1 for the Netsuite default and -2 for the
                ' customer default.
                LoadNetsuiteItemListItem(Of NetsuiteTerms)(ns_inv_payment_terms, NetsuiteDB._NetsuiteConnection, "name", "InternalID", {"Use Netsuite Default|-1", "Use Customer Default|-2"})

                AddToComboList("ns_inv_freight_item", "0|No|0,1|Yes|1")
                AddToComboList("ns_inv_reorder_lines", "0|Original Order|0,1|Item Code|1,2|Amount Descending|2,3|Amount Ascending|3,4|Description|4")
                LoadNetsuiteItemListItem(Of NetsuiteShippingMethod)(ns_inv_shipvia, NetsuiteDB._NetsuiteConnection, "name", "InternalID", {"*None|"})
                Application.DoEvents()
                customersby = "0|To be Printed|0,1|To be Emailed|1,2|To be Printed and Emailed|2,3|Already Printed or Sent|3,4|Use Netsuite Card Default|-1"
                AddToComboList("ns_inv_inv_delivery", customersby)
                ' The index equals the dollar amount, so the indexes run 0, 1, 5, 10 rather than
                ' running in sequence.
                AddToComboList("ns_warranty_rounding", "0|No Rounding|0,1|Up Nearest $1|1,5|Up Nearest $5|5,10|Up Nearest $10|10")
                ' These are the saved-search ids chosen earlier for freight and coupon items. They
                ' default to 0 when not yet set. A non-numeric registry value makes CInt throw,
                ' which the outer Catch reports.
                Dim sitem As Integer = CInt(clCommon.GetReg(PROFILE & "\Netsuite", "ns_inv_item_freight_saved_search", 0))
                Dim citem As Integer = CInt(clCommon.GetReg(PROFILE & "\Netsuite", "ns_inv_item_coupon_saved_search", 0))
                Application.DoEvents()

                ' With a saved search set, the freight list is filled from that search's rows,
                ' passed as the last loader argument, with "*None" as the first entry. Without
                ' one, the control is hidden instead of filled. A Nothing result leaves the list
                ' unfilled but visible.
                If sitem > 0 Then
                    Try
                        Dim nsitem As New SerializedNetsuiteItem
                        nsitem._NetSuiteConnection = NetsuiteDB._NetsuiteConnection
                        Dim advItemSearch As New ItemSearchAdvanced
                        advItemSearch.savedSearchId = sitem
                        advItemSearch.criteria = New ItemSearch
                        Dim searchItems As SearchRow() = nsitem.getItemsFromSavedSearch(advItemSearch, 100)
                        If Not IsNothing(searchItems) Then
                            LoadNetsuiteItemListItem(Of SerializedNetsuiteItem)(ns_inv_freight_item, NetsuiteDB._NetsuiteConnection, "itemID", "InternalID", {"*None|"}, , searchItems)
                        End If


                    Catch ex As Exception
                        ' This inner handler means a failing freight search is reported and the
                        ' coupon list and later steps still load.
                        MsgBox("Unhandled error loading Netsuite Items, " & ex.Message, MsgBoxStyle.Exclamation)
                    End Try
                Else
                    ns_inv_freight_item.Visible = False
                End If

                ' This block mirrors the freight block, using the coupon saved search and the
                ' coupon control.
                If citem > 0 Then
                    Try
                        Dim nsitem As New SerializedNetsuiteItem
                        nsitem._NetSuiteConnection = NetsuiteDB._NetsuiteConnection
                        Dim advItemSearch As New ItemSearchAdvanced
                        advItemSearch.savedSearchId = citem
                        advItemSearch.criteria = New ItemSearch
                        Dim searchItems As SearchRow() = nsitem.getItemsFromSavedSearch(advItemSearch, 100)
                        If Not IsNothing(searchItems) Then
                            LoadNetsuiteItemListItem(Of SerializedNetsuiteItem)(ns_inv_coupon_item, NetsuiteDB._NetsuiteConnection, "itemID", "InternalID", {"*None|"}, , searchItems)
                        End If


                    Catch ex As Exception
                        MsgBox("Unhandled error loading Netsuite Items, " & ex.Message, MsgBoxStyle.Exclamation)
                    End Try
                Else
                    ns_inv_coupon_item.Visible = False
                End If


                AddToComboList("ns_existing_categories", "0|Should be overwritten|0,1|Should be Ignored|1,2|Do not sync|2")

                Application.DoEvents()
                ' Terms and tax codes get their own handler, which prefers the inner exception's
                ' message when there is one.
                Try
                    If Not IsNothing(NetsuiteDB._NetsuiteConnection) Then
                        Dim taxTerms As String = ""
                        Dim numbers As Integer = 0
                        Dim ninterface As New NetsuiteTerms
                        ninterface._NetSuiteConnection = NetsuiteDB._NetsuiteConnection
                        ' The counter numbers rises for every term, including skipped ones, so
                        ' indexes can have gaps. For example, if the first term's id is 0 it is
                        ' skipped, and a second term with id 5 becomes "2|5 - <name>|5".
                        Dim terms As List(Of Term) = ninterface.getItems(New String() {}, True)
                        For Each term As Term In terms
                            numbers += 1
                            ' Val gives 0 for an empty or non-numeric id, so such terms are left
                            ' out. If none qualify, an empty list string is passed on.
                            If Val(term.internalId) > 0 Then
                                If taxTerms = "" Then
                                    taxTerms = numbers.ToString & "|" & term.internalId & " - " & term.name & "|" & term.internalId
                                Else
                                    taxTerms &= "," & numbers.ToString & "|" & term.internalId & " - " & term.name & "|" & term.internalId
                                End If
                            End If

                            Application.DoEvents()
                        Next
                        AddToComboList("ns_cust_on_account_terms", taxTerms)

                        Dim taxCodes As String = ""
                        numbers = 0
                        ' A fresh instance is used, so the LogErrors read after this block belong
                        ' to the object that made this tax request.
                        nssalestaxcode = New NetsuiteSalesTaxCode
                        nssalestaxcode._NetSuiteConnection = NetsuiteDB._NetsuiteConnection
                        ' A Nothing result is reported with a message and the tax code list is not
                        ' filled. An empty list still fills it with an empty string.
                        Dim Items As List(Of SalesTaxItem) = nssalestaxcode.getItems(New String() {}, True)
                        If Not IsNothing(Items) Then
                            For Each Item As SalesTaxItem In Items
                                numbers += 1
                                If Val(Item.internalId) > 0 Then
                                    If taxCodes = "" Then
                                        taxCodes = numbers.ToString & "|" & Item.internalId & " - " & Item.itemId & "|" & Item.internalId
                                    Else
                                        taxCodes &= "," & numbers.ToString & "|" & Item.internalId & " - " & Item.itemId & "|" & Item.internalId
                                    End If
                                End If

                                Application.DoEvents()
                            Next
                            AddToComboList("ns_cust_tax_code", taxCodes)
                        Else
                            MsgBox("Unhandled Error loading Netsuite Items, Unable to Tax list")

                        End If
                    End If
                    ' Every logged entry from the tax request is joined with new lines into a
                    ' single message box.
                    If Not IsNothing(nssalestaxcode.LogErrors.LogEntries) AndAlso nssalestaxcode.LogErrors.LogEntries.Count > 0 Then
                        Dim ErrorMsg As String = ""
                        For Each logEntry As ErrorLogEntry In nssalestaxcode.LogErrors.LogEntries
                            If ErrorMsg = "" Then
                                ErrorMsg = logEntry.Message
                            Else
                                ErrorMsg &= vbNewLine & logEntry.Message
                            End If
                        Next
                        MsgBox("Unhandled Error loading Netsuite Items, " & ErrorMsg)
                    End If
                Catch ex As Exception
                    If IsNothing(ex.InnerException) Then
                        MsgBox("Unhandled Error loading netsuite Terms, " & ex.Message)
                    Else
                        MsgBox("Unhandled Error loading netsuite Terms, " & ex.InnerException.Message)
                    End If

                End Try
            Catch ex As Exception
                ' This catches anything not handled above, including a failed connect call and
                ' registry values that cannot be converted.
                MsgBox("Unhandled Error loading netsuite options, " & ex.Message, MsgBoxStyle.Exclamation)
            End Try

        End If

    End Sub
#End Region

End Class
