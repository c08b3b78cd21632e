' Fills the Netsuite options form with choices, but only when the accounting product is Netsuite.
' It first makes sure the shared web-service connection in NetsuiteDB._NetsuiteConnection exists,
' then reconnects using the email and account ID stored under the profile's registry key. Fixed
' choices go to AddToComboList as comma-separated "index|label|value" strings. Lists held in the
' Netsuite account (saved searches per record type, departments, classes, terms, tax codes,
' shipping methods) are loaded through LoadNetsuiteItemListItem and LoadNetsuiteCheckListItem over
' that same shared connection. Application.DoEvents is called between steps so the form keeps
' repainting, and errors inside the main Try are shown in message boxes instead of being rethrown.
Imports System.Runtime.CompilerServices
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.ListView
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.ToolBar
Imports System.Xml.Serialization
Imports RalleBex.com.netsuite.webservices
Imports RalleBex.My.Resources
Imports RalleBex.Tables
Imports RalleBex.Tables.Constants
Imports RalleBex.Tables.GenericEntites
Imports RalleBex.Tables.GenericEntites.Customers
Imports RalleBex.Tables.GenericEntites.Inventory
Imports RalleBex.Tables.GenericEntites.Invoices
Imports RalleBex.Tables.GenericEntites.Netsuite
Imports RalleBex.Tables.GenericEntites.ShoppingCart
Imports RalleBex.Tables.NetsuiteTables
Imports RalleBex.Tables.NetsuiteTables.NetsuiteTransaction
Imports RalleBex.Tables.NetsuiteTables.Transactions

Namespace Tables.GenericEntites.Netsuite

   Partial Public Class NetsuiteOptions
      Inherits System.Windows.Forms.Form

#Region "inititialize form and Connection"
      ''' <summary>
      ''' NetsuiteUI connection
      ''' </summary>
      ''' <remarks></remarks>
      Sub LoadNetsuiteDetails()
         ' Any other accounting product leaves every control untouched, because the whole body
         ' sits inside this check.
         If AccountProduct = AccountingProductOptions.Netsuite Then
            ' Used only near the end, to join the tax code fetch's logged error messages into one
            ' message box.
            Dim errdet As String

            ' The connection is created once and cached in NetsuiteDB, so later calls skip this
            ' block and reuse the same service object and URL.
            If IsNothing(NetsuiteDB._NetsuiteConnection) Then
               Dim newConnection As New clsUSNetsuiteService
               ' Pumps pending window messages, so the form can repaint before the slow
               ' data-center lookup that follows.
               Application.DoEvents()

               Dim accountId As String = _APPLICATION_OPTIONS.Accounting.Netsuite.NetsuiteConnection.account_id
               ' Splits the service's default URL at "netsuite.com/" without regard to case; the
               ' default URL must contain that text, or urlParts(1) does not exist and this code,
               ' which sits outside the Try, throws.
               Dim urlParts() As String = Split(newConnection.Url, "netsuite.com/", -1, CompareMethod.Text)
               newConnection.Url = newConnection.getDataCenterUrls(accountId).dataCenterUrls.webservicesDomain & "/" & urlParts(1)

               ' The connection options are set after the URL is rewritten, on the same object
               ' that is then shared through NetsuiteDB.
               newConnection.NetsuiteConnectionOptions = _APPLICATION_OPTIONS.Accounting.Netsuite.NetsuiteConnection
               NetsuiteDB._NetsuiteConnection = newConnection
            End If


            Dim _invoice_numbers As String = ""
            Dim _items_per_row As String
            ' Registry path whose values "email" and "account_id" feed the connection parameters;
            ' a missing value reads as an empty string.
            Dim wsRegKey() As String = {ModTransfer.PROFILE, "Accounting", "Netsuite", "Connection"}

            Try
               ' SandboxMode is fixed to False here, independent of the sandbox_mode choice the
               ' form offers further down.
               Dim clConnectParams As New GENetsuiteParams With {
                     .Email = clCommon.GetRegValue(wsRegKey, "email", ""),
                     .AccountID = clCommon.GetRegValue(wsRegKey, "account_id", ""),
                     .SandboxMode = False
                  }
               ' If NewConnect reports failure, the user is told and the method returns before any
               ' control is filled.
               If Not NetsuiteDB.NewConnect(clConnectParams) Then
                  MsgBox("Sorry, unable to connect to Netsuite, can't load options ")
                  Exit Sub
               End If

               ' This tax code object is replaced later when the tax list is fetched, but it stays
               ' in use for the error log check if the shared connection turns out to be Nothing.
               Dim _netSuiteSalesTaxItem As New NetsuiteTables.NetsuiteSalesTaxCode()
               _netSuiteSalesTaxItem._NetSuiteConnection = NetsuiteDB._NetsuiteConnection

               ' _items_per_row is filled here with the column letters for id_header and is later
               ' reset and reused for the numeric row counts.
               _items_per_row = ""

               ' Builds one entry per letter from A to Z: Chr(65 + ctr) is the ASCII capital
               ' letter, so ctr 0 gives "0|A|A" and ctr 25 gives "25|Z|Z".
               For ctr = 0 To 25
                  ' The first entry is written without a leading comma and every later one with a
                  ' comma, which keeps the list free of empty entries.
                  If _items_per_row = "" Then
                     _items_per_row = _items_per_row & ctr & "|" & Chr(65 + ctr) & "|" & Chr(65 + ctr)
                  Else
                     _items_per_row = _items_per_row & "," & ctr & "|" & Chr(65 + ctr) & "|" & Chr(65 + ctr)
                  End If

                  Application.DoEvents()
               Next


               ' Every combo string uses the form index|label|value, with entries separated by
               ' commas.
               AddToComboList("sandbox_mode", "0|Production|0,1|Sandbox|1")


               AddToComboList("import_payments", "0|Never|0,1|Always|1,2|Web Payment Method|2")

               Dim vals As Array
               ' Enum.GetValues returns the SalesOrderOrderStatus members in order of their
               ' underlying values, so _cnt is each member's position in that order.
               vals = [Enum].GetValues(GetType(SalesOrderOrderStatus))

               Dim _sales_type As String = ""
               Dim _cnt As Integer = 0


               For Each val As Object In vals
                  If _sales_type = "" Then
                     ' The label is the member name with its underscores removed, and the stored
                     ' value is taken from the member itself rather than from its position.
                     _sales_type = _cnt & "|" & val.ToString.Replace("_", "") & "|" & Integer.Parse(val)
                  Else
                     _sales_type = _sales_type & "," & _cnt & "|" & val.ToString.Replace("_", "") & "|" & Integer.Parse(val)
                  End If
                  _cnt += 1

                  Application.DoEvents()
               Next
               AddToComboList("salestype", _sales_type)


               ' Stored values "C" and "N" are letters rather than numbers, so whatever reads this
               ' setting compares text.
               _invoice_numbers = "0|From Cart|C,1|Next in Netsuite|N"

               AddToComboList("invoice_numbers", _invoice_numbers)

               'inventory
               AddToComboList("qty_stock_on_hand", "0|Stock Available|0,1|Stock on Hand|1,2|On Hand - Orders|2,3|On Hand - Orders - Unsellable|3")

               Application.DoEvents()

               ' Receives the A to Z list built above, which must happen before _items_per_row is
               ' reset further down.
               AddToComboList("id_header", _items_per_row)
               ' Arguments are the target control, the shared connection, the display and value
               ' field names, optional extra entries, the saved-search record type, and optional
               ' items already fetched; each saved-search picker below differs only in control and
               ' record type.
               LoadNetsuiteItemListItem(Of NetsuiteSearch)(Me.customer_saved_search_id, NetsuiteDB._NetsuiteConnection, "name", "InternalID", Nothing, SearchRecordType.customer, Nothing)
               Application.DoEvents()
               ' Departments and classes pass Nothing as the record type, because they are list
               ' records rather than saved searches.
               LoadNetsuiteItemListItem(Of NetsuiteDepartments)(Me.ns_department, NetsuiteDB._NetsuiteConnection, "name", "InternalID", Nothing, Nothing, Nothing)
               Application.DoEvents()
               LoadNetsuiteItemListItem(Of NetsuiteClassifications)(Me.ns_class, NetsuiteDB._NetsuiteConnection, "name", "InternalID", Nothing, Nothing, Nothing)
               Application.DoEvents()


               LoadNetsuiteItemListItem(Of NetsuiteSearch)(Me.item_saved_search_id, NetsuiteDB._NetsuiteConnection, "name", "InternalID", Nothing, SearchRecordType.item, Nothing)
               Application.DoEvents()


               LoadNetsuiteItemListItem(Of NetsuiteSearch)(Me.other_items_saved_search_id, NetsuiteDB._NetsuiteConnection, "name", "InternalID", Nothing, SearchRecordType.item, Nothing)
               Application.DoEvents()


               Application.DoEvents()
               LoadNetsuiteItemListItem(Of NetsuiteSearch)(Me.inventory_saved_search_id, NetsuiteDB._NetsuiteConnection, "name", "InternalID", Nothing, SearchRecordType.item, Nothing)
               Application.DoEvents()
               LoadNetsuiteItemListItem(Of NetsuiteSearch)(Me.non_inventory_saved_search_id, NetsuiteDB._NetsuiteConnection, "name", "InternalID", Nothing, SearchRecordType.item, Nothing)
               Application.DoEvents()
               LoadNetsuiteItemListItem(Of NetsuiteSearch)(Me.kit_saved_search_id, NetsuiteDB._NetsuiteConnection, "name", "InternalID", Nothing, SearchRecordType.item, Nothing)
               Application.DoEvents()
               LoadNetsuiteItemListItem(Of NetsuiteSearch)(Me.dispatch_saved_search_id, NetsuiteDB._NetsuiteConnection, "name", "InternalID", Nothing, SearchRecordType.transaction, Nothing)
               Application.DoEvents()

               LoadNetsuiteItemListItem(Of NetsuiteSearch)(Me.receipt_saved_search, NetsuiteDB._NetsuiteConnection, "name", "InternalID", Nothing, SearchRecordType.transaction, Nothing)
               Application.DoEvents()


               LoadNetsuiteItemListItem(Of NetsuiteSearch)(Me.stock_eta, NetsuiteDB._NetsuiteConnection, "name", "InternalID", Nothing, SearchRecordType.transaction, Nothing)
               Application.DoEvents()

               LoadNetsuiteItemListItem(Of NetsuiteSearch)(Me.stock_inbound_shipment_eta_search_id, NetsuiteDB._NetsuiteConnection, "name", "InternalID", Nothing, SearchRecordType.inboundShipment, Nothing)
               Application.DoEvents()

               LoadNetsuiteItemListItem(Of NetsuiteSearch)(Me.addon_saved_search_id, NetsuiteDB._NetsuiteConnection, "name", "InternalID", Nothing, SearchRecordType.item, Nothing)
               Application.DoEvents()

               LoadNetsuiteItemListItem(Of NetsuiteSearch)(Me.serial_search_id, NetsuiteDB._NetsuiteConnection, "name", "InternalID", Nothing, SearchRecordType.inventoryNumber, Nothing)
               Application.DoEvents()

               LoadNetsuiteItemListItem(Of NetsuiteSearch)(Me.serial_location_search_id, NetsuiteDB._NetsuiteConnection, "name", "InternalID", Nothing, SearchRecordType.item, Nothing)
               Application.DoEvents()

               LoadNetsuiteItemListItem(Of NetsuiteSearch)(Me.noserial_inventory_transfer_search_id, NetsuiteDB._NetsuiteConnection, "name", "InternalID", Nothing, SearchRecordType.item, Nothing)
               Application.DoEvents()

               ' Dashboard searches go to check lists, so more than one transaction search can be
               ' ticked; the next call does the same for item searches.
               LoadNetsuiteCheckListItem(Of NetsuiteSearch)(Me.dashboard_transaction_search_ids, NetsuiteDB._NetsuiteConnection, "name", "InternalID", Nothing, SearchRecordType.transaction, Nothing)
               Application.DoEvents()

               LoadNetsuiteCheckListItem(Of NetsuiteSearch)(Me.dashboard_item_search_ids, NetsuiteDB._NetsuiteConnection, "name", "InternalID", Nothing, SearchRecordType.item, Nothing)
               Application.DoEvents()


               LoadNetsuiteItemListItem(Of NetsuiteSearch)(Me.inventory_transfer_search_id, NetsuiteDB._NetsuiteConnection, "name", "InternalID", Nothing, SearchRecordType.transaction, Nothing)
               Application.DoEvents()
               LoadNetsuiteItemListItem(Of NetsuiteSearch)(invoices_to_email_saved_search_id, NetsuiteDB._NetsuiteConnection, "name", "InternalID", Nothing, SearchRecordType.transaction, Nothing)
               Application.DoEvents()
               LoadNetsuiteItemListItem(Of NetsuiteSearch)(credits_to_email_saved_search_id, NetsuiteDB._NetsuiteConnection, "name", "InternalID", Nothing, SearchRecordType.transaction, Nothing)
               Application.DoEvents()


               LoadNetsuiteItemListItem(Of NetsuiteSearch)(incoming_saved_search_id, NetsuiteDB._NetsuiteConnection, "name", "InternalID", Nothing, SearchRecordType.transaction, Nothing)
               Application.DoEvents()
               LoadNetsuiteItemListItem(Of NetsuiteSearch)(outgoing_saved_search_id, NetsuiteDB._NetsuiteConnection, "name", "InternalID", Nothing, SearchRecordType.transaction, Nothing)
               Application.DoEvents()


               LoadNetsuiteItemListItem(Of NetsuiteSearch)(shipped_orders_saved_search_id, NetsuiteDB._NetsuiteConnection, "name", "InternalID", Nothing, SearchRecordType.transaction, Nothing)
               Application.DoEvents()

               LoadNetsuiteItemListItem(Of NetsuiteSearch)(paid_invoice_search_id, NetsuiteDB._NetsuiteConnection, "name", "InternalID", Nothing, SearchRecordType.transaction, Nothing)
               Application.DoEvents()
               LoadNetsuiteItemListItem(Of NetsuiteSearch)(partially_paid_invoice_search_id, NetsuiteDB._NetsuiteConnection, "name", "InternalID", Nothing, SearchRecordType.transaction, Nothing)
               Application.DoEvents()


               LoadNetsuiteItemListItem(Of NetsuiteSearch)(Me.cancelled_orders_saved_search_id, NetsuiteDB._NetsuiteConnection, "name", "InternalID", Nothing, SearchRecordType.transaction, Nothing)
               Application.DoEvents()

               LoadNetsuiteItemListItem(Of NetsuiteSearch)(kit_item_fullfillment_saved_search_id, NetsuiteDB._NetsuiteConnection, "name", "InternalID", Nothing, SearchRecordType.transaction, Nothing)
               Application.DoEvents()

               ' Reuses _items_per_row, which id_header has already consumed, for the row counts.
               _items_per_row = ""

               ' Produces eleven entries whose index, label and value are all the same number,
               ' from "0|0|0" to "10|10|10".
               For ctr = 0 To 10
                  If _items_per_row = "" Then
                     _items_per_row = _items_per_row & ctr & "|" & ctr & "|" & ctr
                  Else
                     _items_per_row = _items_per_row & "," & ctr & "|" & ctr & "|" & ctr
                  End If

                  Application.DoEvents()
               Next
               AddToComboList("ns_wc_items_per_row", _items_per_row)
               ' The communication choices store letter codes P, E, B and A.
               _invoice_numbers = "0|To be Printed|P,1|To be Emailed|E,2|To be Printed and Emailed|B,3|Already Printed or Sent|A"

               AddToComboList("communication", _invoice_numbers)
               AddToComboList("create_contact", "0|No|0,1|Yes|1")

               Application.DoEvents()
               ' Tax codes display "itemId" rather than "name", matching the field the tax list
               ' further down also uses for its labels.
               LoadNetsuiteItemListItem(Of NetsuiteSalesTaxCode)(Me.tax_code_id, NetsuiteDB._NetsuiteConnection, "itemId", "InternalID", Nothing, Nothing, Nothing)
               Application.DoEvents()

               Application.DoEvents()

               ' The last entry has index 4 but stored value -1, so the value cannot be taken from
               ' the position in the list.
               _invoice_numbers = "0|To be Printed|0,1|To be Emailed|1,2|To be Printed and Emailed|2,3|Already Printed or Sent|3,4|Use Netsuite Card Default|-1"

               AddToComboList("inv_delivery", _invoice_numbers)

               ' The two extra entries use the label|value form, with negative values -1 and -2
               ' that stand for default-handling choices rather than for a term record.
               LoadNetsuiteItemListItem(Of NetsuiteTerms)(payment_terms, NetsuiteDB._NetsuiteConnection, "name", "InternalID", {"Use Netsuite Default|-1", "Use Customer Default|-2"}, Nothing, Nothing)

               AddToComboList("transfer_payments", "0|No|0,1|Yes|1")
               AddToComboList("transfer_dispatch", "0|No|0,1|Yes|1")
               AddToComboList("transfer_receipt", "0|No|0,1|Yes|1")
               AddToComboList("categories_to_netsuite", "0|No|0,1|Yes|1")
               AddToComboList("manufacturer_to_netsuite", "0|No|0,1|Yes|1")

               ' Adds a "*None" entry with an empty value, so no shipping method can be chosen.
               LoadNetsuiteItemListItem(Of NetsuiteShippingMethod)(shipvia, NetsuiteDB._NetsuiteConnection, "name", "InternalID", {"*None|"}, Nothing, Nothing)

               Application.DoEvents()

               _invoice_numbers = "0|To be Printed|0,1|To be Emailed|1,2|To be Printed and Emailed|2,3|Already Printed or Sent|3,4|Use Netsuite Card Default|-1"

               AddToComboList("inv_delivery", _invoice_numbers)

               ' The index doubles as the rounding step, so indexes run 0, 1, 5, 10 rather than in
               ' sequence; for example "5|Up Nearest $5|5".
               AddToComboList("warranty_rounding", "0|No Rounding|0,1|Up Nearest $1|1,5|Up Nearest $5|5,10|Up Nearest $10|10")


               Dim wsSOption() As String = {ModTransfer.PROFILE, "Accounting", "Netsuite", "Sales"}
               ' This local Integer shadows the form control of the same name for the rest of the
               ' method; NameOf gives the literal value name under the "Sales" registry key, and
               ' the default 0 means no search is set.
               Dim other_items_saved_search_id As Integer = clCommon.GetRegValue(wsSOption, NameOf(other_items_saved_search_id), 0)
               AddToComboList("freight_as_item", "0|No|0,1|Yes|1")
               Application.DoEvents()

               ' A stored search ID above zero is needed to fetch items; otherwise the freight
               ' picker is hidden instead of being filled.
               If other_items_saved_search_id > 0 Then
                  Try
                     ' The search runs through a SerializedNetsuiteItem bound to the shared
                     ' connection, with an empty ItemSearch as its criteria so that only the saved
                     ' search's own filters apply.
                     Dim serIt As New NetsuiteTables.SerializedNetsuiteItem
                     serIt._NetSuiteConnection = NetsuiteDB._NetsuiteConnection
                     Dim itemSearch = New ItemSearchAdvanced
                     itemSearch.savedSearchId = other_items_saved_search_id
                     itemSearch.criteria = New ItemSearch
                     Dim srchResults = serIt.getItemsFromSavedSearch(itemSearch, 100)
                     Dim gItems() As GenItem = Nothing

                     If Not IsNothing(srchResults) Then
                        For Each srch In srchResults
                           Dim gItem As New GenItem

                           ' Each row is cast to ItemSearchRow, and only the first element of the
                           ' internalId and itemId result columns is read.
                           gItem.internalid = CType(srch, ItemSearchRow).basic.internalId(0).searchValue.internalId
                           gItem.name = CType(srch, ItemSearchRow).basic.itemId(0).searchValue

                           ' gItems starts as Nothing, and AddToArray appends one GenItem per
                           ' search row.
                           clCommon.AddToArray(gItems, gItem)
                        Next

                        If Not IsNothing(srchResults) Then
                           ' The fetched items are passed in as the last argument, and both
                           ' freight and coupon pickers get a "*None" entry with an empty value.
                           LoadNetsuiteItemListItem(Of SerializedNetsuiteItem)(Me.freight_item_id, NetsuiteDB._NetsuiteConnection, "name", "InternalID", {"*None|"}, Nothing, gItems)
                           LoadNetsuiteItemListItem(Of SerializedNetsuiteItem)(Me.coupon_item_id, NetsuiteDB._NetsuiteConnection, "name", "InternalID", {"*None|"}, Nothing, gItems)
                        End If
                     End If
                  Catch ex As Exception
                     ' An error here is shown, but loading carries on with the remaining controls.
                     MsgBox("Unhandled error loading Netsuite Items, " & ex.Message, MsgBoxStyle.Exclamation)
                  End Try
               Else
                  freight_item_id.Visible = False

               End If

               Application.DoEvents()

               ' These stored values 0, 1 and 2 match each entry's index.
               AddToComboList("existing_categories", "0|Should be overwritten|0,1|Should be Ignored|1,2|Do not sync|2")
               Application.DoEvents()

               Try
                  ' Terms and tax codes are fetched only when the shared connection exists, but
                  ' the error log check after this block runs either way.
                  If Not IsNothing(NetsuiteDB._NetsuiteConnection) Then
                     Dim _query As String = ""
                     Dim _count As Integer = 0



                     Dim _NetsuiteTerms As New NetsuiteTables.NetsuiteTerms
                     _NetsuiteTerms._NetSuiteConnection = NetsuiteDB._NetsuiteConnection

                     ' getItems is called with an empty filter array and True, and its List(Of
                     ' Term) result may be Nothing, which skips the terms combo.
                     Dim _NetsuiteTerm As List(Of RalleBex.com.netsuite.webservices.Term) = _NetsuiteTerms.getItems({}, True)
                     If Not IsNothing(_NetsuiteTerm) Then
                        For Each _item In _NetsuiteTerm
                           ' _count goes up for every term, including skipped ones, so indexes can
                           ' have gaps; terms with IDs "3", "0" and "7" give "1|3 - name|3,3|7 -
                           ' name|7".
                           _count += 1
                           ' Val returns 0 for an ID that is not numeric, so such terms are left
                           ' out together with ID 0.
                           If Val(_item.internalId) > 0 Then
                              If _query = "" Then
                                 _query = _count.ToString & "|" & _item.internalId & " - " & _item.name & "|" & _item.internalId
                              Else
                                 _query = _query & "," & _count.ToString & "|" & _item.internalId & " - " & _item.name & "|" & _item.internalId
                              End If
                           End If

                           Application.DoEvents()
                        Next

                        AddToComboList("on_account_terms_id", _query)
                     End If

                     Dim _netsuite_sales_tax_codes As String = ""
                     _count = 0


                     ' The shared log is emptied, so the log read below holds only the errors
                     ' from this tax code fetch.
                     _netSuiteSalesTaxItem = New NetsuiteTables.NetsuiteSalesTaxCode()
                     _netSuiteSalesTaxItem._NetSuiteConnection = NetsuiteDB._NetsuiteConnection
                     _netSuiteSalesTaxItem.LogErrors.ResetLog()

                     ' Builds the same gapped, ID-labelled list as the terms, but the label uses
                     ' the tax item's itemId.
                     Dim _netsuite_sales_tax_code_item As List(Of RalleBex.com.netsuite.webservices.SalesTaxItem) = _netSuiteSalesTaxItem.getItems({}, True)
                     If Not IsNothing(_netsuite_sales_tax_code_item) Then
                        For Each _item In _netsuite_sales_tax_code_item
                           _count += 1
                           If Val(_item.internalId) > 0 Then
                              If _netsuite_sales_tax_codes = "" Then
                                 _netsuite_sales_tax_codes = _count.ToString & "|" & _item.internalId & " - " & _item.itemId & "|" & _item.internalId
                              Else
                                 _netsuite_sales_tax_codes = _netsuite_sales_tax_codes & "," & _count.ToString & "|" & _item.internalId & " - " & _item.itemId & "|" & _item.internalId
                              End If
                           End If

                           Application.DoEvents()
                        Next


                        'cust_tax_code_netsuite
                        AddToComboList("ns_cust_tax_code", _netsuite_sales_tax_codes)


                     Else
                        ' A Nothing result means no tax combo is filled, while any errors recorded
                        ' in the log are still reported below.
                        MsgBox("Unhandled Error loading Netsuite Items, Unable to Tax list")
                     End If


                  End If



                  ' Gathers every logged message into one newline-separated text and shows it in a
                  ' single message box; when the connection was Nothing, the log belongs to the
                  ' object created earlier, which was never reset.
                  If Not IsNothing(_netSuiteSalesTaxItem.LogErrors.LogEntries) AndAlso _netSuiteSalesTaxItem.LogErrors.LogEntries.Count > 0 Then
                     errdet = ""
                     For Each entry In _netSuiteSalesTaxItem.LogErrors.LogEntries
                        If errdet = "" Then
                           errdet = entry.Message
                        Else
                           errdet &= vbNewLine & entry.Message
                        End If
                        Application.DoEvents()
                     Next


                     MsgBox("Unhandled Error loading Netsuite Items, " & errdet)
                  End If

               Catch ex As Exception
                  ' The inner exception's message is shown when there is one, since a wrapping
                  ' exception's own message usually says less.
                  If IsNothing(ex.InnerException) Then
                     MsgBox("Unhandled Error loading netsuite Terms, " & ex.Message)
                  Else
                     MsgBox("Unhandled Error loading netsuite Terms, " & ex.InnerException.Message)
                  End If
               End Try

            Catch ex As Exception
               ' Catches anything thrown from the reconnect onward that the inner handlers did
               ' not, so the form stays open with whatever controls were already filled.
               MsgBox("Unhandled Error loading netsuite options, " & ex.Message, MsgBoxStyle.Exclamation)
            End Try
         End If
      End Sub
#End Region

   End Class
End Namespace
