' Copies item data into NetSuite from two sources. Active MYOB items that are not yet NetSuite
' items get added. Website product warranty lists get written onto the matching NetSuite items.
' Both import routines follow the same path: load the source rows, fetch all NetSuite item ids
' through the "customsearch_allitems" saved search, then walk the rows while updating a progress
' bar and status label. They tally succeeded, failed and skipped rows, stop early when
' bolGlobalCancel is set, and show the collected errors in a frmWarnings dialog. The helpers are a
' cached lookup of MYOB payment terms held in the shared nvcExistingMYOBCustomerTerms collection,
' a lock file that warns about another sync that may be running, and a generic array append.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.FileIO
Imports System.Reflection
Imports System.Type
Imports System.Text.RegularExpressions
Imports System.Collections.Generic
Imports System.Linq
Imports System.Math
Imports System
Imports System.Data
Imports System.IO
Imports System.Windows.Forms
Imports Newtonsoft
Imports System.Net.Mail
Imports RalleBex
Imports RalleBex.Tables
Imports RalleBex.Tables.NetsuiteTables
Imports RalleBex.Tables.CYMELIA


Partial Module modTransfer

#Region "Functions"

    ''' <summary>
    ''' Returns the payment terms for a MYOB card record. It fills nvcExistingMYOBCustomerTerms on
    ''' first use and reads from it after that. It returns Nothing when the collection has no entry
    ''' for the key or when any exception occurs. Keys are "C" plus the card record id, and each
    ''' value holds five pipe-separated fields.
    ''' </summary>
    Private Function getPaymentStatusMYOB19(ByVal iRecordID As Integer) As MYOBTerms
        Dim strSalesPerson = VALRALIA_OPTIONS.Accounting.Current.Sales.salesperson
        Dim strMYOBQuery As String = ""
        Dim strInvoiceTermsSettings As String = VALRALIA_OPTIONS.Accounting.Current.Sales.invoice_payment_terms
        Dim ThisTerm As New MYOBTerms
        Try
            ' The invoice_payment_terms setting picks the source. "D" uses the data file's default
            ' customer terms and "U" uses each customer's own terms. Any other value is stored as
            ' ImportPaymentIsDue, with the remaining fields taken from the sales options.
            Select Case strInvoiceTermsSettings
                Case "D" 'Use Default Terms
                    strMYOBQuery = "SELECT 0 AS CardRecordID, T.* " &
                                   "FROM MYOB.DataFileInformation AS D JOIN MYOB.Terms AS T ON D.DefaultCustomerTermsID = T.TermsID "
                    ' Default terms are stored only under card id 0, so the lookup below must use
                    ' key "C0" whatever id the caller passed.
                    iRecordID = 0
                Case "U" 'Use Only Record Specific Terms
                    strMYOBQuery = "SELECT CardRecordID, T.* " &
                                   "FROM MYOB.Customers AS C JOIN MYOB.Terms AS T ON C.TermsID = T.TermsID ORDER BY CardRecordID"
                Case Else
                    ' Creating the collection here means the database branch below is skipped.
                    ' Only the option-based entry "C0" exists afterwards, and it is rebuilt on
                    ' every call in this mode.
                    nvcExistingMYOBCustomerTerms = New Specialized.NameValueCollection
                    'Use Terms from the VALRALIA_OPTIONS pretending they're the customer ones
                    With ThisTerm
                        .ImportPaymentIsDue = strInvoiceTermsSettings
                        .BalanceDueDays = VALRALIA_OPTIONS.Accounting.Current.Sales.invoice_due_date
                        .DiscountDays = VALRALIA_OPTIONS.Accounting.Current.Sales.invoice_discount_date
                        .EarlyPaymentDiscountPercent = VALRALIA_OPTIONS.Accounting.Current.Sales.invoice_discount
                        .LatePaymentChargePercent = VALRALIA_OPTIONS.Accounting.Current.Sales.invoice_late_charge

                        ' The trailing pipe makes Split return six fields, of which only the first
                        ' five are read. For example "3|30|7|2|1.5|" gives BalanceDueDays 30 and
                        ' DiscountDays 7.
                        nvcExistingMYOBCustomerTerms.Add("C0", .ImportPaymentIsDue & "|" & .BalanceDueDays & "|" & .DiscountDays & "|" & .EarlyPaymentDiscountPercent & "|" & .LatePaymentChargePercent & "|")
                    End With
                    iRecordID = 0
            End Select

            ' The query runs only while the collection is still Nothing. Later calls in the "D"
            ' and "U" modes reuse the entries built the first time.
            If nvcExistingMYOBCustomerTerms Is Nothing Then
                Dim arCards As ADODB.Recordset = MYOB_Database.GetRecordset(strMYOBQuery, "")
                nvcExistingMYOBCustomerTerms = New Specialized.NameValueCollection
                Do While arCards.EOF = False
                    ThisTerm = New MYOBTerms
                    With ThisTerm
                        .ImportPaymentIsDue = arCards.Fields("ImportPaymentIsDue").Value
                        ' A zero day count makes the date columns the source instead. Val turns
                        ' them into numbers and yields 0 for text that does not start with a
                        ' number.
                        If arCards.Fields("BalanceDueDays").Value = 0 Then ' Then look for BalanceDueDate and DiscountDate
                            .BalanceDueDays = Val(arCards.Fields("BalanceDueDate").Value)
                            .DiscountDays = Val(arCards.Fields("DiscountDate").Value)
                        Else
                            .BalanceDueDays = Val(arCards.Fields("BalanceDueDays").Value)
                            .DiscountDays = Val(arCards.Fields("DiscountDays").Value)
                        End If

                        .EarlyPaymentDiscountPercent = arCards.Fields("EarlyPaymentDiscountPercent").Value
                        .LatePaymentChargePercent = arCards.Fields("LatePaymentChargePercent").Value
                        ' NameValueCollection.Add appends to an existing key rather than replacing
                        ' it. If a card id appears twice, both values are kept and the lookup
                        ' below reads only the first.
                        nvcExistingMYOBCustomerTerms.Add("C" & arCards.Fields("CardRecordID").Value.ToString, .ImportPaymentIsDue & "|" & .BalanceDueDays & "|" & .DiscountDays & "|" & .EarlyPaymentDiscountPercent & "|" & .LatePaymentChargePercent & "|")
                    End With
                    ' Yielding to the message loop keeps the form responsive while a large
                    ' customer list is read.
                    Application.DoEvents()
                    arCards.MoveNext()
                Loop
                arCards.Close()
            End If
            If nvcExistingMYOBCustomerTerms.GetValues("C" & iRecordID) IsNot Nothing Then
                Dim strTerm = nvcExistingMYOBCustomerTerms.GetValues("C" & iRecordID)(0)
                ' Option Strict Off converts the split strings back into the MYOBTerms fields. A
                ' field that cannot be converted throws, and the catch then returns Nothing.
                Dim tmpFields() As String = strTerm.Split("|")

                ThisTerm = New MYOBTerms
                ThisTerm.ImportPaymentIsDue = tmpFields(0)
                ThisTerm.BalanceDueDays = tmpFields(1)
                ThisTerm.DiscountDays = tmpFields(2)
                ThisTerm.EarlyPaymentDiscountPercent = tmpFields(3)
                ThisTerm.LatePaymentChargePercent = tmpFields(4)
                Return ThisTerm
            Else
                Return Nothing
            End If

        Catch ex As Exception
            Return Nothing
        End Try
    End Function


    ''' <summary>
    ''' Claims (logOn True) or releases (logOn False) a lock file under DOCUMENTS_PATH\Valralia. It
    ''' returns True when the sync may go ahead or the release worked. It returns False when the
    ''' user declines or the file cannot be removed. With multiuser_warning off, it touches nothing
    ''' and returns True.
    ''' </summary>
    Public Function UpdateMultiuser(ByVal logOn As Boolean) As Boolean
        Try
            If VALRALIA_OPTIONS.Transfers.multiuser_warning = False Then
                Return True
            End If
            Dim strFilePath As String = DOCUMENTS_PATH & "\Valralia\valralia.lck"
            If logOn = False Then
                If File.Exists(strFilePath) Then
                    ' Kill can leave the file in place (for example while it is open elsewhere),
                    ' so existence is checked again before reporting success.
                    Kill(strFilePath)
                    If File.Exists(strFilePath) Then
                        MsgBox("Warning, I wasn't able to delete the lock file (" & strFilePath & ")", MsgBoxStyle.Exclamation)
                        Return False
                    End If
                End If
                Return True
            End If
            'else update the log file and set it as in use
            Dim strUser As String = ""
            If File.Exists(strFilePath) Then
                Dim fsr As New StreamReader(strFilePath)
                strUser = fsr.ReadToEnd()
                fsr.Close()
                ' The file holds the text written at the end of this method, a timestamp, a pipe,
                ' then the user name. Text with no pipe leaves info(1) out of range, and the
                ' resulting exception reaches the prompt in the catch block.
                Dim info As String() = strUser.Split("|")
                'info[0] = date and time started
                'info[1] = user System.Environment.UserName
                If info(1) = Environment.UserName Then
                    If MsgBox("Warning, it appears the last time you ran the sync at " & info(0) & " the lock file was not removed, do you wish to continue?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                        Kill(strFilePath)
                    Else
                        Return False
                    End If
                Else
                    ' On Yes the other user's lock is deleted and a lock for this user is written
                    ' below.
                    If MsgBox("Warning, " & info(1) & " appears to be already running a sync " & vbNewLine & "Sync started at " & info(0) & vbNewLine & "Do you wish to continue?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                        Kill(strFilePath)
                    Else
                        Return False
                    End If
                End If
            End If
            ' StreamWriter on a path creates or overwrites the file, so the new lock replaces
            ' whatever was there.
            Dim fsw As New StreamWriter(strFilePath)
            fsw.Write(Now.ToString("yyyy-MM-dd HH:mm:ss") & "|" & Environment.UserName)
            fsw.Close()
            Return True
        Catch ex As Exception
            ' Any failure, including an unreadable lock file, lets the user choose to proceed
            ' anyway. Yes returns True.
            If MsgBox("Unhandled error (" & ex.Message & ") updating the multi user lock file, do you wish to continue (NOT RECOMMENDED!)? ", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Return True
            End If
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Appends item by growing the array by one with Array.Resize, which copies every element on
    ''' each call. ByRef is needed because Resize hands back a new array. A Nothing array first
    ''' becomes an empty one, so the item lands at index 0. Exceptions are swallowed and leave arr
    ''' as it was.
    ''' </summary>
    Public Sub AddToArray(Of T)(ByRef arr() As T, ByVal item As T)
        Try
            If arr Is Nothing Then
                ReDim arr(-1)
            End If
            Array.Resize(Of T)(arr, arr.Length + 1)
            arr(arr.Length - 1) = item
        Catch ex As Exception

        End Try
    End Sub


#End Region
    ''' <summary>
    ''' Adds to NetSuite each active MYOB item with CustomList1ID &gt; 0 whose ItemNumber is not
    ''' already a NetSuite item id. Vendors and manufacturer custom records are fetched once and
    ''' passed to AddItemToNetsuite for every new item. Returns True after the loop and warning
    ''' dialog finish, and False on any exception.
    ''' </summary>
    Public Function ImportAllMYOBItems(ByRef FormProgressBar As ProgressBar, ByRef lblStatusLabel As ToolStripStatusLabel) As Boolean
        Dim arMYOBItems As ADODB.Recordset = Nothing
        Try
            Dim strErrorMessage As String = ""
            Dim RecordsSucceeded As Integer = 0
            Dim RecordsFailed As Integer = 0
            Dim RecordsSkipped As Integer = 0
            lblStatusLabel.Text = "Transfering Items (Getting Items from MYOB)"
            Application.DoEvents()
            Dim dim_MYOBItem As New CYMELIA_19.Item With {
                ._ConnectedDatabase = MYOB_Database
            }
            ' The base query comes from the CYMELIA_19.Item definition, and the filter and
            ' ordering are appended to it.
            Dim strItemQuery As String = dim_MYOBItem.strCompleteQuery
            strItemQuery += "  WHERE IsInactive = 'N' AND CustomList1ID > 0 " &
                " ORDER BY [ItemNumber];"

            arMYOBItems = MYOB_Database.GetRecordset(strItemQuery, "")
            Dim dim_NetsuiteItem As New SerializedNetsuiteItem
            dim_NetsuiteItem._NetSuiteConnection = NetsuiteDB._NetsuiteConnection

            lblStatusLabel.Text = "Transfering Items (Getting Items from Netsuite)"
            Application.DoEvents()

            Dim searchAdvanced As New RalleBex.com.netsuite.webservices.ItemSearchAdvanced
            searchAdvanced.criteria = New RalleBex.com.netsuite.webservices.ItemSearch
            searchAdvanced.criteria.basic = New RalleBex.com.netsuite.webservices.ItemSearchBasic
            searchAdvanced.criteria.basic.itemId = New RalleBex.com.netsuite.webservices.SearchStringField
            searchAdvanced.criteria.basic.itemId.operator = RalleBex.com.netsuite.webservices.SearchStringFieldOperator.isNot
            searchAdvanced.criteria.basic.itemId.operatorSpecified = True
            searchAdvanced.criteria.basic.itemId.searchValue = "*"
            searchAdvanced.savedSearchScriptId = "customsearch_allitems"
            ' Only the item id of each result is used, to tell which MYOB items already exist.
            Dim arItems() As RalleBex.com.netsuite.webservices.ItemSearchRowBasic = dim_NetsuiteItem.GetAllItemsFromSearch(searchAdvanced, True)


            ' Existing ids are joined with each one wrapped in pipes, e.g. "{|A100||B200|".
            ' Searching for "|A100|" then matches the whole id only, so "A1000" is not a false
            ' hit.
            Dim nvcItems As String = "{"
            If IsNothing(arItems) = False Then
                For Each nsItem In arItems
                    nvcItems &= ("|" & nsItem.itemId(0).searchValue & "|")
                Next
            End If


            Dim dim_nsCustomRecord As New RalleBex.Tables.NetsuiteTables.NetsuiteCustomRecord()
            dim_nsCustomRecord._NetSuiteConnection = NetsuiteDB._NetsuiteConnection

            Dim arCustomRecordSearchBasic As New RalleBex.com.netsuite.webservices.CustomRecordSearchBasic
            arCustomRecordSearchBasic.recType = New RalleBex.com.netsuite.webservices.RecordRef()
            arCustomRecordSearchBasic.recType.internalId = VALRALIA_OPTIONS.Accounting.Netsuite.GetManufacturerOpts.mf_custom_record_id
            arCustomRecordSearchBasic.recType.type = RalleBex.com.netsuite.webservices.RecordType.customRecordType
            ' Manufacturer records are loaded once for the custom record type configured in the
            ' NetSuite manufacturer options.
            Dim arCustomRecords As List(Of RalleBex.com.netsuite.webservices.CustomRecord) = dim_nsCustomRecord.getCustomRecords(arCustomRecordSearchBasic, True)
            lblStatusLabel.Text = "Transfering Items (0/" & arMYOBItems.RecordCount & ")"
            Application.DoEvents()

            Dim dim_nsVendorSource As New RalleBex.Tables.NetsuiteTables.NetsuiteVendor()
            dim_nsVendorSource._NetSuiteConnection = NetsuiteDB._NetsuiteConnection


            Dim nsSearchVendor As New RalleBex.com.netsuite.webservices.VendorSearchBasic
            nsSearchVendor.isInactive = New RalleBex.com.netsuite.webservices.SearchBooleanField
            ' Only active vendors are loaded.
            nsSearchVendor.isInactive.searchValue = False
            nsSearchVendor.isInactive.searchValueSpecified = True
            Dim arSearchVendor As New List(Of RalleBex.com.netsuite.webservices.Vendor)
            arSearchVendor = dim_nsVendorSource.getVendors(nsSearchVendor)
            '------------------------------------------------------------------------------------------


            '-------Cycle through all items that are in the original search results---------
            FormProgressBar.Maximum = arMYOBItems.RecordCount
            FormProgressBar.Value = 0
            Application.DoEvents()

            Do While arMYOBItems.EOF = False
                ' The item number is shown briefly and then replaced by the full status text after
                ' the row is handled.
                lblStatusLabel.Text &= "[" & arMYOBItems.Fields("ItemNumber").Value.ToString & "]"
                Application.DoEvents()

                ' InStr returns 0 when the id is absent, so values below 1 mark a new item. Items
                ' already present count as skipped.
                If InStr(nvcItems, "|" & arMYOBItems.Fields("ItemNumber").Value.ToString & "|") < 1 Then

                    Dim objWriteResponse As RalleBex.com.netsuite.webservices.WriteResponse = AddItemToNetsuite(arMYOBItems, arSearchVendor, arCustomRecords, strErrorMessage)
                    ' A Nothing response counts as a failure without adding any text to the error
                    ' list.
                    If IsNothing(objWriteResponse) = False Then
                        If objWriteResponse.status.isSuccess Then
                            RecordsSucceeded += 1
                        Else
                            ' Every status detail adds one error line naming the item, code and
                            ' message.
                            For Each StatusDetail In objWriteResponse.status.statusDetail
                                strErrorMessage &= "Item: " & arMYOBItems.Fields("ItemNumber").Value.ToString & " (" & StatusDetail.code & ") - " & StatusDetail.message & vbNewLine
                            Next
                            RecordsFailed += 1
                        End If
                    Else
                        RecordsFailed += 1
                    End If
                Else
                    RecordsSkipped += 1
                End If
                ' Value may not exceed Maximum, so the increment is guarded.
                If FormProgressBar.Value < FormProgressBar.Maximum Then FormProgressBar.Value += 1
                lblStatusLabel.Text = "Transfering Items (" & FormProgressBar.Value & "/" & FormProgressBar.Maximum & "), Succeeded: " & RecordsSucceeded & ", Failed: " & RecordsFailed & ", Skipped: " & RecordsSkipped
                Application.DoEvents()

                ' Cancel is checked after the current row is counted. The loop exits, the warnings
                ' dialog still shows, and the function returns True.
                If bolGlobalCancel Then Exit Do
                arMYOBItems.MoveNext()
            Loop

            Dim frmNewWarning As New frmWarnings

            With My.Application.Info
                frmNewWarning.ShowEmail = False
                frmNewWarning.StringOnlyOutputErrors = strErrorMessage
                frmNewWarning.ShowDialog()
            End With
            Return True
        Catch ex As Exception
            MsgBox("Failure, " & ex.Message)
            Return False
        Finally
            ' Runs on both success and failure, and closes the recordset only if it is still open.
            If arMYOBItems IsNot Nothing AndAlso (arMYOBItems.State And ADODB.ObjectStateEnum.adStateOpen) <> 0 Then arMYOBItems.Close()
        End Try

    End Function

    ''' <summary>
    ''' For each website product, finds the NetSuite item whose id equals the SKU and passes the row
    ''' and the "internalId:type" string to UpdateWarrantyInfo. Products with no matching NetSuite
    ''' item count as skipped. Returns True after the dialog closes, and False on any exception.
    ''' </summary>
    Public Function ImportWarranty(ByRef FormProgressBar As ProgressBar, ByRef lblStatusLabel As ToolStripStatusLabel) As Boolean
        Try
            Dim strErrorMessage As String = ""
            Dim RecordsSucceeded As Integer = 0
            Dim RecordsFailed As Integer = 0
            Dim RecordsSkipped As Integer = 0
            Dim strTablePrefix = VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix
            lblStatusLabel.Text = "Transfering Items (Getting Items from Website)"
            Application.DoEvents()
            ' Builds one row per SKU. Its warranties column holds the comma-joined external_id
            ' values of custom field 18. The LEFT JOINs keep products that have no such values, in
            ' which case the column is NULL. Table names take the configured prefix.
            Dim strWarrantyQuery = "SELECT p.product_sku, e.product_desc, GROUP_CONCAT(cfav.external_id) AS warranties " &
                "FROM " & strTablePrefix & "virtuemart_products AS p " &
                "JOIN " & strTablePrefix & "virtuemart_products_en_gb as e on e.virtuemart_product_id = p.virtuemart_product_id " &
                "LEFT JOIN " & strTablePrefix & "virtuemart_product_custom_plg_customsforall AS pcfa ON p.virtuemart_product_id = pcfa.virtuemart_product_id " &
                "LEFT JOIN " & strTablePrefix & "virtuemart_custom_plg_customsforall_values AS cfav ON pcfa.customsforall_value_id = cfav.customsforall_value_id AND cfav.virtuemart_custom_id = 18 " &
                "GROUP BY p.product_sku " &
                "ORDER BY `p`.`product_sku` ASC  "

            ' The MySQL result is fully loaded into a DataTable before any NetSuite call.
            Dim dtItems As DataTable = MYSQLDB.getDataTable(strWarrantyQuery, "")
            Dim dim_NetsuiteItem As New SerializedNetsuiteItem
            dim_NetsuiteItem._NetSuiteConnection = NetsuiteDB._NetsuiteConnection

            lblStatusLabel.Text = "Transfering Items (Getting Items from Netsuite)"
            Application.DoEvents()

            Dim searchAdvanced As New RalleBex.com.netsuite.webservices.ItemSearchAdvanced
            searchAdvanced.criteria = New RalleBex.com.netsuite.webservices.ItemSearch
            searchAdvanced.criteria.basic = New RalleBex.com.netsuite.webservices.ItemSearchBasic
            searchAdvanced.criteria.basic.itemId = New RalleBex.com.netsuite.webservices.SearchStringField
            searchAdvanced.criteria.basic.itemId.operator = RalleBex.com.netsuite.webservices.SearchStringFieldOperator.isNot
            searchAdvanced.criteria.basic.itemId.operatorSpecified = True
            searchAdvanced.criteria.basic.itemId.searchValue = "*"
            searchAdvanced.savedSearchScriptId = "customsearch_allitems"
            Dim arItems() As RalleBex.com.netsuite.webservices.ItemSearchRowBasic = dim_NetsuiteItem.GetAllItemsFromSearch(searchAdvanced, True)

            Dim nvcItems As New Specialized.NameValueCollection
            If IsNothing(arItems) = False Then
                For Each nsItem In arItems
                    ' Key "I:" plus item id maps to the internal id, a colon and the item type,
                    ' e.g. key "I:A100". Duplicate ids would be combined by Get into a
                    ' comma-joined value.
                    nvcItems.Add("I:" & nsItem.itemId(0).searchValue, nsItem.internalId(0).searchValue.internalId & ":" & nsItem.type(0).searchValue)
                Next
            End If


            lblStatusLabel.Text = "Transfering Items (0/" & dtItems.Rows.Count & ")"
            Application.DoEvents()
            '------------------------------------------------------------------------------------------


            '-------Cycle through all items that are in the original search results---------
            FormProgressBar.Maximum = dtItems.Rows.Count
            FormProgressBar.Value = 0
            Application.DoEvents()
            'If you're looking for certain parts
            Dim start_at = -1
            ' Progress advances for every row, including those not acted on. Setting start_at to 2
            ' therefore skips the rows seen at values 0, 1 and 2, the first three rows.
            For Each dtr As DataRow In dtItems.Rows

                ' Rows are acted on only once the progress value exceeds start_at. With -1, every
                ' row is acted on.
                If FormProgressBar.Value > start_at Then


                    lblStatusLabel.Text &= "[" & dtr.Item("product_sku").ToString & "]"
                    Application.DoEvents()
                    ' Get returns Nothing for an SKU with no NetSuite item, and that row is
                    ' counted as skipped.
                    Dim strInternalID = nvcItems.Get("I:" & dtr.Item("product_sku").ToString)
                    If IsNothing(strInternalID) = False Then
                        Dim objWriteResponse As RalleBex.com.netsuite.webservices.WriteResponse = UpdateWarrantyInfo(dtr, strInternalID, strErrorMessage)
                        ' A Nothing response counts as a failure without an error line.
                        If IsNothing(objWriteResponse) = False Then
                            If objWriteResponse.status.isSuccess Then
                                RecordsSucceeded += 1
                            Else
                                For Each StatusDetail In objWriteResponse.status.statusDetail
                                    strErrorMessage &= "Item: " & dtr.Item("product_sku").ToString & " (" & StatusDetail.code & ") - " & StatusDetail.message & vbNewLine
                                Next
                                RecordsFailed += 1
                            End If
                        Else
                            RecordsFailed += 1
                        End If
                    Else
                        RecordsSkipped += 1
                    End If

                End If
                ' The guard keeps Value from passing Maximum.
                If FormProgressBar.Value < FormProgressBar.Maximum Then FormProgressBar.Value += 1
                lblStatusLabel.Text = "Transfering Items (" & FormProgressBar.Value & "/" & FormProgressBar.Maximum & "), Succeeded: " & RecordsSucceeded & ", Failed: " & RecordsFailed & ", Skipped: " & RecordsSkipped
                Application.DoEvents()

                ' Cancel leaves the loop after the current row, but the dialog still shows and
                ' True is returned.
                If bolGlobalCancel Then Exit For
            Next

            ' Collected error lines are shown in the dialog with the email option hidden, even
            ' when no errors were recorded.
            Dim frmNewWarning As New frmWarnings

            With My.Application.Info
                frmNewWarning.ShowEmail = False
                frmNewWarning.StringOnlyOutputErrors = strErrorMessage
                frmNewWarning.ShowDialog()
            End With
            Return True
        Catch ex As Exception
            MsgBox("Failure, " & ex.Message)
            Return False
        End Try
    End Function


End Module
