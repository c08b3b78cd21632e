' Models one sale for import as a flat set of nullable header fields covering customer address,
' dates, freight, terms, payment and tax, each kept in a protected field behind a plain property.
' GetRecords reads existing sales joined to their customer record through ADODB. LoadFromGESale
' fills the header from a GESale order, and LoadFromGESaleItem then copies per-line tax and
' location values from a GESaleItem. LoadFromGESale resolves the customer first and stores its ID
' in RecordID, and the later salesperson and ship-via lookups read that ID, so that step must come
' first. A CustomerCard helper made in the constructor is reused across loads, and its cached ID
' and email values are copied in from and back out to the GESaleParams during a load.
Imports RalleBex.Tables.GenericEntites
Imports RalleBex.Tables.CYMELIA_19

Namespace Tables.CYMELIA
''' <summary>
''' Class that represents a line of a Sales Invoice. Use this to create a new line on an invoice.
''' </summary>
''' <remarks>Inherits from MYOB_Table</remarks>
Public Class SaleLine
    Inherits MYOB_Table
    '------ attributes to hold variables outside this object
    'Represents a basic data structure line to be shared in the parent/child relationship
    'covering sales/orders, purchases/supply, payroll etc
    Protected _CoLastName As String
    ''' <summary>
    ''' The string fields here hold values as text, even where they are amounts or rates (freight,
    ''' exchange rate, percentages). Assigning a number to one of them, as LoadFromGESale does for
    ''' freight, converts it to its string form.
    ''' </summary>
    Protected _FirstName As String
    Protected _AddressLine1 As String
    Protected _AddressLine2 As String
    Protected _AddressLine3 As String
    Protected _AddressLine4 As String
    Protected _InvoiceNumber As String
    ''' <summary>
    ''' Nullable so that a sale or shipping date that is absent stays Nothing rather than becoming
    ''' the minimum date.
    ''' </summary>
    Protected _SaleDate As Date?
    Protected _CustomersNumber As String
    Protected _ShipVia As String
    Protected _DeliveryStatus As String
    Protected _Description As String
    Protected _Job As String
    Protected _Comment As String
    Protected _Memo As String
    Protected _SalespersonLastName As String
    Protected _SalespersonFirstName As String
    Protected _ShippingDate As Date?
    Protected _TaxCode As String
    ''' <summary>
    ''' Nullable numeric values stay Nothing when the source line or payment gives none, so an unset
    ''' value can be told apart from zero.
    ''' </summary>
    Protected _GSTAmount As Double?
    Protected _FreightAmount As String
    Protected _FreightTaxCode As String
    Protected _FreightGSTAmount As String
    Protected _SaleStatus As String
    Protected _CurrencyCode As String
    Protected _ExchangeRate As String
    Protected _PaymentIsDue As String
    ''' <summary>
    ''' Term day counts are copied from the order's sale terms only when those are present.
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
    Protected _CardNumber As String
    Protected _ExpiryDate As String
    Protected _AuthorisationCode As String
    Protected _DrawerChequeNumber As String
    ''' <summary>
    ''' LoadFromGESale sets this to "Y" when tax-inclusive import is on and to "" when it is off.
    ''' </summary>
    Protected _Inclusive As String
    Protected _Category As String
    Protected _Location As String
    Protected _CardID As String
    ''' <summary>
    ''' In LoadFromGESale this holds the customer's record ID, not the sale's own ID, and it is the
    ''' key passed to the salesperson and ship-via lookups.
    ''' </summary>
    Protected _RecordID As String

    ''' <summary>
    ''' Customer lookup helper created once in the constructor. LoadFromGESale points it at this
    ''' object's database connection and hands it the cached ID and email values from the parameters
    ''' before each customer search.
    ''' </summary>
    Protected _customer_object As CustomerCard

    '------ end attributes
    Property CoLastName As String
        Get
            Return _CoLastName
        End Get
        Set(value As String)
            _CoLastName = value
        End Set
    End Property
    Property FirstName As String
        Get
            Return _FirstName
        End Get
        Set(value As String)
            _FirstName = value
        End Set
    End Property
    Property AddressLine1 As String
        Get
            Return _AddressLine1
        End Get
        Set(value As String)
            _AddressLine1 = value
        End Set
    End Property
    Property AddressLine2 As String
        Get
            Return _AddressLine2
        End Get
        Set(value As String)
            _AddressLine2 = value
        End Set
    End Property
    Property AddressLine3 As String
        Get
            Return _AddressLine3
        End Get
        Set(value As String)
            _AddressLine3 = value
        End Set
    End Property
    Property AddressLine4 As String
        Get
            Return _AddressLine4
        End Get
        Set(value As String)
            _AddressLine4 = value
        End Set
    End Property
    Property InvoiceNumber As String
        Get
            Return _InvoiceNumber
        End Get
        Set(value As String)
            _InvoiceNumber = value
        End Set
    End Property
    Property SaleDate As Date?
        Get
            Return _SaleDate
        End Get
        Set(value As Date?)
            _SaleDate = value
        End Set
    End Property
    Property CustomersNumber As String
        Get
            Return _CustomersNumber
        End Get
        Set(value As String)
            _CustomersNumber = value
        End Set
    End Property
    ''' <summary>
    ''' When filled from an order's shipping method name, this value is cut to at most 20
    ''' characters.
    ''' </summary>
    Property ShipVia As String
        Get
            Return _ShipVia
        End Get
        Set(value As String)
            _ShipVia = value
        End Set
    End Property
    Property DeliveryStatus As String
        Get
            Return _DeliveryStatus
        End Get
        Set(value As String)
            _DeliveryStatus = value
        End Set
    End Property
    Property Description As String
        Get
            Return _Description
        End Get
        Set(value As String)
            _Description = value
        End Set
    End Property
    Property Job As String
        Get
            Return _Job
        End Get
        Set(value As String)
            _Job = value
        End Set
    End Property
    Property Comment As String
        Get
            Return _Comment
        End Get
        Set(value As String)
            _Comment = value
        End Set
    End Property
    Property Memo As String
        Get
            Return _Memo
        End Get
        Set(value As String)
            _Memo = value
        End Set
    End Property
    Property SalespersonLastName As String
        Get
            Return _SalespersonLastName
        End Get
        Set(value As String)
            _SalespersonLastName = value
        End Set
    End Property
    Property SalespersonFirstName As String
        Get
            Return _SalespersonFirstName
        End Get
        Set(value As String)
            _SalespersonFirstName = value
        End Set
    End Property
    Property ShippingDate As Date?
        Get
            Return _ShippingDate
        End Get
        Set(value As Date?)
            _ShippingDate = value
        End Set
    End Property
    Property TaxCode As String
        Get
            Return _TaxCode
        End Get
        Set(value As String)
            _TaxCode = value
        End Set
    End Property
    Property GSTAmount As Double?
        Get
            Return _GSTAmount
        End Get
        Set(value As Double?)
            _GSTAmount = value
        End Set
    End Property
    Property FreightAmount As String
        Get
            Return _FreightAmount
        End Get
        Set(value As String)
            _FreightAmount = value
        End Set
    End Property
    Property FreightTaxCode As String
        Get
            Return _FreightTaxCode
        End Get
        Set(value As String)
            _FreightTaxCode = value
        End Set
    End Property
    Property FreightGSTAmount As String
        Get
            Return _FreightGSTAmount
        End Get
        Set(value As String)
            _FreightGSTAmount = value
        End Set
    End Property
    Property SaleStatus As String
        Get
            Return _SaleStatus
        End Get
        Set(value As String)
            _SaleStatus = value
        End Set
    End Property
    Property CurrencyCode As String
        Get
            Return _CurrencyCode
        End Get
        Set(value As String)
            _CurrencyCode = value
        End Set
    End Property
    Property ExchangeRate As String
        Get
            Return _ExchangeRate
        End Get
        Set(value As String)
            _ExchangeRate = value
        End Set
    End Property
    Property PaymentIsDue As String
        Get
            Return _PaymentIsDue
        End Get
        Set(value As String)
            _PaymentIsDue = value
        End Set
    End Property
    Property DiscountDays As Integer?
        Get
            Return _DiscountDays
        End Get
        Set(value As Integer?)
            _DiscountDays = value
        End Set
    End Property
    Property BalanceDueDays As Integer?
        Get
            Return _BalanceDueDays
        End Get
        Set(value As Integer?)
            _BalanceDueDays = value
        End Set
    End Property
    Property PercentDiscount As String
        Get
            Return _PercentDiscount
        End Get
        Set(value As String)
            _PercentDiscount = value
        End Set
    End Property
    Property PercentMonthlyCharge As String
        Get
            Return _PercentMonthlyCharge
        End Get
        Set(value As String)
            _PercentMonthlyCharge = value
        End Set
    End Property
    ''' <summary>
    ''' Filled from the order's sale source, cut to at most 20 characters.
    ''' </summary>
    Property ReferralSource As String
        Get
            Return _ReferralSource
        End Get
        Set(value As String)
            _ReferralSource = value
        End Set
    End Property
    Property AmountPaid As Double?
        Get
            Return _AmountPaid
        End Get
        Set(value As Double?)
            _AmountPaid = value
        End Set
    End Property
    Property PaymentMethod As String
        Get
            Return _PaymentMethod
        End Get
        Set(value As String)
            _PaymentMethod = value
        End Set
    End Property
    Property PaymentNotes As String
        Get
            Return _PaymentNotes
        End Get
        Set(value As String)
            _PaymentNotes = value
        End Set
    End Property
    Property NameOnCard As String
        Get
            Return _NameOnCard
        End Get
        Set(value As String)
            _NameOnCard = value
        End Set
    End Property
    Property CardNumber As String
        Get
            Return _CardNumber
        End Get
        Set(value As String)
            _CardNumber = value
        End Set
    End Property
    Property ExpiryDate As String
        Get
            Return _ExpiryDate
        End Get
        Set(value As String)
            _ExpiryDate = value
        End Set
    End Property
    Property AuthorisationCode As String
        Get
            Return _AuthorisationCode
        End Get
        Set(value As String)
            _AuthorisationCode = value
        End Set
    End Property
    Property DrawerChequeNumber As String
        Get
            Return _DrawerChequeNumber
        End Get
        Set(value As String)
            _DrawerChequeNumber = value
        End Set
    End Property
    Property Inclusive As String
        Get
            Return _Inclusive
        End Get
        Set(value As String)
            _Inclusive = value
        End Set
    End Property
    Property Category As String
        Get
            Return _Category
        End Get
        Set(value As String)
            _Category = value
        End Set
    End Property
    Property Location As String
        Get
            Return _Location
        End Get
        Set(value As String)
            _Location = value
        End Set
    End Property
    Property CardID As String
        Get
            Return _CardID
        End Get
        Set(value As String)
            _CardID = value
        End Set
    End Property
    ''' <summary>
    ''' After LoadFromGESale runs, this is the resolved customer ID. It is Nothing, "" or "0" when
    ''' no customer could be found.
    ''' </summary>
    Property RecordID As String
        Get
            Return _RecordID
        End Get
        Set(value As String)
            _RecordID = value
        End Set
    End Property

    ''' <summary>
    ''' New SaleLine Constructor
    ''' </summary>
    ''' <param name="sInputTable"></param>
    ''' <param name="sRecordID"></param>
    ''' <param name="sOutputTable"></param>
    ''' <remarks>
    ''' Create a new SaleLine object for the input table.
    ''' By default the _INDEX_FIELD is set in the parent class MYOB_Table. For MYOB Sales
    ''' it is the SaleID which is used as the recordID by CYMELIA 
    ''' </remarks>
    Sub New(Optional sInputTable As String = "MYOB.Sales",
            Optional sRecordID As String = "SaleID",
            Optional sOutputTable As String = "Myob.Import_Item_Sales")

        ' The fourth base argument is passed as Nothing. The index field named by sRecordID
        ' becomes the default sort key in GetRecords.
        MyBase.New(sInputTable, sRecordID, sOutputTable, Nothing)
        ' Created here so that one lookup helper, with its cached customer values, serves every
        ' later call to LoadFromGESale on this instance.
        _customer_object = New RalleBex.Tables.CYMELIA_19.CustomerCard

    End Sub


    ''' <summary>
    ''' strCriteria is placed verbatim after the join, so it must be empty or a full clause such as
    ''' "WHERE ...". Ordering must likewise carry its own "ORDER BY".
    ''' </summary>
    Public Overrides Function GetRecords(Optional strCriteria As String = "",
                                         Optional Ordering As String = "",
                                         Optional MakeSafe As Boolean = True) As ADODB.Recordset
        'no case statement required as all DBs use the same command. different tables names are in
        'the table variables. note the Back Tick ` character is required to wrap the table name if
        'it is in the form of MYOB.Sales.
        Dim RS As ADODB.Recordset
        'sets ordering to order index
        If Ordering = "" Then Ordering = "ORDER BY " & SafeName(_INDEX_FIELD)
        ' The LEFT JOIN keeps sales that have no matching customer, and for those
        ' CardIdentification comes back null. _TRANSLATION_FIELDS follows CardIdentification
        ' directly, so it must start with a comma when it is not empty. For example, with the
        ' defaults and strCriteria "WHERE Sale.SaleID = 5", the query reads from MYOB.Sales AS
        ' Sale, joins MYOB.Customers, filters on SaleID 5 and sorts by the safe form of SaleID.
        Dim SQL As String = "SELECT Sale.*, Cust.CardIdentification " & _TRANSLATION_FIELDS & " FROM " & _INPUT_TABLE & " AS Sale LEFT JOIN MYOB.Customers AS Cust ON Sale.CardRecordID = Cust.CardRecordID " & strCriteria & " " & Ordering & ";"
        ' The recordset comes back open to the caller, who is then responsible for it.
        RS = GetRecordset(SQL)
        Return RS
    End Function


    ''' <summary>
    ''' A function to load values into the Sale Table from the GESale object from the eOrder/Invoice queue array
    ''' </summary>
    ''' <param name="oWebsiteOrder">a reference to the GESale object containing the data</param>
    ''' <param name="ConnectedAccountingSystem">a reference to the entered Accounting System instance for Tax Rate lookup errors</param>
    ''' <param name="oParams">a reference to the Parameters class cntaining the user defined import settings</param>
    ''' <param name="_logErrors">a reference to the error logging class</param>
    ''' <returns></returns>
    ''' <remarks>call this function as the records are imported as e-invoices</remarks>
    Public Function LoadFromGESale(ByRef oWebsiteOrder As GESale,
                                   ByRef ConnectedAccountingSystem As GEAccountingSystem,
                                   ByRef oParams As GESaleParams,
                                   ByRef _logErrors As clsErrorLogging) As Boolean
        ' Alias for the order's shipping address, taken after its lines have been rearranged by
        ' setMYOBAddressLines.
        Dim MYOBAddress As GEAddress
        ' Local copy of the freight-as-item setting, so an unset parameter counts as False.
        Dim FreightAsItem As Boolean = False

        ' Every exception raised below is wrapped in one "Unable to load Sale from GESale"
        ' exception with the original kept as the inner one. A customer that cannot be found
        ' returns False instead.
        Try
            With oWebsiteOrder
                ' Each copy below runs only when the source value exists, so fields the order
                ' leaves empty keep whatever this object already held.
                If Not IsNothing(.document_number) Then _InvoiceNumber = .document_number

                If Not IsNothing(.cust_po_number) Then
                    _CustomersNumber = .cust_po_number
                Else
                    .cust_po_number = Nothing
                End If

                ' Sale date and status are copied even when Nothing, so an empty order value
                ' clears them.
                _SaleDate = .sale_date
                _SaleStatus = .sale_status

                ' When ImportTaxInclusive is unset, Inclusive is left as it was.
                If Not IsNothing(oParams.ImportTaxInclusive) Then
                    If oParams.ImportTaxInclusive Then
                        _Inclusive = "Y"
                    Else
                        _Inclusive = ""
                    End If
                End If
                If Not IsNothing(.dispatch_date) Then
                    _ShippingDate = .dispatch_date
                Else
                    .dispatch_date = Nothing
                End If

                ' Customer resolution tries external ID, then entity number, then customer email,
                ' then billing email. The first non-empty key that yields an ID wins.
                If Not IsNothing(.customer_entity) Then
                    ' Nothing is turned into "" so that clearing a failed key below and comparing
                    ' against "" treat missing and empty keys alike. This changes the caller's
                    ' order object.
                    If IsNothing(.customer_entity.external_id) Then .customer_entity.external_id = ""
                    If IsNothing(.customer_entity.entity_number) Then .customer_entity.entity_number = ""
                    If IsNothing(.customer_entity.customer_email) Then .customer_entity.customer_email = ""
                    If IsNothing(.customer_entity.billing_email) Then .customer_entity.billing_email = ""
                    ' The helper must share this sale's database connection and receive the cached
                    ' ID and email values before any lookup runs.
                    _customer_object._ConnectedDatabase = _ConnectedDatabase
                    _customer_object.CustIDValues = oParams.CustIDValues
                    _customer_object.setCustIDValues(oParams.CustIDValues)
                    _customer_object.CustEmailValues = oParams.CustEmailValues
                    _customer_object.setCustEmailValues(oParams.CustEmailValues)

' Retry point. When a lookup by entity number or customer email fails, that key is blanked and
' control jumps back here, so Select Case True falls through to the next non-empty key.
Throwaway:
                    Select Case True
                        ' An external ID is trusted as the record ID without a database lookup,
                        ' but "0" is treated as no ID.
                        Case .customer_entity.external_id <> "" And .customer_entity.external_id <> "0"
                            RecordID = .customer_entity.external_id
                        Case .customer_entity.entity_number <> ""
                            ' For example, with external_id "0" and entity_number "C100" unknown,
                            ' the lookup gives "" or "0", so entity_number is blanked, RecordID is
                            ' reset and the loop moves on to customer_email.
                            RecordID = _customer_object.GetRecordID(0,, .customer_entity.entity_number)
                            If RecordID = "" Or RecordID = "0" Then
                                .customer_entity.entity_number = ""
                                RecordID = Nothing
                                GoTo Throwaway
                            End If
                        Case .customer_entity.customer_email <> ""
                            RecordID = _customer_object.GetRecordIDFromEmail(.customer_entity.customer_email)
                            If RecordID = "" Or RecordID = "0" Then
                                .customer_entity.customer_email = ""
                                RecordID = Nothing
                                GoTo Throwaway
                            End If
                        Case .customer_entity.billing_email <> ""
                            ' Billing email is the last key, so its result is not retried. A
                            ' failure here is caught by the checks that follow.
                            RecordID = _customer_object.GetRecordIDFromEmail(.customer_entity.billing_email)
                    End Select
                End If
                ' The helper's possibly updated caches are copied back into the ByRef parameters,
                ' so the next call hands them to the helper again at the setup above. This runs
                ' even when there was no customer entity.
                oParams.CustIDValues = _customer_object.getCustIDValues
                oParams.CustEmailValues = _customer_object.getCustEmailValues
                ' Nothing means no key produced an ID, or there was no customer entity at all. In
                ' that case RecordID keeps the value it had before this call.
                If IsNothing(RecordID) Then
                    _logErrors.AddGenericError(Nothing,
                                                       Me.GetType().Name,
                                                       System.Reflection.MethodBase.GetCurrentMethod().Name,
                                                       ErrorSeverity.MinorError,
                                                       "Unable to find the customer record for sale ",
                                                       "Order ID: " & oWebsiteOrder.internal_id & If(IsNothing(.customer_entity), "", ", Cust ID: " & .customer_entity.internal_id))
                    Return False
                End If
                ' A lookup can also return "" or "0" for "not found". Both are logged as a minor
                ' error and end the load with False instead of throwing.
                If RecordID = "" Or RecordID = "0" Then
                    _logErrors.AddGenericError(Nothing,
                                                       Me.GetType().Name,
                                                       System.Reflection.MethodBase.GetCurrentMethod().Name,
                                                       ErrorSeverity.MinorError,
                                                       "Unable to find the customer record for sale",
                                                       "Order ID: " & oWebsiteOrder.internal_id & ", Cust ID: " & .customer_entity.internal_id)
                    Return False
                End If

                ' setMYOBAddressLines runs first so the four address lines read below are in their
                ' rearranged form. Each line is copied only when present.
                If Not IsNothing(.shipping_address) Then
                    'ship to name is not set in MYOB data
                    'loads the address from the orders addresses if there is one and give the object the MYOB version
                    'of address lines into addressline1 and 2
                    .setMYOBAddressLines(.shipping_address, oParams)

                    'and load the MYOB address parts
                    'now update the shipping address lines to the MYOB record
                    MYOBAddress = .shipping_address
                    If Not IsNothing(MYOBAddress.address_line_1) Then
                        _AddressLine1 = MYOBAddress.address_line_1
                    Else
                        MYOBAddress.address_line_1 = Nothing
                    End If
                    If Not IsNothing(MYOBAddress.address_line_2) Then
                        _AddressLine2 = MYOBAddress.address_line_2
                    Else
                        MYOBAddress.address_line_2 = Nothing
                    End If
                    If Not IsNothing(MYOBAddress.address_line_3) Then
                        _AddressLine3 = MYOBAddress.address_line_3
                    Else
                        MYOBAddress.address_line_3 = Nothing
                    End If
                    If Not IsNothing(MYOBAddress.address_line_4) Then
                        _AddressLine4 = MYOBAddress.address_line_4
                    Else
                        MYOBAddress.address_line_4 = Nothing
                    End If
                End If

                ' An empty or blank memo falls back to "Website Sale; " followed by the customer's
                ' card name. A non-blank memo is stored trimmed.
                If IsNothing(.sale_memo) Then .sale_memo = ""
                If .sale_memo.Trim.Length > 0 Then
                    _Memo = .sale_memo.Trim
                Else
                    _Memo = "Website Sale; " & ModTransfer.GetCardName(.customer_entity.company_name, .customer_entity.first_name, .customer_entity.last_name)
                End If
                If Not IsNothing(.salesperson_first_name) Then _SalespersonFirstName = .salesperson_first_name
                If Not IsNothing(.salesperson_last_name) Then _SalespersonLastName = .salesperson_last_name
                ' The salesperson is looked up from the customer's record only when a first name
                ' was supplied but is blank. A first name that is Nothing skips the lookup.
                If Not IsNothing(_SalespersonFirstName) Then
                    If _SalespersonFirstName.Trim = "" Then
                        Dim sp As modMYOBFunctions.GESalesPerson = modMYOBFunctions.getSalesperson(RecordID, _ConnectedDatabase)
                        _SalespersonFirstName = sp.FirstName
                        _SalespersonLastName = sp.LastName
                    End If
                End If
                If Not IsNothing(.printing_status) Then _DeliveryStatus = .printing_status
                ' Term values are copied one by one, so an order that sets only some of them
                ' leaves the others unchanged.
                If Not IsNothing(.sale_terms) Then
                    If Not IsNothing(.sale_terms.balance_due_days) Then
                        _BalanceDueDays = .sale_terms.balance_due_days
                    End If
                    If Not IsNothing(.sale_terms.discount_days) Then _DiscountDays = .sale_terms.discount_days
                    If Not IsNothing(.sale_terms.discount_percentage) Then _PercentDiscount = .sale_terms.discount_percentage
                End If

                ' Only a lookup result of "-1" lets the order's shipping method name, cut to 20
                ' characters, be used. Any other result clears ShipVia to "".
                _ShipVia = getShipVia(RecordID, _ConnectedDatabase)
                If _ShipVia = "-1" Then
                    If Not IsNothing(.shipping_method_name) Then
                        _ShipVia = Left(.shipping_method_name, 20)
                    End If
                Else
                    _ShipVia = ""
                End If
                If Not IsNothing(oParams.FreightAsItem) Then
                    If oParams.FreightAsItem Then FreightAsItem = True
                End If

                ' Left returns the whole string when it is shorter than 20 characters.
                If Not IsNothing(.sale_source) Then _ReferralSource = Left(.sale_source, 20)
                If Not IsNothing(.payment) Then
                    With .payment
                        ' With Always, the amount and method are copied as given. With
                        ' WebPaymentMethod, they are copied only when the method's name or
                        ' description appears in PaymentMethods, and the amount is rounded to two
                        ' places, so 19.999 becomes 20. Any other option imports no payment.
                        Select Case oParams.ImportPayments
                            Case RalleBex.ImportPaymentOptions.Always

                                If Not IsNothing(.payment_amount) Then _AmountPaid = .payment_amount
                                If Not IsNothing(.payment_method_name) Then _PaymentMethod = .payment_method_name

                            Case RalleBex.ImportPaymentOptions.WebPaymentMethod
                                If oParams.PaymentMethods.Contains(.payment_method_name) Or oParams.PaymentMethods.Contains(.payment_method_description) Then
                                    If Not IsNothing(.payment_amount) Then _AmountPaid = Math.Round(Val(.payment_amount), 2)
                                    If Not IsNothing(.payment_method_name) Then _PaymentMethod = .payment_method_name
                                End If
                        End Select
                    End With
                End If
                If Not IsNothing(.sale_comment) Then _Comment = .sale_comment

                If Not IsNothing(.category_name) Then _Category = .category_name

                ' The sale's job number is also pushed onto every item line, so lines share the
                ' header's job.
                If Not IsNothing(.job_number) Then
                    _Job = .job_number
                    For i = 0 To .item_list.Count - 1
                        .item_list.Item(i).job = _Job
                    Next
                End If
                If Not IsNothing(.printing_status) Then _DeliveryStatus = .printing_status

                ' sort the items on the invoice as requested by the user.
                Select Case oParams.ReorderInvoiceLines
                    Case InvoiceLineOrder.ItemCode
                        .item_list = .item_list.OrderBy(Function(x) x.sku).ToList
                    Case InvoiceLineOrder.AmountAscending
                        .item_list = .item_list.OrderBy(Function(x) x.tax_exclusive_total).ToList
                    Case InvoiceLineOrder.Description
                        .item_list = .item_list.OrderBy(Function(x) x.item_description).ToList
                End Select
                If Not IsNothing(.freight_tax_code) Then
                    _FreightTaxCode = .freight_tax_code
                Else
                    ' With no freight tax code given, one is inferred from the ratio of inclusive
                    ' to exclusive freight. For example, 11 / 10 = 1.1, and after subtracting 1
                    ' and rounding to three places, 0.1 is passed to the rate lookup. A blank
                    ' result falls back to the customer tax code.
                    _FreightTaxCode = ConnectedAccountingSystem.GetTaxRateByValue(Math.Round(Val(.freight_inclusive_amount / .freight_exclusive_amount) - 1, 3), oParams)
                    If _FreightTaxCode = "" Then
                        _FreightTaxCode = oParams.CustomerTaxCode
                    End If
                    ' The resolved code is written back to the order, so later steps that read the
                    ' order see it too.
                    .freight_tax_code = _FreightTaxCode
                End If

                ' Freight goes either into the header freight fields or onto an item line, never
                ' both. When it becomes an item, FreightAmount and FreightGSTAmount are left unset
                ' here.
                If Not FreightAsItem Then
                    If Not IsNothing(.freight_exclusive_amount) Then
                        _FreightAmount = .freight_exclusive_amount
                    End If
                    If Not IsNothing(.freight_tax_amount) Then
                        _FreightGSTAmount = .freight_tax_amount
                    End If
                Else
                    If Not oWebsiteOrder.AddFreightAsItem(oParams) Then Throw New Exception("Unable to create Freight Item line from GESale")
                End If

                'coupons are added as tax exclusive item lines
                If Not IsNothing(oWebsiteOrder.Coupon) Then
                    ' A coupon is added as a line only when its discount is positive, and it needs
                    ' a non-blank CouponItem setting, otherwise the load throws.
                    If oWebsiteOrder.Coupon.DiscountAmount > 0 Then
                        If oParams.CouponItem.Trim.Length = 0 Then Throw New Exception("Unable to create Coupon Item line as no Coupon Item has been set")
                        If Not oWebsiteOrder.AddCouponAsItem(oParams) Then Throw New Exception("Unable to create Coupon Item line from GESale")
                    End If
                End If

                ' A fee line is added when either fee amount is present, and the load throws if
                ' FeeItem is blank or the line cannot be added.
                If (Not IsNothing(.fee_inclusive_amount)) Or (Not IsNothing(.fee_exclusive_amount)) Then
                    'oParams.FeeItem is validated in XMLSettings so is not required here, just to catch an exception in case code in Ordering changes
                    If oParams.FeeItem.Trim.Length = 0 Then Throw New Exception("Unable to create Fee Item line as no Fee Item has been set")
                    If Not oWebsiteOrder.AddFeeItem(oParams) Then Throw New Exception("Unable to create Fee Item line from GESale")
                End If

                ' The currency is set only when the parameter is not blank, and it is stored as
                ' given, untrimmed.
                If oParams.CurrencyCode.Trim.Length > 0 Then
                    _CurrencyCode = oParams.CurrencyCode
                End If

            End With
            ' True means the header was filled. The item lines are then loaded one by one through
            ' LoadFromGESaleItem.
            Return True
        Catch ex As Exception
            Throw New Exception("Unable to load Sale from GESale", ex)
        End Try

    End Function


    ''' <summary>
    ''' A function to load values into the invoice Item Table from the GESaleItem object from the eOrder/Invoice queue array
    ''' </summary>
    ''' <param name="oWebsiteOrderItem">a reference to the GESaleItem object containing the data</param>
    ''' <param name="ConnectedAccountingSystem">a reference to the entered Accounting System instance for Tax Rate lookup errors</param>
    ''' <param name="oParams">a reference to the Parameters class cntaining the user defined import settings</param>
    ''' <returns></returns>
    ''' <remarks>
    ''' call this function as the item lines are created by imported sales. Second part of the load of the GESale
    ''' object set into the GESaleItemClass.
    ''' </remarks>
    Public Overridable Function LoadFromGESaleItem(oWebsiteOrderItem As GESaleItem, ByRef ConnectedAccountingSystem As GEAccountingSystem, ByRef oParams As GESaleParams) As Boolean
        ' Only the tax code, tax amount and bin location are copied, each only when present. Every
        ' other field keeps its header value, and derived classes can override this to copy more.
        Try
            With oWebsiteOrderItem
                If Not IsNothing(.tax_code) Then _TaxCode = .tax_code
                If Not IsNothing(.tax_amount) Then _GSTAmount = .tax_amount
                If Not IsNothing(.item_bin_location_name) Then _Location = .item_bin_location_name
            End With
            Return True
        Catch ex As Exception
            ' Failures are wrapped the same way as in LoadFromGESale, keeping the original
            ' exception as the inner one.
            Throw New Exception("Unable to load SaleItem from GESaleItem", ex)
        End Try

    End Function

End Class
End Namespace
