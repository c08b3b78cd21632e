' Carries one purchase document: header data, supplier, item and service lines, fee and freight
' amounts, currency, terms, payment and totals. It also holds helpers that reshape the document
' for output. setMYOBAddressLines collapses a GEAddress into four address line fields in a fixed
' order: entity name, street lines, city/state/postcode, country and an optional attention line.
' GEPurchaseParams decides postcode placement, whether the country is shown and how GetAttnName
' builds the attention text from the supplier's names. AddFreightAsItem and AddFeeItem turn the
' freight and fee amounts into extra one-quantity entries in item_list, which raises line_count,
' so each should run once and only after item_list is assigned. purchase_lines_tax and
' purchase_tax subtract exclusive from inclusive totals that callers must set first.
Imports RalleBex.Common

Namespace Tables.GenericEntites
Public Class GEPurchase
    Inherits GEBase
    Protected _internal_id As String
    Protected _external_id As String
    Protected _document_number As String
    ''' <summary>
    ''' A linked order can be recorded as the numeric linked_order_id, as the string
    ''' linked_order_internal_id, or both; nothing here ties the two together.
    ''' </summary>
    Protected _linked_order_id As Int32?
    Protected _linked_order_internal_id As String
    Protected _purchase_date As DateTime?
    Protected _supplier_entity As GESupplierEntity
    Protected _supplier_inv_number As String
    Protected _modified_date As DateTime?
    Protected _shipping_method_id As String
    Protected _shipping_method_name As String
    Protected _shipping_method_external_id As String
    Protected _printing_status As String
    ''' <summary>
    ''' Both lists start as Nothing because no constructor creates them. line_count,
    ''' AddFreightAsItem and AddFeeItem read them, so assign both before using those members.
    ''' </summary>
    Protected _item_list As List(Of GEPurchaseItem)
    Protected _service_list As List(Of GEPurchaseService)
    Protected _purchasesperson_id As String
    Protected _purchasesperson_last_name As String
    Protected _purchasesperson_first_name As String
    Protected _purchase_memo As String
    Protected _purchase_comment As String
    Protected _dispatch_date As DateTime?
    ''' <summary>
    ''' Fee and freight each keep exclusive, inclusive and tax amounts plus a tax code and code id.
    ''' They have no line of their own until AddFeeItem or AddFreightAsItem copies them into
    ''' item_list.
    ''' </summary>
    Protected _fee_exclusive_amount As Double?
    Protected _fee_inclusive_amount As Double?
    Protected _fee_tax_amount As Double?
    Protected _fee_tax_code_id As Int32?
    Protected _fee_tax_code As String
    Protected _freight_exclusive_amount As Double?
    Protected _freight_inclusive_amount As Double?
    Protected _freight_tax_amount As Double?
    Protected _freight_tax_code_id As Int32?
    Protected _freight_tax_code As String
    Protected _purchase_status_id As Int32?
    Protected _purchase_status As String
    Protected _currency_code As String
    Protected _currency_code_id As Int32?
    Protected _exchange_rate As Double?
    Protected _purchase_terms As GETerms
    Protected _purchase_source As String
    Protected _payment As GEPayment
    Protected _category_name As String
    Protected _category_id As Int32?
    Protected _isInclusive As Boolean?
    Protected _job_number As String
    Protected _shipping_address As GEAddress
    Protected _purchase_type As GEPurchaseType
    ''' <summary>
    ''' The four totals are non-nullable Double, so unset totals read as 0 and the derived tax
    ''' properties then give 0.
    ''' </summary>
    Protected _purchase_exclusive_total_lines As Double
    Protected _purchase_inclusive_total_lines As Double
    Protected _purchase_exclusive_total As Double
    Protected _purchase_inclusive_total As Double

    Public Property internal_id() As String
        Get
            Return Me._internal_id
        End Get
        Set(ByVal Value As String)
            Me._internal_id = Value
        End Set
    End Property

    Public Property external_id() As String
        Get
            Return Me._external_id
        End Get
        Set(ByVal Value As String)
            Me._external_id = Value
        End Set
    End Property

    Public Property document_number() As String
        Get
            Return Me._document_number
        End Get
        Set(ByVal Value As String)
            Me._document_number = Value
        End Set
    End Property

    Public Property linked_order_id() As Int32?
        Get
            Return Me._linked_order_id
        End Get
        Set(ByVal Value As Int32?)
            Me._linked_order_id = Value
        End Set
    End Property

    Public Property linked_order_internal_id() As String
        Get
            Return Me._linked_order_internal_id
        End Get
        Set(ByVal Value As String)
            Me._linked_order_internal_id = Value
        End Set
    End Property

    Public Property purchase_date() As DateTime?
        Get
            Return Me._purchase_date
        End Get
        Set(ByVal Value As DateTime?)
            Me._purchase_date = Value
        End Set
    End Property

    Public Property supplier_entity() As GESupplierEntity
        Get
            Return Me._supplier_entity
        End Get
        Set(ByVal Value As GESupplierEntity)
            Me._supplier_entity = Value
        End Set
    End Property

    Public Property supplier_inv_number() As String
        Get
            Return Me._supplier_inv_number
        End Get
        Set(ByVal Value As String)
            Me._supplier_inv_number = Value
        End Set
    End Property

    Public Property modified_date() As DateTime?
        Get
            Return Me._modified_date
        End Get
        Set(ByVal Value As DateTime?)
            Me._modified_date = Value
        End Set
    End Property

    Public Property shipping_method_id() As String
        Get
            Return Me._shipping_method_id
        End Get
        Set(ByVal Value As String)
            Me._shipping_method_id = Value
        End Set
    End Property

    Public Property shipping_method_external_id() As String
        Get
            Return Me._shipping_method_external_id
        End Get
        Set(ByVal Value As String)
            Me._shipping_method_external_id = Value
        End Set
    End Property

    Public Property shipping_method_name() As String
        Get
            Return Me._shipping_method_name
        End Get
        Set(ByVal Value As String)
            Me._shipping_method_name = Value
        End Set
    End Property

    Public Property printing_status() As String
        Get
            Return Me._printing_status
        End Get
        Set(ByVal Value As String)
            Me._printing_status = Value
        End Set
    End Property

    Public Property service_list() As List(Of GEPurchaseService)
        Get
            Return Me._service_list
        End Get
        Set(ByVal Value As List(Of GEPurchaseService))
            Me._service_list = Value
        End Set
    End Property

    Public Property item_list() As List(Of GEPurchaseItem)
        Get
            Return Me._item_list
        End Get
        Set(ByVal Value As List(Of GEPurchaseItem))
            Me._item_list = Value
        End Set
    End Property

    Public Property purchasesperson_id() As String
        Get
            Return Me._purchasesperson_id
        End Get
        Set(ByVal Value As String)
            Me._purchasesperson_id = Value
        End Set
    End Property

    Public Property purchasesperson_last_name() As String
        Get
            Return Me._purchasesperson_last_name
        End Get
        Set(ByVal Value As String)
            Me._purchasesperson_last_name = Value
        End Set
    End Property

    Public Property purchasesperson_first_name() As String
        Get
            Return Me._purchasesperson_first_name
        End Get
        Set(ByVal Value As String)
            Me._purchasesperson_first_name = Value
        End Set
    End Property

    Public Property purchase_comment() As String
        Get
            Return Me._purchase_comment
        End Get
        Set(ByVal Value As String)
            Me._purchase_comment = Value
        End Set
    End Property

    Public Property purchase_memo() As String
        Get
            Return Me._purchase_memo
        End Get
        Set(ByVal Value As String)
            Me._purchase_memo = Value
        End Set
    End Property

    Public Property dispatch_date() As DateTime?
        Get
            Return Me._dispatch_date
        End Get
        Set(ByVal Value As DateTime?)
            Me._dispatch_date = Value
        End Set
    End Property

    Public Property fee_exclusive_amount() As Double?
        Get
            Return Me._fee_exclusive_amount
        End Get
        Set(ByVal Value As Double?)
            Me._fee_exclusive_amount = Value
        End Set
    End Property

    Public Property fee_inclusive_amount() As Double?
        Get
            Return Me._fee_inclusive_amount
        End Get
        Set(ByVal Value As Double?)
            Me._fee_inclusive_amount = Value
        End Set
    End Property

    Public Property fee_tax_amount() As Double?
        Get
            Return Me._fee_tax_amount
        End Get
        Set(ByVal Value As Double?)
            Me._fee_tax_amount = Value
        End Set
    End Property

    Public Property fee_tax_code_id() As Int32?
        Get
            Return Me._fee_tax_code_id
        End Get
        Set(ByVal Value As Int32?)
            Me._fee_tax_code_id = Value
        End Set
    End Property

    Public Property fee_tax_code() As String
        Get
            Return Me._fee_tax_code
        End Get
        Set(ByVal Value As String)
            Me._fee_tax_code = Value
        End Set
    End Property

    Public Property freight_exclusive_amount() As Double?
        Get
            Return Me._freight_exclusive_amount
        End Get
        Set(ByVal Value As Double?)
            Me._freight_exclusive_amount = Value
        End Set
    End Property

    Public Property freight_inclusive_amount() As Double?
        Get
            Return Me._freight_inclusive_amount
        End Get
        Set(ByVal Value As Double?)
            Me._freight_inclusive_amount = Value
        End Set
    End Property

    Public Property freight_tax_amount() As Double?
        Get
            Return Me._freight_tax_amount
        End Get
        Set(ByVal Value As Double?)
            Me._freight_tax_amount = Value
        End Set
    End Property

    Public Property freight_tax_code_id() As Int32?
        Get
            Return Me._freight_tax_code_id
        End Get
        Set(ByVal Value As Int32?)
            Me._freight_tax_code_id = Value
        End Set
    End Property

    Public Property freight_tax_code() As String
        Get
            Return Me._freight_tax_code
        End Get
        Set(ByVal Value As String)
            Me._freight_tax_code = Value
        End Set
    End Property

    Public Property purchase_status_id() As Int32?
        Get
            Return Me._purchase_status_id
        End Get
        Set(ByVal Value As Int32?)
            Me._purchase_status_id = Value
        End Set
    End Property

    Public Property purchase_status() As String
        Get
            Return Me._purchase_status
        End Get
        Set(ByVal Value As String)
            Me._purchase_status = Value
        End Set
    End Property

    Public Property currency_code() As String
        Get
            Return Me._currency_code
        End Get
        Set(ByVal Value As String)
            Me._currency_code = Value
        End Set
    End Property

    Public Property currency_code_id() As Int32?
        Get
            Return Me._currency_code_id
        End Get
        Set(ByVal Value As Int32?)
            Me._currency_code_id = Value
        End Set
    End Property

    Public Property exchange_rate() As Double?
        Get
            Return Me._exchange_rate
        End Get
        Set(ByVal Value As Double?)
            Me._exchange_rate = Value
        End Set
    End Property
    Public Property purchase_terms() As GETerms
        Get
            Return Me._purchase_terms
        End Get
        Set(ByVal Value As GETerms)
            Me._purchase_terms = Value
        End Set
    End Property

    Public Property purchase_source() As String
        Get
            Return Me._purchase_source
        End Get
        Set(ByVal Value As String)
            Me._purchase_source = Value
        End Set
    End Property

    Public Property payment() As GEPayment
        Get
            Return Me._payment
        End Get
        Set(ByVal Value As GEPayment)
            Me._payment = Value
        End Set
    End Property

    Public Property category_name As String
        Get
            Return Me._category_name
        End Get
        Set(ByVal Value As String)
            Me._category_name = Value
        End Set
    End Property

    Public Property category_id As Int32?
        Get
            Return Me._category_id
        End Get
        Set(ByVal Value As Int32?)
            Me._category_id = Value
        End Set
    End Property

    ''' <summary>
    ''' Sum of the item and service list counts, so both lists must be assigned before this is read.
    ''' For example, 3 items and 1 service give 4, and a successful AddFreightAsItem with non-zero
    ''' freight makes it 5.
    ''' </summary>
    Public ReadOnly Property line_count As Integer
        Get
            Return _item_list.Count + _service_list.Count
        End Get
    End Property

    Property purchase_exclusive_total_lines As Double
        Get
            Return _purchase_exclusive_total_lines
        End Get
        Set(value As Double)
            _purchase_exclusive_total_lines = value
        End Set
    End Property

    Property purchase_inclusive_total_lines As Double
        Get
            Return _purchase_inclusive_total_lines
        End Get
        Set(value As Double)
            _purchase_inclusive_total_lines = value
        End Set
    End Property

    ''' <summary>
    ''' Inclusive lines total minus exclusive lines total; for example, 110.00 and 100.00 give
    ''' 10.00. Nothing here recomputes those totals from the lists, so the result is only as current
    ''' as the last values assigned.
    ''' </summary>
    ReadOnly Property purchase_lines_tax As Double
        Get
            If Not IsNothing(_purchase_inclusive_total_lines) And Not IsNothing(_purchase_exclusive_total_lines) Then
                Return _purchase_inclusive_total_lines - _purchase_exclusive_total_lines
            Else
                Return 0
            End If
        End Get
    End Property

    Public Property purchase_exclusive_total() As Double
        Get
            Return _purchase_exclusive_total
        End Get
        Set(value As Double)
            _purchase_exclusive_total = value
        End Set
    End Property


    Public Property purchase_inclusive_total() As Double
        Get
            Return _purchase_inclusive_total
        End Get
        Set(value As Double)
            _purchase_inclusive_total = value
        End Set
    End Property


    ''' <summary>
    ''' Same subtraction over the whole-purchase totals; for example, 220.00 inclusive and 200.00
    ''' exclusive give 20.00. It is returned as Double? although both inputs are plain Doubles.
    ''' </summary>
    ReadOnly Property purchase_tax() As Double?
        Get
            If Not IsNothing(_purchase_inclusive_total) And Not IsNothing(_purchase_exclusive_total) Then
                Return _purchase_inclusive_total - _purchase_exclusive_total
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public Property isInclusive As Boolean?
        Get
            Return _isInclusive
        End Get
        Set(value As Boolean?)
            _isInclusive = value
        End Set
    End Property
    Public Property job_number As String
        Get
            Return _job_number
        End Get
        Set(value As String)
            _job_number = value
        End Set
    End Property
    Public Property shipping_address As GEAddress
        Get
            Return _shipping_address
        End Get
        Set(value As GEAddress)
            _shipping_address = value
        End Set
    End Property

    Public Property purchase_type As GEPurchaseType
        Get
            Return _purchase_type
        End Get
        Set(value As GEPurchaseType)
            _purchase_type = value
        End Set
    End Property
    ''' <summary>
    ''' Rebuilds clAddress's four line fields in place from its parts, using the options in oParams.
    ''' Each section has its own handler: a failing part is logged as a warning and left out, the
    ''' remaining lines are still built and written, and the method then returns False. It writes
    ''' nothing unless at least two entries were collected.
    ''' </summary>
    Public Function setMYOBAddressLines(ByRef clAddress As GEAddress,
                              oParams As GEPurchaseParams) As Boolean
        Try

            ' Starts True and is cleared by any failing section, so one bad part never stops the
            ' others from running.
            Dim bStatus As Boolean = True
            'Build up the address
            Dim clAddressLines() As String = Nothing
            Dim sAttnName As String = ""
            'Line 1 is the company name

            If Not IsNothing(clAddress.entity_name) Then
                ' The entity name is always the first entry when present, which is why
                ' address_line_1 is dropped below when it repeats that name.
                clCommon.AddToArray(clAddressLines, clAddress.entity_name)
            End If

            'Look for the attn name if there is one
            If oParams.CompanyAttnLine <> "None" Then
                If Not IsNothing(clAddress.attn_name) Then
                    sAttnName = Trim(clAddress.attn_name)
                End If

                ' An attention name already on the address wins, with the prefix added, so " Jo "
                ' becomes "Attn: Jo". Only a blank one is built from supplier_entity's names,
                ' which therefore must be set in that case.
                If sAttnName.Length = 0 Then
                    sAttnName = GetAttnName(supplier_entity.first_name, supplier_entity.last_name, oParams)
                Else
                    sAttnName = "Attn: " & sAttnName
                    sAttnName = Trim(sAttnName)
                End If
            End If

            Try

                'Add an additional line for the company name but we only need to do this if there is no value in the company name
                'Some systems cannot handle a company name
                If Trim(clAddress.address_line_1.ToUpper) <> Trim(If(clAddress.entity_name, "").ToUpper) Then
                    If Trim(clAddress.address_line_1).Length > 0 Then
                        clCommon.AddToArray(clAddressLines, Trim(clAddress.address_line_1))
                    End If
                End If

            Catch ex As Exception
                _LogErrors.AddGenericError(Nothing,
                                           "RalleBex",
                                           System.Reflection.MethodBase.GetCurrentMethod.Name,
                                           ErrorSeverity.Warning,
                                           "Error adding address: Invalid Address line 1",
                                           "")
                bStatus = False
            End Try

            Try


                'Look for the address lines
                If Not IsNothing(clAddress.address_line_2) Then
                    If clAddress.address_line_2.Length > 0 Then clCommon.AddToArray(clAddressLines, Trim(clAddress.address_line_2))
                End If

            Catch ex As Exception
                _LogErrors.AddGenericError(ex,
                                           "RalleBex",
                                           System.Reflection.MethodBase.GetCurrentMethod.Name,
                                           ErrorSeverity.Warning,
                                           "Error adding address: Invalid Address line 2",
                                           "")
                bStatus = False
            End Try

            Try


                Dim sSuburbName As String
                Dim sState As String
                Dim sPostCode As String

                'Line 4 has the suburb/state/postcode
                sSuburbName = ""
                sState = ""
                sPostCode = ""

                If Not IsNothing(clAddress.city_name) Then sSuburbName = Trim(clAddress.city_name)
                If Not IsNothing(clAddress.state_name) Then sState = Trim(clAddress.state_name)
                If Not IsNothing(clAddress.post_code) Then sPostCode = Trim(clAddress.post_code)


                'Bug where they sometimes put city, state, postcode in the state, leaving city empty for MYOB. 
                If sState.ToUpper = sSuburbName.ToUpper Then
                    sState = ""
                End If

                'Apply to the appropriate line based on the params settings
                If oParams.PostcodeLocation = clPostcodeLocation.AfterCity Or
                   sState.Trim.Length = 0 Then
                    sSuburbName = Trim(sSuburbName & " " & sPostCode)
                Else
                    sState = Trim(sState & " " & sPostCode)
                End If

                If sSuburbName.Trim.Length > 0 Then
                    clCommon.AddToArray(clAddressLines, Trim(sSuburbName))
                End If
                If sState.Trim.Length > 0 Then
                    clCommon.AddToArray(clAddressLines, Trim(sState))
                End If

            Catch ex As Exception
                _LogErrors.AddGenericError(ex,
                                           "RalleBex",
                                           System.Reflection.MethodBase.GetCurrentMethod.Name,
                                           ErrorSeverity.Warning,
                                           "Error adding address: Invalid City/State/Postcode",
                                           "")
                bStatus = False
            End Try

            Try


                'next is the country name but we only need the country if it isn't the vendor's country
                'If the option was selected to always send the country then send it
                If Not IsNothing(clAddress.country_name) Then
                    ' VB's And binds tighter than Or, so this reads as ALWAYS, or NON-LOCAL with a
                    ' different country. The address country is trimmed and upper-cased before
                    ' comparing but VendorCountry is not, so a match needs VendorCountry in upper
                    ' case. Any other setting leaves the country out.
                    If oParams.CountryOnInvoice = "ALWAYS" Or
                        oParams.CountryOnInvoice = "NON-LOCAL" And Trim(clAddress.country_name.ToUpper) <> oParams.VendorCountry Then

                        If Trim(clAddress.country_name).Length > 0 Then clCommon.AddToArray(clAddressLines, Trim(clAddress.country_name))
                    End If
                End If


            Catch ex As Exception
                _LogErrors.AddGenericError(ex,
                                           "RalleBex",
                                           System.Reflection.MethodBase.GetCurrentMethod.Name,
                                           ErrorSeverity.Warning,
                                           "Error adding address: Invalid Country",
                                           "")
                bStatus = False
            End Try


            'if an attn name is used put it here (This is poor accounting practice but some people mess it up)
            If Trim(sAttnName).Length > 0 Then clCommon.AddToArray(clAddressLines, sAttnName)

            'Put the array into the Address fields on the AR Header
            Dim iCount As Int32
            iCount = 0
            If clAddressLines.Count > 1 Then
                clAddress.address_line_1 = clAddressLines(0)
                clAddress.address_line_2 = clAddressLines(1)
                If clAddressLines.Count > 2 Then clAddress.address_line_3 = clAddressLines(2) Else clAddress.address_line_3 = ""
                clAddress.address_line_4 = ""
                For iCount = 3 To clAddressLines.GetUpperBound(0)
                    Try
                        ' Blank entries are skipped, and the trailing space left by the join is
                        ' trimmed after the loop.
                        If clAddressLines(iCount).Trim.Length > 0 Then clAddress.address_line_4 = clAddress.address_line_4 & clAddressLines(iCount).Trim & " "
                    Catch ex As Exception
                    End Try
                Next

                clAddress.address_line_4 = Trim(clAddress.address_line_4)
            Else
                'We have insufficient address data entries to map to the 4 lines in the address fields
                _LogErrors.AddGenericError(Nothing,
                                            "RalleBex",
                                            System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.MinorError,
                                           "Insufficient address lines were received, address will not be apended",
                                           "")
                ' With one entry or none, the address fields are left exactly as received and the
                ' method reports False.
                bStatus = False

            End If


            Return bStatus


        Catch ex As Exception
            ' Anything the section handlers did not catch ends here, such as supplier_entity being
            ' unset when an attention name must be built. It is logged as a minor error and the
            ' method returns False.
            _LogErrors.AddGenericError(ex,
                                       "RalleBex",
                                       System.Reflection.MethodBase.GetCurrentMethod.Name,
                                       ErrorSeverity.MinorError,
                                       "Unhandled Error",
                                       "")
            Return False
        End Try


    End Function

    ''' <summary>
    ''' Returns "Attn: " plus a name chosen by CompanyAttnLine, matched exactly against "FULL NAME"
    ''' or "FIRSTNAME". Any other setting, a missing or blank first name, or any exception gives an
    ''' empty string. A last name is never used on its own.
    ''' </summary>
    Public Function GetAttnName(sFirstName As String, sLastName As String,
                                oParams As GEPurchaseParams) As String

        Try
            Dim sAttnName As String = ""
            'Get the attn line name if required but make sure the field contains an actual value and it's not just a space character or something.
            Select Case oParams.CompanyAttnLine

                Case "FULL NAME"
                    If Not IsNothing(sFirstName) Then
                        If Not IsNothing(sLastName) Then
                            If sFirstName.Trim.Length > 0 Then
                                ' With a non-blank first name and any last name, the two are
                                ' joined and trimmed: "Jo" and "Bloggs" give "Attn: Jo Bloggs",
                                ' and "Jo" and "" give "Attn: Jo".
                                sAttnName = "Attn: " & Trim(sFirstName & " " & sLastName)
                            End If
                        Else
                            ' When the last name is Nothing, the first name alone is used,
                            ' trimmed.
                            If Not IsNothing(sFirstName) Then
                                If sFirstName.Trim.Length > 0 Then
                                    sAttnName = "Attn: " & Trim(sFirstName)
                                End If
                            End If

                        End If
                    End If


                Case "FIRSTNAME"
                    If Not IsNothing(sFirstName) Then
                        If sFirstName.Trim.Length > 0 Then
                            ' Here the first name is appended as given, without trimming.
                            sAttnName = "Attn: " & sFirstName
                        End If
                    End If
            End Select


            Return sAttnName
        Catch ex As Exception
            Return ""
        End Try

    End Function

    ''' <summary>
    ''' Appends one item line carrying the freight amounts to item_list. It returns True without
    ''' adding anything when the exclusive freight amount is Nothing or 0. It returns False when no
    ''' freight SKU is configured or anything throws, including item_list being Nothing. Each
    ''' successful call adds another line, so calling it twice gives two freight lines.
    ''' </summary>
    Overridable Function AddFreightAsItem(ByVal oParams As GEPurchaseParams) As Boolean

        '------------------------------------------------------------------------------
        'PURPOSE: Add freight as a item to the receipt as its current API does not have a 
        '         Field in the Receipt Object for Freight. 
        '------------------------------------------------------------------------------
        Try

            ' GetValueOrDefault turns Nothing into 0, so a missing amount counts as no freight.
            ' Only the exclusive amount is tested, so freight with just an inclusive amount is not
            ' added.
            If _freight_exclusive_amount.GetValueOrDefault() = 0 Then Return True
            If IsNothing(oParams.FreightItem) Then Return False

            Dim oItem As New GEPurchaseItem

            'Set the fields for our freight sku. 
            With oItem

                ' Quantity 1 lets unit price and line total carry the same value; freight of 15.00
                ' ex and 16.50 inc sets both prices and both totals to those figures.
                .quantity = 1
                .sku = oParams.FreightItem
                .tax_exclusive_price = _freight_exclusive_amount
                .tax_exclusive_total = _freight_exclusive_amount

                .tax_inclusive_price = _freight_inclusive_amount
                .tax_inclusive_total = _freight_inclusive_amount

                ' The tax code, tax code id and job are copied only when set, so the item keeps
                ' its own unset values otherwise.
                If Not IsNothing(_freight_tax_code) Then .tax_code = _freight_tax_code
                If Not IsNothing(_freight_tax_code_id) Then .tax_code_id = _freight_tax_code_id

                If Not IsNothing(_job_number) Then .job = _job_number
                .item_bin_location_name = Nothing

            End With

            'Add Freight line to the receipt list. 
            item_list.Add(oItem)
            Return True
        Catch ex As Exception
            Return False
        End Try


    End Function

    ''' <summary>
    ''' Does for the fee amounts and oParams.FeeItem what AddFreightAsItem does for freight, under
    ''' the same True/False rules. When both are called, the call order decides the order of the two
    ''' extra lines in item_list.
    ''' </summary>
    Overridable Function AddFeeItem(ByVal oParams As GEPurchaseParams) As Boolean

        '------------------------------------------------------------------------------
        'PURPOSE: Add Fee as a item to the receipt as its current API does not have a 
        '         Field in the Receipt Object for Fee. 
        '------------------------------------------------------------------------------
        Try

            ' A Nothing or 0 exclusive fee means no fee line is added, and this is reported as
            ' success.
            If _fee_exclusive_amount.GetValueOrDefault() = 0 Then Return True
            If IsNothing(oParams.FeeItem) Then Return False

            Dim oItem As New GEPurchaseItem

            'Set the fields for our fee sku. 
            With oItem

                .quantity = 1
                .sku = oParams.FeeItem
                ' For example, a fee of 5.00 ex and 5.50 inc becomes a line with price and total
                ' 5.00 ex and 5.50 inc.
                .tax_exclusive_price = _fee_exclusive_amount
                .tax_exclusive_total = _fee_exclusive_amount

                .tax_inclusive_price = _fee_inclusive_amount
                .tax_inclusive_total = _fee_inclusive_amount

                If Not IsNothing(_fee_tax_code) Then .tax_code = _fee_tax_code
                If Not IsNothing(_fee_tax_code_id) Then .tax_code_id = _fee_tax_code_id

                If Not IsNothing(_job_number) Then .job = _job_number
                .item_bin_location_name = Nothing

            End With

            'Add Fee line to the receipt list. 
            item_list.Add(oItem)
            Return True
        Catch ex As Exception
            Return False
        End Try


    End Function
End Class
End Namespace
