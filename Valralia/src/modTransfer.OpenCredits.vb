' Copies MYOB credit sales (negative outstanding balance, status 'CR') into NetSuite as credit
' memos, one memo per sale. ImportOpenCredits builds two lookups: active MYOB customers keyed by
' "C:" plus CardRecordID, and NetSuite customers from a saved search keyed by external ID. It then
' walks the sales and sends each qualifying one through AddCreditToNetsuite. All errors collect in
' one failure string passed by reference, and counters drive the status label until a warnings
' dialog shows the collected text. The invoice and credit builders both infer a tax rate from the
' MYOB totals and split the outstanding balance into net and tax on a single item line.
Imports RalleBex
Imports RalleBex.Tables.NetsuiteTables
Imports Microsoft.Win32
Imports System.Xml.XPath
Imports RalleBex.com.netsuite.webservices

Partial Module modTransfer

    ''' <summary>
    ''' Expects sInternalID as "number:type", for example "123:_inventoryItem". The type part picks
    ''' the NetSuite record class, the number becomes its internalId, and the row's comma-separated
    ''' related_internal_ids become a multi-select custom field. Returns the update's WriteResponse,
    ''' or Nothing after a message box for an unknown type or after logging an exception to
    ''' sFailure.
    ''' </summary>
    Private Function UpdateRelatedItemInfo(ByVal dRow As System.Data.DataRow, ByVal sInternalID As String, ByRef sFailure As String) As Object
        ' Related items weren't properly assigned for some items
        Try
            Dim bolTryAgain As Boolean = False
            Dim oUpdateItem As Object = Nothing
            Dim sItem As New SerializedNetsuiteItem()

            ' Figure out the base type for this serial/lot #
            Dim sData() As String = sInternalID.Split(":")
            ' A non-numeric first part makes CInt throw, and a value with no ":" makes sData(1)
            ' fail; both go to the Catch below and are logged.
            Dim i As Integer = CInt(sData(0))
            Select Case sData(1)
                Case "_serializedInventoryItem"
                    oUpdateItem = New com.netsuite.webservices.SerializedInventoryItem()
                Case "_inventoryItem"
                    oUpdateItem = New com.netsuite.webservices.InventoryItem()
                Case "_saleItem"
' The retry jumps back here, so a record first sent under any type is rebuilt and resent as a
' NonInventorySaleItem with the same fields.
TryAgain:
                    oUpdateItem = New com.netsuite.webservices.NonInventorySaleItem()
                Case "_resaleItem", "_nonInventoryItem"
                    oUpdateItem = New com.netsuite.webservices.NonInventoryResaleItem()
                Case Else
                    MsgBox("Unknown record type (" & sData(1) & ") - " & dRow!product_sku.ToString())
                    Return Nothing
            End Select

            ' oUpdateItem is typed Object, so the members set inside this block are resolved late,
            ' against whichever record class was chosen.
            With oUpdateItem
                .internalId = i

                ' Add related items
                If Not dRow!related_internal_ids.ToString().Trim().Length <= 0 Then
                    Dim oCustomFieldRef As New com.netsuite.webservices.MultiSelectCustomFieldRef()
                    oCustomFieldRef.scriptId = "custitem_ralvenix_related_items"
                    Dim rItem As com.netsuite.webservices.ListOrRecordRef() = Nothing
                    ' The loop variable is Integer, so each comma-separated piece is converted:
                    ' "10,20" yields two refs with internalIds 10 and 20, while a non-numeric
                    ' piece throws and is logged.
                    For Each sID As Integer In dRow!related_internal_ids.ToString().Split(",")
                        AddToArray(rItem, New com.netsuite.webservices.ListOrRecordRef())
                        rItem(rItem.GetUpperBound(0)).internalId = sID
                    Next
                    oCustomFieldRef.value = rItem

                    If Not IsNothing(rItem) Then
                        AddToArray(Of com.netsuite.webservices.CustomFieldRef)(.customFieldList, oCustomFieldRef)
                    End If
                End If

            End With


            Dim oResults As com.netsuite.webservices.WriteResponse = NetsuiteDB._NetsuiteConnection.RunUpdate(oUpdateItem)

            ' Retries at most once, only after a failed update whose first status detail message
            ' contains "type"; setting bolTryAgain first stops a second retry.
            If bolTryAgain = False AndAlso
                    oResults.status.isSuccess = False AndAlso
                    InStr(oResults.status.statusDetail(0).message, "type") > 0 Then
                bolTryAgain = True
                GoTo TryAgain
            End If
            Return oResults

        Catch eX As Exception
            sFailure &= "Error updated related items for item " & dRow!product_sku.ToString() & ", " & eX.Message & vbNewLine
            Return Nothing
        End Try

    End Function


#Region "Open Credits"

    ''' <summary>
    ''' Returns True once the loop ends, even if some credits failed; those failures are reported in
    ''' the dialog. Returns False only when an exception escapes to the outer Catch. Cancellation
    ''' through bolGlobalCancel still shows the dialog and returns True.
    ''' </summary>
    Function ImportOpenCredits(ByRef FormProgressBar As ProgressBar, ByRef lblStatusLabel As ToolStripStatusLabel) As Boolean
        Dim rstCustomers As ADODB.Recordset = Nothing
        Dim rstSales As ADODB.Recordset = Nothing
        Try
            Dim sFailure As String = ""
            Dim iSuccess As Integer = 0
            Dim iFailed As Integer = 0
            Dim iSkipped As Integer = 0

            lblStatusLabel.Text = "Transfering Credits (Getting Sales from MYOB)"
            Application.DoEvents()

            Dim oSales As New RalleBex.Tables.CYMELIA_19.Item()
            oSales._ConnectedDatabase = MYOB_Database
            ' Picks sales with a negative outstanding balance and status 'CR', grouped by customer
            ' card and then by invoice number.
            Dim strSQL As String = "SELECT Sales.*  " &
             "FROM MYOB.Sales AS Sales  " &
             "WHERE OutstandingBalance < 0 AND InvoiceStatusID = 'CR'  " &
             "ORDER BY CardRecordID, InvoiceNumber;"

            ' Get the customer list from MYOB.
            Dim htCustomers As New Specialized.NameValueCollection
            ' Only active customers are loaded, so sales of inactive customers find no entry below
            ' and are counted as skipped.
            rstCustomers = MYOB_Database.GetRecordset("SELECT * FROM MYOB.Customers WHERE IsInactive = 'N' ORDER BY CardIdentification", "")
            While rstCustomers.EOF = False
                ' The "C:" prefix keys the collection by CardRecordID; the value is the card ID
                ' that is later matched against NetSuite external IDs.
                htCustomers.Add("C:" & rstCustomers.Fields("CardRecordID").Value, rstCustomers.Fields("CardIdentification").Value)
                rstCustomers.MoveNext()
            End While
            rstSales = MYOB_Database.GetRecordset(strSQL, "")

            ' Connect to Netsuite
            Dim nqNetsuiteQuery As NetsuiteTable = New NetsuiteCustomer

            nqNetsuiteQuery._NetSuiteConnection = NetsuiteDB._NetsuiteConnection
            lblStatusLabel.Text = "Transfering Sales (Getting Customers from Netsuite)"
            Application.DoEvents()

            ' See if there is a search for the customers
            Dim seCustomerAdvanced As New com.netsuite.webservices.CustomerSearchAdvanced()
            seCustomerAdvanced.savedSearchId = 103
            nqNetsuiteQuery.getCustomersFromSavedSearch(seCustomerAdvanced, 100)

            Dim sAddList As String = ""

            Dim oNetsuiteRecords As SearchRow() = nqNetsuiteQuery.getCustomersFromSavedSearch(seCustomerAdvanced, 100)

            ' Get the names of each of these companies - this is so we don't transfer records that already exists
            Dim htListData As New Specialized.NameValueCollection
            ' Maps each NetSuite customer's external ID to its internal ID. A row without an
            ' external ID throws here and aborts the whole import through the outer Catch.
            For Each cSearchRow As com.netsuite.webservices.CustomerSearchRow In oNetsuiteRecords
                sAddList &= "|" & cSearchRow.basic.externalId(0).searchValue.externalId & "|"
                htListData.Add(cSearchRow.basic.externalId(0).searchValue.externalId, cSearchRow.basic.internalId(0).searchValue.internalId)
            Next

            lblStatusLabel.Text = "Transfering Sales (Getting Sale Bills from Netsuite)"
            Application.DoEvents()

            ' Make sure we add invoices
            Dim oSaleBills As New com.netsuite.webservices.TransactionSearchAdvanced()
            oSaleBills.savedSearchId = 108
            Dim oSaleBillQuery As New NetsuiteSale()
            oSaleBillQuery._NetSuiteConnection = NetsuiteDB._NetsuiteConnection

            lblStatusLabel.Text = "Transfering Open Credits (0/" & rstSales.RecordCount & ")"
            Application.DoEvents()
            FormProgressBar.Maximum = rstSales.RecordCount
            FormProgressBar.Value = 0

            Application.DoEvents()


            Do While Not rstSales.EOF
                ' Appends the current invoice number to the label; the full status text replaces
                ' it after the row is handled.
                lblStatusLabel.Text &= "[" & rstSales.Fields("InvoiceNumber").Value.ToString() & "]"
                Application.DoEvents()

                ' See if we skip open invoices here without customers too - I have a feeling we might not want them

                ' We don't want to move open invoices if they aren't in Netsuite already
                ' If a company is selected, and they have a card ID, and our connection 
                ' is still ok, try to create them in Netsuite if they don't already exist
                If Not IsNothing(htCustomers("C:" & rstSales.Fields("CardRecordID").Value)) Then
                    ' Only customers whose card ID starts with "W" are transferred; all others are
                    ' counted as skipped.
                    If htCustomers("C:" & rstSales.Fields("CardRecordID").Value).ToString().StartsWith("W") Then
                        ' Each sale passes three gates in turn: an active MYOB customer, a card ID
                        ' starting with "W", and that card ID present as a NetSuite external ID.
                        ' Failing either of the first two counts as skipped; failing only the
                        ' third counts as failed.
                        If Not IsNothing(htListData(htCustomers("C:" & rstSales.Fields("CardRecordID").Value))) Then

                            ' No errors yet, so lets see if the customer and invoice numbers are there.
                            ' We've already determined the company is in Netsuite, so lets add the
                            ' invoice

                            Dim inInvoice As com.netsuite.webservices.WriteResponse = Nothing

                            Try
                                ' AddCreditToNetsuite catches its own errors and returns Nothing,
                                ' so a failure there logs its own message here as well as the "No
                                ' response" line below.
                                inInvoice = AddCreditToNetsuite(rstSales, CStr(htListData(htCustomers("C:" & rstSales.Fields("CardRecordID").Value))), sFailure)
                            Catch ex As Exception
                                sFailure &= "Unknown error occured, (), " & ex.Message & " "
                            End Try


                            ' Update the progress bar after our search has completed
                            If Not IsNothing(inInvoice) Then
                                If inInvoice.status.isSuccess = True Then
                                    iSuccess += 1
                                Else
                                    ' Logs one line per status detail but raises the failed count
                                    ' only once per credit.
                                    For Each sStatusDetail As com.netsuite.webservices.StatusDetail In inInvoice.status.statusDetail
                                        sFailure &= "Credit: " & rstSales.Fields("InvoiceNumber").Value.ToString() & " (" & sStatusDetail.code & ") - " _
                                            & sStatusDetail.message & ControlChars.NewLine
                                    Next
                                    iFailed += 1
                                End If
                            Else
                                ' Add to the failure list
                                iFailed += 1
                                sFailure &= "Credit: No response received adding invoice " & rstSales.Fields("InvoiceNumber").Value & ControlChars.NewLine
                            End If
                        Else
                            iFailed += 1
                            sFailure &= "Credit: " & rstSales.Fields("InvoiceNumber").Value.ToString() & ", was assigned to a customer I couldn't find in Netsuite" & ControlChars.NewLine
                        End If
                    Else
                        ' Nothing actually happened
                        iSkipped += 1
                    End If
                Else
                    ' Nothing actually happened
                    iSkipped += 1
                End If


                ' The guard keeps Value from passing Maximum, which the ProgressBar would reject.
                If FormProgressBar.Value < FormProgressBar.Maximum Then FormProgressBar.Value += 1
                lblStatusLabel.Text = "Transfering Open Credits (" & FormProgressBar.Value & "/" & FormProgressBar.Maximum & ")" & ", Succeeded: " & iSuccess & ", Failed: " & iFailed & ", Skipped: " & iSkipped
                Application.DoEvents()

                ' Checked after the row is counted and before MoveNext, so the cancelled row
                ' already appears in the totals.
                If bolGlobalCancel = True Then Exit Do

                rstSales.MoveNext()
            Loop

            Dim frmWarnings As New frmWarnings
            Dim ApplicationInfo As ApplicationServices.AssemblyInfo = My.Application.Info
            frmWarnings.ShowEmail = False
            ' Hands over the accumulated failure text; the dialog is modal, so the method returns
            ' only after the user closes it.
            frmWarnings.StringOnlyOutputErrors = sFailure
            frmWarnings.ShowDialog()
            Return True

        Catch eX As Exception
            MsgBox("Failure, " & eX.Message)
            Return False
        Finally
            ' Runs on success, cancel or exception, and closes each recordset only if it was
            ' created and is still open.
            If Not IsNothing(rstCustomers) AndAlso rstCustomers.State = ADODB.ObjectStateEnum.adStateOpen Then rstCustomers.Close()
            If Not IsNothing(rstSales) AndAlso rstSales.State = ADODB.ObjectStateEnum.adStateOpen Then rstSales.Close()
        End Try
    End Function


    ''' <summary>
    ''' Builds an Invoice from the recordset's current row with one line on item 52480. The rate is
    ''' derived from the row's totals: TotalLines 100, freight 0 and TotalTax 10 give a rate of
    ''' 110/100 - 1 = 0.10. An OutstandingBalance of 55 then splits into an amount of 50 and tax of
    ''' 5.
    ''' </summary>
    Private Function AddInvoiceToNetsuite(ByRef rstRecordset As ADODB.Recordset, sCardID As String, ByRef sFailure As String) As com.netsuite.webservices.WriteResponse
        Try
            ' Create an add object
            Dim iInvoice As New com.netsuite.webservices.Invoice()
            Dim oldTotal As Double = rstRecordset.Fields("TotalLines").Value + rstRecordset.Fields("TaxExclusiveFreight").Value
            Dim oldTaxTotal As Double = rstRecordset.Fields("TotalTax").Value
            ' FormatNumber rounds the ratio to two places, so the rate is matched as a whole
            ' percentage, such as 0.10.
            Dim oldTaxPercentage As Double = FormatNumber(((oldTotal + oldTaxTotal) / oldTotal) - 1, 2)

            With iInvoice
                .tranDate = rstRecordset.Fields("InvoiceDate").Value
                .tranDateSpecified = True
                .entity = New com.netsuite.webservices.RecordRef()
                .entity.internalId = sCardID
                .itemList = New com.netsuite.webservices.InvoiceItemList()
                ' The MYOB invoice number becomes both the external ID and the transaction number,
                ' tying the NetSuite record back to the MYOB sale.
                .externalId = rstRecordset.Fields("InvoiceNumber").Value
                .tranId = .externalId
                .toBePrinted = False
                .toBePrinted = True
                .toBeEmailed = False
                .toBeEmailedSpecified = True
                .otherRefNum = rstRecordset.Fields("CustomerPONumber").Value

                Dim iItem As New com.netsuite.webservices.InvoiceItem()
                iItem.item = New com.netsuite.webservices.RecordRef()
                iItem.item.internalId = "52480"
                iItem.amount = FormatNumber(rstRecordset.Fields("OutstandingBalance").Value / (1 + oldTaxPercentage), 2)
                ' Tax is the remainder after the rounded net amount, so amount plus tax always
                ' equals the outstanding balance.
                iItem.taxAmount = FormatNumber((rstRecordset.Fields("OutstandingBalance").Value) - iItem.amount, 2)
                iItem.amountSpecified = True

                Dim stTaxCode As com.netsuite.webservices.SalesTaxItem = modTAX.getSalesTaxCodeByRate(oldTaxPercentage, NetsuiteDB._NetsuiteConnection)

                clCommon.AddToArray(.itemList.item, iItem)


            End With

            Return NetsuiteDB._NetsuiteConnection.RunAdd(iInvoice)

        Catch eX As Exception
            ' Any exception is logged to sFailure and returns Nothing, which the caller counts as
            ' a failure.
            sFailure &= "Error adding item " & rstRecordset.Fields("ItemNumber").Value.ToString() & ", " & eX.Message & vbNewLine
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Mirrors AddInvoiceToNetsuite but negates the MYOB values, which are negative for credits.
    ''' TotalLines -100, freight 0, TotalTax -10 and OutstandingBalance -55 give a rate of 0.10, an
    ''' amount of 50 and tax of 5.
    ''' </summary>
    Private Function AddCreditToNetsuite(ByRef rstRecordset As ADODB.Recordset, sCardID As String, ByRef sFailure As String) As com.netsuite.webservices.WriteResponse
        Try
            ' Create an add object
            Dim cmCredit As New com.netsuite.webservices.CreditMemo()
            Dim oldTotal As Double = (rstRecordset.Fields("TotalLines").Value + rstRecordset.Fields("TaxExclusiveFreight").Value) * -1
            Dim oldTaxTotal As Double = rstRecordset.Fields("TotalTax").Value * -1
            Dim oldTaxPercentage As Double = FormatNumber(((oldTotal + oldTaxTotal) / oldTotal) - 1, 2)

            With cmCredit
                .tranDate = rstRecordset.Fields("InvoiceDate").Value
                .tranDateSpecified = True
                .entity = New com.netsuite.webservices.RecordRef()
                .entity.internalId = sCardID
                .itemList = New com.netsuite.webservices.CreditMemoItemList()
                ' Reusing the MYOB invoice number as the external ID means a second run targets
                ' the same external ID; any rejection comes back in the response status.
                .externalId = rstRecordset.Fields("InvoiceNumber").Value
                .tranId = .externalId
                .toBePrinted = False
                .toBePrinted = True
                .toBeEmailed = False
                .toBeEmailedSpecified = True
                .otherRefNum = rstRecordset.Fields("CustomerPONumber").Value

                Dim cItem As New com.netsuite.webservices.CreditMemoItem()
                cItem.item = New com.netsuite.webservices.RecordRef()
                cItem.item.internalId = "52480"
                ' Net amount is the positive balance divided by 1 plus the rate, rounded: a
                ' balance of -10.00 at 0.10 gives 10/1.1 = 9.0909, which rounds to 9.09, leaving
                ' tax of 0.91.
                cItem.amount = FormatNumber((rstRecordset.Fields("OutstandingBalance").Value * -1) / (1 + oldTaxPercentage), 2)
                cItem.taxAmount = FormatNumber((rstRecordset.Fields("OutstandingBalance").Value * -1) - cItem.amount, 2)
                cItem.amountSpecified = True

                Dim stTaxCode As com.netsuite.webservices.SalesTaxItem = modTAX.getSalesTaxCodeByRate(oldTaxPercentage, NetsuiteDB._NetsuiteConnection)
                ' When no tax code matches the derived rate, the line is sent without one.
                If Not IsNothing(stTaxCode) Then
                    cItem.taxCode = New com.netsuite.webservices.RecordRef()
                    cItem.taxCode.internalId = stTaxCode.internalId
                End If

                clCommon.AddToArray(.itemList.item, cItem)


            End With

            ' The WriteResponse goes back unchanged; ImportOpenCredits reads its status to count a
            ' success or list the failure details.
            Return NetsuiteDB._NetsuiteConnection.RunAdd(cmCredit)

        Catch eX As Exception
            sFailure &= "Error adding item " & rstRecordset.Fields("ItemNumber").Value.ToString() & ", " & eX.Message & vbNewLine
            Return Nothing
        End Try
    End Function
#End Region

End Module
