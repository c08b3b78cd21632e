' Reads purchase documents from an AccountRight company file through the SDK's purchase services
' and turns them into the program's generic purchase records. The listing methods walk up to four
' services in a fixed order: item bills, item purchase orders, service bills, then service
' purchase orders. They page each service with OData $skip/$top and append every page to one
' result list. getGenericPurchases passes each fetched record through ConvertPurchaseToGEpurchase,
' which picks a branch by runtime type name and reads the shared header fields by late binding,
' then sets external_id from the requested number source. getPurchases and GetNextID both go
' through getGenericPurchases, so they share its service choice, paging and error handling, all
' driven by the inherited _ConnectedDatabase state.
Imports MYOB.AccountRight.SDK
Imports MYOB.AccountRight.SDK.Contracts.Version2.Purchase
Imports RalleBex.Tables.GenericEntites
Imports System.ComponentModel
Imports RalleBex.Tables.CYMELIA

Namespace Tables.CYMELIA_Brivodex
Public Class BrivodexPurchase
    Inherits RalleBex.Tables.CYMELIA.Purchase
    ''' <summary>
    ''' Takes the same single string argument as SaveCallback, so that method can be bound to it.
    ''' </summary>
    Public Delegate Sub SetSaveCallback(newURI As String)

    Public Property _JobList As List(Of GEJob)
    ''' <summary>
    ''' Passes all four arguments unchanged to the base Purchase constructor, so the table defaults
    ''' apply whenever a caller omits them.
    ''' </summary>
    Public Sub New(Optional InputTable As String = "MYOB.Category",
                         Optional IndexField As String = "AccountNumber",
                         Optional OutputTable As String = "MYOB.Import_Categories",
               Optional opurchaseLine As Object = Nothing)
        MyBase.New(InputTable, IndexField, OutputTable, opurchaseLine)
    End Sub

    ''' <summary>
    ''' Shows the saved URI in a modal message box, so the caller waits until the user dismisses it.
    ''' </summary>
    Protected Sub SaveCallback(newURI As String)
        MessageBox.Show("Saved: " & vbNewLine & newURI)
    End Sub

    ''' <summary>
    ''' Shows only the exception message; the uri argument is not used.
    ''' </summary>
    Protected Sub OnError(uri As Uri, ex As Exception)
        MessageBox.Show(ex.Message)
    End Sub


    ''' <summary>
    ''' Returns the raw SDK purchase objects, not converted records, in one ArrayList in service
    ''' order. A non-empty sCriteria must already open the query string, because the paging tail is
    ''' then joined with "&amp;" instead of "?". On any exception it logs a minor error and returns
    ''' Nothing, so callers must test for Nothing rather than an empty list.
    ''' </summary>
    Public Overridable Function GetpurchaseList(Optional ByVal sCriteria As String = "", Optional ByVal sOrdering As String = "", Optional ByVal spurchaseType As String = "") As ArrayList
        Try
            Dim _purchaseList = New ArrayList
            Dim i As Integer = 0
            Dim sTail As String = ""
            Dim oList = New Object

            ' Each pass builds one service or leaves oList as Nothing, and a Nothing service is
            ' skipped by the paging loop below. A type of "S" skips both item services.
            For icCount = 1 To 4
                oList = Nothing
                Select Case icCount
                    Case 1
                        ' A company file on localhost is opened with no OAuth key service; any
                        ' other host gets the connection's OAuth key service.
                        If _ConnectedDatabase._company_file.Uri.Host = "localhost" Then
                            If spurchaseType <> "S" Then
                                oList = New MYOB.AccountRight.SDK.Services.Purchase.ItemBillService(_ConnectedDatabase._configuration, Nothing, Nothing)

                            End If
                        Else
                            If spurchaseType <> "S" Then
                                oList = New MYOB.AccountRight.SDK.Services.Purchase.ItemBillService(_ConnectedDatabase._configuration, Nothing, _ConnectedDatabase._oAuthKeyService)
                            End If
                        End If

                    Case 2
                        If _ConnectedDatabase._company_file.Uri.Host = "localhost" Then
                            If spurchaseType <> "S" Then
                                oList = New MYOB.AccountRight.SDK.Services.Purchase.ItemPurchaseOrderService(_ConnectedDatabase._configuration, Nothing, Nothing)
                            End If
                        Else
                            If spurchaseType <> "S" Then
                                oList = New MYOB.AccountRight.SDK.Services.Purchase.ItemPurchaseOrderService(_ConnectedDatabase._configuration, Nothing, _ConnectedDatabase._oAuthKeyService)
                            End If
                        End If


                    Case 3
                        If _ConnectedDatabase._company_file.Uri.Host = "localhost" Then
                            If spurchaseType <> "S" Then
                                oList = New MYOB.AccountRight.SDK.Services.Purchase.ServiceBillService(_ConnectedDatabase._configuration, Nothing, Nothing)
                            End If
                        Else
                            If spurchaseType <> "I" Then
                                oList = New MYOB.AccountRight.SDK.Services.Purchase.ServiceBillService(_ConnectedDatabase._configuration, Nothing, _ConnectedDatabase._oAuthKeyService)
                            End If
                        End If

                    Case 4
                        If _ConnectedDatabase._company_file.Uri.Host = "localhost" Then
                            If spurchaseType <> "S" Then
                                oList = New MYOB.AccountRight.SDK.Services.Purchase.ServicePurchaseOrderService(_ConnectedDatabase._configuration, Nothing, Nothing)
                            End If
                        Else

                            If spurchaseType <> "I" Then
                                oList = New MYOB.AccountRight.SDK.Services.Purchase.ServicePurchaseOrderService(_ConnectedDatabase._configuration, Nothing, _ConnectedDatabase._oAuthKeyService)
                            End If
                        End If

                End Select

                ' Paging restarts at zero for every service, because skip offsets belong to one
                ' service's result set.
                i = 0
                Do
                    If IsNothing(oList) Then
                        Exit Do
                    End If
                    ' Example: with no criteria the query is "?$skip=0&$top=500"; with criteria
                    ' "?$filter=X" it becomes "?$filter=X&$skip=0&$top=500".
                    If sCriteria = "" Then
                        sTail = "?$skip=" & i & "&$top=500"
                    Else
                        sTail = "&$skip=" & i & "&$top=500"
                    End If


                    ' oList is typed as Object, so GetRange is late-bound and the company file and
                    ' credentials are passed on every page request.
                    Dim ob = oList.GetRange(_ConnectedDatabase._company_file, sCriteria & sTail, _ConnectedDatabase._credentials)
                    For Each acct In ob.items
                        _purchaseList.Add(acct)
                    Next
                    ' ob.count is the service's reported total. Example with 1200 records: i=0
                    ' fetches 0–499 and continues, i=500 fetches 500–999 and continues, i=1000
                    ' fetches the rest, and 1200 > 1500 is false so the loop ends after three
                    ' pages.
                    If Not (i < ob.count And ob.count > 500 + i) Then Exit Do
                    i += 500
                Loop
                i = 0
            Next

            Return _purchaseList
        Catch ex As Exception
            __LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name,
                                              ErrorSeverity.MinorError, "Unhandled Error", "")

            ' Any records already gathered are discarded; the caller gets Nothing.
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Builds the generic list from the parameters: PurchaseType chooses services,
    ''' GetBrivodexCriteria supplies the query prefix, MaximumRecords sets the page size, and
    ''' Ordering is appended after $top. Records that fail conversion are left out without stopping
    ''' the run.
    ''' </summary>
    Public Overrides Function getGenericPurchases(oParams As GEPurchaseParams) As List(Of GEPurchase)
        Try

            Dim stmPurchaseType As String = oParams.PurchaseType
            Dim slCriteria As String = oParams.GetBrivodexCriteria


            Dim _purchaseList = New List(Of GEPurchase)
            Dim i As Integer = 0
            Dim sTail As String = ""
            ' Page size defaults to 500. A positive MaximumRecords is capped at 500, so 50 gives
            ' $top=50 and 1000 gives $top=500. Zero, negative or Nothing keep 500.
            Dim lngMaxRecords = 500

            If IsNothing(oParams.MaximumRecords) = False Then
                If oParams.MaximumRecords > 0 Then
                    lngMaxRecords = Math.Min(Int(oParams.MaximumRecords), 500)
                End If
            End If


            Dim oList = New Object
            For icCount = 1 To 4
                oList = Nothing
                Select Case icCount
                    Case 1
                        If _ConnectedDatabase._company_file.Uri.Host = "localhost" Then
                            If stmPurchaseType <> "S" Then
                                oList = New MYOB.AccountRight.SDK.Services.Purchase.ItemBillService(_ConnectedDatabase._configuration, Nothing, Nothing)

                            End If
                        Else
                            If stmPurchaseType <> "S" Then
                                oList = New MYOB.AccountRight.SDK.Services.Purchase.ItemBillService(_ConnectedDatabase._configuration, Nothing, _ConnectedDatabase._oAuthKeyService)
                            End If
                        End If

                    Case 2
                        If _ConnectedDatabase._company_file.Uri.Host = "localhost" Then
                            If stmPurchaseType <> "S" Then
                                oList = New MYOB.AccountRight.SDK.Services.Purchase.ItemPurchaseOrderService(_ConnectedDatabase._configuration, Nothing, Nothing)
                            End If
                        Else
                            If stmPurchaseType <> "S" Then
                                oList = New MYOB.AccountRight.SDK.Services.Purchase.ItemPurchaseOrderService(_ConnectedDatabase._configuration, Nothing, _ConnectedDatabase._oAuthKeyService)
                            End If
                        End If


                    Case 3
                        If _ConnectedDatabase._company_file.Uri.Host = "localhost" Then
                            If stmPurchaseType <> "S" Then
                                oList = New MYOB.AccountRight.SDK.Services.Purchase.ServiceBillService(_ConnectedDatabase._configuration, Nothing, Nothing)
                            End If
                        Else
                            If stmPurchaseType <> "I" Then
                                oList = New MYOB.AccountRight.SDK.Services.Purchase.ServiceBillService(_ConnectedDatabase._configuration, Nothing, _ConnectedDatabase._oAuthKeyService)
                            End If
                        End If

                    Case 4
                        If _ConnectedDatabase._company_file.Uri.Host = "localhost" Then
                            If stmPurchaseType <> "S" Then
                                oList = New MYOB.AccountRight.SDK.Services.Purchase.ServicePurchaseOrderService(_ConnectedDatabase._configuration, Nothing, Nothing)
                            End If
                        Else

                            If stmPurchaseType <> "I" Then
                                oList = New MYOB.AccountRight.SDK.Services.Purchase.ServicePurchaseOrderService(_ConnectedDatabase._configuration, Nothing, _ConnectedDatabase._oAuthKeyService)
                            End If
                        End If

                End Select

                ' A positive FilterPurchaseTypes keeps only the service with that pass number: 1
                ' item bills, 2 item purchase orders, 3 service bills, 4 service purchase orders.
                ' Other values above 4 leave every service switched off.
                If oParams.FilterPurchaseTypes > 0 Then
                    If icCount <> oParams.FilterPurchaseTypes Then
                        oList = Nothing
                    End If
                End If

                i = 0
                Do
                    If IsNothing(oList) Then
                        Exit Do
                    End If
                    If slCriteria = "" Then
                        ' Ordering is appended as given, so it must begin with "&", as in
                        ' "&$orderby=Number desc".
                        sTail = "?$skip=" & i & "&$top=" & lngMaxRecords & oParams.Ordering
                    Else
                        sTail = "&$skip=" & i & "&$top=" & lngMaxRecords & oParams.Ordering

                    End If


                    Dim ob = oList.GetRange(_ConnectedDatabase._company_file, slCriteria & sTail, _ConnectedDatabase._credentials)
                    For Each acct In ob.items
                        ' Conversion returns Nothing on any failure, and such records are skipped
                        ' rather than added.
                        Dim entity As GEPurchase = ConvertPurchaseToGEpurchase(acct)
                        If IsNothing(entity) = False Then

                            ' external_id mirrors either the document number or the supplier's
                            ' invoice number, as chosen by the caller.
                            If oParams.InvoiceNumberSource = GEPurchaseParams.enumInvoiceNumberSource.InvoiceNumber Then
                                entity.external_id = entity.document_number
                            Else
                                entity.external_id = entity.supplier_inv_number
                            End If
                            _purchaseList.Add(
                            entity)
                        End If
                    Next
                    If Not (i < ob.count And ob.count > 500 + i) Then Exit Do
                    i += 500
                Loop
                i = 0
            Next
            Return _purchaseList
        Catch ex As Exception
            __LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name,
                                           ErrorSeverity.MinorError, "Unhandled Error", "")
            ' The failure is logged and Nothing is returned; getPurchases and GetNextID pass this
            ' on to their own callers.
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Chooses a branch by comparing the record's runtime type name with the name of a fresh
    ''' instance of each contract class. Line lists are filled only for item bills, item purchase
    ''' orders and service bills. The header block then reads UID, Number, Date, Supplier and the
    ''' shipping fields by late binding, so it works for any class exposing those names. Any
    ''' exception returns Nothing without logging.
    ''' </summary>
    Protected Overridable Function ConvertPurchaseToGEpurchase(clPurchase As Object) As GEPurchase
        Try
            Dim cUser As New GEPurchase
            Dim stmPurchaseClass = clPurchase.GetType.Name
            If stmPurchaseClass = (New ItemBill).GetType.Name Then
                cUser.purchase_type = GEPurchaseType.Itempurchase
                Dim ioBill As ItemBill = clPurchase
                cUser.item_list = New List(Of GEPurchaseItem)

                For Each item As ItemBillLine In ioBill.Lines
                    Dim cLine As New GEPurchaseItem
                    ' Lines with no Item are dropped from the list entirely, not added as blanks.
                    If IsNothing(item.Item) = False Then
                        With TryCast(item, ItemBillLine)
                            If IsNothing(.BillQuantity) = False Then
                                ' Convert.ToInt32 rounds to the nearest whole number, with ties
                                ' going to even: 2.5 becomes 2 and 3.5 becomes 4.
                                cLine.quantity = Convert.ToInt32(.BillQuantity)
                            End If
                            If IsNothing(.Item) = False Then
                                cLine.sku = .Item.Number
                                ' Calling ToString on UID assumes Item is present, which the check
                                ' just above guarantees.
                                cLine.item_id = .Item.UID.ToString
                                cLine.item_name = .Item.Name
                            End If
                            If IsNothing(.RowID) = False Then
                                cLine.line_id = .RowID
                            End If
                            If IsNothing(.Description) = False Then
                                cLine.item_description = .Description
                            End If
                            If IsNothing(.UnitPrice) = False Then
                                cLine.tax_exclusive_price = Convert.ToDouble(.UnitPrice)
                            End If
                            If IsNothing(.Total) = False Then
                                cLine.tax_exclusive_total = Convert.ToDouble(.Total)
                            End If
                            If IsNothing(.TaxCode) = False Then
                                cLine.tax_code = .TaxCode.Code
                            End If
                            If IsNothing(.TaxCode) = False Then
                                cLine.tax_code_id = .TaxCode.UID.ToString
                            End If
                            If IsNothing(.Job) = False Then
                                If IsNothing(.Job.Number) = False Then
                                    cLine.job = .Job.Number
                                End If
                                If IsNothing(.Job.UID) = False Then
                                    cLine.job_id = .Job.UID.ToString
                                End If
                                If IsNothing(.Job.Number) = False Then
                                    cLine.job_id = .Job.Number
                                End If
                            End If
                        End With
                        cUser.item_list.Add(cLine)
                    End If
                Next
            ElseIf stmPurchaseClass = (New ItemPurchaseOrder).GetType.Name Then
                cUser.purchase_type = GEPurchaseType.Itempurchase
                Dim ioBill As ItemPurchaseOrder = clPurchase
                cUser.item_list = New List(Of GEPurchaseItem)

                For Each item As ItemPurchaseOrderLine In ioBill.Lines
                    Dim cLine As New GEPurchaseItem
                    ' Purchase order lines carry only the item number, with no item id or name,
                    ' and skip Item-less lines the same way as bill lines.
                    If IsNothing(item.Item) = False Then
                        With TryCast(item, ItemPurchaseOrderLine)
                            If IsNothing(.BillQuantity) = False Then
                                cLine.quantity = Convert.ToInt32(.BillQuantity)
                            End If
                            If IsNothing(.Item) = False Then
                                cLine.sku = .Item.Number
                            End If
                            If IsNothing(.Description) = False Then
                                cLine.item_description = .Description
                            End If
                            If IsNothing(.UnitPrice) = False Then
                                cLine.tax_exclusive_price = Convert.ToDouble(.UnitPrice)
                            End If
                            If IsNothing(.Total) = False Then
                                cLine.tax_exclusive_total = Convert.ToDouble(.Total)
                            End If
                            If IsNothing(.TaxCode) = False Then
                                cLine.tax_code = .TaxCode.Code
                            End If
                            If IsNothing(.TaxCode) = False Then
                                cLine.tax_code_id = .TaxCode.UID.ToString
                            End If
                            If IsNothing(.Job) = False Then
                                cLine.job = .Job.Number
                            End If
                        End With
                        cUser.item_list.Add(cLine)
                    End If
                Next
            ElseIf stmPurchaseClass = (New ServiceBill).GetType.Name Then
                cUser.purchase_type = GEPurchaseType.Servicepurchase

                Dim ioBill As ServiceBill = clPurchase
                cUser.service_list = New List(Of GEPurchaseService)

                ' Every service line is added, even one with no account, description or total.
                For Each item As ServiceBillLine In ioBill.Lines
                    Dim cLine As New GEPurchaseService
                    With TryCast(item, ServiceBillLine)
                        If IsNothing(.Account) = False Then
                            cLine.account_id = .Account.UID.ToString
                        End If
                        If IsNothing(.Account) = False Then
                            cLine.account_number = .Account.DisplayID
                        End If
                        If IsNothing(.Description) = False Then
                            cLine.service_description = .Description
                        End If
                        If IsNothing(.Total) = False Then
                            cLine.tax_exclusive_amount = Convert.ToDouble(.Total)
                        End If
                        If IsNothing(.TaxCode) = False Then
                            cLine.tax_code = .TaxCode.Code
                        End If
                        If IsNothing(.TaxCode) = False Then
                            cLine.tax_code_id = .TaxCode.UID.ToString
                        End If
                        If IsNothing(.Job) = False Then
                            cLine.job = .Job.Number
                        End If
                    End With
                    cUser.service_list.Add(cLine)
                Next
            ElseIf stmPurchaseClass = (New MiscellaneousBill).GetType.Name Then
                cUser.purchase_type = GEPurchaseType.Miscellaneous
            ElseIf stmPurchaseClass = (New ProfessionalBill).GetType.Name Then
                cUser.purchase_type = GEPurchaseType.Professional
            End If
            With cUser
                ' clPurchase is an Object, so these member reads are late-bound. A record without
                ' one of these members throws, and the whole conversion returns Nothing.
                If IsNothing(clPurchase.UID) = False Then
                    .internal_id = clPurchase.UID.ToString
                End If
                If IsNothing(clPurchase.Number) = False Then
                    .document_number = clPurchase.Number
                End If
                If IsNothing(clPurchase.Date) = False Then
                    .purchase_date = clPurchase.Date
                End If
                If IsNothing(clPurchase.SupplierInvoiceNumber) = False Then
                    .supplier_inv_number = clPurchase.SupplierInvoiceNumber
                End If

                If IsNothing(clPurchase.Supplier) = False Then
                    .supplier_entity = New GESupplierEntity
                    ' The supplier's UID, DisplayID and name are read without further checks once
                    ' Supplier itself is present.
                    .supplier_entity.internal_id = clPurchase.Supplier.UID.ToString
                    .supplier_entity.entity_number = clPurchase.Supplier.DisplayID
                    .supplier_entity.company_name = clPurchase.Supplier.name
                End If
                If IsNothing(clPurchase.Freight) = False Then
                    ' Val converts the freight value to a Double for the exclusive freight amount.
                    .freight_exclusive_amount = Val(clPurchase.Freight)
                End If


                If IsNothing(clPurchase.ShippingMethod) = False Then
                    .shipping_method_name = clPurchase.ShippingMethod
                End If
                .shipping_address = New GEAddress
                ' Element 0 of the split address is never used. Example: "A\r\nB\r\nC" gives three
                ' parts, so address_line_1 is "B" and city_name is "C". With four parts the third
                ' part becomes address_line_2 and the fourth the city. A fifth part, if present,
                ' becomes the country.
                Dim aAddress = Split(clPurchase.shiptoaddress, vbNewLine, -1, CompareMethod.Text)
                If aAddress.Count > 1 Then
                    .shipping_address.address_line_1 = aAddress(1).Trim
                End If
                If aAddress.Count > 3 Then
                    .shipping_address.address_line_2 = aAddress(2).Trim
                    .shipping_address.city_name = aAddress(3).Trim
                ElseIf aAddress.Count > 2 Then
                    .shipping_address.city_name = aAddress(2).Trim
                End If

                If aAddress.Count > 4 Then
                    .shipping_address.country_name = aAddress(4).Trim
                End If


                If IsNothing(clPurchase.shippingmethod) = False Then
                    .shipping_method_name = clPurchase.shippingmethod
                End If
            End With

            Return cUser
        Catch ex As Exception
            ' Returning Nothing lets getGenericPurchases skip this record instead of aborting the
            ' whole list.
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Same result as getGenericPurchases, but it also returns Nothing if that call throws.
    ''' </summary>
    Public Overrides Function getPurchases(oPurchaseParams As GEPurchaseParams) As List(Of GEPurchase)
        Try
            Return getGenericPurchases(oPurchaseParams)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Builds the next document number by taking the highest existing number that starts with
    ''' Criteria and incrementing its numeric part. Returns "" when nothing matches or when any step
    ''' fails.
    ''' </summary>
    Public Overrides Function GetNextID(Optional FieldToCheck As String = "", Optional Criteria As String = "") As String
        Try
            Dim strNextID As String = ""
            Dim oCrit As New GEPurchaseParams
            If Criteria.Trim.Length > 0 Then
                ' Single quotes are doubled to escape them in the OData string literal, so O'B
                ' becomes O''B. The descending order on Number puts the highest match first.
                oCrit.Criteria.Add("startswith(Number, '" & Replace(Criteria, "'", "''") & "')")
                oCrit.Ordering = "&$orderby=Number desc"
            End If
            ' Gives $top=1, so each queried service returns at most one record per page.
            oCrit.MaximumRecords = 1

            Dim cr = getGenericPurchases(oCrit)

            ' If getGenericPurchases returned Nothing, reading Count throws and the Catch returns
            ' "". Item(0) is the record from the earliest service, in pass order, that returned
            ' anything.
            If cr.Count > 0 Then
                strNextID = cr.Item(0).document_number.Trim
                ' Keeps the first character and increments the rest as a number padded to seven
                ' digits. Example: "P0000123" gives "P" and 123, so 124 is appended to seven zeros
                ' and the right seven digits are kept, giving "P0000124". A non-numeric remainder
                ' makes CDbl throw, and the method returns "".
                strNextID = Left(strNextID, 1) & Right(New String("0", 7) & CDbl(Right(strNextID, Len(strNextID) - 1)) + 1, 7)
            End If
            Return strNextID
        Catch ex As Exception
            Return ""
        End Try
    End Function

End Class
End Namespace
