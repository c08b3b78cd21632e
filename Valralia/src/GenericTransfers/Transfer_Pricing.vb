' Provides abstract bases for two transfer jobs between a website and a connected accounting
' product. TransferPricing only supplies do-nothing defaults and a logo property. TransferSales
' drives the sales transfer in a fixed order: an optional reverse transfer, then surcharge items
' from accounting, then website sales from a derived class, then accounting sales dated from a
' safety window before the earliest website sale. Each website sale is then either posted to
' accounting or, if accounting already holds it, has its status pushed back to the website. Counts
' and task text go to the shared ProgressWindow, and the global cancel flag is checked between
' stages and after every sale.
Imports RalleBex
Imports RalleBex.Tables.GenericEntites
Imports IxraVel

Namespace GenericTransfers
    ''' <summary>
    ''' Base for pricing transfers; at this level every hook is a stub and RunFunction does no
    ''' transfer work.
    ''' </summary>
    Public MustInherit Class TransferPricing
        Inherits clsTransferPricing

#Region "Properties"

        ''' <summary>
        ''' Backing field for TransferLogo; derived classes must assign it or the property returns
        ''' Nothing.
        ''' </summary>
        Protected _transferlogo As Image

#End Region

#Region "MustOverride"

        ''' <summary>
        ''' Hook that adds nothing and returns False unless a derived class overrides it.
        ''' </summary>
        Public Overridable Function AddProductPrices(clItem As GEItem, oParams As GEParams) As Boolean
            Return False
        End Function

        ''' <summary>
        ''' Same stub pattern as AddProductPrices: returns False without touching its arguments.
        ''' </summary>
        Public Overridable Function AddGenericItem(clItemPrice As GEItemPrice, iItemID As Integer, oParams As GEParams) As Boolean
            Return False
        End Function

#End Region

#Region "Properties"
        Public Overridable ReadOnly Property TransferLogo As Image
            Get
                Return _transferlogo
            End Get
        End Property
#End Region

        ''' <summary>
        ''' Returns 0 converted to TransferStatus on the normal path and after logging an exception,
        ''' so callers always get the same value here.
        ''' </summary>
        Public Overrides Function RunFunction(ByRef pwProgressWindow As ProgressWindow, ByRef FormProgressBar As ProgressBar, ByRef lblStatusLabel As ToolStripStatusLabel) As TransferStatus
            Try

                Return 0

            Catch ex As Exception
                _LogErrors.AddGenericError(ex, Me.GetType().Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.Normal, "Unhandled Error", "")
                Return 0
            End Try
        End Function

    End Class


    ''' <summary>
    ''' Base for sales transfers; derived classes supply website access through getSaleList and
    ''' UpdateSaleStatus, while accounting access goes through _ConnectedAccountingProduct.
    ''' </summary>
    Public MustInherit Class TransferSales
        Inherits clsTransferOrders

#Region "Properties"

        ''' <summary>
        ''' Maps a sale's status text, or its numeric status id as a string, to the value passed to
        ''' UpdateSaleStatus; a missing key makes NameValueCollection.Item return Nothing.
        ''' </summary>
        Protected nvcOrderStatusLink As New Collections.Specialized.NameValueCollection
        Protected _transferlogo As Image
#End Region

        ''' <summary>
        ''' Receives the surcharge items loaded from accounting; RunFunction treats a Nothing result
        ''' as a failed transfer and an empty list as nothing to transfer.
        ''' </summary>
        Protected MustOverride Function getSaleList(oSurchargeItemList As List(Of GEItem)) As List(Of GESale)

        ''' <summary>
        ''' Must return False on failure so RunFunction can count the sale as failed and log it.
        ''' </summary>
        Protected MustOverride Function UpdateSaleStatus(clSale As GESale, sStatus As String) As Boolean
        Public Overridable ReadOnly Property TransferLogo As Image
            Get
                Return _transferlogo
            End Get
        End Property

        ''' <summary>
        ''' Returns the running status, or TransferFailed once any sale fails, or an early
        ''' CancelledByUser, NothingToTransfer or TransferFailed.
        ''' </summary>
        Public Overrides Function RunFunction(ByRef pwProgressWindow As ProgressWindow, ByRef FormProgressBar As ProgressBar, ByRef lblStatusLabel As ToolStripStatusLabel) As TransferStatus
            Try
                Dim iStatus As TransferStatus = -1

                iStatus = RunReverseTransfer(pwProgressWindow, FormProgressBar, lblStatusLabel, iStatus)

                ' Any nonzero result from the reverse transfer is replaced by -1; a zero result is
                ' kept and becomes the status returned when no sale fails.
                If iStatus Then iStatus = -1

                pwProgressWindow.Reset()

                pwProgressWindow.ProcessName.Text = "Transferring Sales"
                pwProgressWindow.ProcessImage.Image = My.Resources.transfer_invoice
                pwProgressWindow.TransferDirectionImage.Image = My.Resources.transfer_direction_right
                Application.DoEvents()

                ' Sale type is "S" when the configured income account is numeric, otherwise "I".
                Dim sSaleType As String = "I"

                If IsNumeric(VALRALIA_OPTIONS.Accounting.Current.Sales.income_account) Then
                    sSaleType = "S"
                End If

                ' Only the first character of the id header is used, upper-cased; an empty header
                ' yields an empty prefix for generated document numbers.
                Dim sDocumentHeader As String = UCase(Left(VALRALIA_OPTIONS.Accounting.Current.General.id_header, 1))
                Dim oParams As GESaleParams = New GESaleParams With {
                    .AdjustTimezone = VALRALIA_OPTIONS.Transfers.adjust_timezone,
                    .BaseItemPrices = VALRALIA_OPTIONS.Accounting.Current.Sales.base_item_price,
                    .CashCustomer = VALRALIA_OPTIONS.Accounting.Current.Sales.cash_customer,
                    .CashCustomerID = VALRALIA_OPTIONS.Accounting.Current.Sales.cash_customer_id,
                    .CompanyAttnLine = VALRALIA_OPTIONS.Transfers.company_attn_line,
                    .CountryOnInvoice = VALRALIA_OPTIONS.Transfers.country_on_invoice,
                    .CurrencyCode = VALRALIA_OPTIONS.Transfers.currency_code,
                    .CustomerPONumber = VALRALIA_OPTIONS.Accounting.Current.Sales.customer_po_number,
                    .CustomerTaxCode = VALRALIA_OPTIONS.Accounting.Current.Customers.cust_taxcode,
                    .DefaultLocation = VALRALIA_OPTIONS.Accounting.Current.Sales.default_location,
                    .ExportTaxCode = VALRALIA_OPTIONS.Transfers.export_gst_code,
                    .FeeItem = VALRALIA_OPTIONS.Accounting.Current.Sales.fee_item,
                    .FreightIncludesTax = VALRALIA_OPTIONS.ShoppingCart.Current.Sales.freight_includes_tax,
                    .FreightItem = VALRALIA_OPTIONS.Accounting.Current.Sales.freight_item,
                    .Header = sDocumentHeader,
                    .ImportPayments = VALRALIA_OPTIONS.Accounting.Current.Sales.import_payments,
                    .ImportTaxInclusive = VALRALIA_OPTIONS.Accounting.Current.Sales.invoice_gst_inclusive,
                    .MatchEmail = VALRALIA_OPTIONS.Accounting.Current.Customers.match_email,
                    .OrderPONum = VALRALIA_OPTIONS.ShoppingCart.Current.Sales.order_po_num,
                    .PaymentMethods = vPaymentMethods,
                    .PostcodeLocation = VALRALIA_OPTIONS.Transfers.postcode_location,
                    .ProgramDataPath = VALRALIA_TEMP_PATH,
                    .ReorderInvoiceLines = VALRALIA_OPTIONS.Accounting.Current.Sales.reorder_invoice_lines,
                    .SaleItemDescription = VALRALIA_OPTIONS.Accounting.Current.Sales.item_description,
                    .SaleStatus = VALRALIA_OPTIONS.Accounting.Current.Sales.sale_status,
                    .SaleType = sSaleType,
                    .VendorCountry = VALRALIA_OPTIONS.Transfers.vendor_country
                }

                ' Only "C" selects the sale id as the invoice number; any other setting, including
                ' blank, uses the PO number.
                Select Case VALRALIA_OPTIONS.Accounting.Current.Sales.invoice_numbers
                    Case "C"
                        oParams.InvoiceNumberSource = InvoiceNumberSources.SaleID
                    Case Else
                        oParams.InvoiceNumberSource = InvoiceNumberSources.PONumber
                End Select

                Dim oActiveAccountingItems As List(Of GEItem)

                pwProgressWindow.ProcessTask.Text = "Loading item list from " & _ConnectedAccountingProduct.AccountingName
                Application.DoEvents()

                ' The result is passed straight to getSaleList without a Nothing check.
                oActiveAccountingItems = getAccountingSurchargeItems(oParams)

                pwProgressWindow.ProcessTask.Text = "Loading orders from website"
                Application.DoEvents()

                If bolGlobalCancel Then Return TransferStatus.CancelledByUser

                Dim oSale_list As List(Of GESale) = getSaleList(oActiveAccountingItems)
                If oSale_list Is Nothing Then
                    _LogErrors.AddGenericError(Nothing, Me.GetType().Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.Warning, "Unable To retrieve sale list from the website, cannot transfer sales", "")
                    Return TransferStatus.TransferFailed
                End If

                If oSale_list.Count = 0 Then Return TransferStatus.NothingToTransfer

                If bolGlobalCancel Then Return TransferStatus.CancelledByUser

                ' Starts at Now and moves back to the earliest sale date, so the accounting query
                ' covers every fetched sale.
                Dim dtSaleTimeFrame As Date = Now
                For Each sale In oSale_list
                    If sale.sale_date < dtSaleTimeFrame Then dtSaleTimeFrame = sale.sale_date
                Next

                ' Widens the window to catch sales already in accounting; for example, an earliest
                ' sale on 10 March with Day gives 8 March, WeekOfYear gives 2 March, and Month or
                ' any other value gives 10 February.
                Select Case VALRALIA_OPTIONS.Accounting.Current.Sales.safety_timeframe
                    Case DateInterval.Month
                        dtSaleTimeFrame = DateAdd(DateInterval.Month, -1, dtSaleTimeFrame)

                    Case DateInterval.WeekOfYear
                        dtSaleTimeFrame = DateAdd(DateInterval.Day, -8, dtSaleTimeFrame)

                    Case DateInterval.Day
                        dtSaleTimeFrame = DateAdd(DateInterval.Day, -2, dtSaleTimeFrame)

                    Case Else
                        dtSaleTimeFrame = DateAdd(DateInterval.Month, -1, dtSaleTimeFrame)

                End Select

                oParams.Criteria = _ConnectedAccountingProduct.getAccountingSalesCriteria(dtSaleTimeFrame)

                Application.DoEvents()

                If bolGlobalCancel Then Return TransferStatus.CancelledByUser

                ' Keys are accounting external ids, which are matched against website document
                ' numbers; values are accounting internal ids.
                Dim oCurrentAccountingSales As Dictionary(Of String, String) = getAccountingSales(pwProgressWindow, oParams)

                If IsNothing(oCurrentAccountingSales) Then
                    Return TransferStatus.TransferFailed
                End If

                ' Counters are reset only after all loading succeeds, so an early return leaves
                ' the previous counts on the window.
                With pwProgressWindow
                    .Succeeded = 0
                    .Failed = 0
                    .Skipped = 0
                    .ProcessTaskProgressBar.Value = 0
                    .ProcessTaskProgressBar.Maximum = oSale_list.Count
                    .ProcessTask.Text = "Transferring Sales"
                End With

                Application.DoEvents()


                For Each clSale As GESale In oSale_list
                    Application.DoEvents()

                    ' The document number comes from the sale itself, then from its PO number when
                    ' the PO source is selected, then is generated; a Nothing document number
                    ' compares equal to "" in Visual Basic.
                    Dim sDocNumber As String = clSale.document_number

                    'Set Invoice Number
                    If sDocNumber = "" And oParams.InvoiceNumberSource = InvoiceNumberSources.PONumber Then
                        If Not IsNothing(clSale.cust_po_number) Then sDocNumber = clSale.cust_po_number
                    End If

                    If sDocNumber = "" Then
                        ' Pads the internal id to seven digits and keeps the last seven
                        ' characters; header "W" and id 42 give "W0000042", and a longer id loses
                        ' its leading digits.
                        sDocNumber = sDocumentHeader & Right("0000000" & clSale.internal_id, 7)
                    End If

                    ' Under the PO-number source the chosen number travels to accounting as the PO
                    ' number and the document number is cleared; under the SaleID source both
                    ' fields are left as they are.
                    If oParams.InvoiceNumberSource <> InvoiceNumberSources.SaleID Then
                        clSale.cust_po_number = sDocNumber
                        clSale.document_number = Nothing
                    End If



                    ' A number absent from the accounting sales means the sale is new and is
                    ' posted; otherwise only its status is synchronised.
                    If oCurrentAccountingSales.ContainsKey(sDocNumber) = False Then

                        _ConnectedAccountingProduct.LoadSaleDefaults(clSale, oParams, VALRALIA_OPTIONS)

                        'Purge logerrors of contact related errors.
                        _ConnectedAccountingProduct._LogErrors.ResetLog()

                        pwProgressWindow.ProcessTask.Text = "Transferring Sales [" & sDocNumber & "]"
                        Application.DoEvents()

                        ' On failure the accounting product's errors, cleared just before PutSale,
                        ' are copied into this object's log so they belong only to this sale.
                        If _ConnectedAccountingProduct.PutSale(clSale, oParams) = False Then
                            If IsNothing(_ConnectedAccountingProduct._LogErrors.LogEntries) = False Then
                                For Each clError In _ConnectedAccountingProduct._LogErrors.LogEntries
                                    clCommon.AddToArray(_LogErrors.LogEntries, clError)
                                Next
                            End If

                            With pwProgressWindow
                                .Failed += 1
                            End With
                            iStatus = TransferStatus.TransferFailed
                        Else
                            With pwProgressWindow
                                .Succeeded += 1
                            End With

                        End If
                    Else
                        ' A sale with neither status text nor status id is counted as failed, yet
                        ' still has its external id filled in below.
                        Dim sOrderStatus As String = ""

                        If Not IsNothing(clSale.sale_status) Then
                            sOrderStatus = clSale.sale_status
                        ElseIf Not IsNothing(clSale.sale_status_id) Then
                            sOrderStatus = CStr(clSale.sale_status_id.Value)
                        Else
                            'no success
                            With pwProgressWindow
                                .Failed += 1
                            End With
                            iStatus = TransferStatus.TransferFailed
                        End If

                        ' A missing or empty external id is filled with the accounting internal id
                        ' found under the same document number; the key is known to exist in this
                        ' branch.
                        If IsNothing(clSale.external_id) Then
                            clSale.external_id = oCurrentAccountingSales.Item(sDocNumber)
                        End If

                        If clSale.external_id = "" Then
                            clSale.external_id = oCurrentAccountingSales.Item(sDocNumber)
                        End If

                        ' The status update runs only when a status was found; its success counts
                        ' as Skipped, because the sale itself was not transferred again.
                        If sOrderStatus <> "" Then

                            'update sale status on website
                            If UpdateSaleStatus(clSale, nvcOrderStatusLink.Item(sOrderStatus)) = False Then
                                _LogErrors.AddGenericError(Nothing, Me.GetType().Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.Normal, "Unable to update status", sDocNumber)
                                With pwProgressWindow
                                    .Failed += 1
                                End With
                                iStatus = TransferStatus.TransferFailed

                            Else
                                With pwProgressWindow
                                    .Skipped += 1
                                End With
                            End If
                        End If

                    End If
                    Application.DoEvents()
                    ' Cancelling stops the loop after the current sale, leaving earlier sales
                    ' already posted or updated.
                    If bolGlobalCancel Then Return TransferStatus.CancelledByUser
                Next

                Return iStatus

            Catch ex As Exception
                ' Any exception aborts the remaining sales and reports TransferFailed regardless
                ' of earlier successes.
                _LogErrors.AddGenericError(ex, Me.GetType().Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.Warning, "Unhandled Error", "")
                Return TransferStatus.TransferFailed
            End Try
        End Function

        ''' <summary>
        ''' Default returns the status it was given unchanged, so RunFunction then sees -1.
        ''' </summary>
        Protected Overridable Function RunReverseTransfer(ByRef pwProgressWindow As ProgressWindow, ByRef FormProgressBar As ProgressBar, ByRef lblStatusLabel As ToolStripStatusLabel, DefaultStatus As TransferStatus) As TransferStatus
            Return DefaultStatus
        End Function

        ''' <summary>
        ''' Returns Nothing when accounting sales cannot be read, which RunFunction treats as a
        ''' failed transfer; an empty dictionary instead makes every website sale look new.
        ''' </summary>
        Protected Overridable Function getAccountingSales(ByRef pwProgressWindow As ProgressWindow, ByRef oParams As GESaleParams) As Dictionary(Of String, String)
            Dim oSales As New Dictionary(Of String, String)
            Try
                pwProgressWindow.ProcessTask.Text = "Loading Sales from " & _ConnectedAccountingProduct.AccountingName

                ' The query uses the Criteria set by RunFunction from the safety window, so this
                ' method depends on that assignment happening first.
                Dim oAccountingSales As List(Of GESale) = _ConnectedAccountingProduct.GetSales(oParams)

                If IsNothing(oAccountingSales) = False Then
                    For Each clSale As GESale In oAccountingSales
                        ' Sales whose external id is Nothing or only whitespace are left out, so
                        ' they can never match a website document number.
                        If IsNothing(clSale.external_id) = False Then
                            If clSale.external_id.Trim.Length > 0 Then
                                ' When two accounting sales share an external id, the first one
                                ' read keeps its internal id.
                                If oSales.ContainsKey(clSale.external_id) = False Then
                                    oSales.Add(clSale.external_id, clSale.internal_id)
                                End If
                            End If
                        End If

                        Application.DoEvents()
                    Next
                Else
                    _LogErrors.AddGenericError(Nothing, Me.GetType().Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.Warning, "Unable To retrieve list Of sales from " & _ConnectedAccountingProduct.AccountingName, "")
                    Return Nothing
                End If

                Application.DoEvents()
                Return oSales

            Catch ex As Exception
                _LogErrors.AddGenericError(Nothing, Me.GetType().Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.Warning, "Unhandled Error: Unable to retrieve list of sales from " & _ConnectedAccountingProduct.AccountingName, "")
                Return Nothing
            End Try

        End Function

        ''' <summary>
        ''' Builds item parameters from the accounting product's surcharge criteria and returns
        ''' whatever GetItems gives back; oParams is not read.
        ''' </summary>
        Protected Overridable Function getAccountingSurchargeItems(ByRef oParams As GESaleParams) As List(Of GEItem)
            Dim clItemList As New List(Of GEItem)
            Try
                Dim oGEItemParams As New GEItemParams()
                oGEItemParams.Criteria = _ConnectedAccountingProduct.GetSurchargeCriteria()
                Dim oItemList As List(Of GEItem) = _ConnectedAccountingProduct.GetItems(oGEItemParams)
                Application.DoEvents()

                Return oItemList

            Catch ex As Exception
                ' On an exception the error is logged and Nothing is returned.
                _LogErrors.AddGenericError(Nothing, Me.GetType().Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.Warning, "Unhandled Error: Unable to retrieve list of sales from " & _ConnectedAccountingProduct.AccountingName, "")
                Return Nothing
            End Try
        End Function

    End Class


End Namespace
