' Reads and writes WooCommerce orders through the WooCommerceNET v3 client and maps them onto the
' generic sale, customer, address and line-item entities. Each public method first builds a new
' WCObject over _WooCommerceService and stores it in wc, so _WooCommerceService must be set before
' any call. The country and state lookups do not build their own and reuse whatever wc the last
' such call left. Every remote call returns a task that is polled in 100 ms waits while
' Application.DoEvents runs, so the calling thread blocks but keeps pumping messages. Failures are
' logged through the passed clsErrorLogging and returned as 0, Nothing or False instead of being
' rethrown.
Imports System.Web
Imports RalleBex
Imports RalleBex.Tables
Imports WooCommerceNET
Imports WooCommerceNET.WooCommerce.v3
Imports WooCommerceNET.WooCommerce.v3.Extension
Imports modUnifiedMagento

Namespace WooCommerce
Public Class Order
    Inherits RalleBex.Tables.GenericDBObject

    ''' <summary>
    ''' Connection settings every public method wraps in a fresh WCObject; it has to be assigned
    ''' before the first call.
    ''' </summary>
    Public _WooCommerceService As RestAPI
    ''' <summary>
    ''' Replaced at the start of getInternalID, getItems and SaveRecord, and read as-is by
    ''' LoadCountries, which therefore depends on one of those having run first.
    ''' </summary>
    Protected wc As WCObject
    ''' <summary>
    ''' Countries keyed by code, filled lazily by LoadCountries on the first name lookup.
    ''' </summary>
    Protected _WCCountries As Dictionary(Of String, Country)
    Public OrderEntry As WooCommerceNET.WooCommerce.v3.Order
    ''' <summary>
    ''' States keyed as country code, a colon, then state code, for example "AU:WA", so that equal
    ''' state codes in different countries stay apart.
    ''' </summary>
    Protected _WCStates As Dictionary(Of String, State)
    ''' <summary>
    ''' Pages through the orders and returns the id of the first one whose "external_id" metadata
    ''' matches. It returns 0 when none is found, or when any step throws.
    ''' </summary>
    Function getInternalID(externalid As Integer, ByRef _LogErrors As clsErrorLogging) As Integer
        Try
            wc = New WCObject(_WooCommerceService)
            Dim oParams As New Dictionary(Of String, String)
            Dim iPage As Integer = 1
            ' Pages are requested from 1 upward, 100 at a time, until the service returns an empty
            ' page.
            Do
                oParams("per_page") = "100"
                oParams("page") = iPage.ToString
                Dim getTask = wc.Order.GetAll(oParams)
                ' Blocks until the request finishes while still letting the message loop run, so a
                ' caller on a UI thread stays responsive.
                While Not getTask.IsCompleted
                    getTask.Wait(100)
                    Application.DoEvents()
                End While
                If getTask.Result.Count = 0 Then Exit Do
                For Each oOrder As WooCommerceNET.WooCommerce.v3.Order In getTask.Result
                    For Each md As WooCommerceNET.WooCommerce.v2.OrderMeta In oOrder.meta_data
                        ' The meta value is trimmed and compared as text against the integer's
                        ' string form, so a stored value of " 57 " matches an externalid of 57.
                        If md.key = "external_id" AndAlso Not IsNothing(md.value) AndAlso md.value.ToString.Trim = externalid.ToString Then
                            Return oOrder.id.Value
                        End If
                    Next
                Next
                iPage += 1
            Loop
            Return 0
        Catch ex As Exception
            _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Unhandled Error", "")
            Return 0
        End Try
    End Function
    Function getItems(oParams As GESaleParams, ByRef _LogErrors As clsErrorLogging) As List(Of RalleBex.Tables.GenericEntites.GESale)
        Try
            wc = New WCObject(_WooCommerceService)
            Dim slParams As New Dictionary(Of String, String)
            ' A blank SaleStatus falls back to "delivered", so at least one status filter is
            ' always sent.
            Dim sStatus As String = "delivered"
            If oParams.SaleStatus.Length > 0 Then
                sStatus = oParams.SaleStatus
            End If
            Dim sHeader As String = oParams.Header
            ' No per_page is given, so the service's default page size applies; the loop stops at
            ' the first page that comes back empty.
            Dim iPage As Integer = 1
            slParams.Add("page", iPage.ToString)
            slParams.Add("status", sStatus)
            Dim colList As New List(Of RalleBex.Tables.GenericEntites.GESale)
            Dim fQuit As Boolean = False
            While Not fQuit
                Dim getTask As System.Threading.Tasks.Task(Of List(Of WooCommerceNET.WooCommerce.v3.Order))
                getTask = wc.Order.GetAll(slParams)
                While Not getTask.IsCompleted
                    getTask.Wait(100)
                    Application.DoEvents()
                End While
                If getTask.Result.Count > 0 Then
                    Dim arOrders As List(Of WooCommerceNET.WooCommerce.v3.Order) = getTask.Result

                    For Each Order As WooCommerceNET.WooCommerce.v3.Order In arOrders
                        ' Only the first character is compared, so a leading header letter is
                        ' stripped just once from numbers such as "W123".
                        If Left(Order.number, 1) = sHeader Then
                            Order.number = Right(Order.number, Len(Order.number) - 1)
                        End If
                        Dim csCustomer As New Tables.GenericEntites.GESale
                        With Order
                            csCustomer.internal_id = .id.Value
                            ' The number is left-padded with zeros and the last seven characters
                            ' are kept, so header "W" and number "123" give "W0000123". Numbers
                            ' longer than seven digits keep only their last seven.
                            csCustomer.document_number = sHeader & Right("0000000" & .number, 7)
                            csCustomer.sale_date = .date_created
                            csCustomer.sale_status = .status
                        End With

                        With csCustomer
                            .customer_entity = New Tables.GenericEntites.GECustomerEntity
                            With .customer_entity
                                .internal_id = Order.customer_id
                                ' The customer number is built the same way from customer_id, so
                                ' id 42 with header "W" gives "W0000042". A non-empty
                                ' customer-code meta value can replace it further down.
                                .entity_number = sHeader & Right("0000000" & Order.customer_id, 7)
                                .company_name = Order.billing.company
                                .last_name = Order.billing.last_name
                                .first_name = Order.billing.first_name
                                .phone1 = Order.billing.phone
                                .billing_email = Order.billing.email
                            End With

                            ' A customer counts as an individual when the billing company is
                            ' missing or only whitespace, and as a company otherwise.
                            .customer_entity.is_individual = False
                            If IsNothing(Order.billing.company) Then
                                .customer_entity.is_individual = True
                            Else
                                If Order.billing.company.ToString.Trim.Length = 0 Then
                                    .customer_entity.is_individual = True
                                End If
                            End If

                            .customer_entity.billing_address = New Tables.GenericEntites.GEAddress
                            With .customer_entity.billing_address
                                .address_line_1 = Order.billing.address_1
                                .address_line_2 = Order.billing.address_2
                                .city_name = Order.billing.city
                                .state_code = Order.billing.state
                                .post_code = Order.billing.postcode
                                .country_name = Order.billing.country

                            End With

                            ' Shipping lines are collected in order: company, or the trimmed first
                            ' and last name if there is no company, then address 1, address 2,
                            ' city with postcode, state and country. Parts that are Nothing are
                            ' skipped, so the later parts move up.
                            Dim arnew As String() = {}
                            If Not IsNothing(Order.shipping.company) Then
                                clCommon.AddToArray(arnew, Order.shipping.company)
                            Else
                                clCommon.AddToArray(arnew, Trim(Order.shipping.first_name & " " & Order.shipping.last_name))
                            End If
                            If Not IsNothing(Order.shipping.address_1) Then
                                clCommon.AddToArray(arnew, Order.shipping.address_1)

                            End If
                            If Not IsNothing(Order.shipping.address_2) Then
                                clCommon.AddToArray(arnew, Order.shipping.address_2)
                            End If
                            If Not IsNothing(Order.shipping.city) Then
                                clCommon.AddToArray(arnew, Trim(Order.shipping.city & " " & Order.shipping.postcode))
                            End If
                            If Not IsNothing(Order.shipping.state) Then
                                clCommon.AddToArray(arnew, Trim(Order.shipping.state))
                            End If
                            If Not IsNothing(Order.shipping.country) Then
                                clCommon.AddToArray(arnew, Order.shipping.country)
                            End If
                            ' Padding to four entries lets the indexes 0 to 2 below, and the loop
                            ' from index 3, work when the shipping address has few parts.
                            While arnew.Count < 4
                                clCommon.AddToArray(arnew, "")
                            End While
                            Dim oShipping As Object = Order.shipping
                            .shipping_address = New Tables.GenericEntites.GEAddress
                            With .shipping_address

                                ' These three lines come from the collected list, not from fixed
                                ' fields, so with no address 2 the "city postcode" text lands in
                                ' address_line_3.
                                .address_line_1 = arnew(0)
                                .address_line_2 = arnew(1)
                                .address_line_3 = arnew(2)
                                .state_code = Order.shipping.state
                                .post_code = Order.shipping.postcode
                                .city_name = Order.shipping.city
                                .country_name = Order.shipping.country
                            End With
                            ' When a company heads the address, the contact name goes to attn_name
                            ' so it is still carried.
                            If Not IsNothing(Order.shipping.company) Then
                                .shipping_address.attn_name = Trim(Order.shipping.first_name & " " & Order.shipping.last_name)
                            End If


                            Dim sTemp As String = ""
                            For i As Integer = 3 To arnew.GetUpperBound(0)
                                If Trim(arnew(i)).Length > 0 Then
                                    If sTemp = "" Then
                                        sTemp = arnew(i)
                                    Else
                                        sTemp = sTemp & ", " & arnew(i)
                                    End If

                                End If
                            Next

                            .shipping_address.address_line_4 = sTemp

                            ' Freight inclusive is exclusive plus tax, so a shipping_total of 10
                            ' with shipping_tax of 1 gives 11.
                            .freight_exclusive_amount = Order.shipping_total
                            .freight_tax_amount = CDbl(Order.shipping_tax)
                            .freight_inclusive_amount = .freight_exclusive_amount + .freight_tax_amount

                            ' The exclusive total is derived rather than read, so a total of 110
                            ' with total_tax of 10 gives 100.
                            .sale_exclusive_total = Order.total - Order.total_tax
                            .sale_inclusive_total = Order.total

                            If Not IsNothing(Order.fee_lines) Then
                                If Order.fee_lines.Count > 0 Then
                                    .fee_exclusive_amount = Order.fee_lines.Item(0).total
                                    ' Only the first fee line and the first tax entry on it are
                                    ' read. An empty taxes list gives a fee tax of 0.
                                    If Order.fee_lines.Item(0).taxes.Count > 0 AndAlso Not IsNothing(Order.fee_lines.Item(0).taxes.Item(0).total) Then
                                        .fee_tax_amount = Order.fee_lines.Item(0).taxes.Item(0).total
                                    Else
                                        .fee_tax_amount = 0
                                    End If

                                    .fee_inclusive_amount = .fee_exclusive_amount + .fee_tax_amount
                                End If
                            End If

                            .item_list = New List(Of Tables.GenericEntites.GESaleItem)
                            For Each item As WooCommerceNET.WooCommerce.v2.OrderLineItem In Order.line_items
                                ' Variations are looked up only when the caller asks for them and
                                ' the line has a variation_id above zero; other lines keep their
                                ' SKU, quantity and price exactly as the order gives them.
                                If oParams.UseVariations Then
                                    If item.variation_id > 0 Then
                                        Dim VariationTask = wc.Product.Variations.Get(CInt(item.variation_id), CInt(item.product_id))
                                        While Not VariationTask.IsCompleted
                                            VariationTask.Wait(100)
                                            Application.DoEvents()
                                        End While
                                        Dim tVariation = VariationTask.Result

                                        For Each attribute As WooCommerceNET.WooCommerce.v3.VariationAttribute In tVariation.attributes
                                            ' An attribute named "Carton Size" means the line is a
                                            ' multi-pack. A SKU like "ABC_12" with quantity 2 and
                                            ' price 60 becomes quantity 24, price 5 and SKU "ABC".
                                            If attribute.name = "Carton Size" Then
                                                Dim ProductTask = wc.Product.Get(Integer.Parse(item.product_id))
                                                While Not ProductTask.IsCompleted
                                                    ProductTask.Wait(100)
                                                    Application.DoEvents()
                                                End While
                                                Dim arp As String() = item.sku.Split("_")
                                                If arp.Count > 1 Then
                                                    If IsNumeric(arp(arp.GetUpperBound(0))) Then
                                                        item.quantity = item.quantity * Val(arp(arp.GetUpperBound(0)))
                                                        item.price = item.price / Val(arp(arp.GetUpperBound(0)))
                                                    End If
                                                    item.sku = arp(0)
                                                Else
                                                    If item.sku.Contains("-") Then

                                                    Else
                                                        item.sku = ProductTask.Result.sku
                                                    End If

                                                End If
                                                ' Processing stops at the carton-size attribute. The
                                                ' "_001" trimming below only runs for attributes
                                                ' that come before it, or for all of them when none
                                                ' matches.
                                                Exit For
                                            End If
                                            ' A SKU containing "_001" is cut back to the text
                                            ' before its first underscore, so "ABC_001" becomes
                                            ' "ABC".
                                            If item.sku.Contains("_001") Then
                                                item.sku = item.sku.Split("_")(0)
                                            End If

                                        Next
                                    End If
                                End If

                                Dim csI As New Tables.GenericEntites.GESaleItem
                                With csI
                                    .line_id = item.id
                                    .item_id = item.product_id
                                    .sku = item.sku
                                    .item_name = item.name
                                    .quantity = item.quantity
                                    .tax_exclusive_price = item.price
                                    .tax_exclusive_total = item.subtotal
                                    .tax_inclusive_total = item.total + item.total_tax
                                    ' Dividing by at least 1 keeps a zero quantity from dividing
                                    ' by zero. For example, total 20 plus total_tax 2 over
                                    ' quantity 4 gives 5.5.
                                    .tax_inclusive_price = .tax_inclusive_total / Math.Max(.quantity, 1)
                                    ' Tax is measured against the line subtotal rather than
                                    ' against total, so anything that separates subtotal from
                                    ' total also shows up in this amount.
                                    .tax_amount = .tax_inclusive_total - .tax_exclusive_total

                                End With
                                .item_list.Add(csI)
                            Next
                            Dim sLocaton As String = ""
                            ' Meta keys are mapped onto the sale one by one. A later entry with
                            ' the same key overwrites an earlier one, and a blank value for any of
                            ' the coded keys is ignored.
                            For Each meta As WooCommerceNET.WooCommerce.v2.OrderMeta In Order.meta_data
                                If Not IsNothing(meta.value) Then
                                    Select Case meta.key
                                        Case "external_id"
                                            .external_id = meta.value
                                        Case "myob_c_code"
                                            If meta.value.ToString.Trim.Length > 0 Then
                                                ' A non-empty customer-code value replaces the
                                                ' generated customer number and clears internal_id,
                                                ' so the customer is identified by that code and not
                                                ' by the store's customer_id.
                                                .customer_entity.internal_id = vbNullString
                                                .customer_entity.entity_number = meta.value
                                                Continue For
                                            End If
                                        Case "myob_j_code"
                                            If meta.value.ToString.Trim.Length > 0 Then
                                                .job_number = meta.value
                                                Continue For
                                            End If
                                        ' Both keys feed the same field, so whichever of them
                                        ' comes last in meta_data wins.
                                        Case "myob_p_code", "purchase_order_number"
                                            If meta.value.ToString.Trim.Length > 0 Then
                                                .cust_po_number = meta.value
                                                Continue For
                                            End If
                                        Case "customer_notes"
                                            If meta.value.ToString.Trim.Length > 0 Then
                                                .sale_comment = meta.value
                                                Continue For

                                            End If
                                        ' The location is only held here and is copied onto every
                                        ' line item after all meta entries have been read.
                                        Case "_ft_location_bias"
                                            If meta.value.ToString.Trim.Length > 0 Then
                                                sLocaton = meta.value
                                                Continue For
                                            End If
                                        Case "order_created_by_text"
                                            Try
                                                If meta.value.ToString.Trim.Length > 0 Then
                                                    ' A value containing the marker text (any case)
                                                    ' takes the part between the first "(" and the next
                                                    ' "@", title-cased under en-US. So "(smith@" gives
                                                    ' "Smith". Any other non-blank value gives
                                                    ' "Internet".
                                                    If InStr(meta.value.ToString.ToUpper, "TALDETEC") > 0 Then
                                                        Dim arSource As String() = meta.value.Split("(")
                                                        arSource = arSource(1).Split("@")
                                                        Dim myTI As System.Globalization.CultureInfo
                                                        myTI = New System.Globalization.CultureInfo("en-US", False)
                                                        .sale_source = myTI.TextInfo.ToTitleCase(arSource(0))
                                                    Else
                                                        .sale_source = "Internet"
                                                    End If
                                                End If

                                            Catch ex As Exception

                                            End Try
                                    End Select
                                End If
                            Next
                            If Not IsNothing(.item_list) Then
                                ' The product is greater than zero only when both the location
                                ' text and the item list are non-empty.
                                If sLocaton.Trim.Length * .item_list.Count > 0 Then
                                    For k = 0 To .item_list.Count - 1
                                        .item_list(k).item_bin_location_name = sLocaton
                                    Next
                                End If

                            End If
                        End With
                        colList.Add(csCustomer)
                        Application.DoEvents()
                    Next
                    Application.DoEvents()
                    ' The filter is rebuilt with the next page number and the same status before
                    ' the next request.
                    iPage = iPage + 1
                    slParams.Clear()
                    slParams.Add("page", iPage.ToString)
                    slParams.Add("status", sStatus)

                Else
                    fQuit = True
                End If
            End While
            Return colList
        Catch ex As Exception
            ' Any failure returns Nothing, not a partial list, so the orders gathered so far are
            ' discarded.
            _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.Critical, "Unhandled Error", "")
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Sends only the id and status of the sale. A new record is posted with Add, and an existing
    ''' one goes to Update under grSale.internal_id. No other sale fields reach the store.
    ''' </summary>
    Function SaveRecord(grSale As Tables.GenericEntites.GESale, bNewRecord As Boolean, ByRef _LogErrors As clsErrorLogging) As Boolean
        Try
            wc = New WCObject(_WooCommerceService)
            Dim oOrder As New WooCommerceNET.WooCommerce.v3.Order
            oOrder.id = grSale.internal_id
            oOrder.status = grSale.sale_status
            Dim getTask As System.Threading.Tasks.Task(Of WooCommerceNET.WooCommerce.v3.Order)
            If bNewRecord Then
                getTask = wc.Order.Add(oOrder)
            Else
                getTask = wc.Order.Update(grSale.internal_id, oOrder)

            End If
            While Not getTask.IsCompleted
                getTask.Wait(100)
                Application.DoEvents()
            End While
            ' True means the task finished without a recorded exception. A failure raised while
            ' waiting is handled by the Catch, which logs it with the document number and returns
            ' False.
            If IsNothing(getTask.Exception) Then
                Return True
            Else
                Return False
            End If


        Catch ex As Exception
            _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.Critical, "Unhandled Error:", "Order: " & grSale.document_number)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Loads the country table on first use and returns the name for the code, or an empty string
    ''' when the code is unknown or the load or lookup throws.
    ''' </summary>
    Protected Function getCountryName(sCountryCode) As String
        Try
            If IsNothing(_WCCountries) Then
                If Not LoadCountries() Then
                    Return ""
                End If

            End If
            If _WCCountries.ContainsKey(sCountryCode) Then
                Return _WCCountries(sCountryCode).name
            Else
                Return ""
            End If
        Catch ex As Exception
            Return ""
        End Try
    End Function
    Protected Function getStateName(sCountryCode As String, sStateCode As String) As String
        Try
            If IsNothing(_WCStates) Then
                If Not LoadCountries() Then
                    Return ""
                End If

            End If
            ' The key is built the same way LoadCountries stores it, so country "AU" and state
            ' "WA" look up "AU:WA".
            If _WCStates.ContainsKey(sCountryCode & ":" & sStateCode) Then
                Return _WCStates(sCountryCode & ":" & sStateCode).name
            Else
                Return ""
            End If
        Catch ex As Exception
            Return ""
        End Try
    End Function
    Protected Function LoadCountries() As Boolean


        Try
            ' Both dictionaries are replaced before the fetch. If the fetch fails, they stay
            ' non-null with whatever was added so far, so later lookups skip reloading and return
            ' empty for missing codes.
            _WCCountries = New Dictionary(Of String, Country)
            _WCStates = New Dictionary(Of String, State)
            ' Blocks on Result directly, without the DoEvents polling the other calls use.
            Dim Countries = wc.Data.GetCountries.Result
            For Each country As Country In Countries
                ' A duplicate country code, or a duplicate country and state pair, keeps the first
                ' entry and skips the rest without throwing.
                If Not _WCCountries.ContainsKey(country.code) Then
                    _WCCountries.Add(country.code, country)

                End If
                For Each state As State In country.states
                    If Not _WCStates.ContainsKey(country.code & ":" & state.code) Then
                        _WCStates.Add(country.code & ":" & state.code, state)
                    End If
                Next
            Next
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

End Class
End Namespace
