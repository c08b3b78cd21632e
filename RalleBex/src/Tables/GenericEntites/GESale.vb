' Holds one sale in a form not tied to any one accounting package: identifiers, dates, customer
' and salesperson, currency, totals, fee and freight amounts, shipping address, item and service
' lists, and an optional coupon. Most members only store a value, but the tax properties subtract
' exclusive from inclusive totals and line_count adds up both lists. AddFreightAsItem,
' AddCouponAsItem and AddFeeItem turn header amounts into extra entries in item_list using SKUs
' from GESaleParams, so item_list must be assigned before they run and each call can append one
' more line. setMYOBAddressLines rewrites an address into at most four lines, calling GetAttnName
' when the address carries no attention name of its own.
Namespace Tables.GenericEntites
Public Class GESale
    Inherits GEBase

    Protected _internal_id As String
    Public Property internal_id() As String
        Get
            Return _internal_id
        End Get
        Set(ByVal value As String)
            _internal_id = value
        End Set
    End Property

    Protected _external_id As String
    Public Property external_id() As String
        Get
            Return _external_id
        End Get
        Set(ByVal value As String)
            _external_id = value
        End Set
    End Property

    Protected _atl As Nullable(Of Integer)
    Public Property atl() As Nullable(Of Integer)
        Get
            Return _atl
        End Get
        Set(ByVal value As Nullable(Of Integer))
            _atl = value
        End Set
    End Property

    Protected _delivery_instructions As String
    Public Property delivery_instructions() As String
        Get
            Return _delivery_instructions
        End Get
        Set(ByVal value As String)
            _delivery_instructions = value
        End Set
    End Property

    Protected _document_number As String
    Public Property document_number() As String
        Get
            Return _document_number
        End Get
        Set(ByVal value As String)
            _document_number = value
        End Set
    End Property

    Protected _linked_order_id As Nullable(Of Integer)
    Public Property linked_order_id() As Nullable(Of Integer)
        Get
            Return _linked_order_id
        End Get
        Set(ByVal value As Nullable(Of Integer))
            _linked_order_id = value
        End Set
    End Property

    Protected _linked_order_internal_id As String
    Public Property linked_order_internal_id() As String
        Get
            Return _linked_order_internal_id
        End Get
        Set(ByVal value As String)
            _linked_order_internal_id = value
        End Set
    End Property

    Protected _sale_date As Nullable(Of Date)
    Public Property sale_date() As Nullable(Of Date)
        Get
            Return _sale_date
        End Get
        Set(ByVal value As Nullable(Of Date))
            _sale_date = value
        End Set
    End Property

    ''' <summary>
    ''' Read by setMYOBAddressLines to build an attention line from the customer's first and last
    ''' names, so it must be set whenever CompanyAttnLine is not "None" and the address has no
    ''' attn_name.
    ''' </summary>
    Protected _customer_entity As GECustomerEntity
    Public Property customer_entity() As GECustomerEntity
        Get
            Return _customer_entity
        End Get
        Set(value As GECustomerEntity)
            _customer_entity = value
        End Set
    End Property

    Protected _cust_po_number As String
    Public Property cust_po_number() As String
        Get
            Return _cust_po_number
        End Get
        Set(ByVal value As String)
            _cust_po_number = value
        End Set
    End Property

    Protected _modified_date As Nullable(Of Date)
    Public Property modified_date() As Nullable(Of Date)
        Get
            Return _modified_date
        End Get
        Set(ByVal value As Nullable(Of Date))
            _modified_date = value
        End Set
    End Property

    Protected _shipping_method_id As String
    Public Property shipping_method_id() As String
        Get
            Return _shipping_method_id
        End Get
        Set(ByVal value As String)
            _shipping_method_id = value
        End Set
    End Property

    Protected _shipping_method_name As String
    ''' <summary>
    ''' This property reads and writes the field declared just below it, while the field declared
    ''' just above backs shipping_method_name, so the declaration order does not match the pairing.
    ''' </summary>
    Public Property shipping_method_external_id() As String
        Get
            Return _shipping_method_external_id
        End Get
        Set(ByVal value As String)
            _shipping_method_external_id = value
        End Set
    End Property
    Protected _shipping_method_external_id As String
    Public Property shipping_method_name() As String
        Get
            Return _shipping_method_name
        End Get
        Set(ByVal value As String)
            _shipping_method_name = value
        End Set
    End Property

    Protected _printing_status As String

    Public Property printing_status() As String
        Get
            Return _printing_status
        End Get
        Set(ByVal value As String)
            _printing_status = value
        End Set
    End Property

    ''' <summary>
    ''' Has no initializer here, so it stays Nothing until a list is assigned; line_count and the
    ''' three Add methods dereference it.
    ''' </summary>
    Protected _item_list As List(Of GESaleItem)

    Protected _service_list As List(Of GESaleService)

    Public Property service_list() As List(Of GESaleService)
        Get
            Return _service_list
        End Get
        Set(ByVal value As List(Of GESaleService))
            _service_list = value
        End Set
    End Property

    Public Property item_list() As List(Of GESaleItem)
        Get
            Return _item_list
        End Get
        Set(ByVal value As List(Of GESaleItem))
            _item_list = value
        End Set
    End Property

    Protected _salesperson_id As String
    Public Property salesperson_id() As String
        Get
            Return _salesperson_id
        End Get
        Set(ByVal value As String)
            _salesperson_id = value
        End Set
    End Property

    Protected _salesperson_last_name As String
    Public Property salesperson_last_name() As String
        Get
            Return _salesperson_last_name
        End Get
        Set(ByVal value As String)
            _salesperson_last_name = value
        End Set
    End Property

    Protected _salesperson_first_name As String
    Public Property salesperson_first_name() As String
        Get
            Return _salesperson_first_name
        End Get
        Set(ByVal value As String)
            _salesperson_first_name = value
        End Set
    End Property

    Protected _sale_memo As String
    ''' <summary>
    ''' Backed by _sale_comment, declared further down, and kept apart from _sale_memo just above,
    ''' which belongs to sale_memo.
    ''' </summary>
    Public Property sale_comment() As String
        Get
            Return _sale_comment
        End Get
        Set(ByVal value As String)
            _sale_comment = value
        End Set
    End Property

    Protected _referral_source As String
    Public Property referral_source() As String
        Get
            Return _referral_source
        End Get
        Set(ByVal value As String)
            _referral_source = value
        End Set
    End Property

    Public Property sale_memo() As String
        Get
            Return _sale_memo
        End Get
        Set(ByVal value As String)
            _sale_memo = value
        End Set
    End Property

    Protected _sale_comment As String

    Protected _dispatch_date As Nullable(Of Date)
    Public Property dispatch_date() As Nullable(Of Date)
        Get
            Return _dispatch_date
        End Get
        Set(ByVal value As Nullable(Of Date))
            _dispatch_date = value
        End Set
    End Property

    ''' <summary>
    ''' A zero or unset value makes AddFeeItem add no line; any other value becomes the price of the
    ''' fee line.
    ''' </summary>
    Protected _fee_exclusive_amount As Nullable(Of Double)
    Public Property fee_exclusive_amount() As Nullable(Of Double)
        Get
            Return _fee_exclusive_amount
        End Get
        Set(ByVal value As Nullable(Of Double))
            _fee_exclusive_amount = value
        End Set
    End Property

    Protected _fee_inclusive_amount As Nullable(Of Double)
    Public Property fee_inclusive_amount() As Nullable(Of Double)
        Get
            Return _fee_inclusive_amount
        End Get
        Set(ByVal value As Nullable(Of Double))
            _fee_inclusive_amount = value
        End Set
    End Property

    Protected _fee_tax_amount As Nullable(Of Double)
    Public Property fee_tax_amount() As Nullable(Of Double)
        Get
            Return _fee_tax_amount
        End Get
        Set(ByVal value As Nullable(Of Double))
            _fee_tax_amount = value
        End Set
    End Property

    Protected _fee_tax_code_id As Nullable(Of Integer)
    Public Property fee_tax_code_id() As Nullable(Of Integer)
        Get
            Return _fee_tax_code_id
        End Get
        Set(ByVal value As Nullable(Of Integer))
            _fee_tax_code_id = value
        End Set
    End Property

    Protected _fee_tax_code As String
    Public Property fee_tax_code() As String
        Get
            Return _fee_tax_code
        End Get
        Set(ByVal value As String)
            _fee_tax_code = value
        End Set
    End Property

    ''' <summary>
    ''' A zero or unset value makes AddFreightAsItem add no line; the inclusive, tax-code and
    ''' tax-code-id fields below are copied onto the freight line unchanged.
    ''' </summary>
    Protected _freight_exclusive_amount As Nullable(Of Double)
    Public Property freight_exclusive_amount() As Nullable(Of Double)
        Get
            Return _freight_exclusive_amount
        End Get
        Set(ByVal value As Nullable(Of Double))
            _freight_exclusive_amount = value
        End Set
    End Property

    Protected _freight_inclusive_amount As Nullable(Of Double)
    Public Property freight_inclusive_amount() As Nullable(Of Double)
        Get
            Return _freight_inclusive_amount
        End Get
        Set(ByVal value As Nullable(Of Double))
            _freight_inclusive_amount = value
        End Set
    End Property

    Protected _freight_tax_amount As Nullable(Of Double)
    Public Property freight_tax_amount() As Nullable(Of Double)
        Get
            Return _freight_tax_amount
        End Get
        Set(ByVal value As Nullable(Of Double))
            _freight_tax_amount = value
        End Set
    End Property

    Protected _freight_tax_code_id As Nullable(Of Integer)
    Public Property freight_tax_code_id() As Nullable(Of Integer)
        Get
            Return _freight_tax_code_id
        End Get
        Set(ByVal value As Nullable(Of Integer))
            _freight_tax_code_id = value
        End Set
    End Property

    Protected _freight_tax_code As String
    Public Property freight_tax_code() As String
        Get
            Return _freight_tax_code
        End Get
        Set(ByVal value As String)
            _freight_tax_code = value
        End Set
    End Property

    Protected _sale_status_id As Nullable(Of Integer)
    Public Property sale_status_id() As Nullable(Of Integer)
        Get
            Return _sale_status_id
        End Get
        Set(ByVal value As Nullable(Of Integer))
            _sale_status_id = value
        End Set
    End Property

    Protected _sale_status As String
    Public Property sale_status() As String
        Get
            Return _sale_status
        End Get
        Set(ByVal value As String)
            _sale_status = value
        End Set
    End Property

    Protected _currency_code As String
    Public Property currency_code() As String
        Get
            Return _currency_code
        End Get
        Set(ByVal value As String)
            _currency_code = value
        End Set
    End Property

    Protected _currency_code_id As Nullable(Of Integer)
    Public Property currency_code_id() As Nullable(Of Integer)
        Get
            Return _currency_code_id
        End Get
        Set(ByVal value As Nullable(Of Integer))
            _currency_code_id = value
        End Set
    End Property

    Protected _exchange_rate As Nullable(Of Double)
    Public Property exchange_rate() As Nullable(Of Double)
        Get
            Return _exchange_rate
        End Get
        Set(ByVal value As Nullable(Of Double))
            _exchange_rate = value
        End Set
    End Property

    Protected _sale_terms As GETerms
    Public Property sale_terms() As GETerms
        Get
            Return _sale_terms
        End Get
        Set(ByVal value As GETerms)
            _sale_terms = value
        End Set
    End Property

    Protected _sale_source As String
    Public Property sale_source() As String
        Get
            Return _sale_source
        End Get
        Set(ByVal value As String)
            _sale_source = value
        End Set
    End Property

    Protected _payment As GEPayment
    Public Property payment() As GEPayment
        Get
            Return _payment
        End Get
        Set(ByVal value As GEPayment)
            _payment = value
        End Set
    End Property

    Protected _category_name As String
    Public Property category_name() As String
        Get
            Return _category_name
        End Get
        Set(ByVal value As String)
            _category_name = value
        End Set
    End Property

    Protected _category_id As Nullable(Of Integer)
    Public Property category_id() As Nullable(Of Integer)
        Get
            Return _category_id
        End Get
        Set(ByVal value As Nullable(Of Integer))
            _category_id = value
        End Set
    End Property
    Protected _version As String
    Public Property version() As String
        Get
            Return _version
        End Get
        Set(ByVal value As String)
            _version = value
        End Set
    End Property

    ''' <summary>
    ''' Counts entries in both lists together, so it rises by one after each Add method that appends
    ''' a line; both lists must be assigned or the read throws.
    ''' </summary>
    Public ReadOnly Property line_count As Integer
        Get
            Return _item_list.Count + _service_list.Count
        End Get
    End Property


    ''' <summary>
    ''' A plain Double with no null state, so it reads 0 until set.
    ''' </summary>
    Protected _sale_exclusive_total_lines As Double
    Public Property sale_exclusive_total_lines() As Double
        Get
            Return _sale_exclusive_total_lines
        End Get
        Set(ByVal value As Double)
            _sale_exclusive_total_lines = value
        End Set
    End Property
    Protected _sale_inclusive_total_lines As Double
    Public Property sale_inclusive_total_lines() As Double
        Get
            Return _sale_inclusive_total_lines
        End Get
        Set(ByVal value As Double)
            _sale_inclusive_total_lines = value
        End Set
    End Property
    Public ReadOnly Property sale_lines_tax As Double
        Get

            ' Gives the tax on the lines as inclusive minus exclusive, e.g. 110.00 - 100.00 =
            ' 10.00; a negative result means the exclusive total was set higher than the inclusive
            ' one.
            If Not IsNothing(_sale_inclusive_total_lines) And Not IsNothing(_sale_exclusive_total_lines) Then
                Return _sale_inclusive_total_lines - _sale_exclusive_total_lines
            Else
                Return 0
            End If
        End Get

    End Property


    Protected _sale_exclusive_total As Double
    Public Property sale_exclusive_total() As Double
        Get
            Return _sale_exclusive_total
        End Get
        Set(ByVal value As Double)
            _sale_exclusive_total = value
        End Set
    End Property

    Protected _sale_inclusive_total As Double
    Public Property sale_inclusive_total() As Double
        Get
            Return _sale_inclusive_total
        End Get
        Set(ByVal value As Double)
            _sale_inclusive_total = value
        End Set
    End Property
    ''' <summary>
    ''' Uses the same subtraction as sale_lines_tax but on the whole-sale totals, and returns a
    ''' Nullable so callers can hold the result in an optional field.
    ''' </summary>
    Public ReadOnly Property sale_tax As Nullable(Of Double)
        Get

            If Not IsNothing(_sale_inclusive_total) And Not IsNothing(_sale_exclusive_total) Then
                Return _sale_inclusive_total - _sale_exclusive_total
            Else
                Return Nothing
            End If
        End Get
    End Property
    Protected _isInclusive As Nullable(Of Boolean)
    Public Property isInclusive() As Nullable(Of Boolean)
        Get
            Return _isInclusive
        End Get
        Set(ByVal value As Nullable(Of Boolean))
            _isInclusive = value
        End Set
    End Property

    Protected _job_number As String
    Public Property job_number() As String
        Get
            Return _job_number
        End Get
        Set(ByVal value As String)
            _job_number = value
        End Set
    End Property

    Protected _shipping_address As GEAddress
    Public Property shipping_address() As GEAddress
        Get
            Return _shipping_address
        End Get
        Set(ByVal value As GEAddress)
            _shipping_address = value
        End Set
    End Property

    Protected _sale_type As GESaleType
    Public Property sale_type() As GESaleType
        Get
            Return _sale_type
        End Get
        Set(ByVal value As GESaleType)
            _sale_type = value
        End Set
    End Property

    ''' <summary>
    ''' May be Nothing; AddCouponAsItem treats a missing coupon or a zero DiscountAmount as nothing
    ''' to add.
    ''' </summary>
    Protected _coupon As GESaleCoupon
    Public Property Coupon() As GESaleCoupon
        Get
            Return _coupon
        End Get
        Set(ByVal value As GESaleCoupon)
            _coupon = value
        End Set
    End Property

    Function setMYOBAddressLines(ByRef clAddress As GEAddress, oParams As GESaleParams) As Boolean
        Try
            Dim returnValue As Boolean = True
            Dim sAddress() As String = Nothing
            Dim sFullAttn As String = ""
            Dim iPos As Integer
            Dim iFirstAddressLine As Integer

            ' The entity name, when present, always becomes the first collected line.
            If Not IsNothing(clAddress.entity_name) Then
                clCommon.AddToArray(sAddress, clAddress.entity_name)
            End If

            ' The attention text is built here but appended last, after the country.
            If oParams.CompanyAttnLine <> "None" Then

                If Not IsNothing(clAddress.attn_name) Then sFullAttn = clAddress.attn_name.Trim

                If sFullAttn.Length = 0 Then
                    ' Without an attn_name on the address, the customer's names are used, and
                    ' GetAttnName decides the format from CompanyAttnLine; it may return an empty
                    ' string, which adds no line.
                    sFullAttn = GetAttnName(customer_entity.first_name, customer_entity.last_name, oParams)
                Else
                    ' An attn_name from the address is used as is with the prefix, whatever
                    ' CompanyAttnLine holds other than "None".
                    sFullAttn = "Attn: " & sFullAttn
                    sFullAttn = sFullAttn.Trim
                End If
            End If

            Try
                If IsNothing(clAddress.entity_name) Then
                    If clAddress.address_line_1.Trim.Length > 0 Then clCommon.AddToArray(sAddress, clAddress.address_line_1.Trim)

                Else

                    If clAddress.address_line_1.Trim.ToUpper <> clAddress.entity_name.Trim.ToUpper Then

                        If clAddress.address_line_1.Trim.Length > 0 Then clCommon.AddToArray(sAddress, clAddress.address_line_1.Trim)

                    End If
                End If
            Catch ex As Exception
                ' Unlike the other groups, this log call passes no exception object, so only the
                ' message is recorded.
                Common.DatabaseFunctions._LogErrors.AddGenericError(Nothing, "RalleBex", System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.Warning, "Error adding address: Invalid Address line 1", "")
                returnValue = False
            End Try

            Try
                If Not IsNothing(clAddress.address_line_2) Then

                    If clAddress.address_line_2.Length > 0 Then clCommon.AddToArray(sAddress, clAddress.address_line_2.Trim)
                End If
            Catch ex As Exception
                Common.DatabaseFunctions._LogErrors.AddGenericError(ex, "RalleBex", System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.Warning, "Error adding address: Invalid Address line 2", "")
                returnValue = False
            End Try

            Try
                Dim sCity As String = ""
                Dim sState As String = ""
                Dim sPostcode As String = ""

                If Not IsNothing(clAddress.city_name) Then sCity = clAddress.city_name.Trim
                If Not IsNothing(clAddress.state_name) Then sState = clAddress.state_name.Trim
                If Not IsNothing(clAddress.post_code) Then sPostcode = clAddress.post_code.Trim

                ' Clears the state when it equals the city ignoring case, e.g. city and state both
                ' "Singapore", so the name is not repeated.
                If sState.ToUpper = sCity.ToUpper Then sState = ""

                ' Chooses where the postcode goes. With city "Sydney", state "NSW", postcode
                ' "2000": AfterCity gives "Sydney 2000" then "NSW"; otherwise "Sydney" then "NSW
                ' 2000". An empty state always puts the postcode after the city.
                If oParams.PostcodeLocation = clPostcodeLocation.AfterCity Or sState.Trim.Length = 0 Then
                    sCity = Trim(sCity.Trim & " " & sPostcode)
                Else
                    sState = Trim(sState.Trim & " " & sPostcode)
                End If

                If sCity.Trim.Length > 0 Then

                    clCommon.AddToArray(sAddress, sCity.Trim)
                End If

                If sState.Trim.Length > 0 Then

                    clCommon.AddToArray(sAddress, sState.Trim)

                End If
            Catch ex As Exception
                Common.DatabaseFunctions._LogErrors.AddGenericError(ex, "RalleBex", System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.Warning, "Error adding address: Invalid City/State/Postcode", "")
                returnValue = False
            End Try

            Try

                If Not IsNothing(clAddress.country_name) Then

                    ' "ALWAYS" prints every country; "NON-LOCAL" prints it only when the
                    ' upper-cased country differs from VendorCountry, so VendorCountry must be
                    ' upper case to suppress the local country. Any other setting prints no
                    ' country.
                    If (oParams.CountryOnInvoice = "ALWAYS") Or (oParams.CountryOnInvoice = "NON-LOCAL" And clAddress.country_name.ToUpper <> oParams.VendorCountry) Then

                        If clAddress.country_name.Trim.Length > 0 Then
                            clCommon.AddToArray(sAddress, clAddress.country_name.Trim)
                        End If
                    End If
                End If
            Catch ex As Exception
                Common.DatabaseFunctions._LogErrors.AddGenericError(ex, "RalleBex", System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.Warning, "Error adding address: Invalid Country", "")
                returnValue = False
            End Try

            If sFullAttn.Trim.Length > 0 Then
                'Attention line added
                clCommon.AddToArray(sAddress, sFullAttn)
            End If

            iFirstAddressLine = 0

            ' Needs at least two collected lines before the address fields are overwritten.
            If sAddress.Count > 1 Then
                clAddress.address_line_1 = sAddress(0)
                clAddress.address_line_2 = sAddress(1)
                If sAddress.Count > 2 Then clAddress.address_line_3 = sAddress(2) Else clAddress.address_line_3 = ""
                clAddress.address_line_4 = ""

                For iPos = 3 To sAddress.GetUpperBound(0)

                    Try
                        ' Blank or Nothing entries are dropped; an entry that throws on Trim is
                        ' skipped silently.
                        If sAddress(iPos).Trim.Length > 0 Then
                            clAddress.address_line_4 &= sAddress(iPos).Trim & " "
                        End If
                    Catch : End Try

                Next

                ' Removes the trailing space left by the join.
                clAddress.address_line_4 = Trim(clAddress.address_line_4)
            Else
                Common.DatabaseFunctions._LogErrors.AddGenericError(Nothing, "RalleBex", System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Insufficient address lines were received, address will not be apended", "")
                returnValue = False
            End If

            Return returnValue
        Catch ex As Exception
            ' Any error outside the grouped Try blocks, such as a Nothing oParams or
            ' customer_entity, ends here and returns False.
            Common.DatabaseFunctions._LogErrors.AddGenericError(ex, "RalleBex", System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Unhandled Error", "")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns an "Attn: " line from the given names based on CompanyAttnLine, or an empty string
    ''' when the setting is not recognised, the first name is missing or blank, or anything throws.
    ''' </summary>
    Function GetAttnName(sFirstName As String, sLastName As String, oParams As GESaleParams) As String
        Try
            Dim returnValue As String = ""

            Select Case oParams.CompanyAttnLine

                ' The first name is required even for the full-name format; a last name alone
                ' gives no attention line.
                Case "FULL NAME"

                    If Not IsNothing(sFirstName) Then

                        If Not IsNothing(sLastName) Then
                            ' E.g. "Jane" and "Smith" give "Attn: Jane Smith"; an empty last name
                            ' leaves a trailing space that the Trim removes.
                            If sFirstName.Trim.Length > 0 Then returnValue = "Attn: " & Trim(sFirstName & " " & sLastName)
                        Else
                            If sFirstName.Trim.Length > 0 Then returnValue = "Attn: " & Trim(sFirstName)
                        End If

                    End If
                Case "FIRSTNAME"
                    ' The first name is appended untrimmed, unlike the full-name case.
                    If Not IsNothing(sFirstName) Then If sFirstName.Trim.Length > 0 Then returnValue = "Attn: " & sFirstName

                ' Any other value, including "None" and other letter cases, gives an empty string,
                ' so setMYOBAddressLines adds no attention line.
                Case Else
            End Select
            Return returnValue
        Catch
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Appends one freight line to item_list priced from the freight fields. Returns True when the
    ''' line is added or when there is no freight to add; returns False when FreightItem is missing
    ''' or an error occurs, such as item_list being Nothing.
    ''' </summary>
    Public Overridable Function AddFreightAsItem(oParams As GESaleParams) As Boolean
        Try
            ' An unset amount counts as 0 here, so nothing is added and the call still succeeds.
            If _freight_exclusive_amount.GetValueOrDefault() = 0 Then Return True
            ' Freight exists but there is no SKU to post it against, so the caller gets False and
            ' no line is added.
            If IsNothing(oParams.FreightItem) Then Return False

            Dim clLine As New GESaleItem()
            With clLine
                .quantity = 1
                .sku = oParams.FreightItem
                ' With quantity 1, price and total are the same value; the nullable amounts are
                ' copied as they are, so an unset inclusive amount stays unset on the line.
                .tax_exclusive_price = _freight_exclusive_amount
                .tax_exclusive_total = _freight_exclusive_amount
                .tax_inclusive_price = _freight_inclusive_amount
                .tax_inclusive_total = _freight_inclusive_amount

                ' Tax code and job are copied only when present, leaving any defaults on the new
                ' item otherwise.
                If Not IsNothing(_freight_tax_code) Then .tax_code = _freight_tax_code
                If Not IsNothing(_freight_tax_code_id) Then .tax_code_id = _freight_tax_code_id

                If Not IsNothing(_job_number) Then .job = _job_number
                .item_bin_location_name = Nothing

            End With

            ' The line is appended, so calling this twice adds freight twice.
            Me.item_list.Add(clLine)

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Appends the coupon as a negative-quantity line to item_list. Returns True when the line is
    ''' added or there is no discount; returns False when CouponItem is missing or an error occurs.
    ''' </summary>
    Public Overridable Function AddCouponAsItem(oParams As GESaleParams) As Boolean
        Try

            If IsNothing(Me._coupon) Then Return True
            If Me._coupon.DiscountAmount = 0 Then Return True
            If IsNothing(oParams.CouponItem) Then Return False

            Dim clLine As New GESaleItem()
            With clLine
                ' The discount stays a positive price and the quantity of -1 makes the totals
                ' negative.
                .quantity = -1
                .sku = oParams.CouponItem
                .tax_exclusive_price = Me._coupon.DiscountAmount
                ' E.g. DiscountAmount 10 gives price 10 and total -10.
                .tax_exclusive_total = .tax_exclusive_price * .quantity
                ' When BeforeTax is false, the discount amount is taken as already tax-inclusive,
                ' so inclusive and exclusive prices match.
                If Not Me._coupon.BeforeTax Then
                    .tax_inclusive_price = Me._coupon.DiscountAmount
                Else
                    If Not IsNothing(Me._coupon.TaxAmount) Then
                        ' A before-tax discount has its tax added back: DiscountAmount 10 and
                        ' TaxAmount 1 give inclusive price 11 and inclusive total -11; without a
                        ' TaxAmount the inclusive price equals the exclusive price.
                        .tax_inclusive_price = .tax_exclusive_price + Me._coupon.TaxAmount
                    Else
                        .tax_inclusive_price = .tax_exclusive_price
                    End If
                End If

                .tax_inclusive_total = .tax_inclusive_price * .quantity

                If Not IsNothing(Me._coupon.TaxCode) Then .tax_code = Me._coupon.TaxCode
                If Not IsNothing(Me._coupon.TaxCodeID) Then .tax_code_id = Me._coupon.TaxCodeID

                If Not IsNothing(_job_number) Then .job = _job_number
                .item_bin_location_name = Nothing

            End With

            Me.item_list.Add(clLine)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Appends one fee line to item_list in the same way AddFreightAsItem does for freight, with
    ''' the same results: True when added or when there is no fee, False when FeeItem is missing or
    ''' an error occurs.
    ''' </summary>
    Public Overridable Function AddFeeItem(oParams As GESaleParams) As Boolean
        Try
            ' An unset fee counts as 0, so no line is added and the call succeeds.
            If _fee_exclusive_amount.GetValueOrDefault() = 0 Then Return True
            If IsNothing(oParams.FeeItem) Then Return False

            Dim clLine As New GESaleItem()
            With clLine
                .quantity = 1
                .sku = oParams.FeeItem
                ' Price and total share the fee amount because the quantity is 1.
                .tax_exclusive_price = _fee_exclusive_amount
                .tax_exclusive_total = _fee_exclusive_amount
                .tax_inclusive_price = _fee_inclusive_amount
                .tax_inclusive_total = _fee_inclusive_amount

                If Not IsNothing(_fee_tax_code) Then .tax_code = _fee_tax_code
                If Not IsNothing(_fee_tax_code_id) Then .tax_code_id = _fee_tax_code_id

                If Not IsNothing(_job_number) Then .job = _job_number
                .item_bin_location_name = Nothing

            End With

            Me.item_list.Add(clLine)

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

End Class
End Namespace
