' Reads sales from a MYOB AccountRight company file through the SDK's invoice, order and quote
' services and turns them into the program's generic sale records. GetSaleList and getGenericSales
' step through the service types in a fixed order. They choose each type by a sale type letter
' and, in getGenericSales, by an optional single requested type, then page through results 500
' records at a time. getGenericSales passes every record through ConvertInvoiceToGESale, which
' copies header fields, item lines, a parsed shipping address and salesperson names.
' GetLastInvoiceNumber finds the highest document number with a given prefix through the nested
' InvoiceServiceConnector, which holds one service with its matching sale object and retries its
' query up to three times. Every request takes the company file, configuration, credentials and
' OAuth key service from the inherited connected database, and the way each service is built
' depends on whether the company file's host is localhost.
Imports MYOB.AccountRight.SDK
Imports MYOB.AccountRight.SDK.Services
Imports MYOB.AccountRight.SDK.Services.Sale
Imports MYOB.AccountRight.SDK.Contracts
Imports MYOB.AccountRight.SDK.Communication
Imports MYOB.AccountRight.SDK.Services.Filters
Imports MYOB.AccountRight.SDK.Contracts.Version2.SpecificServices
Imports MYOB.AccountRight.SDK.Contracts.Version2.Sale
Imports MYOB.AccountRight.SDK.Contracts.Version2
Imports RalleBex.Tables.GenericEntites
Namespace Tables.CYMELIA_Brivodex
    ''' <summary>
    ''' Extends the base sale table class with MYOB-specific retrieval. Connection details used
    ''' throughout come from the inherited _ConnectedDatabase, and failures in the list methods are
    ''' reported through the inherited __LogErrors.
    ''' </summary>
    Public Class BrivodexSale
        Inherits CYMELIA.Sale

        Public Property _TaxCodeList As List(Of GenericEntites.GETax)
        Public Property _CategoryList As List(Of MYOB.AccountRight.SDK.Contracts.Version2.GeneralLedger.Category)
        Public Property _JobList As List(Of GenericEntites.GEJob)


        ''' <summary>
        ''' Every argument is passed straight to the base constructor. The defaults name category
        ''' tables and an account-number index, so callers that want sale tables pass their own
        ''' names.
        ''' </summary>
        Public Sub New(Optional ByVal InputTable As String = "MYOB.Category", Optional ByVal IndexField As String = "AccountNumber", Optional ByVal OutputTable As String = "MYOB.Import_Categories", Optional ByVal oSaleLine As Object = Nothing)
            MyBase.New(InputTable, IndexField, OutputTable, oSaleLine)


        End Sub


        ''' <summary>
        ''' Shows the URI of a saved record in a message box. Its signature matches the
        ''' SetSaveCallback delegate declared at the end of the class.
        ''' </summary>
        Protected Sub SaveCallback(ByVal newURI As String)
            MessageBox.Show("Saved: " & vbCrLf & newURI)
        End Sub

        ''' <summary>
        ''' Error callback in the (Uri, Exception) shape the SDK uses for failure handlers. Only the
        ''' exception message is shown and the URI is not used.
        ''' </summary>
        Protected Sub OnError(ByVal uri As Uri, ByVal ex As Exception)
            MessageBox.Show(ex.Message)
        End Sub

        ''' <summary>
        ''' Returns raw SDK sale objects, not converted, from item invoices, item orders, service
        ''' invoices and service orders in that order, all appended to one list. sSaleType "S"
        ''' leaves out the two item services and "I" leaves out the two service ones. Any other
        ''' value, including empty, queries all four. If any request or step throws, the error is
        ''' logged and Nothing is returned, so a partial list is never handed back.
        ''' </summary>
        Public Overridable Function GetSaleList(Optional sCriteria As String = "", Optional sOrdering As String = "", Optional sSaleType As String = "") As ArrayList
            Try
                Dim Result As New ArrayList

                Dim SkipRecords As Integer = 0
                Dim OrderBy As String = ""

                ' Declared as Object so the same loop body can call GetRange on whichever service
                ' class is chosen below; the call is bound at run time.
                Dim oBrivodexObject As New Object
                ' The loop index picks the service: 1 item invoice, 2 item order, 3 service
                ' invoice, 4 service order. Leaving the variable Nothing for an index skips that
                ' service entirely.
                For iObjectIndex As Integer = 1 To 4
                    oBrivodexObject = Nothing
                    Select Case iObjectIndex
                        Case 1
                            ' A company file on localhost is reached with the configuration alone.
                            ' Any other host also gets the OAuth key service, with Nothing passed
                            ' in the web factory position.
                            If Me._ConnectedDatabase._company_file.Uri.Host = "localhost" Then
                                If sSaleType <> "S" Then
                                    oBrivodexObject = New ItemInvoiceService(Me._ConnectedDatabase._configuration)
                                End If
                            Else
                                If sSaleType <> "S" Then
                                    oBrivodexObject = New ItemInvoiceService(Me._ConnectedDatabase._configuration, Nothing, Me._ConnectedDatabase._oAuthKeyService)
                                Else

                                End If
                            End If
                        Case 2
                            If Me._ConnectedDatabase._company_file.Uri.Host = "localhost" Then
                                If sSaleType <> "S" Then
                                    oBrivodexObject = New ItemOrderService(Me._ConnectedDatabase._configuration)
                                End If
                            Else
                                If sSaleType <> "S" Then
                                    oBrivodexObject = New ItemOrderService(Me._ConnectedDatabase._configuration, Nothing, Me._ConnectedDatabase._oAuthKeyService)
                                Else

                                End If
                            End If
                        Case 3
                            If Me._ConnectedDatabase._company_file.Uri.Host = "localhost" Then
                                If sSaleType <> "I" Then
                                    oBrivodexObject = New ServiceInvoiceService(Me._ConnectedDatabase._configuration)
                                End If
                            Else
                                If sSaleType <> "I" Then
                                    oBrivodexObject = New ServiceInvoiceService(Me._ConnectedDatabase._configuration, Nothing, Me._ConnectedDatabase._oAuthKeyService)
                                Else

                                End If
                            End If
                        Case 4
                            If Me._ConnectedDatabase._company_file.Uri.Host = "localhost" Then
                                If sSaleType <> "I" Then
                                    oBrivodexObject = New ServiceOrderService(Me._ConnectedDatabase._configuration)
                                End If
                            Else
                                If sSaleType <> "I" Then
                                    oBrivodexObject = New ServiceOrderService(Me._ConnectedDatabase._configuration, Nothing, Me._ConnectedDatabase._oAuthKeyService)
                                End If
                            End If
                    End Select

                    SkipRecords = 0
                    Do
                        ' Nothing here means sSaleType excluded this index. Continue For leaves
                        ' the paging loop and moves on to the next service.
                        If IsNothing(oBrivodexObject) Then
                            Continue For
                        End If

                        ' With no criteria, the paging options open the query string with "?".
                        ' Otherwise sCriteria is expected to have opened it already, so they are
                        ' joined with "&". Each request asks for at most 500 records starting at
                        ' SkipRecords.
                        If sCriteria = "" Then
                            OrderBy = "?$skip=" & SkipRecords & "&$top=500"
                        Else
                            OrderBy = "&$skip=" & SkipRecords & "&$top=500"
                        End If

                        ' Synchronous late-bound call with the company file, query and
                        ' credentials. The paging test below treats count as the total number of
                        ' matching records, not the size of this page.
                        Dim oReturn = oBrivodexObject.GetRange(Me._ConnectedDatabase._company_file, sCriteria & OrderBy, Me._ConnectedDatabase._credentials)

                        For Each oRecord In oReturn.items
                            Result.Add(oRecord)
                        Next

                        ' Fetches another page while records remain beyond the current window.
                        ' With count 1200: at skip 0, 1200 > 500, so skip becomes 500; at 500,
                        ' 1200 > 1000, so skip becomes 1000; at 1000, 1200 > 1500 fails, so three
                        ' pages are read. With count exactly 500, 500 > 500 fails and one page is
                        ' read.
                        If SkipRecords < oReturn.count And oReturn.count > 500 + SkipRecords Then
                            SkipRecords = SkipRecords + 500
                        Else
                            Exit Do
                        End If
                    Loop
                    SkipRecords = 0
                Next
                Return Result
            Catch ex As Exception
                ' Logged as a minor error under this class and method name. The caller receives
                ' Nothing rather than an exception.
                Me.__LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Unhandled Error", "")
                Return Nothing
            End Try

        End Function

        ''' <summary>
        ''' Builds generic sale records from up to six services numbered 1 to 6: item invoice, item
        ''' order, service invoice, service order, item quote and service quote, matching the
        ''' eConnectorType values. oParams supplies the sale type letter, the criteria string, an
        ''' optional single type to query and the source of external_id. Records that fail
        ''' conversion are dropped. Any thrown error is logged and Nothing is returned.
        ''' </summary>
        Public Overrides Function getGenericSales(ByVal oParams As GESaleParams) As List(Of GESale)
            Try
                Dim sSaleType As String = oParams.SaleType
                ' Criteria built by the parameter object. When a status filter applies below it is
                ' extended in place, and the extension stays on sCriteria for later passes, though
                ' with a filter set those passes query nothing.
                Dim sCriteria As String = oParams.GetBrivodexCriteria
                Dim oResult As New List(Of GESale)

                Dim SkipRecords As Integer = 0
                Dim OrderBy As String = ""

                Dim ProcessedRecords As New List(Of String)

                Dim oBrivodexObject As New Object
                ' Indexes 5 and 6 add the quote services to the four used by GetSaleList.
                ' sSaleType excludes them in the same way: "S" drops item quotes and "I" drops
                ' service quotes.
                For iObjectIndex As Integer = 1 To 6
                    oBrivodexObject = Nothing
                    Select Case iObjectIndex
                        Case 1
                            If Me._ConnectedDatabase._company_file.Uri.Host = "localhost" Then
                                If sSaleType <> "S" Then
                                    oBrivodexObject = New ItemInvoiceService(Me._ConnectedDatabase._configuration)
                                End If
                            Else
                                If sSaleType <> "S" Then
                                    oBrivodexObject = New ItemInvoiceService(Me._ConnectedDatabase._configuration, Nothing, Me._ConnectedDatabase._oAuthKeyService)
                                Else

                                End If
                            End If
                        Case 2
                            If Me._ConnectedDatabase._company_file.Uri.Host = "localhost" Then
                                If sSaleType <> "S" Then
                                    oBrivodexObject = New ItemOrderService(Me._ConnectedDatabase._configuration)
                                End If
                            Else
                                If sSaleType <> "S" Then
                                    oBrivodexObject = New ItemOrderService(Me._ConnectedDatabase._configuration, Nothing, Me._ConnectedDatabase._oAuthKeyService)
                                End If
                            End If
                            ' Orders and quotes (indexes 2, 4, 5 and 6) get a clause excluding
                            ' Status 1, but only when they are the single requested type. Invoices
                            ' (1 and 3) never get it. The text begins with " and", so it relies on
                            ' sCriteria already holding a filter expression.
                            If iObjectIndex = oParams.FilterSaleTypes Then
                                sCriteria &= " and Status ne'1'"
                            Else

                            End If
                        Case 3
                            If Me._ConnectedDatabase._company_file.Uri.Host = "localhost" Then
                                If sSaleType <> "I" Then
                                    oBrivodexObject = New ServiceInvoiceService(Me._ConnectedDatabase._configuration)
                                End If
                            Else
                                If sSaleType <> "I" Then
                                    oBrivodexObject = New ServiceInvoiceService(Me._ConnectedDatabase._configuration, Nothing, Me._ConnectedDatabase._oAuthKeyService)
                                Else

                                End If
                            End If
                        Case 4
                            If Me._ConnectedDatabase._company_file.Uri.Host = "localhost" Then
                                If sSaleType <> "I" Then
                                    oBrivodexObject = New ServiceOrderService(Me._ConnectedDatabase._configuration)
                                End If
                            Else
                                If sSaleType <> "I" Then
                                    oBrivodexObject = New ServiceOrderService(Me._ConnectedDatabase._configuration, Nothing, Me._ConnectedDatabase._oAuthKeyService)
                                End If
                            End If
                            If iObjectIndex = oParams.FilterSaleTypes Then
                                sCriteria &= " and Status ne'1'"
                            Else

                            End If
                        Case 5
                            If Me._ConnectedDatabase._company_file.Uri.Host = "localhost" Then
                                If sSaleType <> "S" Then
                                    oBrivodexObject = New ItemQuoteService(Me._ConnectedDatabase._configuration)
                                End If
                            Else
                                If sSaleType <> "S" Then
                                    oBrivodexObject = New ItemQuoteService(Me._ConnectedDatabase._configuration, Nothing, Me._ConnectedDatabase._oAuthKeyService)
                                End If
                            End If
                            If iObjectIndex = oParams.FilterSaleTypes Then
                                sCriteria &= " and Status ne'1'"
                            Else

                            End If
                        Case 6
                            If Me._ConnectedDatabase._company_file.Uri.Host = "localhost" Then
                                If sSaleType <> "I" Then
                                    oBrivodexObject = New ServiceQuoteService(Me._ConnectedDatabase._configuration)
                                End If
                            Else
                                If sSaleType <> "I" Then
                                    oBrivodexObject = New ServiceQuoteService(Me._ConnectedDatabase._configuration, Nothing, Me._ConnectedDatabase._oAuthKeyService)
                                End If
                            End If
                            If iObjectIndex = oParams.FilterSaleTypes Then
                                sCriteria &= " and Status ne'1'"
                            End If
                    End Select
                    ' A positive FilterSaleTypes keeps only the service at that index, and zero or
                    ' a negative value keeps every service that sSaleType allows. For example,
                    ' FilterSaleTypes 4 with sSaleType "I" leaves nothing to query, so the result
                    ' is an empty list.
                    If oParams.FilterSaleTypes > 0 Then
                        If iObjectIndex <> oParams.FilterSaleTypes Then
                            oBrivodexObject = Nothing
                        End If
                    End If
                    SkipRecords = 0
                    Do
                        If IsNothing(oBrivodexObject) Then
                            Continue For
                        End If

                        If sCriteria = "" Then
                            OrderBy = "?$skip=" & SkipRecords & "&$top=500"
                        Else
                            OrderBy = "&$skip=" & SkipRecords & "&$top=500"
                        End If

                        ' Orders each page by Number, so records arrive sorted by document number
                        ' within each service.
                        OrderBy &= "&$orderby=Number"

                        Dim oReturn = oBrivodexObject.GetRange(Me._ConnectedDatabase._company_file, sCriteria & OrderBy, Me._ConnectedDatabase._credentials)

                        ' Each raw record is converted first. The checks below then work on the
                        ' generic record.
                        For Each oRecord In oReturn.items
                            Dim clGESale As GESale = ConvertInvoiceToGESale(oRecord)
                            ' Skips records that failed to convert (Nothing) and any whose
                            ' internal_id is already in ProcessedRecords.
                            If Not IsNothing(clGESale) AndAlso Not ProcessedRecords.Contains(clGESale.internal_id) Then
                                ' external_id is taken from the document number when
                                ' InvoiceNumberSource is Number; any other value takes the
                                ' customer purchase-order number instead.
                                If oParams.InvoiceNumberSource = InvoiceNumberSources.Number Then
                                    clGESale.external_id = clGESale.document_number
                                Else
                                    clGESale.external_id = clGESale.cust_po_number
                                End If
                                oResult.Add(clGESale)
                            End If
                        Next

                        ' Same paging rule as GetSaleList: keep going while count exceeds the end
                        ' of the current 500-record window.
                        If SkipRecords < oReturn.count And oReturn.count > 500 + SkipRecords Then
                            SkipRecords = SkipRecords + 500
                        Else
                            Exit Do
                        End If
                    Loop
                    SkipRecords = 0
                Next
                Return oResult
            Catch ex As Exception
                Me.__LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Unhandled Error", "")
                Return Nothing
            End Try

        End Function

        ''' <summary>
        ''' Maps one SDK sale object to a GESale by its runtime type name. Item invoices and item
        ''' orders also get their lines. Service, miscellaneous, professional and time-billing
        ''' invoices get only sale_type, and other types such as quotes and service orders get no
        ''' sale_type. Header, address, salesperson and delivery fields are then read late-bound. A
        ''' type lacking one of those members throws and the whole conversion returns Nothing;
        ''' Status has its own guard.
        ''' </summary>
        Protected Overridable Function ConvertInvoiceToGESale(clInvoice As Object) As GESale

            Try
                Dim clGESale As New GESale

                ' Sum of the line Total values for item types. It stays 0 for every other type and
                ' is stored as sale_exclusive_total_lines, separate from the header Subtotal.
                Dim dRunningTotal As Double = 0

                Dim sActualObjectName As String = clInvoice.GetType.Name
                Select Case sActualObjectName
                    ' Each case value is the type name of a freshly created SDK object, so
                    ' matching is by simple class name.
                    Case (New MYOB.AccountRight.SDK.Contracts.Version2.Sale.ItemInvoice).GetType.Name
                        clGESale.sale_type = GESaleType.ItemSale
                        Dim clInvoiceObj As MYOB.AccountRight.SDK.Contracts.Version2.Sale.ItemInvoice = clInvoice
                        clGESale.item_list = New List(Of GESaleItem)
                        For Each oInvoiceItem In clInvoiceObj.Lines
                            Dim GeneralItem As New GESaleItem
                            ' Lines without an Item are skipped entirely, so item_list can be
                            ' shorter than Lines.
                            If Not IsNothing(oInvoiceItem.Item) Then
                                Dim oItemInvoiceLine As MYOB.AccountRight.SDK.Contracts.Version2.Sale.ItemInvoiceLine = DirectCast(oInvoiceItem, MYOB.AccountRight.SDK.Contracts.Version2.Sale.ItemInvoiceLine)
                                If Not IsNothing(oItemInvoiceLine.ShipQuantity) Then
                                    ' Convert.ToInt32 rounds a fractional ship quantity to the
                                    ' nearest whole number, with halves going to the even
                                    ' neighbour: 2.5 becomes 2 and 3.5 becomes 4.
                                    GeneralItem.quantity = Convert.ToInt32(oItemInvoiceLine.ShipQuantity)
                                End If
                                If Not IsNothing(oItemInvoiceLine.Item) Then
                                    GeneralItem.sku = oItemInvoiceLine.Item.Number
                                    Dim oGuid As Guid = oItemInvoiceLine.Item.UID
                                    If Not IsNothing(oGuid.ToString) Then
                                        GeneralItem.item_id = oItemInvoiceLine.Item.UID.ToString
                                    End If
                                End If
                                If Not IsNothing(oItemInvoiceLine.Description) Then
                                    GeneralItem.item_description = oItemInvoiceLine.Description
                                End If
                                If Not IsNothing(oItemInvoiceLine.UnitPrice) Then
                                    GeneralItem.tax_exclusive_price = Convert.ToDouble(oItemInvoiceLine.UnitPrice)
                                End If
                                ' Only lines that carry a Total add to the running sum.
                                If Not IsNothing(oItemInvoiceLine.Total) Then
                                    GeneralItem.tax_exclusive_total = Convert.ToDouble(oItemInvoiceLine.Total)
                                    dRunningTotal += Convert.ToDouble(oItemInvoiceLine.Total)
                                End If
                                If Not IsNothing(oItemInvoiceLine.TaxCode) Then
                                    GeneralItem.tax_code = oItemInvoiceLine.TaxCode.Code
                                End If
                                If Not IsNothing(oItemInvoiceLine.TaxCode) Then
                                    GeneralItem.tax_code_id = oItemInvoiceLine.TaxCode.UID.ToString
                                End If
                                If Not IsNothing(oItemInvoiceLine.RowID) Then
                                    GeneralItem.line_id = oItemInvoiceLine.RowID
                                End If
                                If Not IsNothing(oItemInvoiceLine.Location) Then
                                    GeneralItem.item_bin_location_id = oItemInvoiceLine.Location.UID.ToString
                                End If
                                If Not IsNothing(oItemInvoiceLine.Location) Then
                                    GeneralItem.item_bin_location_name = oItemInvoiceLine.Location.Name
                                End If
                                oItemInvoiceLine = Nothing
                                clGESale.item_list.Add(GeneralItem)
                            End If
                        Next
                    ' Order lines are mapped like invoice lines, except that item_id is not
                    ' filled.
                    Case (New MYOB.AccountRight.SDK.Contracts.Version2.Sale.ItemOrder).GetType.Name
                        clGESale.sale_type = GESaleType.ItemSale
                        Dim clInvoiceObj As MYOB.AccountRight.SDK.Contracts.Version2.Sale.ItemOrder = clInvoice
                        clGESale.item_list = New List(Of GESaleItem)
                        For Each oInvoiceItem In clInvoiceObj.Lines
                            Dim GeneralItem As New GESaleItem
                            If Not IsNothing(oInvoiceItem.Item) Then
                                Dim oItemOrderLine As MYOB.AccountRight.SDK.Contracts.Version2.Sale.ItemOrderLine = oInvoiceItem
                                If Not IsNothing(oItemOrderLine.ShipQuantity) Then
                                    GeneralItem.quantity = Convert.ToInt32(oItemOrderLine.ShipQuantity)
                                End If
                                If Not IsNothing(oItemOrderLine.Item) Then
                                    GeneralItem.sku = oItemOrderLine.Item.Number
                                End If
                                If Not IsNothing(oItemOrderLine.Description) Then
                                    GeneralItem.item_description = oItemOrderLine.Description
                                End If
                                If Not IsNothing(oItemOrderLine.UnitPrice) Then
                                    GeneralItem.tax_exclusive_price = Convert.ToDouble(oItemOrderLine.UnitPrice)
                                End If
                                If Not IsNothing(oItemOrderLine.Total) Then
                                    GeneralItem.tax_exclusive_total = Convert.ToDouble(oItemOrderLine.Total)
                                    dRunningTotal += Convert.ToDouble(oItemOrderLine.Total)
                                End If
                                If Not IsNothing(oItemOrderLine.TaxCode) Then
                                    GeneralItem.tax_code = oItemOrderLine.TaxCode.Code
                                End If
                                If Not IsNothing(oItemOrderLine.TaxCode) Then
                                    GeneralItem.tax_code_id = oItemOrderLine.TaxCode.UID.ToString
                                End If
                                If Not IsNothing(oItemOrderLine.RowID) Then
                                    GeneralItem.line_id = oItemOrderLine.RowID
                                End If
                                If Not IsNothing(oItemOrderLine.Location) Then
                                    GeneralItem.item_bin_location_id = oItemOrderLine.Location.UID.ToString
                                End If
                                If Not IsNothing(oItemOrderLine.Location) Then
                                    GeneralItem.item_bin_location_name = oItemOrderLine.Location.Name
                                End If
                                oItemOrderLine = Nothing
                                clGESale.item_list.Add(GeneralItem)
                            End If
                        Next
                    ' No lines are read for these types, so item_list keeps the GESale default and
                    ' the line total stays 0.
                    Case (New MYOB.AccountRight.SDK.Contracts.Version2.Sale.ServiceInvoice).GetType.Name
                        clGESale.sale_type = GESaleType.ServiceSale
                    Case (New MYOB.AccountRight.SDK.Contracts.Version2.Sale.MiscellaneousInvoice).GetType.Name
                        clGESale.sale_type = GESaleType.Miscellaneous
                    Case (New MYOB.AccountRight.SDK.Contracts.Version2.Sale.ProfessionalInvoice).GetType.Name
                        clGESale.sale_type = GESaleType.Professional
                    Case (New MYOB.AccountRight.SDK.Contracts.Version2.Sale.TimeBillingInvoice).GetType.Name
                        clGESale.sale_type = GESaleType.TimeBilling
                End Select

                With clGESale
                    If Not IsNothing(clInvoice.UID) Then
                        .internal_id = clInvoice.UID.ToString
                    End If
                    If Not IsNothing(clInvoice.Number) Then
                        .document_number = clInvoice.Number
                    End If
                    If Not IsNothing(clInvoice.Date) Then
                        .sale_date = clInvoice.Date
                    End If
                    If Not IsNothing(clInvoice.CustomerPurchaseOrderNumber) Then
                        .cust_po_number = clInvoice.CustomerPurchaseOrderNumber
                    End If
                    ' customer_entity is created only when a Customer is present. The address
                    ' filtering below reads its name fields.
                    If Not IsNothing(clInvoice.Customer) Then
                        .customer_entity = New GECustomerEntity
                        .customer_entity.internal_id = clInvoice.Customer.UID.ToString
                        .customer_entity.entity_number = clInvoice.Customer.DisplayID
                        .customer_entity.company_name = clInvoice.Customer.name
                    End If
                    If Not IsNothing(clInvoice.Subtotal) Then
                        .sale_exclusive_total = clInvoice.Subtotal
                    End If
                    .sale_exclusive_total_lines = dRunningTotal
                    If Not IsNothing(clInvoice.TotalAmount) Then
                        .sale_inclusive_total = clInvoice.TotalAmount
                    End If
                    If Not IsNothing(clInvoice.Freight) Then
                        ' Val parses the leading number from the freight value's string form and
                        ' gives 0 when none is found.
                        .freight_exclusive_amount = Val(clInvoice.Freight)
                    End If
                    If Not IsNothing(clInvoice.ShippingMethod) Then
                        .shipping_method_name = clInvoice.ShippingMethod
                    End If

                    .shipping_address = New GEAddress

                    ' The ship-to address is split on CRLF into lines. The filter drops blank
                    ' lines and any line that matches the customer entity's company name, "first
                    ' last" or "last, first", ignoring case and outer spaces. A name printed in
                    ' the address is therefore not taken as a street line.
                    Dim sShipToAddress() As String = Split(clInvoice.shiptoaddress, vbCrLf, -1, CompareMethod.Text)
                    Dim lstAddress As New List(Of String)
                    For Each sAddressElement In sShipToAddress
                        If sAddressElement.ToUpper.Trim <> .customer_entity.company_name.ToUpper.Trim _
                        AndAlso sAddressElement.ToUpper.Trim <> (.customer_entity.first_name & " " & .customer_entity.last_name).ToUpper.Trim _
                        AndAlso sAddressElement.ToUpper.Trim <> (.customer_entity.last_name & ", " & .customer_entity.first_name).ToUpper.Trim _
                        AndAlso sAddressElement.ToUpper.Trim.Length <> 0 Then
                            lstAddress.Add(sAddressElement)
                        End If
                    Next
                    sShipToAddress = lstAddress.ToArray

                    ' Searches from the last line upward for a post code. The last space-separated
                    ' word must be 4 or 5 characters long and numeric. The first match is stored,
                    ' cut from the end of its line, and ends the search. Example: "VIC 3000" gives
                    ' post_code "3000" and leaves "VIC".
                    For iCount As Integer = UBound(sShipToAddress) To 0 Step -1
                        Dim SplitLastElement() As String = Split(sShipToAddress(iCount).Trim, " ", -1, CompareMethod.Text)
                        Dim strLast As String = SplitLastElement(UBound(SplitLastElement))
                        If strLast.Length >= 4 And strLast.Length <= 5 And IsNumeric(strLast) Then
                            .shipping_address.post_code = strLast.Trim
                            sShipToAddress(iCount) = Left(sShipToAddress(iCount), Len(sShipToAddress(iCount)) - Len(.shipping_address.post_code)).Trim
                            Exit For
                        End If
                    Next
                    If sShipToAddress.Count > 0 Then
                        .shipping_address.address_line_1 = sShipToAddress(0).Trim
                    End If
                    Select Case sShipToAddress.Count
                        Case 0
                            ' With no lines left the first address line is cleared. In every other
                            ' case it keeps the value set just above.
                            .shipping_address.address_line_1 = Nothing
                        Case 1
                            .shipping_address.address_line_1 = sShipToAddress(0).Trim
                        Case 2
                            .shipping_address.city_name = sShipToAddress(1).Trim
                        Case 3
                            .shipping_address.address_line_2 = sShipToAddress(1).Trim
                            .shipping_address.city_name = sShipToAddress(2).Trim
                        Case 4
                            .shipping_address.address_line_2 = sShipToAddress(1).Trim
                            .shipping_address.city_name = sShipToAddress(2).Trim
                            .shipping_address.state_name = sShipToAddress(3).Trim
                        Case 5
                            .shipping_address.address_line_2 = sShipToAddress(1).Trim
                            .shipping_address.city_name = sShipToAddress(2).Trim
                            .shipping_address.state_name = sShipToAddress(3).Trim
                            .shipping_address.country_name = sShipToAddress(4).Trim
                        Case Else
                            .shipping_address.address_line_2 = sShipToAddress(1).Trim
                            .shipping_address.city_name = sShipToAddress(2).Trim
                            .shipping_address.state_name = ""
                            For iAddressLine As Integer = 3 To UBound(sShipToAddress) - 1
                                If .shipping_address.state_name.Trim.Length = 0 Then
                                    If sShipToAddress(iAddressLine).Trim.Length > 0 Then
                                        .shipping_address.state_name = sShipToAddress(iAddressLine).Trim
                                    End If
                                ElseIf sShipToAddress(iAddressLine).Trim.Length > 0 Then
                                    .shipping_address.state_name &= ", " & sShipToAddress(iAddressLine).Trim
                                End If
                            Next
                            .shipping_address.country_name = sShipToAddress(UBound(sShipToAddress)).Trim
                    End Select

                    If Not IsNothing(clInvoice.shippingmethod) Then
                        .shipping_method_name = clInvoice.shippingmethod
                    End If
                    ' The salesperson's name is split on spaces: the last word becomes the last
                    ' name and everything before it the first name. "A B C" gives last name "C"
                    ' and first name "A B". A single word becomes the last name and leaves the
                    ' first name empty.
                    If Not IsNothing(clInvoice.Salesperson) Then
                        .salesperson_id = clInvoice.Salesperson.UID.ToString
                        If clInvoice.Salesperson.Name.ToString.Trim.Length > 0 Then
                            Dim sSalespersonName() As String = Split(clInvoice.Salesperson.Name, " ", -1, CompareMethod.Text)
                            .salesperson_last_name = sSalespersonName(sSalespersonName.GetUpperBound(0)).Trim
                            .salesperson_first_name = Left(clInvoice.Salesperson.Name, Len(clInvoice.Salesperson.Name.ToString) - Len(.salesperson_last_name)).Trim
                        End If
                    End If

                    ' Status is read late-bound inside its own Try. A type without Status, or a
                    ' failed comparison, leaves sale_status unset without failing the conversion.
                    ' Only Status 1 sets "I".
                    Try
                        If clInvoice.status = 1 Then
                            .sale_status = "I"
                        End If
                    Catch ex As Exception

                    End Try

                    ' These three fields are copied as they are, with no Nothing check, so a
                    ' missing value passes straight through.
                    .sale_comment = clInvoice.Comment
                    .sale_memo = clInvoice.JournalMemo
                    .referral_source = clInvoice.ReferralSource

                    ' Types whose name contains INVOICE read InvoiceDeliveryStatus, and orders and
                    ' quotes read DeliveryStatus.
                    If clInvoice.GetType.Name.ToUpper.Contains("INVOICE") Then
                        .printing_status = clInvoice.invoicedeliverystatus
                    Else
                        .printing_status = clInvoice.deliverystatus
                    End If

                    ' The RowVersion of the record as read is kept in version.
                    .version = clInvoice.rowversion
                End With
                Return clGESale
            Catch ex As Exception
                ' Any failure in the mapping returns Nothing, and getGenericSales drops such
                ' records.
                Return Nothing
            End Try

        End Function

        ''' <summary>
        ''' Returns the highest Number that starts with sHeader, or Nothing when there is none or
        ''' any step fails. The service is chosen by the runtime class name: "ItemSale" uses item
        ''' invoices and "ServiceSale" uses service invoices. For any other name the connector is
        ''' left with no service.
        ''' </summary>
        Public Overrides Function GetLastInvoiceNumber(sHeader As String) As String
            Try

                Dim objService As New InvoiceServiceConnector
                Select Case Me.GetType.Name
                    Case "ItemSale"
                        objService = objService.getSaleServiceConnector(InvoiceServiceConnector.eConnectorType.ItemInvoice, _ConnectedDatabase)
                    Case "ServiceSale"
                        objService = objService.getSaleServiceConnector(InvoiceServiceConnector.eConnectorType.ServiceInvoice, _ConnectedDatabase)
                End Select

                ' OData query that filters by prefix, sorts in descending order and keeps one
                ' record. Sorting is by string, so for prefix "INV" the value "INV9" ranks above
                ' "INV10".
                Dim sQuery As String = "$filter=startswith(Number, '" & sHeader & "')&$top=1&$orderby=Number desc"

                Try
                    bMYOBBrivodexStillRunning = True
                    Dim oReturnResult = objService.getRange(_ConnectedDatabase, sQuery, __LogErrors)

                    If Not IsNothing(oReturnResult) Then
                        ' Count is read on the returned object, and the number of the first item
                        ' is the answer.
                        If oReturnResult.Count >= 1 Then

                            Return oReturnResult.items(0).number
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
                Return Nothing
            End Try
        End Function

        ''' <summary>
        ''' Holds one SDK sale service and the sale object that matches it. Which service field is
        ''' set decides ConnectorType, and CurrentSale routes reads and writes to the matching sale
        ''' field. getSaleServiceConnector builds instances and fills exactly one service and one
        ''' sale object in each.
        ''' </summary>
        Public Class InvoiceServiceConnector
            Public ItemQuoteService As ItemQuoteService
            Public ItemInvoiceService As ItemInvoiceService
            Public ItemOrderService As ItemOrderService
            Public ServiceQuoteService As ServiceQuoteService
            Public ServiceInvoiceService As ServiceInvoiceService
            Public ServiceOrderService As ServiceOrderService

            Public ItemQuote As ItemQuote
            Public ItemInvoice As ItemInvoice
            Public ItemOrder As ItemOrder
            Public ServiceQuote As ServiceQuote
            Public ServiceInvoice As ServiceInvoice
            Public ServiceOrder As ServiceOrder

            Public Sub New()

            End Sub

            ''' <summary>
            ''' When more than one service field is set, the first one that is not Nothing wins, in
            ''' this order: item quote, item invoice, item order, service quote, service invoice,
            ''' service order. With none set the result is 0, which is Unknown.
            ''' </summary>
            Public ReadOnly Property ConnectorType As eConnectorType
                Get
                    Select Case True
                        Case Not IsNothing(ItemQuoteService)
                            Return eConnectorType.ItemQuote
                        Case Not IsNothing(ItemInvoiceService)
                            Return eConnectorType.ItemInvoice
                        Case Not IsNothing(ItemOrderService)
                            Return eConnectorType.ItemOrder
                        Case Not IsNothing(ServiceQuoteService)
                            Return eConnectorType.ServiceQuote
                        Case Not IsNothing(ServiceInvoiceService)
                            Return eConnectorType.ServiceInvoice
                        Case Not IsNothing(ServiceOrderService)
                            Return eConnectorType.ServiceOrder
                        Case Else
                            Return 0
                    End Select
                End Get
            End Property

            ''' <summary>
            ''' Returns the service object, chosen in the same priority order as ConnectorType, or
            ''' Nothing. It has no declared type, so callers bind to it late.
            ''' </summary>
            Public ReadOnly Property getCurrentService
                Get
                    Select Case True
                        Case Not IsNothing(ItemQuoteService)
                            Return ItemQuoteService
                        Case Not IsNothing(ItemInvoiceService)
                            Return ItemInvoiceService
                        Case Not IsNothing(ItemOrderService)
                            Return ItemOrderService
                        Case Not IsNothing(ServiceQuoteService)
                            Return ServiceQuoteService
                        Case Not IsNothing(ServiceInvoiceService)
                            Return ServiceInvoiceService
                        Case Not IsNothing(ServiceOrderService)
                            Return ServiceOrderService
                        Case Else
                            Return Nothing
                    End Select
                End Get
            End Property

            ''' <summary>
            ''' Both accessors go through ConnectorType. A sale assigned before any service is set
            ''' is discarded, and reads then return Nothing.
            ''' </summary>
            Public Property CurrentSale As Object
                Get
                    Select Case ConnectorType
                        Case eConnectorType.ItemQuote
                            Return ItemQuote
                        Case eConnectorType.ItemInvoice
                            Return ItemInvoice
                        Case eConnectorType.ItemOrder
                            Return ItemOrder
                        Case eConnectorType.ServiceQuote
                            Return ServiceQuote
                        Case eConnectorType.ServiceInvoice
                            Return ServiceInvoice
                        Case eConnectorType.ServiceOrder
                            Return ServiceOrder
                        Case Else
                            Return Nothing
                    End Select
                End Get
                Set(value As Object)
                    Select Case ConnectorType
                        Case eConnectorType.ItemQuote
                            ItemQuote = value
                        Case eConnectorType.ItemInvoice
                            ItemInvoice = value
                        Case eConnectorType.ItemOrder
                            ItemOrder = value
                        Case eConnectorType.ServiceQuote
                            ServiceQuote = value
                        Case eConnectorType.ServiceInvoice
                            ServiceInvoice = value
                        Case eConnectorType.ServiceOrder
                            ServiceOrder = value
                    End Select
                End Set
            End Property

            ''' <summary>
            ''' Values 1 to 6 line up with the loop indexes in getGenericSales: 1 item invoice, 2
            ''' item order, 3 service invoice, 4 service order, 5 item quote, 6 service quote.
            ''' </summary>
            Public Enum eConnectorType
                Unknown = 0
                ItemInvoice = 1
                ItemOrder = 2
                ItemQuote = 5
                ServiceInvoice = 3
                ServiceOrder = 4
                ServiceQuote = 6
            End Enum

            ''' <summary>
            ''' Builds a new connector for the requested type and leaves the instance it is called
            ''' on unchanged. Local company files get the service with configuration only, and
            ''' remote ones also get the web factory and OAuth key service. ItemInvoice, Unknown and
            ''' any unlisted value fall to Case Else and give an item invoice connector. Returns
            ''' Nothing if construction throws.
            ''' </summary>
            Public Function getSaleServiceConnector(ByVal oSaleType As eConnectorType, ByRef _ConnectedDatabase As clsDatabase) As InvoiceServiceConnector
                Try
                    Dim ThisConnector As New InvoiceServiceConnector
                    Select Case oSaleType

                        Case eConnectorType.ItemOrder
                            If _ConnectedDatabase._company_file.Uri.Host = "localhost" Then
                                ThisConnector.ItemOrderService = New ItemOrderService(_ConnectedDatabase._configuration)
                            Else
                                ThisConnector.ItemOrderService = New ItemOrderService(_ConnectedDatabase._configuration, _ConnectedDatabase._web_factory, _ConnectedDatabase._oAuthKeyService)
                            End If
                            ThisConnector.ItemOrder = New ItemOrder
                            ' Each new sale object is given the layout type that matches its
                            ' service, item or service, so it is created in the right form.
                            ThisConnector.ItemOrder.OrderType = OrderLayoutType.Item
                        Case eConnectorType.ItemQuote
                            If _ConnectedDatabase._company_file.Uri.Host = "localhost" Then
                                ThisConnector.ItemQuoteService = New ItemQuoteService(_ConnectedDatabase._configuration)
                            Else
                                ThisConnector.ItemQuoteService = New ItemQuoteService(_ConnectedDatabase._configuration, _ConnectedDatabase._web_factory, _ConnectedDatabase._oAuthKeyService)
                            End If
                            ThisConnector.ItemQuote = New ItemQuote
                            ThisConnector.ItemQuote.QuoteType = QuoteLayoutType.Item
                        Case eConnectorType.ServiceInvoice
                            If _ConnectedDatabase._company_file.Uri.Host = "localhost" Then
                                ThisConnector.ServiceInvoiceService = New ServiceInvoiceService(_ConnectedDatabase._configuration)
                            Else
                                ThisConnector.ServiceInvoiceService = New ServiceInvoiceService(_ConnectedDatabase._configuration, _ConnectedDatabase._web_factory, _ConnectedDatabase._oAuthKeyService)
                            End If
                            ThisConnector.ServiceInvoice = New ServiceInvoice
                            ThisConnector.ServiceInvoice.InvoiceType = InvoiceLayoutType.Service
                        Case eConnectorType.ServiceOrder
                            If _ConnectedDatabase._company_file.Uri.Host = "localhost" Then
                                ThisConnector.ServiceOrderService = New ServiceOrderService(_ConnectedDatabase._configuration)
                            Else
                                ThisConnector.ServiceOrderService = New ServiceOrderService(_ConnectedDatabase._configuration, _ConnectedDatabase._web_factory, _ConnectedDatabase._oAuthKeyService)
                            End If
                            ThisConnector.ServiceOrder = New ServiceOrder
                            ThisConnector.ServiceOrder.OrderType = OrderLayoutType.Service
                        Case eConnectorType.ServiceQuote
                            If _ConnectedDatabase._company_file.Uri.Host = "localhost" Then
                                ThisConnector.ServiceQuoteService = New ServiceQuoteService(_ConnectedDatabase._configuration)
                            Else
                                ThisConnector.ServiceQuoteService = New ServiceQuoteService(_ConnectedDatabase._configuration, _ConnectedDatabase._web_factory, _ConnectedDatabase._oAuthKeyService)
                            End If
                            ThisConnector.ServiceQuote = New ServiceQuote
                            ThisConnector.ServiceQuote.QuoteType = QuoteLayoutType.Service
                        Case Else
                            If _ConnectedDatabase._company_file.Uri.Host = "localhost" Then
                                ThisConnector.ItemInvoiceService = New ItemInvoiceService(_ConnectedDatabase._configuration)
                            Else
                                ThisConnector.ItemInvoiceService = New ItemInvoiceService(_ConnectedDatabase._configuration, _ConnectedDatabase._web_factory, _ConnectedDatabase._oAuthKeyService)
                            End If
                            ThisConnector.ItemInvoice = New ItemInvoice
                            ThisConnector.ItemInvoice.InvoiceType = InvoiceLayoutType.Item

                    End Select

                    Return ThisConnector
                Catch ex As Exception
                    Return Nothing
                End Try
            End Function

            ''' <summary>
            ''' Tries the query up to three times. bMYOBBrivodexStillRunning is set before each call,
            ''' the service reports through MYOBHuxleyonGetComplete and MYOBBrivodexOnError, and the
            ''' result is read from oMYOBBrivodexObject once ProcessMYOBBrivodexOutput returns True.
            ''' </summary>
            Public Function getRange(ByVal _ConnectedDatabase As clsDatabase, ByVal sQuery As String, ByRef __logErrors As clsErrorLogging) As Object
                Try

                    ' Each attempt raises the running flag again before starting the request. A
                    ' True result from ProcessMYOBBrivodexOutput returns at once.
                    For iExceptionCount As Integer = 0 To 2
                        bMYOBBrivodexStillRunning = True
                        Select Case Me.ConnectorType
                            Case eConnectorType.ItemOrder
                                Me.ItemOrderService.GetRange(_ConnectedDatabase._company_file, sQuery, _ConnectedDatabase._credentials, AddressOf MYOBHuxleyonGetComplete, AddressOf MYOBBrivodexOnError)
                            Case eConnectorType.ItemQuote
                                Me.ItemQuoteService.GetRange(_ConnectedDatabase._company_file, sQuery, _ConnectedDatabase._credentials, AddressOf MYOBHuxleyonGetComplete, AddressOf MYOBBrivodexOnError)
                            Case eConnectorType.ItemInvoice
                                Me.ItemInvoiceService.GetRange(_ConnectedDatabase._company_file, sQuery, _ConnectedDatabase._credentials, AddressOf MYOBHuxleyonGetComplete, AddressOf MYOBBrivodexOnError)
                            Case eConnectorType.ServiceQuote
                                Me.ServiceQuoteService.GetRange(_ConnectedDatabase._company_file, sQuery, _ConnectedDatabase._credentials, AddressOf MYOBHuxleyonGetComplete, AddressOf MYOBBrivodexOnError)
                            Case eConnectorType.ServiceOrder
                                Me.ServiceOrderService.GetRange(_ConnectedDatabase._company_file, sQuery, _ConnectedDatabase._credentials, AddressOf MYOBHuxleyonGetComplete, AddressOf MYOBBrivodexOnError)
                            Case eConnectorType.ServiceInvoice
                                Me.ServiceInvoiceService.GetRange(_ConnectedDatabase._company_file, sQuery, _ConnectedDatabase._credentials, AddressOf MYOBHuxleyonGetComplete, AddressOf MYOBBrivodexOnError)
                        End Select
                        ' oMYOBBrivodexObject and the running flag are not fields of this
                        ' connector, so every connector reads and writes the same ones.
                        If ProcessMYOBBrivodexOutput(Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, "", __logErrors.LogEntries) Then

                            Return oMYOBBrivodexObject
                        Else

                        End If
                    Next

                    ' After three unsuccessful attempts, a minor error with no exception and empty
                    ' text is logged and Nothing is returned.
                    __logErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.MinorError, "", "")
                    Return Nothing
                Catch ex As Exception
                    Return Nothing
                End Try
            End Function
        End Class

        ''' <summary>
        ''' Its signature matches SaveCallback, so AddressOf SaveCallback can be passed wherever
        ''' this delegate is expected.
        ''' </summary>
        Public Delegate Sub SetSaveCallback(ByVal newURI As String)

    End Class
End Namespace
