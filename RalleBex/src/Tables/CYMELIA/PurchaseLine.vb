' Holds the header fields of one purchase and fills them from a generic website purchase so the
' purchase can be written to the output table. GetRecords reads existing purchases joined to their
' supplier's card identification. LoadFromGEPurchase copies header values, resolves the supplier's
' record ID through a SupplierCard helper, and works out ship-via, payment, freight and fee
' handling. While doing so it also changes the passed purchase object: blanked supplier keys,
' reordered item lines, job numbers on each line and a derived freight tax code.
' LoadFromGEPurchaseItem then adds per-line tax and bin location. LoadFromGEPurchase needs
' _ConnectedDatabase set before it runs, because both the supplier helper and the ship-via lookup
' use that connection.
Imports ADODB

Namespace Tables.CYMELIA
    Public Class PurchaseLine
        Inherits MYOB_Table

#Region "Private and Public Variables"

        Protected _CoLastName As String
        Protected _FirstName As String
        Protected _AddressLine1 As String
        Protected _AddressLine2 As String
        Protected _AddressLine3 As String
        Protected _AddressLine4 As String
        Protected _PurchaseNumber As String
        ''' <summary>
        ''' Nullable so that a purchase with no date leaves the value as Nothing instead of a
        ''' default date.
        ''' </summary>
        Protected _PurchaseDate As Date?
        Protected _SuppliersNumber As String
        Protected _ShipVia As String
        Protected _DeliveryStatus As String
        Protected _Description As String
        Protected _Job As String
        Protected _Comment As String
        Protected _Memo As String
        Protected _PurchasespersonLastName As String
        Protected _PurchasespersonFirstName As String
        Protected _ShippingDate As Date?
        Protected _TaxCode As String
        ''' <summary>
        ''' GST and amount paid are nullable doubles. The freight amounts, exchange rate and
        ''' percentages stay strings and are copied without conversion.
        ''' </summary>
        Protected _GSTAmount As Double?
        Protected _FreightAmount As String
        Protected _FreightTaxCode As String
        Protected _FreightGSTAmount As String
        Protected _PurchaseStatus As String
        Protected _CurrencyCode As String
        Protected _ExchangeRate As String
        Protected _PaymentIsDue As String
        ''' <summary>
        ''' Nullable day counts stay Nothing unless the purchase terms supply them.
        ''' </summary>
        Protected _DiscountDays As Integer?
        Protected _BalanceDueDays As Integer?
        Protected _PercentDiscount As String
        Protected _PercentMonthlyCharge As String
        Protected _ReferralSource As String
        Protected _AmountPaid As Double?
        Protected _PaymentMethod As String
        Protected _PaymentNotes As String
        Protected _NameOnCard As String
        Protected _Inclusive As String
        Protected _Category As String
        Protected _Location As String
        Protected _CardID As String
        ''' <summary>
        ''' The supplier's record ID found by LoadFromGEPurchase. Nothing, "" and "0" all count as
        ''' not found there.
        ''' </summary>
        Protected _RecordID As String


        Public Property CoLastName() As String
            Get
                Return _CoLastName
            End Get
            Set(ByVal value As String)
                _CoLastName = value
            End Set
        End Property
        Public Property FirstName() As String
            Get
                Return _FirstName
            End Get
            Set(ByVal value As String)
                _FirstName = value
            End Set
        End Property
        Public Property AddressLine1() As String
            Get
                Return _AddressLine1
            End Get
            Set(ByVal value As String)
                _AddressLine1 = value
            End Set
        End Property
        Public Property AddressLine2() As String
            Get
                Return _AddressLine2
            End Get
            Set(ByVal value As String)
                _AddressLine2 = value
            End Set
        End Property
        Public Property AddressLine3() As String
            Get
                Return _AddressLine3
            End Get
            Set(ByVal value As String)
                _AddressLine3 = value
            End Set
        End Property
        Public Property AddressLine4() As String
            Get
                Return _AddressLine4
            End Get
            Set(ByVal value As String)
                _AddressLine4 = value
            End Set
        End Property
        Public Property PurchaseNumber() As String
            Get
                Return _PurchaseNumber
            End Get
            Set(ByVal value As String)
                _PurchaseNumber = value
            End Set
        End Property
        Public Property PurchaseDate() As Date?
            Get
                Return _PurchaseDate
            End Get
            Set(ByVal value As Date?)
                _PurchaseDate = value
            End Set
        End Property
        Public Property SuppliersNumber() As String
            Get
                Return _SuppliersNumber
            End Get
            Set(ByVal value As String)
                _SuppliersNumber = value
            End Set
        End Property
        Public Property ShipVia() As String
            Get
                Return _ShipVia
            End Get
            Set(ByVal value As String)
                _ShipVia = value
            End Set
        End Property
        Public Property DeliveryStatus() As String
            Get
                Return _DeliveryStatus
            End Get
            Set(ByVal value As String)
                _DeliveryStatus = value
            End Set
        End Property
        Public Property Description() As String
            Get
                Return _Description
            End Get
            Set(ByVal value As String)
                _Description = value
            End Set
        End Property
        Public Property Job() As String
            Get
                Return _Job
            End Get
            Set(ByVal value As String)
                _Job = value
            End Set
        End Property
        Public Property Comment() As String
            Get
                Return _Comment
            End Get
            Set(ByVal value As String)
                _Comment = value
            End Set
        End Property
        Public Property Memo() As String
            Get
                Return _Memo
            End Get
            Set(ByVal value As String)
                _Memo = value
            End Set
        End Property
        Public Property PurchasespersonLastName() As String
            Get
                Return _PurchasespersonLastName
            End Get
            Set(ByVal value As String)
                _PurchasespersonLastName = value
            End Set
        End Property
        Public Property PurchasespersonFirstName() As String
            Get
                Return _PurchasespersonFirstName
            End Get
            Set(ByVal value As String)
                _PurchasespersonFirstName = value
            End Set
        End Property
        Public Property ShippingDate() As Date?
            Get
                Return _ShippingDate
            End Get
            Set(ByVal value As Date?)
                _ShippingDate = value
            End Set
        End Property
        Public Property TaxCode() As String
            Get
                Return _TaxCode
            End Get
            Set(ByVal value As String)
                _TaxCode = value
            End Set
        End Property
        Public Property GSTAmount() As Double?
            Get
                Return _GSTAmount
            End Get
            Set(ByVal value As Double?)
                _GSTAmount = value
            End Set
        End Property
        Public Property FreightAmount() As String
            Get
                Return _FreightAmount
            End Get
            Set(ByVal value As String)
                _FreightAmount = value
            End Set
        End Property
        Public Property FreightTaxCode() As String
            Get
                Return _FreightTaxCode
            End Get
            Set(ByVal value As String)
                _FreightTaxCode = value
            End Set
        End Property
        Public Property FreightGSTAmount() As String
            Get
                Return _FreightGSTAmount
            End Get
            Set(ByVal value As String)
                _FreightGSTAmount = value
            End Set
        End Property
        Public Property PurchaseStatus() As String
            Get
                Return _PurchaseStatus
            End Get
            Set(ByVal value As String)
                _PurchaseStatus = value
            End Set
        End Property
        Public Property CurrencyCode() As String
            Get
                Return _CurrencyCode
            End Get
            Set(ByVal value As String)
                _CurrencyCode = value
            End Set
        End Property
        Public Property ExchangeRate() As String
            Get
                Return _ExchangeRate
            End Get
            Set(ByVal value As String)
                _ExchangeRate = value
            End Set
        End Property
        Public Property PaymentIsDue() As String
            Get
                Return _PaymentIsDue
            End Get
            Set(ByVal value As String)
                _PaymentIsDue = value
            End Set
        End Property
        Public Property DiscountDays() As Integer?
            Get
                Return _DiscountDays
            End Get
            Set(ByVal value As Integer?)
                _DiscountDays = value
            End Set
        End Property
        Public Property BalanceDueDays() As Integer?
            Get
                Return _BalanceDueDays
            End Get
            Set(ByVal value As Integer?)
                _BalanceDueDays = value
            End Set
        End Property
        Public Property PercentDiscount() As String
            Get
                Return _PercentDiscount
            End Get
            Set(ByVal value As String)
                _PercentDiscount = value
            End Set
        End Property
        Public Property PercentMonthlyCharge() As String
            Get
                Return _PercentMonthlyCharge
            End Get
            Set(ByVal value As String)
                _PercentMonthlyCharge = value
            End Set
        End Property
        Public Property ReferralSource() As String
            Get
                Return _ReferralSource
            End Get
            Set(ByVal value As String)
                _ReferralSource = value
            End Set
        End Property
        Public Property AmountPaid() As Double?
            Get
                Return _AmountPaid
            End Get
            Set(ByVal value As Double?)
                _AmountPaid = value
            End Set
        End Property
        Public Property PaymentMethod() As String
            Get
                Return _PaymentMethod
            End Get
            Set(ByVal value As String)
                _PaymentMethod = value
            End Set
        End Property
        Public Property PaymentNotes() As String
            Get
                Return _PaymentNotes
            End Get
            Set(ByVal value As String)
                _PaymentNotes = value
            End Set
        End Property
        Public Property Inclusive() As String
            Get
                Return _Inclusive
            End Get
            Set(ByVal value As String)
                _Inclusive = value
            End Set
        End Property
        Public Property Category() As String
            Get
                Return _Category
            End Get
            Set(ByVal value As String)
                _Category = value
            End Set
        End Property
        Public Property Location() As String
            Get
                Return _Location
            End Get
            Set(ByVal value As String)
                _Location = value
            End Set
        End Property
        Public Property CardID() As String
            Get
                Return _CardID
            End Get
            Set(ByVal value As String)
                _CardID = value
            End Set
        End Property
        Public Property RecordID() As String
            Get
                Return _RecordID
            End Get
            Set(ByVal value As String)
                _RecordID = value
            End Set
        End Property

#End Region

        ''' <summary>
        ''' Supplier lookup helper. Its connection and its cached supplier ID and email values are
        ''' set from this record and the params just before each lookup, and the caches are copied
        ''' back afterwards.
        ''' </summary>
        Protected _Supplier_object As SupplierCard = New SupplierCard("MYOB.Suppliers", "CardRecordID", "Myob.Import_Supplier_Cards")

        ''' <summary>
        ''' The defaults bind a purchase to the purchases input table keyed by PurchaseID and to the
        ''' item purchases output table. Callers may pass other tables with the same shape.
        ''' </summary>
        Public Sub New(Optional sInputTable As String = "MYOB.Purchases", Optional sRecordID As String = "PurchaseID", Optional sOutputTable As String = "Myob.Import_Item_Purchases")

            MyBase.New(sInputTable, sRecordID, sOutputTable)


            _Supplier_object = New SupplierCard("MYOB.Suppliers", "CardRecordID", "Myob.Import_Supplier_Cards")

        End Sub

        ''' <summary>
        ''' Builds and runs the purchase query. With empty arguments it produces "SELECT Purchase.*,
        ''' Cust.CardIdentification&lt;translation fields&gt; FROM &lt;input table&gt; AS Purchase
        ''' LEFT JOIN ... ORDER BY &lt;index field&gt;;". strCriteria is inserted as is between the
        ''' join and the ordering, so it must be empty or a complete WHERE clause.
        ''' </summary>
        Overrides Function GetRecords(Optional ByVal strCriteria As String = "", Optional Ordering As String = "", Optional ByVal MakeSafe As Boolean = True) As Recordset

            If Ordering = "" Then
                ' Default ordering is by the record's index field, passed through SafeName.
                Ordering = "ORDER BY " & SafeName(_INDEX_FIELD)
            End If

            ' _TRANSLATION_FIELDS is appended straight after CardIdentification, so it must be
            ' empty or begin with a comma. The LEFT JOIN keeps purchases that have no matching
            ' supplier, and for those CardIdentification is null.
            Dim strSQL As String = "SELECT Purchase.*, Cust.CardIdentification " & _TRANSLATION_FIELDS & " FROM " & _INPUT_TABLE & " AS Purchase " & _
                                        "LEFT JOIN MYOB.Suppliers AS Cust ON Purchase.CardRecordID = Cust.CardRecordID " & strCriteria & " " & Ordering & ";"

            Return GetRecordset(strSQL, "")

        End Function


        ''' <summary>
        ''' Fills the header from a website purchase. It returns False, after logging a minor error,
        ''' when no supplier record ID can be resolved, so the caller can skip that purchase. Any
        ''' other failure, including a missing fee item or a failed freight or fee line, is thrown
        ''' wrapped in a single exception.
        ''' </summary>
        Public Function LoadFromGEPurchase(ByRef oWebsiteOrder As Tables.GenericEntites.GEPurchase,
                                          ByRef ConnectedAccountingSystem As Tables.GenericEntites.GEAccountingSystem,
                                          oParams As GEPurchaseParams,
                                          ByRef _logErrors As clsErrorLogging) As Boolean
            Try

                With oWebsiteOrder
                    ' Purchase number is copied only when present; otherwise any earlier value
                    ' stays.
                    If Not IsNothing(.document_number) Then _PurchaseNumber = .document_number

                    If Not IsNothing(.supplier_inv_number) Then _SuppliersNumber = .supplier_inv_number Else .supplier_inv_number = Nothing

                    _PurchaseDate = .purchase_date
                    _PurchaseStatus = .purchase_status

                    ' ImportTaxInclusive is nullable. True gives "Y", False gives "", and Nothing
                    ' leaves _Inclusive unchanged.
                    If Not IsNothing(oParams.ImportTaxInclusive) Then
                        If oParams.ImportTaxInclusive = True Then
                            _Inclusive = "Y"
                        Else
                            _Inclusive = ""
                        End If
                    End If

                    If Not IsNothing(.dispatch_date) Then _ShippingDate = .dispatch_date Else .dispatch_date = Nothing

                    If Not IsNothing(.supplier_entity) Then

                        ' Missing supplier keys become empty strings, so the lookup below treats
                        ' absent and blank identifiers the same way.
                        If IsNothing(.supplier_entity.external_id) Then .supplier_entity.external_id = ""
                        If IsNothing(.supplier_entity.entity_number) Then .supplier_entity.entity_number = ""
                        If IsNothing(.supplier_entity.supplier_email) Then .supplier_entity.supplier_email = ""
                        If IsNothing(.supplier_entity.billing_email) Then .supplier_entity.billing_email = ""

                        ' The helper shares this record's connection and the params' cached
                        ' supplier ID and email values, so lookups across several purchases reuse
                        ' and extend the same caches.
                        _Supplier_object._ConnectedDatabase = _ConnectedDatabase
                        _Supplier_object.SupplierIDValues = oParams.SupplierIDValues
                        _Supplier_object.SupplierEmailValues = oParams.SupplierEmailValues

                        ' Runs Select Case True repeatedly. Each failed lookup blanks the key it
                        ' used, so the next pass falls to the next case. The order is external_id
                        ' (used directly, no lookup), entity_number, supplier_email, then
                        ' billing_email. For example, with external_id "0" and an entity_number
                        ' that is not found, the number is cleared and the second pass tries
                        ' supplier_email.
                        Do While True
                            Select Case True
                                ' An external ID of "0" is treated as absent, the same as "".
                                Case .supplier_entity.external_id <> "" And .supplier_entity.external_id <> "0"
                                    RecordID = .supplier_entity.external_id
                                    Exit Do
                                Case .supplier_entity.entity_number <> ""
                                    RecordID = _Supplier_object.GetRecordID(0, "", .supplier_entity.entity_number)
                                    If RecordID <> "" And RecordID <> "0" Then
                                        Exit Do
                                    End If
                                    .supplier_entity.entity_number = ""
                                    ' Reset to Nothing so that, if every later key is also blank,
                                    ' the check below reports the supplier as not found.
                                    RecordID = Nothing
                                Case .supplier_entity.supplier_email <> ""
                                    RecordID = _Supplier_object.GetRecordIDFromEmail(.supplier_entity.supplier_email)
                                    If RecordID <> "" And RecordID <> "0" Then
                                        Exit Do
                                    End If
                                    .supplier_entity.supplier_email = ""
                                    RecordID = Nothing
                                ' Billing email is the last resort. Its result ends the loop
                                ' whether found or not, and it is judged by the check below.
                                Case .supplier_entity.billing_email <> ""
                                    RecordID = _Supplier_object.GetRecordIDFromEmail(.supplier_entity.billing_email)
                                    Exit Do
                                Case Else : Exit Do
                            End Select

                        Loop

                    End If

                    ' Copied back even when there is no supplier entity, so any cache entries
                    ' added by the lookups persist in the params for the next purchase.
                    oParams.SupplierIDValues = _Supplier_object.SupplierIDValues
                    oParams.SupplierEmailValues = _Supplier_object.SupplierEmailValues

                    ' Nothing, "" and "0" all mean not found. Both branches log the same minor
                    ' error with the order and supplier internal IDs.
                    If IsNothing(RecordID) Then
                        _logErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Unable to find the Supplier record for Purchase ", "Order ID: " & oWebsiteOrder.internal_id & ", Cust ID: " & .supplier_entity.internal_id)
                        Return False
                    Else
                        If RecordID = "" Or RecordID = "0" Then
                            _logErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Unable to find the Supplier record for Purchase", "Order ID: " & oWebsiteOrder.internal_id & ", Cust ID: " & .supplier_entity.internal_id)
                            Return False
                        End If
                    End If


                    If Not IsNothing(.shipping_address) Then

                        ' Runs on the shipping address, with the params, before its four address
                        ' lines are copied below.
                        .setMYOBAddressLines(.shipping_address, oParams)

                        With .shipping_address

                            'Load PurchaseShipToAdress Fields
                            If Not IsNothing(.address_line_1) Then
                                _AddressLine1 = .address_line_1
                            Else
                                .address_line_1 = Nothing
                            End If
                            If Not IsNothing(.address_line_2) Then
                                _AddressLine2 = .address_line_2
                            Else
                                .address_line_2 = Nothing
                            End If
                            If Not IsNothing(.address_line_3) Then
                                _AddressLine3 = .address_line_3
                            Else
                                .address_line_3 = Nothing
                            End If
                            If Not IsNothing(.address_line_4) Then
                                _AddressLine4 = .address_line_4
                            Else
                                .address_line_4 = Nothing
                            End If
                        End With
                    End If

                    ' A null memo is made empty so Trim is safe. A blank memo is replaced by
                    ' "Website Purchase; " followed by the card name that GetCardName builds from
                    ' the supplier's company, first and last names.
                    If IsNothing(.purchase_memo) Then .purchase_memo = ""
                    If .purchase_memo.Trim.Length > 0 Then
                        _Memo = .purchase_memo.Trim
                    Else
                        _Memo = "Website Purchase; " & GetCardName(.supplier_entity.company_name, .supplier_entity.first_name, .supplier_entity.last_name)
                    End If

                    If Not IsNothing(.printing_status) Then _DeliveryStatus = .printing_status

                    ' Each term is copied only when set, so missing due days, discount days or
                    ' discount percentage leave their fields unchanged.
                    If Not IsNothing(.purchase_terms) Then

                        If Not IsNothing(.purchase_terms.balance_due_days) Then _BalanceDueDays = .purchase_terms.balance_due_days

                        If Not IsNothing(.purchase_terms.discount_days) Then _DiscountDays = .purchase_terms.discount_days
                        If Not IsNothing(.purchase_terms.discount_percentage) Then _PercentDiscount = .purchase_terms.discount_percentage

                    End If

                    ' The cast requires the connection to be that wrapper type; any other type
                    ' throws and is wrapped by the Catch below. The wrapper is assigned back after
                    ' getShipVia uses it.
                    Dim ConnectWrapper = CType(_ConnectedDatabase, clsMYOBClassic)
                    _ShipVia = modMYOBFunctions.getShipVia(RecordID, ConnectWrapper)
                    _ConnectedDatabase = ConnectWrapper

                    ' Only a result of "-1" uses the website's shipping method name, cut to 20
                    ' characters; any other result clears ship-via. For example, "Express Courier
                    ' Overnight Delivery" becomes "Express Courier Over".
                    If _ShipVia = "-1" Then
                        If Not IsNothing(.shipping_method_name) Then _ShipVia = Left(.shipping_method_name, 20)
                    Else
                        _ShipVia = ""
                    End If

                    ' FreightAsItem is nullable, and only an explicit True switches freight to an
                    ' item line.
                    Dim blnFreightAsItem As Boolean = False
                    If Not IsNothing(oParams.FreightAsItem) Then
                        If oParams.FreightAsItem = True Then blnFreightAsItem = True
                    End If


                    ' Purchase source is cut to its first 20 characters by Left.
                    If Not IsNothing(.purchase_source) Then _ReferralSource = Left(.purchase_source, 20)


                    If Not IsNothing(.payment) Then

                        ' Always copies the amount and method unchanged. WebPaymentMethod copies
                        ' them only when the method name or description is in the params list,
                        ' rounding the amount to 2 decimals, so 19.999 becomes 20. Any other
                        ' option imports no payment.
                        Select Case oParams.ImportPayments
                            Case ImportPaymentOptions.Always
                                If Not IsNothing(.payment.payment_amount) Then _AmountPaid = .payment.payment_amount
                                If Not IsNothing(.payment.payment_method_name) Then _PaymentMethod = .payment.payment_method_name

                            Case ImportPaymentOptions.WebPaymentMethod
                                'Only import if the payment method is on the GEPurchaseParams list of payment methods to import. 
                                If oParams.PaymentMethods.Contains(.payment.payment_method_name) Or oParams.PaymentMethods.Contains(.payment.payment_method_description) Then
                                    If Not IsNothing(.payment.payment_amount) Then _AmountPaid = Math.Round(Val(.payment.payment_amount), 2)
                                    If Not IsNothing(.payment.payment_method_name) Then _PaymentMethod = .payment.payment_method_name
                                End If
                        End Select

                    End If

                    If Not IsNothing(.purchase_comment) Then _Comment = .purchase_comment
                    If Not IsNothing(.category_name) Then _Category = .category_name

                    ' The header's job number is pushed onto every item line so each line carries
                    ' the same job.
                    If Not IsNothing(.job_number) Then
                        _Job = .job_number
                        For i = 0 To .item_list.Count - 1
                            .item_list.Item(i).job = _Job
                        Next
                    End If

                    If Not IsNothing(.printing_status) Then _DeliveryStatus = .printing_status

                    ' Reorders the purchase's item list in place by SKU, tax-exclusive total or
                    ' description; LINQ OrderBy keeps equal items in their original order. Any
                    ' other option keeps the supplied order.
                    Select Case oParams.ReorderInvoiceLines
                        Case PurchaseLineOrder.ItemCode
                            .item_list = .item_list.OrderBy(Function(x) x.sku).ToList
                        Case PurchaseLineOrder.AmountAscending
                            .item_list = .item_list.OrderBy(Function(x) x.tax_exclusive_total).ToList
                        Case PurchaseLineOrder.Description
                            .item_list = .item_list.OrderBy(Function(x) x.item_description).ToList
                    End Select


                    ' When no freight tax code is given, the rate is derived as inclusive over
                    ' exclusive minus 1, rounded to 3 places, and matched against the accounting
                    ' system's tax rates. For example, 11.00 / 10.00 − 1 gives 0.1. If no match is
                    ' found, the supplier tax code is used. The result is written back to the
                    ' purchase so later freight handling sees it.
                    If Not IsNothing(.freight_tax_code) Then
                        _FreightTaxCode = .freight_tax_code
                    Else
                        'get Freight tax code
                        Dim GEParams As New GESaleParams With {.ExportTaxCode = oParams.ImportTaxCode, .CustomerTaxCode = oParams.SupplierTaxCode}
                        _FreightTaxCode = ConnectedAccountingSystem.GetTaxRateByValue(Math.Round(Val(.freight_inclusive_amount / .freight_exclusive_amount) - 1, 3), GEParams)
                        If _FreightTaxCode = "" Then
                            _FreightTaxCode = oParams.SupplierTaxCode
                        End If
                        .freight_tax_code = _FreightTaxCode
                    End If

                    ' Freight goes either into the header's freight amount and freight GST, or
                    ' into a separate item line added to the purchase. Failing to add that line
                    ' throws.
                    If Not blnFreightAsItem Then

                        If Not IsNothing(.freight_exclusive_amount) Then
                            _FreightAmount = .freight_exclusive_amount
                        End If


                        If Not IsNothing(.freight_tax_amount) Then
                            _FreightGSTAmount = .freight_tax_amount
                        End If

                    Else
                        If Not oWebsiteOrder.AddFreightAsItem(oParams) Then
                            Throw New Exception("Unable to create Freight Item line from GEPurchase")
                        End If
                    End If

                    ' A fee is present when either fee amount is set. It needs a non-blank fee
                    ' item in the params, and it throws if that is missing or the line cannot be
                    ' added.
                    If Not IsNothing(.fee_inclusive_amount) Or Not IsNothing(.fee_exclusive_amount) Then
                        If oParams.FeeItem.Trim.Length = 0 Then
                            Throw New Exception("Unable to create Fee Item line as no Fee Item has been set")
                        End If

                        If oWebsiteOrder.AddFeeItem(oParams) = False Then
                            Throw New Exception("Unable to create Fee Item line from GEPurchase")
                        End If
                    End If

                End With

                Return True

            Catch ex As Exception
                ' Every failure is rethrown under one message with the original kept as the inner
                ' exception, so callers see one exception type.
                Throw New Exception("Unable to load Purchase from GEPurchase", ex)
            End Try

        End Function


        ''' <summary>
        ''' Copies one item line's tax code, tax amount and bin location into the record, each only
        ''' when present, so a missing value keeps whatever the field already held. It returns True
        ''' or throws a wrapped exception.
        ''' </summary>
        Public Overridable Function LoadFromGEPurchaseItem(ByVal oWebsiteOrderItem As RalleBex.Tables.GenericEntites.GEPurchaseItem,
                                                        ByRef ConnectedAccountingSystem As Tables.GenericEntites.GEAccountingSystem,
                                                        ByRef oParams As GEPurchaseParams) As Boolean

            Try

                With oWebsiteOrderItem

                    If Not IsNothing(.tax_code) Then _TaxCode = .tax_code
                    If Not IsNothing(.tax_amount) Then _GSTAmount = .tax_amount

                    If Not IsNothing(.item_bin_location_name) Then
                        _Location = .item_bin_location_name
                    End If

                End With

                Return True

            Catch ex As Exception
                ' Wraps any failure with the original as the inner exception, matching
                ' LoadFromGEPurchase.
                Throw New Exception("Unable to load PurchaseItem from GEPurchaseItem", ex)
            End Try

        End Function

    End Class


End Namespace
