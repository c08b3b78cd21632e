' Sends sale lines to MYOB AccountRight through the AccountRight SDK as an item quote, order or
' invoice, optionally followed by a customer payment, and reads, updates and converts such
' documents. Store takes its header from AttachedLines(1). It resolves customer, category, tax
' codes, jobs and items against MYOB, builds typed lines, inserts the document and, when
' _AddPayment is set, finds the document again, picks a bank account and inserts a payment against
' it. GetSaleFromNumber, SetOrderDelieveryStatus and ConvertOrderToInvoice each act on one
' existing document; the last copies an order into a new invoice linked to it. The job, category
' and tax code lists are loaded on first use into _JobList, _CategoryList and _TaxCodeList and
' reused by later calls on the same instance. The SDK calls report back through the shared
' bMYOBBrivodexStillRunning flag and oMYOBBrivodexObject, so calls on one instance run one after
' another.
Imports MYOB.AccountRight.SDK
Imports MYOB.AccountRight.SDK.Contracts.Version2

Namespace Tables.CYMELIA_Brivodex

    ''' <summary>
    ''' Turns the entries in AttachedLines into one MYOB item sale. AttachedLines(1) supplies the
    ''' customer, number, date, address, tax-inclusive flag and the sale status that decides between
    ''' quote, order and invoice.
    ''' </summary>
    Public Class ItemSale
        Inherits BrivodexSale

        ''' <summary>
        ''' The same three strings are passed again to the CustomerCard helper in Store and the
        ''' Category helper in LoadCategoryList.
        ''' </summary>
        Public Sub New()
            MyBase.New("MYOB.Category", "AccountNumber", "MYOB.Import_Categories")
        End Sub

        ''' <summary>
        ''' Finds one existing sale by its document number and converts it to a GESale. It is
        ''' converted only when exactly one document matches. No match, several matches, a Nothing
        ''' result or any exception all give Nothing, so a caller cannot tell a missing sale from a
        ''' failed query.
        ''' </summary>
        Public Overridable Function GetSaleFromNumber(sInvoiceNumber As String, OrderType As InvoiceServiceConnector.eConnectorType) As GenericEntites.GESale
            Try
                Dim clService As New InvoiceServiceConnector

                ' The connector created with New is replaced by the one getSaleServiceConnector
                ' returns for OrderType and this connection.
                clService = clService.getSaleServiceConnector(OrderType, _ConnectedDatabase)

                ' Single quotes are doubled for OData before URL encoding, so a number such as
                ' AB'1 becomes AB''1 inside the quoted filter value and cannot end the string
                ' early.
                Dim sCriteria As String = "$filter=Number eq '" & System.Web.HttpUtility.UrlEncode(Replace(sInvoiceNumber, "'", "''")) & "'"

                Try
                    bMYOBBrivodexStillRunning = True

                    Dim lResult = clService.getRange(_ConnectedDatabase, sCriteria, __LogErrors)
                    If Not IsNothing(lResult) Then
                        ' With exactly one match required, two documents sharing the number give
                        ' Nothing rather than either of them.
                        If lResult.Count() = 1 Then
                            Return ConvertInvoiceToGESale(lResult.Items(0))
                        Else
                            Return Nothing
                        End If
                    Else
                        Return Nothing
                    End If
                Catch ex As Exception
                    Return Nothing
                End Try
            Catch ex As Exception
            End Try
        End Function

        ''' <summary>
        ''' Creates one MYOB document and, on request, a payment for it. Customer, number length,
        ''' freight tax code, items, stock, jobs and line tax codes are all checked before the
        ''' Insert, so those failures leave MYOB untouched. After the Insert, a failure (including
        ''' every payment failure) returns False while the sale stays in MYOB. Returns True only
        ''' when the insert was accepted and any requested payment succeeded. The three optional
        ''' parameters are not read here.
        ''' </summary>
        Public Overrides Function Store(Optional bolUpdateDuplicates As Boolean = False, Optional SpecifiedKeyValue As String = "", Optional SaveParent As Boolean = False) As Boolean
            Try
                Dim blResult As Boolean = True
                ' Per-call cache of MYOB items keyed by ItemNumber, so a SKU that appears on
                ' several lines is searched for once. Only single, unambiguous matches are stored
                ' in it.
                Dim MYOBItemList As New Dictionary(Of String, MYOB.AccountRight.SDK.Contracts.Version2.Inventory.Item)

                ' The lists are loaded only when still Nothing and then kept on the instance, so
                ' later Store calls reuse them and do not see jobs or categories added to MYOB
                ' since. The loaders' Boolean results are ignored: a failed job load leaves
                ' _JobList Nothing, and the job step below then skips every line's job.
                If IsNothing(_JobList) Then
                    LoadJobList()
                End If

                If IsNothing(_CategoryList) Then
                    LoadCategoryList()
                End If

                Dim clAS As New RalleBex.Tables.GenericEntites.MYOBBrivodex.GEBrivodexAccountingSystem
                clAS._ConnectedDatabase = _ConnectedDatabase

                ' Tax codes are fetched once with default GETaxParams and serve both the freight
                ' and the line tax codes, matched by tax_code.
                If IsNothing(_TaxCodeList) Then
                    _TaxCodeList = clAS.GetTaxCodes(New GETaxParams)
                End If

                Try

                    Dim clService As New InvoiceServiceConnector

                    If _ConnectedDatabase._company_file.Uri.Host = "localhost" Then
                        Dim clJobService As New Services.GeneralLedger.JobService(
                          configuration:=_ConnectedDatabase._configuration,
                          webRequestFactory:=Nothing,
                          keyService:=Nothing)
                    Else
                        Dim clJobService As New Services.GeneralLedger.JobService(
                          configuration:=_ConnectedDatabase._configuration,
                          webRequestFactory:=Nothing,
                          keyService:=_ConnectedDatabase._oAuthKeyService)
                    End If

                    Dim ItemQuoteLines() As Sale.ItemQuoteLine = New Sale.ItemQuoteLine() {}
                    Dim ItemOrderLines() As Sale.ItemOrderLine = New Sale.ItemOrderLine() {}
                    Dim ItemInvoiceLines As New List(Of Sale.ItemInvoiceLine)

                    ' Header values are read from this entry only. The DirectCast throws if it is
                    ' not a CYMELIA.ItemSaleLine, and that exception is logged by the handler at
                    ' the end as an error saving the order.
                    Dim oFirstLine As CYMELIA.ItemSaleLine = DirectCast(AttachedLines(1), CYMELIA.ItemSaleLine)

                    ' Maps the one-letter DeliveryStatus to an SDK DocumentAction: A means no
                    ' action, B print and email, E email and P print. Any other non-Nothing value
                    ' falls back to print and email, while a Nothing status keeps no action.
                    Dim eDeliveryStatus As Global.MYOB.AccountRight.SDK.Contracts.Version2.Sale.DocumentAction = Global.MYOB.AccountRight.SDK.Contracts.Version2.Sale.DocumentAction.[Nothing]
                    If Not IsNothing(oFirstLine.DeliveryStatus) Then
                        Select Case oFirstLine.DeliveryStatus
                            Case "A"
                                eDeliveryStatus = Global.MYOB.AccountRight.SDK.Contracts.Version2.Sale.DocumentAction.[Nothing]
                            Case "B"
                                eDeliveryStatus = Global.MYOB.AccountRight.SDK.Contracts.Version2.Sale.DocumentAction.PrintAndEmail
                            Case "E"
                                eDeliveryStatus = Global.MYOB.AccountRight.SDK.Contracts.Version2.Sale.DocumentAction.Email
                            Case "P"
                                eDeliveryStatus = Global.MYOB.AccountRight.SDK.Contracts.Version2.Sale.DocumentAction.Print
                            Case Else
                                eDeliveryStatus = Global.MYOB.AccountRight.SDK.Contracts.Version2.Sale.DocumentAction.PrintAndEmail
                        End Select
                    End If

                    ' Q builds an item quote, O an item order and anything else, including
                    ' Nothing, an item invoice. The same three-way choice is repeated when each
                    ' line object is created and when lines are collected and assigned, so a new
                    ' status has to be added to every one of those Select Case blocks.
                    Select Case AttachedLines(1).SaleStatus
                        Case "Q"
                            ' A company file served from localhost is opened without a web request
                            ' factory or OAuth key service. Any other host passes the key service,
                            ' and for these sale services also the web factory, from
                            ' _ConnectedDatabase. Each service constructed in this class makes the
                            ' same host test.
                            If _ConnectedDatabase._company_file.Uri.Host = "localhost" Then
                                clService.ItemQuoteService = New Services.Sale.ItemQuoteService(_ConnectedDatabase._configuration, Nothing, Nothing)
                            Else
                                clService.ItemQuoteService = New Services.Sale.ItemQuoteService(_ConnectedDatabase._configuration, _ConnectedDatabase._web_factory, _ConnectedDatabase._oAuthKeyService)
                            End If
                            ' Only the layout type and delivery action are set here; number,
                            ' customer, address, freight and lines are assigned further down
                            ' through clService.CurrentSale.
                            clService.ItemQuote = New Sale.ItemQuote With {
                                .QuoteType = Sale.QuoteLayoutType.Item,
                                .DeliveryStatus = eDeliveryStatus
                            }
                        Case "O"
                            If _ConnectedDatabase._company_file.Uri.Host = "localhost" Then
                                clService.ItemOrderService = New Services.Sale.ItemOrderService(_ConnectedDatabase._configuration, Nothing, Nothing)
                            Else
                                clService.ItemOrderService = New Services.Sale.ItemOrderService(_ConnectedDatabase._configuration, _ConnectedDatabase._web_factory, _ConnectedDatabase._oAuthKeyService)
                            End If
                            clService.ItemOrder = New Sale.ItemOrder With {
                                .OrderType = Sale.OrderLayoutType.Item,
                                .DeliveryStatus = eDeliveryStatus
                            }
                        Case Else
                            If _ConnectedDatabase._company_file.Uri.Host = "localhost" Then
                                clService.ItemInvoiceService = New Services.Sale.ItemInvoiceService(_ConnectedDatabase._configuration, Nothing, Nothing)
                            Else
                                clService.ItemInvoiceService = New Services.Sale.ItemInvoiceService(_ConnectedDatabase._configuration, _ConnectedDatabase._web_factory, _ConnectedDatabase._oAuthKeyService)
                            End If
                            ' The invoice contract names its delivery field InvoiceDeliveryStatus,
                            ' while the quote and order contracts use DeliveryStatus.
                            clService.ItemInvoice = New Sale.ItemInvoice With {
                                .InvoiceType = Sale.InvoiceLayoutType.Item,
                                .InvoiceDeliveryStatus = eDeliveryStatus
                            }
                    End Select

                    ' The customer UID comes from RecordID when it parses as a GUID. Otherwise
                    ' CardID is resolved through CustomerCard.GetRecordID. If neither gives a GUID
                    ' the sale is abandoned before anything is sent to MYOB.
                    Dim clCard As New Contact.CustomerLink
                    If Not Guid.TryParse(oFirstLine.RecordID, clCard.UID) Then
                        Dim clCustomer As New CustomerCard("MYOB.Category", "AccountNumber", "MYOB.Import_Categories")
                        clCustomer._ConnectedDatabase = _ConnectedDatabase
                        If Not Guid.TryParse(clCustomer.GetRecordID(0, "", oFirstLine.CardID), clCard.UID) Then
                            __LogErrors.AddGenericError(Nothing, Me.GetType.Name, Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Unable to find Customer", "ID: " & oFirstLine.CardID)
                            Return False
                        End If
                    End If


                    ' Numbers longer than eight characters are refused up front; for example
                    ' INV000123, nine characters, is refused. A Nothing number passes and is
                    ' assigned as Nothing, and the payment step then finds such a sale by
                    ' CustomersNumber instead. The log detail records the length, not the number.
                    If Not IsNothing(oFirstLine.InvoiceNumber) AndAlso oFirstLine.InvoiceNumber.Length > 8 Then
                        __LogErrors.AddGenericError(Nothing, Me.GetType.Name, Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Invoice number is too long, cannot add invoice", "Invoice: " & oFirstLine.InvoiceNumber.Length)
                        Return False
                    End If

                    clService.CurrentSale.Number = oFirstLine.InvoiceNumber
                    clService.CurrentSale.Date = oFirstLine.SaleDate

                    clService.CurrentSale.Customer = clCard

                    ' Joins the four address lines with CR LF. VB Trim removes only spaces, so
                    ' empty lines keep their separators: lines Unit 2, blank, blank, blank give
                    ' Unit 2 followed by three line breaks.
                    clService.CurrentSale.ShipToAddress = Trim(Trim(oFirstLine.AddressLine1 & Chr(13) & Chr(10) & oFirstLine.AddressLine2) & Chr(13) & Chr(10) & oFirstLine.AddressLine3) & Chr(13) & Chr(10) & oFirstLine.AddressLine4

                    ' Only the value Y marks the sale tax inclusive. This flag then decides
                    ' whether freight and line amounts come from the inc-tax or the ex-tax fields.
                    clService.CurrentSale.IsTaxInclusive = (oFirstLine.Inclusive = "Y")

                    clService.CurrentSale.CustomerPurchaseOrderNumber = oFirstLine.CustomersNumber

                    ' Comment is copied even when Nothing, while memo and referral source are only
                    ' set when present, leaving the SDK defaults otherwise.
                    clService.CurrentSale.comment = oFirstLine.Comment
                    If Not IsNothing(oFirstLine.Memo) Then
                        clService.CurrentSale.journalmemo = oFirstLine.Memo
                    End If
                    If Not IsNothing(oFirstLine.ReferralSource) Then
                        clService.CurrentSale.ReferralSource = oFirstLine.ReferralSource
                    End If


                    If Not IsNothing(oFirstLine.Category) Then
                        ' Categories are matched by DisplayID in the cached list. An unknown
                        ' category is left off the sale without logging, whereas unknown tax
                        ' codes, jobs and items abort it.
                        Dim clCategory As GeneralLedger.Category = _CategoryList.Find(Function(x) x.DisplayID = oFirstLine.Category)
                        If Not IsNothing(clCategory) Then
                            Dim oLink As New GeneralLedger.CategoryLink
                            oLink.UID = clCategory.UID
                            clService.CurrentSale.Category = oLink
                        End If

                    End If

                    ' Val turns Nothing or non-numeric text into 0 and reads only a leading
                    ' number, so 12.50abc gives 12.5.
                    If CBool(clService.CurrentSale.istaxinclusive) Then
                        clService.CurrentSale.freight = Val(oFirstLine.FreightIncTaxAmount)
                    Else
                        clService.CurrentSale.freight = Val(oFirstLine.FreightExTaxAmount)
                    End If
                    ' A blank freight tax code falls back to the header line's own TaxCode. A
                    ' Nothing freight tax code leaves freight without a tax code link. A code not
                    ' in _TaxCodeList aborts the sale before anything is sent.
                    If Not IsNothing(oFirstLine.FreightTaxCode) Then
                        If oFirstLine.FreightTaxCode.Trim.Length = 0 Then
                            oFirstLine.FreightTaxCode = oFirstLine.TaxCode
                        End If
                        If oFirstLine.FreightTaxCode.Length > 0 Then
                            Dim clTaxCode As GenericEntites.GETax = _TaxCodeList.Find(Function(x) x.tax_code = oFirstLine.FreightTaxCode)
                            If Not IsNothing(clTaxCode) Then
                                ' internalIdField is parsed as the tax code's UID; Guid.Parse
                                ' throws on text that is not a GUID, which ends in the generic
                                ' save error.
                                clService.CurrentSale.freighttaxcode = New GeneralLedger.TaxCodeLink With {.UID = Guid.Parse(clTaxCode.internalIdField)}
                            Else
                                __LogErrors.AddGenericError(Nothing, Me.GetType.Name, Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Unable to find the freight tax item [" & oFirstLine.FreightTaxCode & "] in MYOB, cannot add invoice", "")
                                Return False
                            End If
                        End If
                    End If


                    ' Builds one SDK line per AttachedLines entry; any failure inside the loop
                    ' returns False for the whole sale, not just the line.
                    For Each itmSaleData As BrivodexItemSaleLine In AttachedLines

                        ' Zero-quantity lines are skipped, which also keeps ShipQuantity non-zero
                        ' for the divisions below. CDbl throws on non-numeric text, ending the
                        ' save with the generic error.
                        If CDbl(itmSaleData.Quantity) <> 0 Then

                            'Declared as Object because the quote, order and invoice line classes share no base class
                            Dim itmLine = New Object

                            'First thing is to determine which type of connection we use to add the sale
                            Select Case AttachedLines(1).SaleStatus
                                Case "Q"
                                    ' Because itmLine is Object, every member set on it below is
                                    ' resolved at run time; a member name the concrete line class
                                    ' lacks fails only when such a line is built.
                                    itmLine = New Sale.ItemQuoteLine
                                Case "O"
                                    itmLine = New Sale.ItemOrderLine
                                Case Else
                                    itmLine = New Sale.ItemInvoiceLine
                            End Select

                            Dim sDebugDetails As String = "Description: " & itmSaleData.Description & ",Price:" & itmSaleData.Price & ", IncPrice: " & itmSaleData.IncTaxPrice & ",Qty: " & itmSaleData.Quantity & ",Total:" & itmSaleData.Total & ",IncTotal:" & itmSaleData.IncTaxTotal

                            itmLine.Type = Sale.InvoiceLineType.Transaction
                            If IsNothing(itmSaleData.Description) = False Then
                                itmLine.Description = itmSaleData.Description
                            End If
                            ' Amounts are first copied raw, then replaced by rounded values chosen
                            ' by the tax-inclusive flag: totals to two places, unit prices to
                            ' four. A missing price is derived from total and quantity. In the
                            ' ex-tax branch a total of 100 and quantity 3 give 33.3333, while the
                            ' inc-tax branch divides the two-place total without rounding the
                            ' quotient.
                            itmLine.UnitPrice = itmSaleData.IncTaxPrice
                            itmLine.Total = itmSaleData.IncTaxTotal
                            If CBool(clService.CurrentSale.istaxinclusive) Then
                                itmLine.Total = FormatNumber(Val(itmSaleData.IncTaxTotal), 2)
                                If IsNothing(itmSaleData.IncTaxPrice) = False Then
                                    itmLine.UnitPrice = FormatNumber(Val(itmSaleData.IncTaxPrice), 4)
                                Else
                                    itmLine.UnitPrice = FormatNumber(itmSaleData.IncTaxTotal, 2) / itmSaleData.Quantity
                                End If
                            Else
                                itmLine.Total = FormatNumber(itmSaleData.Total, 2)
                                If IsNothing(itmSaleData.ExTaxPrice) = False Then
                                    itmLine.UnitPrice = FormatNumber(Val(itmSaleData.ExTaxPrice), 4)
                                Else
                                    itmLine.UnitPrice = FormatNumber(FormatNumber(Val(itmSaleData.Total), 2) / Val(itmSaleData.Quantity), 4)
                                End If
                            End If

                            'Ok, now lets see if we can talk to MYOB and find some stuff out...
                            'First, lets get the Item number and see if we can find it

                            If IsNothing(itmSaleData.Location) = False AndAlso itmSaleData.Location.Equals(Guid.Empty.ToString()) Then
                                itmSaleData.Location = Nothing
                            End If

                            ' Guid.Empty in text form was cleared just above and counts as no
                            ' location. A remaining GUID becomes a LocationLink by UID, other
                            ' non-blank text a LocationLink by Identifier, and blank text sets no
                            ' location.
                            If IsNothing(itmSaleData.Location) = False Then
                                If Guid.TryParse(itmSaleData.Location, Guid.Empty) Then
                                    itmLine.Location = New Inventory.LocationLink With {.UID = Guid.Parse(itmSaleData.Location)}
                                Else
                                    If itmSaleData.Location.Trim.Length > 0 Then
                                        itmLine.Location = New Inventory.LocationLink With {.Identifier = itmSaleData.Location}
                                    End If
                                End If
                            End If

                            itmLine.ShipQuantity = itmSaleData.Quantity

                            Dim lnkItem As New Inventory.ItemLink

                            ' If missing (don't know why GSTFree Line as ZeroAmount>0 and no Price or IncPrice) then calculate unit price

                            If (itmLine.unitprice * itmLine.ShipQuantity) <> itmLine.total Then

                                ' Reconciles price, quantity and total when unit price times
                                ' quantity differs from the total. A gap of more than a cent
                                ' becomes a discount: unit 10, quantity 5, total 45 give (10 -
                                ' 45/5) / 10 * 100 = 10 percent. A gap of a cent or less is
                                ' treated as rounding and the unit price is recomputed instead:
                                ' unit 3.33, quantity 3, total 10.00 give 3.3333.
                                If Math.Abs(itmLine.unitprice * itmLine.ShipQuantity - itmLine.total) > 0.01 Then
                                    itmLine.DiscountPercent = FormatNumber(((itmLine.unitprice - ((itmLine.total / itmLine.ShipQuantity))) / itmLine.unitprice) *
                                           100, 4)

                                Else
                                    itmLine.unitprice = FormatNumber(itmLine.total / itmLine.ShipQuantity, 4)
                                End If

                            End If

                            ' An item service is built for every line, but it is only called when
                            ' the SKU is not yet in MYOBItemList.
                            Dim clAPI As Services.Inventory.ItemService
                            If _ConnectedDatabase._company_file.Uri.Host = "localhost" Then
                                clAPI = New Services.Inventory.ItemService(
                                    configuration:=_ConnectedDatabase._configuration,
                                    webRequestFactory:=Nothing,
                                    keyService:=Nothing)
                            Else
                                clAPI = New Services.Inventory.ItemService(
                                    configuration:=_ConnectedDatabase._configuration,
                                    webRequestFactory:=Nothing,
                                    keyService:=_ConnectedDatabase._oAuthKeyService)
                            End If

                            Dim MYOBItem As MYOB.AccountRight.SDK.Contracts.Version2.Inventory.Item = Nothing

                            ' Cache hit: a SKU seen earlier in this Store call reuses its MYOB
                            ' item without another search.
                            If MYOBItemList.ContainsKey(itmSaleData.ItemNumber) Then
                                MYOBItem = MYOBItemList(itmSaleData.ItemNumber)
                            Else

                                Dim iLoop As Integer = 0

                                Dim oResult As PagedCollection(Of Inventory.Item)
                                ' A lookup is retried until three failures have been counted. A
                                ' False from ProcessMYOBBrivodexOutput, a Nothing result and an
                                ' exception each count as one failure. The third failure logs the
                                ' error and abandons the whole sale, not just this line.
                                While True
                                    Try
                                        Dim sCriteria As String = "$filter=Number eq '" &
                                                                System.Web.HttpUtility.UrlEncode(Replace(itmSaleData.ItemNumber, "'", "''")) & "'"
                                        ' Every service call in this class sets
                                        ' bMYOBBrivodexStillRunning first, then calls
                                        ' ProcessMYOBBrivodexOutput, and reads its result from
                                        ' oMYOBBrivodexObject. Keep that order when adding a call.
                                        bMYOBBrivodexStillRunning = True
                                        ' The result arrives through the callbacks, not a return
                                        ' value. The loop leaves without returning only when
                                        ' ProcessMYOBBrivodexOutput succeeds and
                                        ' oMYOBBrivodexObject is not Nothing, so oResult is always
                                        ' set after the loop.
                                        clAPI.GetRange(_ConnectedDatabase._company_file,
                                                       sCriteria,
                                                       _ConnectedDatabase._credentials,
                                                       Sub(status, response) MYOBHuxleyonGetComplete(status, response),
                                                       AddressOf MYOBBrivodexOnError,
                                                       Nothing)
                                        If Not ProcessMYOBBrivodexOutput(Me.GetType.Name, Reflection.MethodBase.GetCurrentMethod.Name, "Display ID: " & itmSaleData.ItemNumber, __LogErrors.LogEntries) Then
                                            iLoop += 1
                                            If iLoop >= 3 Then
                                                __LogErrors.AddGenericError(Nothing, Me.GetType.Name, Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Caught: Unable to search for item", "ID: " & clService.CurrentSale.number & ", Sku: " & itmSaleData.ItemNumber)
                                                Return False
                                            End If
                                        Else
                                            oResult = oMYOBBrivodexObject
                                            If Not IsNothing(oMYOBBrivodexObject) Then
                                                Exit While
                                            Else
                                                iLoop += 1
                                                If iLoop >= 3 Then
                                                    __LogErrors.AddGenericError(Nothing, Me.GetType.Name, Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Uncaught: Unable to search for item", "ID: " & clService.CurrentSale.number & ", Sku: " & itmSaleData.ItemNumber)
                                                    Return False
                                                End If
                                            End If
                                        End If

                                    Catch ex As Exception
                                        iLoop += 1
                                        If iLoop >= 3 Then
                                            __LogErrors.AddGenericError(ex, Me.GetType.Name, Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Unable to search for item", "ID: " & clService.CurrentSale.number & ", Sku: " & itmSaleData.ItemNumber)
                                            Return False
                                        End If
                                    End Try
                                End While

                                ' Zero items or several items with this Number leave MYOBItem
                                ' Nothing, and the sale is then aborted as an unknown item;
                                ' several matches are not cached either.
                                If oResult.Items.Count() = 1 Then
                                    MYOBItem = oResult.Items(0)
                                    If Not MYOBItemList.ContainsKey(itmSaleData.ItemNumber) Then
                                        MYOBItemList.Add(itmSaleData.ItemNumber, MYOBItem)
                                    End If
                                End If
                            End If

                            If Not MYOBItem Is Nothing Then
                                Select Case AttachedLines(1).SaleStatus
                                    Case "Q", "O"
                                    Case Else
                                        ' Stock is checked only for invoices; quotes and orders
                                        ' are created whatever the stock. Only inventoried items
                                        ' are checked, so 2 on hand against a ship quantity of 3
                                        ' aborts the sale.
                                        If MYOBItem.IsInventoried And MYOBItem.QuantityOnHand < itmLine.ShipQuantity Then
                                            __LogErrors.AddGenericError(Nothing, Me.GetType.Name, Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Insufficient stock (" & MYOBItem.QuantityOnHand & " / " & itmLine.ShipQuantity & " ) of the item " & itmSaleData.ItemNumber & " in MYOB, cannot add invoice", "ID: " & clService.CurrentSale.number & ", Sku: " & itmSaleData.ItemNumber)
                                            Return False
                                        End If
                                End Select

                                ' The line is linked to the MYOB item by UID; the SKU text itself
                                ' is not sent.
                                lnkItem.UID = MYOBItem.UID
                                itmLine.Item = lnkItem
                                ' A line without its own description takes the item's Description
                                ' when the item has UseDescription set, otherwise its Name.
                                If IsNothing(itmLine.description) Then
                                    If MYOBItem.UseDescription Then
                                        itmLine.description = MYOBItem.Description
                                    Else
                                        itmLine.description = MYOBItem.Name
                                    End If
                                End If
                            Else
                                __LogErrors.AddGenericError(Nothing, Me.GetType.Name, Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Unable to find the item " & itmSaleData.ItemNumber & " in MYOB, cannot add invoice", "ID: " & clService.CurrentSale.number & ", Sku: " & itmSaleData.ItemNumber)
                                Return False
                            End If

                            ' Jobs are linked only when the job list loaded. A blank job is
                            ' ignored, but a non-blank job not among the active jobs LoadJobList
                            ' fetched aborts the sale.
                            If Not IsNothing(itmSaleData.Job) And Not IsNothing(_JobList) Then
                                If itmSaleData.Job.Trim.Length > 0 Then
                                    Dim clMYOBJob As GenericEntites.GEJob = _JobList.Find(Function(x) x.job_number = itmSaleData.Job)
                                    If Not IsNothing(clMYOBJob) Then
                                        itmLine.Job = New GeneralLedger.JobLink With {.UID = Guid.Parse(clMYOBJob.internalIdField)}
                                    Else
                                        __LogErrors.AddGenericError(Nothing, Me.GetType.Name, Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Unable to find the job " & itmSaleData.Job & " in MYOB, cannot add invoice", "")
                                        Return False
                                    End If

                                End If
                            End If

                            ' In VB a Nothing string equals empty text, so lines with no tax code
                            ' get no TaxCode link. A code not in _TaxCodeList aborts the sale.
                            If itmSaleData.TaxCode <> "" Then
                                bMYOBBrivodexStillRunning = True

                                Dim clTaxCode As GenericEntites.GETax = _TaxCodeList.Find(Function(x) x.tax_code = itmSaleData.TaxCode)

                                If Not IsNothing(clTaxCode) Then
                                    itmLine.TaxCode = New GeneralLedger.TaxCodeLink With {.UID = Guid.Parse(clTaxCode.internalIdField)}
                                Else
                                    __LogErrors.AddGenericError(Nothing, Me.GetType.Name, Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Unable to find the tax item " & itmSaleData.TaxCode & " in MYOB, cannot add invoice", "")
                                    Return False
                                End If
                            End If

                            ' Quotes and orders collect into arrays grown by AddToArray, invoices
                            ' into a List; each element matches the line type created for the same
                            ' status above.
                            Select Case AttachedLines(1).SaleStatus
                                Case "Q"
                                    ModTransfer.clCommon.AddToArray(Of Sale.ItemQuoteLine)(ItemQuoteLines, itmLine)
                                Case "O"
                                    ModTransfer.clCommon.AddToArray(Of Sale.ItemOrderLine)(ItemOrderLines, itmLine)
                                Case Else
                                    ItemInvoiceLines.Add(itmLine)
                            End Select

                        End If
                    Next

                    ' The collection for the sale status becomes the document's Lines only after
                    ' every line passed its checks, so nothing partial reaches MYOB.
                    Select Case AttachedLines(1).SaleStatus
                        Case "Q"
                            clService.CurrentSale.Lines = ItemQuoteLines
                        Case "O"
                            clService.CurrentSale.Lines = ItemOrderLines
                        Case Else
                            clService.CurrentSale.Lines = ItemInvoiceLines
                    End Select

                    'Ok, now its time to finalise what we are going to add based on if we are adding a quote, an order or an invoice.  
                    'Now all the items and whatever should be done.

                    bMYOBBrivodexStillRunning = True
                    ' The insert is picked by clService.ConnectorType rather than SaleStatus.
                    ' WarningsAsErrors makes MYOB refuse a document instead of saving it with
                    ' warnings. Whether the insert was accepted is known only after
                    ' ProcessMYOBBrivodexOutput, and a refusal returns False before any payment is
                    ' tried.
                    Select Case clService.ConnectorType
                        Case InvoiceServiceConnector.eConnectorType.ItemQuote
                            clService.ItemQuoteService.Insert(_ConnectedDatabase._company_file,
                                                              clService.ItemQuote,
                                                              _ConnectedDatabase._credentials,
                                                              Sub(status, response) MYOBHuxleyonGetComplete(status, response),
                                                              AddressOf MYOBBrivodexOnError,
                                                              Services.ErrorLevel.WarningsAsErrors)
                        Case InvoiceServiceConnector.eConnectorType.ItemInvoice
                            clService.ItemInvoiceService.Insert(_ConnectedDatabase._company_file,
                                                              clService.ItemInvoice,
                                                              _ConnectedDatabase._credentials,
                                                              Sub(status, response) MYOBHuxleyonGetComplete(status, response),
                                                              AddressOf MYOBBrivodexOnError,
                                                              Services.ErrorLevel.WarningsAsErrors)
                        Case InvoiceServiceConnector.eConnectorType.ItemOrder
                            clService.ItemOrderService.Insert(_ConnectedDatabase._company_file,
                                                              clService.ItemOrder,
                                                              _ConnectedDatabase._credentials,
                                                              Sub(status, response) MYOBHuxleyonGetComplete(status, response),
                                                              AddressOf MYOBBrivodexOnError,
                                                              Services.ErrorLevel.WarningsAsErrors)
                    End Select


                    'Ok, now we have created it, lets see if we can check the response and see if we have received it ok and can create a payment

                    If Not ProcessMYOBBrivodexOutput(Me.GetType.Name, Reflection.MethodBase.GetCurrentMethod.Name, "", __LogErrors.LogEntries) Then
                        Return False
                    End If

                    Try
                        ' The payment runs only after the sale was accepted. Every failure from
                        ' here on returns False although the sale already exists in MYOB, and
                        ' nothing in this method removes it.
                        If _AddPayment Then

                            'Ok, first, lets get the total amount
                            Dim dblAmount As Double = 0
                            ' The amount is always the inc-tax figure, even for a tax-exclusive
                            ' sale: freight is added while the running sum is still zero, then
                            ' every line's IncTaxTotal, zero-quantity lines included. Freight 10
                            ' with lines of 50 and 40 gives 10 + 50 + 40 = 100.
                            For Each sline As CYMELIA.ItemSaleLine In AttachedLines
                                If dblAmount = 0 Then dblAmount = Val(sline.FreightIncTaxAmount)
                                dblAmount = dblAmount + Val(sline.IncTaxTotal)
                            Next

                            Dim clCustomerPayment As Services.Sale.CustomerPaymentService
                            If _ConnectedDatabase._company_file.Uri.Host = "localhost" Then
                                clCustomerPayment = New Services.Sale.CustomerPaymentService(
                      configuration:=_ConnectedDatabase._configuration,
                      webRequestFactory:=Nothing,
                      keyService:=Nothing)
                            Else
                                clCustomerPayment = New Services.Sale.CustomerPaymentService(
                      configuration:=_ConnectedDatabase._configuration,
                      webRequestFactory:=_ConnectedDatabase._web_factory,
                      keyService:=_ConnectedDatabase._oAuthKeyService)

                            End If

                            'First lets create the new payment
                            Dim oPayment As New Sale.CustomerPayment
                            oPayment.AmountReceived = dblAmount
                            oPayment.DepositTo = Sale.DepositTo.UndepositedFunds

                            ' The payment uses the customer UID resolved at the start of Store and
                            ' the same date as the sale.
                            Dim clPaymentCard As New Contact.CardLink
                            clPaymentCard.UID = clCard.UID
                            oPayment.Customer = clPaymentCard

                            oPayment.Date = clService.CurrentSale.Date

                            bMYOBBrivodexStillRunning = True
                            Dim sCriteria As String = ""
                            ' The new document is searched for again to learn its UID and number:
                            ' by Number when one was sent, otherwise by
                            ' CustomerPurchaseOrderNumber. With neither, the payment cannot be
                            ' attached and False is returned after logging.
                            If IsNothing(oFirstLine.InvoiceNumber) Then
                                If Not IsNothing(oFirstLine.CustomersNumber) Then
                                    sCriteria = "$filter=CustomerPurchaseOrderNumber eq '" &
                                                Replace(oFirstLine.CustomersNumber, "'", "''") & "'"
                                Else
                                    __LogErrors.AddGenericError(Nothing, Me.GetType.Name, Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Error attaching payment to order, no invoice number supplied", "")
                                    Return False
                                End If
                            Else
                                sCriteria = "$filter=Number eq '" & Replace(oFirstLine.InvoiceNumber, "'", "''") & "'"
                            End If

                            ' Searches the same document type that was inserted. A ConnectorType
                            ' outside the three item types returns False with nothing logged.
                            Select Case clService.ConnectorType

                                Case InvoiceServiceConnector.eConnectorType.ItemQuote
                                    clService.ItemQuoteService.GetRange(_ConnectedDatabase._company_file,
                                                                        sCriteria,
                                                                        _ConnectedDatabase._credentials,
                                                                        Sub(status, response) MYOBHuxleyonGetComplete(status, response),
                                                                        AddressOf MYOBBrivodexOnError,
                                                                        Nothing)
                                Case InvoiceServiceConnector.eConnectorType.ItemOrder
                                    clService.ItemOrderService.GetRange(_ConnectedDatabase._company_file,
                                                                        sCriteria,
                                                                        _ConnectedDatabase._credentials,
                                                                        Sub(status, response) MYOBHuxleyonGetComplete(status, response),
                                                                        AddressOf MYOBBrivodexOnError,
                                                                        Nothing)
                                Case InvoiceServiceConnector.eConnectorType.ItemInvoice
                                    clService.ItemInvoiceService.GetRange(_ConnectedDatabase._company_file,
                                                                          sCriteria,
                                                                          _ConnectedDatabase._credentials,
                                                                          Sub(status, response) MYOBHuxleyonGetComplete(status, response),
                                                                          AddressOf MYOBBrivodexOnError,
                                                                          Nothing)
                                Case Else
                                    Return False
                            End Select

                            If Not ProcessMYOBBrivodexOutput(Me.GetType.Name, Reflection.MethodBase.GetCurrentMethod.Name, "", __LogErrors.LogEntries) Then
                                Return False
                            End If

                            ' The first returned document is taken as the new one, so when a
                            ' CustomerPurchaseOrderNumber search matches several documents, the
                            ' first is paid.
                            If oMYOBBrivodexObject.items.length = 0 Then
                                __LogErrors.AddGenericError(Nothing, Me.GetType.Name, Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Error attaching payment to order, can't get final invoice from MYOB", "")
                                Return False
                            Else
                                ' Held as Object, so its UID, Number and type name are read late
                                ' bound.
                                Dim oInvoice As Object = oMYOBBrivodexObject.items(0)

                                'GET Bank accounts.
                                Dim cls As Services.GeneralLedger.AccountService
                                If _ConnectedDatabase._company_file.Uri.Host = "localhost" Then
                                    cls = New Services.GeneralLedger.AccountService(
                            configuration:=_ConnectedDatabase._configuration,
                            webRequestFactory:=Nothing,
                            keyService:=Nothing)
                                Else
                                    cls = New Services.GeneralLedger.AccountService(
                            configuration:=_ConnectedDatabase._configuration,
                            webRequestFactory:=_ConnectedDatabase._web_factory,
                            keyService:=_ConnectedDatabase._oAuthKeyService)
                                End If

                                bMYOBBrivodexStillRunning = True
                                ' The payment goes to the first account MYOB returns with Type
                                ' Bank; no other rule picks the account.
                                cls.GetRange(_ConnectedDatabase._company_file,
                                             "$filter=Type eq 'Bank'",
                                             _ConnectedDatabase._credentials,
                                             Sub(status, response) MYOBHuxleyonGetComplete(status, response),
                                             AddressOf MYOBBrivodexOnError,
                                             Nothing)

                                If Not ProcessMYOBBrivodexOutput(Me.GetType.Name, Reflection.MethodBase.GetCurrentMethod.Name, "", __LogErrors.LogEntries) Then
                                    Return False
                                End If

                                If oMYOBBrivodexObject.items.length = 0 Then
                                    __LogErrors.AddGenericError(Nothing, Me.GetType.Name, Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Error attaching payment to order, can't get list of bank accounts from MYOB", "")
                                    Return False
                                Else
                                    Dim clBank As GeneralLedger.Account = oMYOBBrivodexObject.items(0)

                                    Dim oAccountLink As New GeneralLedger.AccountLink With {.UID = clBank.UID}
                                    ' The whole computed amount is applied to this one document,
                                    ' converted from Double to Decimal.
                                    Dim oDeposit As Sale.CustomerPaymentLine = New Sale.CustomerPaymentLine With {
                                        .UID = oInvoice.UID,
                                        .AmountApplied = CType(dblAmount, Decimal),
                                        .Number = oInvoice.Number
                                    }
                                    ' The payment line type follows the runtime type of the
                                    ' document found: ItemInvoice gives an invoice payment, any
                                    ' other type an order payment.
                                    If oInvoice.GetType.Name = "ItemInvoice" Then
                                        oDeposit.Type = Sale.CustomerPaymentLineType.Invoice
                                    Else
                                        oDeposit.Type = Sale.CustomerPaymentLineType.Order
                                    End If


                                    oPayment.Invoices = New Sale.CustomerPaymentLine() {oDeposit}
                                    oPayment.Account = oAccountLink


                                    ' Unlike the earlier calls, an exception from this insert is
                                    ' logged and recorded in blResult instead of returning at
                                    ' once; the method then reaches its final Return with False.
                                    Try
                                        bMYOBBrivodexStillRunning = True
                                        clCustomerPayment.Insert(_ConnectedDatabase._company_file, oPayment, _ConnectedDatabase._credentials, Sub(status, response) MYOBHuxleyonGetComplete(status, response),
                                                        AddressOf MYOBBrivodexOnError,
                                                            Services.ErrorLevel.WarningsAsErrors)
                                        If Not ProcessMYOBBrivodexOutput(Me.GetType.Name, Reflection.MethodBase.GetCurrentMethod.Name, "", __LogErrors.LogEntries) Then
                                            __LogErrors.AddGenericError(Nothing, Me.GetType.Name, Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Error attaching payment to order", oInvoice.number.ToString)
                                            Return False
                                        End If
                                    Catch ex As Exception
                                        __LogErrors.AddGenericError(ex, Me.GetType.Name, Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Caught, error attaching payment to order", oInvoice.Number.ToString)
                                        blResult = False
                                    End Try

                                End If
                            End If


                        End If
                    Catch ex As MYOB.AccountRight.SDK.ApiCommunicationException
                        ' SDK communication and validation exceptions carry a list of API errors.
                        ' Each one is logged with its message, code and details, tagged
                        ' Communication or Validation. A communication failure also adds one
                        ' general entry, and both return False.
                        For Each clApiError As MYOB.AccountRight.SDK.[Error] In ex.Errors
                            __LogErrors.AddGenericError(ex, Me.GetType.Name, Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Error attaching payment to order, " & clApiError.Message & "(" & clApiError.ErrorCode & ")" & clApiError.AdditionalDetails & " (1 - Communication)", "")
                            blResult = False
                        Next
                        __LogErrors.AddGenericError(ex, Me.GetType.Name, Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Error attaching payment to order", "")
                        Return False
                    Catch ex As MYOB.AccountRight.SDK.ApiValidationException
                        For Each clApiError As MYOB.AccountRight.SDK.[Error] In ex.Errors
                            __LogErrors.AddGenericError(ex, Me.GetType.Name, Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Error attaching payment to order, " & clApiError.Message & "(" & clApiError.ErrorCode & ")" & clApiError.AdditionalDetails & " (1 - Validation)", "")
                            blResult = False
                        Next
                        Return False
                    Catch ex As Exception
                        ' Any other exception while paying is logged with its message and also
                        ' returns False.
                        __LogErrors.AddGenericError(ex, Me.GetType.Name, Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Error attaching payment to order, " & ex.Message, "")
                        blResult = False
                        Return False
                    End Try

                    ' True unless the payment insert threw; every other failure above has already
                    ' returned False.
                    Return blResult

                Catch ex As Exception
                    ' Exceptions from building or inserting the sale land here. The log detail
                    ' names the sale by invoice number, else by customer PO number. The function
                    ' then reaches End Function and returns the Boolean default, False.
                    If Not IsNothing(AttachedLines(1).invoicenumber) Then
                        __LogErrors.AddGenericError(ex, Me.GetType.Name, Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Error saving order", "Display ID:" & AttachedLines(1).invoicenumber)
                    ElseIf Not IsNothing(AttachedLines(1).CustomersNumber) Then
                        __LogErrors.AddGenericError(ex, Me.GetType.Name, Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Error saving order", "Display ID:" & AttachedLines(1).CustomersNumber)
                    Else
                        __LogErrors.AddGenericError(ex, Me.GetType.Name, Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Error saving order", "")
                    End If

                End Try

            Catch ex As Exception
                ' Catches exceptions thrown before the inner Try, such as from the tax code fetch,
                ' logs them the same way and also ends with the default False.
                If Not IsNothing(AttachedLines(1).invoicenumber) Then
                    __LogErrors.AddGenericError(ex, Me.GetType.Name, Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Unhandled Error", "Display ID:" & AttachedLines(1).invoicenumber)
                ElseIf Not IsNothing(AttachedLines(1).CustomersNumber) Then
                    __LogErrors.AddGenericError(ex, Me.GetType.Name, Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Unhandled Error", "Display ID:" & AttachedLines(1).CustomersNumber)
                Else
                    __LogErrors.AddGenericError(ex, Me.GetType.Name, Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Unhandled Error", "")
                End If
            End Try
        End Function


        ''' <summary>
        ''' Loads only active jobs into _JobList through the Job helper. An exception returns False
        ''' and leaves _JobList as it was, which Store treats as having no job list when it is still
        ''' Nothing.
        ''' </summary>
        Protected Function LoadJobList() As Boolean
            Try
                Dim clJob As New Job With {._ConnectedDatabase = _ConnectedDatabase}

                Dim clJobParams As New GEJobParams
                clJobParams.Criteria = New List(Of String) From {
                    "IsActive eq true"
                }

                _JobList = clJob.getGenericJobs(clJobParams)
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Fills _CategoryList from the Items of Category.GetDataObject(). Any exception, including
        ''' one from a Nothing result, returns False and leaves the list as it was.
        ''' </summary>
        Public Function LoadCategoryList() As Boolean
            Try

                Dim clCategory As New Category("MYOB.Category", "AccountNumber", "MYOB.Import_Categories") With {._ConnectedDatabase = _ConnectedDatabase}

                Dim lCategories() As GeneralLedger.Category = clCategory.GetDataObject().Items
                _CategoryList = lCategories.ToList

                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function


        ''' <summary>
        ''' Reads an item order synchronously by the GUID in internal_id, replaces its
        ''' DeliveryStatus and sends the whole order back with Update under WarningsAsErrors. A
        ''' non-GUID id, a failed read or any exception returns False without logging. An Update
        ''' refusal is checked through ProcessMYOBBrivodexOutput against __LogErrors.LogEntries.
        ''' </summary>
        Public Overridable Function SetOrderDelieveryStatus(clSale As GenericEntites.GESale, iDeliveryStatus As DeliveryStatus) As Boolean
            Try
                Dim bResult As Boolean = True

                Dim clAPI As New InvoiceServiceConnector
                If _ConnectedDatabase._company_file.Uri.Host = "localhost" Then
                    clAPI.ItemOrderService = New Services.Sale.ItemOrderService(
                        configuration:=_ConnectedDatabase._configuration,
                        webRequestFactory:=Nothing,
                        keyService:=Nothing)
                Else
                    clAPI.ItemOrderService = New Services.Sale.ItemOrderService(
                        configuration:=_ConnectedDatabase._configuration,
                        webRequestFactory:=_ConnectedDatabase._web_factory,
                        keyService:=_ConnectedDatabase._oAuthKeyService)
                End If
                Dim oSale As Sale.ItemOrder = clAPI.ItemOrderService.Get(_ConnectedDatabase._company_file, Guid.Parse(clSale.internal_id), _ConnectedDatabase._credentials)
                oSale.DeliveryStatus = iDeliveryStatus

                bMYOBBrivodexStillRunning = True
                clAPI.ItemOrderService.Update(_ConnectedDatabase._company_file,
                                              oSale,
                                              _ConnectedDatabase._credentials,
                                              Sub(status, response) MYOBHuxleyonGetComplete(status, response),
                                              AddressOf MYOBBrivodexOnError,
                                              Services.ErrorLevel.WarningsAsErrors)

                If Not ProcessMYOBBrivodexOutput(Me.GetType.Name, Reflection.MethodBase.GetCurrentMethod.Name, "", __LogErrors.LogEntries) Then
                    Return False
                End If

                Return bResult

            Catch ex As Exception
                Return False
            End Try
        End Function


        ''' <summary>
        ''' Creates a new item invoice from an existing item order, linked back to it through
        ''' SaleOrderLink. The order's lines are copied and the sale's item_list lines whose SKU
        ''' resolves are appended. The header comes from the order, the delivery action from
        ''' printing_status. The insert is tried up to three times, but a bad request stops after
        ''' the first attempt.
        ''' </summary>
        Public Overridable Function ConvertOrderToInvoice(clSale As GenericEntites.GESale) As Boolean
            Try

                'First, lets connect to MYOB
                Dim clAccount As New InvoiceServiceConnector
                If _ConnectedDatabase._company_file.Uri.Host = "localhost" Then
                    clAccount.ItemOrderService = New Services.Sale.ItemOrderService(
                        configuration:=_ConnectedDatabase._configuration,
                    webRequestFactory:=Nothing,
                        keyService:=Nothing)
                    clAccount.ItemInvoiceService = New Services.Sale.ItemInvoiceService(
                        configuration:=_ConnectedDatabase._configuration,
                    webRequestFactory:=Nothing,
                        keyService:=Nothing)
                Else
                    clAccount.ItemOrderService = New Services.Sale.ItemOrderService(
                        configuration:=_ConnectedDatabase._configuration,
                        webRequestFactory:=_ConnectedDatabase._web_factory,
                        keyService:=_ConnectedDatabase._oAuthKeyService)
                    clAccount.ItemInvoiceService = New Services.Sale.ItemInvoiceService(
                        configuration:=_ConnectedDatabase._configuration,
                        webRequestFactory:=_ConnectedDatabase._web_factory,
                        keyService:=_ConnectedDatabase._oAuthKeyService)
                End If

                'Then, get the order from MYOB
                Dim clOrder As Sale.ItemOrder = clAccount.ItemOrderService.Get(_ConnectedDatabase._company_file, Guid.Parse(clSale.internal_id), _ConnectedDatabase._credentials)

                'Ok, convert lines
                Dim lNewLines As New List(Of Sale.ItemInvoiceLine)
                ' Lines without a discount and with more than one unit get a unit price recomputed
                ' from the order line's total, so price times quantity matches it: a total of 10
                ' over 3 units gives 3.3333. Discounted lines are left as they are.
                For Each clLine In clOrder.Lines.ToList
                    If clLine.ShipQuantity > 1 AndAlso clLine.DiscountPercent = 0 Then
                        clLine.UnitPrice = FormatNumber(Decimal.Divide(clLine.Total, clLine.ShipQuantity), 4)
                    End If

                    lNewLines.Add(ConvertOrderLineToInvoiceLine(clLine))
                Next

                'Ok, who is running the show?  Me
                Dim clItemMan As New Item With {._ConnectedDatabase = _ConnectedDatabase}

                'Add lines
                For Each clLine In clSale.item_list
                    ' Each extra line is resolved by SKU through the Item helper; lines whose SKU
                    ' is not found are dropped without logging. Every added line takes the order's
                    ' freight tax code as its tax code.
                    Dim clItem As Inventory.Item = clItemMan.GetItemBySku(clLine.sku)
                    If Not IsNothing(clItem) Then
                        Dim clSaleLine As New Sale.ItemInvoiceLine
                        If Not IsNothing(clItem) Then
                            clSaleLine.Item = New Inventory.ItemLink With {.UID = clItem.UID}
                        End If
                        If Not IsNothing(clLine.item_description) Then
                            clSaleLine.Description = clLine.item_description
                        End If

                        If Not IsNothing(clLine.tax_exclusive_price) Then
                            clSaleLine.UnitPrice = clLine.tax_exclusive_price
                        End If

                        If Not IsNothing(clLine.tax_exclusive_total) Then
                            clSaleLine.Total = clLine.tax_exclusive_total
                        End If

                        If Not IsNothing(clLine.discount) Then
                            clSaleLine.DiscountPercent = clLine.discount
                        End If

                        clSaleLine.TaxCode = clOrder.FreightTaxCode

                        lNewLines.Add(clSaleLine)
                    End If
                Next


                'Create a new invoice object  with all this data
                Dim clInvoice As New Sale.ItemInvoice With {
                    .Number = clOrder.Number,
                    .Date = clOrder.Date,
                    .CustomerPurchaseOrderNumber = clOrder.CustomerPurchaseOrderNumber,
                    .Customer = clOrder.Customer,
                    .Lines = lNewLines,
                    .ShippingMethod = clSale.shipping_method_name,
                    .Terms = New Global.MYOB.AccountRight.SDK.Contracts.Version2.Sale.InvoiceTerms With {
                        .BalanceDueDate = clOrder.Terms.BalanceDueDate,
                        .DiscountDate = clOrder.Terms.DiscountDate,
                        .DueDate = clOrder.Terms.DueDate,
                        .PaymentIsDue = clOrder.Terms.PaymentIsDue,
                        .DiscountForEarlyPayment = clOrder.Terms.DiscountForEarlyPayment
                    },
                    .InvoiceDeliveryStatus = Global.MYOB.AccountRight.SDK.Contracts.Version2.Sale.DocumentAction.[Nothing],
                    .ShipToAddress = clOrder.ShipToAddress,
                    .Order = New Sale.SaleOrderLink With {.UID = clOrder.UID},
                    .Freight = clOrder.Freight,
                    .FreightTaxCode = clOrder.FreightTaxCode,
                    .TotalAmount = clOrder.TotalAmount,
                    .TotalTax = clOrder.TotalTax,
                    .Category = clOrder.Category,
                    .Comment = clOrder.Comment,
                    .Salesperson = clOrder.Salesperson,
                    .IsTaxInclusive = clOrder.IsTaxInclusive
                }

                ' P, E and B, in any case and with surrounding spaces, select print, email or
                ' both; any other value keeps no action. A Nothing printing_status throws and is
                ' logged as an uncaught conversion error.
                Select Case clSale.printing_status.ToUpper.Trim
                    Case "P"
                        clInvoice.InvoiceDeliveryStatus = Global.MYOB.AccountRight.SDK.Contracts.Version2.Sale.DocumentAction.Print
                    Case "E"
                        clInvoice.InvoiceDeliveryStatus = Global.MYOB.AccountRight.SDK.Contracts.Version2.Sale.DocumentAction.Email
                    Case "B"
                        clInvoice.InvoiceDeliveryStatus = Global.MYOB.AccountRight.SDK.Contracts.Version2.Sale.DocumentAction.PrintAndEmail
                End Select

                ' iLoop counts failed inserts. A failure whose first error mentions BAD REQUEST
                ' adds 3 more, so 0 + 3 + 1 = 4 ends at once. Other failures end after the third
                ' attempt, at counts 1, 2 and 3. Only the first error of the final attempt is
                ' copied into __LogErrors.
                Dim iLoop As Integer = 0
                While True
                    bMYOBBrivodexStillRunning = True
                    clAccount.ItemInvoiceService.Insert(_ConnectedDatabase._company_file, clInvoice, _ConnectedDatabase._credentials, Sub(status, response) MYOBHuxleyonGetComplete(status, response),
                                                            AddressOf MYOBBrivodexOnError,
                                                            Services.ErrorLevel.WarningsAsErrors)
                    Dim lErrors() As ErrorLogEntry = Nothing
                    ' Errors of each attempt go to the local lErrors rather than
                    ' __LogErrors.LogEntries, so earlier failed attempts leave no entry in the
                    ' main log.
                    Dim bResult As Boolean = ProcessMYOBBrivodexOutput(Me.GetType.Name, Reflection.MethodBase.GetCurrentMethod.Name, "Display ID: " & clSale.document_number, lErrors)

                    If bResult = False Then
                        If lErrors(0).Message.ToUpper.Contains("BAD REQUEST") Then
                            iLoop += 3
                        End If
                        iLoop += 1
                        If iLoop >= 3 Then
                            ModTransfer.clCommon.AddToArray(__LogErrors.LogEntries, lErrors(0))
                            Return False
                        End If
                    Else

                        Return True
                    End If
                End While

            Catch ex As Exception
                ' Also catches a non-GUID internal_id, a failed order read and an order without
                ' Terms, each returning False after logging the document number.
                __LogErrors.AddGenericError(ex, Me.GetType.Name, Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Uncaught Error: Unable to convert order to invoice", "Order: " & clSale.document_number)
                Return False
            End Try
        End Function


        ''' <summary>
        ''' Copies an order line into a new invoice line with clsObjectCopier, then clears RowID and
        ''' RowVersion, which identify the order's row, so the invoice line is sent without them. A
        ''' failed copy or any exception returns Nothing.
        ''' </summary>
        Protected Function ConvertOrderLineToInvoiceLine(OrderLine As Sale.ItemOrderLine) As Sale.ItemInvoiceLine
            Try
                Dim clLine As New Sale.ItemInvoiceLine

                Dim clCopier As New clsObjectCopier(Of Sale.ItemOrderLine, Sale.ItemInvoiceLine)
                If clCopier.Copy(OrderLine, clLine) Then
                    clLine.RowID = Nothing
                    clLine.RowVersion = Nothing

                    Return clLine
                Else
                    Return Nothing
                End If
            Catch ex As Exception
                Return Nothing
            End Try
        End Function

    End Class

End Namespace
