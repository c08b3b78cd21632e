' Defines the shared contract and lookup logic for adapters to an accounting system, and
' subclasses complete it by supplying the MustOverride reads and writes. The base class keeps
' caches of tax rates, price levels, cards by number and by email, and web categories. Its lookups
' fill these caches through the protected loaders when they are first needed. The main path runs
' from LoadSaleDefaults through getAccountingCardInternalID, which picks the card for a sale
' according to the cash-customer option. That lookup can call GenerateCashCustomer, which writes a
' new card and then re-enters the lookup once.
Imports System.Drawing

Namespace Tables.GenericEntites
Public MustInherit Class GEAccountingSystem

    Public Enum AccountingSystemType
        Unknown
        AccountrightClassic
        AccountrightBrivodex
        Netsuite
        Xero
        ' The other names the program gives the two MYOB systems.
        MYOB19 = AccountrightClassic
        MYOB_19 = AccountrightClassic
        MYOBClassic = AccountrightClassic
        MYOB = AccountrightClassic
        Legacy = AccountrightClassic
        MYOBBrivodex = AccountrightBrivodex
        Brivodex = AccountrightBrivodex
        MYOB_ASIA = AccountrightBrivodex
    End Enum

    ''' <summary>
    ''' Chooses how getAccountingCardInternalID maps a sale to a card. NEVER uses only the
    ''' customer's own card and ALWAYS uses the card named by CashCustomerID. CASH_SALES uses that
    ''' cash card for guests only, NOT_IN_MYOB uses it when the customer's own card is missing, and
    ''' GENERATE creates a per-order card for guests.
    ''' </summary>
    Public Enum CashCustomerOption
        CASH_CUST_OPT_NEVER
        CASH_CUST_OPT_ALWAYS
        CASH_CUST_OPT_CASH_SALES
        CASH_CUST_OPT_NOT_IN_MYOB
        CASH_CUST_OPT_GENERATE
    End Enum

    Public Class SalesPerson
        Public ID As String
        Public LastName As String
        Public FirstName As String
    End Class

    Protected _AccountingSystemID As AccountingSystemType
    Protected _AccountingName As String
    ''' <summary>
    ''' Maps a tax code to its rate in percent. GetTaxRateByValue compares entries with the
    ''' fractional rate times 100, so 10% must be stored as 10.
    ''' </summary>
    Protected _TaxCodeList As Dictionary(Of String, Double)
    ''' <summary>
    ''' Cards keyed by card number, the same value getAccountingCardInternalID builds as sCardID.
    ''' That lookup treats an empty dictionary as a failed full load and falls back to loading
    ''' single cards.
    ''' </summary>
    Protected _CardIDList As Dictionary(Of String, GECustomerEntity)
    ''' <summary>
    ''' Cards keyed by exact email address, read only when MatchEmail is set; an empty dictionary is
    ''' handled the same way as an empty card list.
    ''' </summary>
    Protected _CardEmailList As Dictionary(Of String, GECustomerEntity)
    Protected _SalesPersonIDList As Dictionary(Of String, SalesPerson)
    Protected _Logo As Image

    Public _ConnectedDatabase As clsDatabase
    Public _LogErrors As New clsErrorLogging

    ''' <summary>
    ''' Maps category ID to name for GetCategoryIDByName, which returns 0 while this is Nothing.
    ''' </summary>
    Public _web_categories As Dictionary(Of Integer, String)

    Public ReadOnly Property AccountingName As String
        Get
            Return _AccountingName
        End Get
    End Property

    Public ReadOnly Property AccountingSystemID As AccountingSystemType
        Get
            Return _AccountingSystemID
        End Get
    End Property

    Public Overridable ReadOnly Property Logo As Image
        Get
            Return _Logo
        End Get
    End Property

    Public MustOverride Function GetCustomer(oParams As GECustomerParams) As GECustomerEntity
    Public MustOverride Function GetCustomers(oParams As GECustomerParams) As List(Of GECustomerEntity)

    Public MustOverride Function PutCustomer(NewCustomer As GECustomerEntity) As Boolean

    Public MustOverride Function GetDepartment(oParams As GEDepartmentParams) As GEDepartment
    Public MustOverride Function GetDepartments(oParams As GEParams) As List(Of GEDepartment)

    Public MustOverride Function GetItem(oParams As GEItemParams) As GEItem
    Public MustOverride Function GetItems(oParams As GEItemParams) As List(Of GEItem)
    Public MustOverride Function GetItemCriteria(iCategoryListID As Integer, iParentSkuFieldID As Integer, dLastSyncDate As Date?) As List(Of String)
    Public MustOverride Function GetSurchargeCriteria() As List(Of String)


    Public MustOverride Function PutItem(NewItem As GEItem) As Boolean

    Public MustOverride Function GetManufacturer(oParams As GEManufacturerParams) As GEManufacturer
    Public MustOverride Function GetManufacturers(oParams As GEManufacturerParams) As List(Of GEManufacturer)

    Public MustOverride Function GetPayments(oParams As GEPaymentParams) As List(Of GEPayment)

    Public MustOverride Function GetSale(oParams As GESaleParams) As GESale
    Public MustOverride Function GetSales(oParams As GESaleParams) As List(Of GESale)

    Public MustOverride Function GetTaxCodes(oParams As GETaxParams) As List(Of GETax)

    Public MustOverride Function PutSale(oWebsiteOrder As GESale, oParams As GESaleParams) As Boolean

    Public MustOverride Function setPricingLevels(oParams As GEParams) As Boolean
    Public MustOverride Function setCardExternalID(sInternalID As String, sExternalID As String) As Boolean

    Public MustOverride Function getItemPhoto(ByRef clItem As GEItem) As Boolean

    Public MustOverride Function getSalesperson(sSalesPersonID As String, clCustomerEntity As GECustomerEntity) As SalesPerson


    Public MustOverride Function getShipVia(sShipVia As String, clCustomerEntity As GECustomerEntity, oParams As GEParams) As String

    Public MustOverride Function getDeliveryStatus(sValue As String, clCustomerEntity As GECustomerEntity, oParams As GEParams) As String

    Public MustOverride Function getAccountingSalesCriteria(dEarliestDate As Date) As List(Of String)


    ''' <summary>
    ''' Reverse lookup on the price level map, which is loaded on first use. The name must match
    ''' exactly, including case, and the first key with that name is returned. The result is "" when
    ''' there is no match or when loading fails and leaves the map unset, because the resulting
    ''' error is caught.
    ''' </summary>
    Public Overridable Function GetPriceLevelIDByName(sName As String, oParams As GEItemParams) As String
        Try
            If IsNothing(_PriceLevelMap) Then
                LoadPriceLevels(oParams)
            End If
            If _PriceLevelMap.ContainsValue(sName) Then
                For Each MapItem In _PriceLevelMap.Keys
                    If _PriceLevelMap.Item(MapItem) = sName Then
                        Return MapItem
                    End If
                Next
            End If

        Catch ex As Exception
            Return ""
        End Try

        Return ""
    End Function

    ''' <summary>
    ''' Direct lookup by ID on the same lazily loaded map, giving "" when the ID is absent or on any
    ''' error.
    ''' </summary>
    Public Overridable Function GetPriceLevelNameByID(sID As String, oParams As GEItemParams) As String
        Try
            If IsNothing(_PriceLevelMap) Then
                LoadPriceLevels(oParams)
            End If
            If _PriceLevelMap.ContainsKey(sID) Then
                Return _PriceLevelMap.Item(sID)
            End If

        Catch ex As Exception
            Return ""
        End Try

        Return ""
    End Function

    ''' <summary>
    ''' Resolves the accounting card for the sale and fills in a default payment amount. Errors are
    ''' logged and give False.
    ''' </summary>
    Public Overridable Function LoadSaleDefaults(ByRef clWebsiteSale As GESale, ByRef oParams As GESaleParams, clValraliaOptions As RalleBex.RegOptions.clsApplicationOptions) As Boolean
        Try
            With clWebsiteSale
                ' OrderID is set only while the card is looked up, so GenerateCashCustomer can
                ' name a cash card after this order; it is cleared again before the payment step.
                oParams.OrderID = .internal_id

                'If there is no customer ID or customer number then it is a guest
                Dim bIsGuest As Boolean = False
                If IsNothing(.customer_entity.internal_id) And IsNothing(.customer_entity.entity_number) Then
                    bIsGuest = True
                ' A customer is also a guest when the internal ID is blank or "0", even if a card
                ' number is present. Only guests can receive a cash card under CASH_SALES or under
                ' GENERATE in the option switch.
                ElseIf .customer_entity.internal_id = "" Or .customer_entity.internal_id = "0" Then
                    bIsGuest = True
                End If

                .customer_entity.external_id = getAccountingCardInternalID(.customer_entity, bIsGuest, oParams)
                oParams.OrderID = Nothing
            End With

            ' A payment object is created when missing, so the code below can set its fields and
            ' callers can rely on it after a True result.
            If IsNothing(clWebsiteSale.payment) Then
                clWebsiteSale.payment = New GEPayment
            End If

            ' When ImportPayments is Nothing or has any other value, the payment amount stays as
            ' it arrived.
            If Not IsNothing(oParams.ImportPayments) Then
                Select Case oParams.ImportPayments
                    ' The amount is filled only when none is set, so an amount that came with the
                    ' order is kept.
                    Case ImportPaymentOptions.Always 'always
                        If IsNothing(clWebsiteSale.payment.payment_amount) Then
                            clWebsiteSale.payment.payment_amount = clWebsiteSale.sale_inclusive_total
                        End If
                    Case ImportPaymentOptions.WebPaymentMethod 'valralia compatible
                        ' The method name and then the description are checked for an exact,
                        ' case-sensitive entry in PaymentMethods. Either match fills an amount
                        ' that is still unset.
                        If Not IsNothing(clWebsiteSale.payment.payment_method_name) AndAlso Not IsNothing(oParams.PaymentMethods) AndAlso oParams.PaymentMethods.IndexOf(clWebsiteSale.payment.payment_method_name) >= 0 Then
                            If IsNothing(clWebsiteSale.payment.payment_amount) Then
                                clWebsiteSale.payment.payment_amount = clWebsiteSale.sale_inclusive_total
                            End If
                        End If
                        If Not IsNothing(clWebsiteSale.payment.payment_method_description) AndAlso Not IsNothing(oParams.PaymentMethods) AndAlso oParams.PaymentMethods.IndexOf(clWebsiteSale.payment.payment_method_description) >= 0 Then
                            If IsNothing(clWebsiteSale.payment.payment_amount) Then
                                clWebsiteSale.payment.payment_amount = clWebsiteSale.sale_inclusive_total
                            End If
                        End If
                End Select
            End If


        Catch ex As Exception
            _LogErrors.AddGenericError(ex, Me.GetType.Name, Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Unhandled Error", "")
            Return False
        End Try

        Return True
    End Function

    Public Overridable Function GetCategoryIDByName(sName As String) As Integer
        Try
            ' ContainsValue is an exact, case-sensitive test, so a name is found only if it is
            ' stored with that spelling and case. The loop then returns the first key whose name
            ' matches ignoring case, and the method returns 0 when nothing matches or the map is
            ' Nothing.
            If _web_categories.ContainsValue(sName) Then
                For Each clItem In _web_categories
                    If clItem.Value.ToUpper = sName.ToUpper Then
                        Return clItem.Key
                    End If
                Next
            End If
            Return 0
        Catch ex As Exception
            Return 0
        End Try
    End Function

    Public Overridable Function GetTaxRateByValue(dblRate As Double, oParams As GESaleParams) As String
        Try
            ' Rates are fractions such as 0.1. A negative rate selects the customer's tax code and
            ' a zero rate selects the export code, without loading the code list.
            If dblRate < 0 Then
                Return oParams.CustomerTaxCode
            ElseIf dblRate = 0 Then
                Return oParams.ExportTaxCode
            End If

            If IsNothing(_TaxCodeList) Then
                If Not LoadTaxRates(oParams) Then
                    Return ""
                End If
            End If
            ' Example: 0.0999 rounds to 0.1, which becomes 10 and matches a code stored as 10. The
            ' customer's own tax code wins when its rate matches; otherwise the first code with
            ' that rate in dictionary order is used.
            dblRate = Math.Round(dblRate, 2)
            For Each item In _TaxCodeList
                If item.Value = Math.Round(dblRate * 100, 2) And item.Key = oParams.CustomerTaxCode Then
                    Return item.Key
                End If
            Next
            For Each item In _TaxCodeList
                If item.Value = Math.Round(dblRate * 100, 2) Then
                    Return item.Key
                End If
            Next

            'Unable to match so find nearest
            For Each item In _TaxCodeList
                ' This takes the first code within 2 percentage points, not necessarily the
                ' closest. Example: a rate of 0.09 has no code at 9, so a code at 10 is returned
                ' because the difference of 1 is under 2.
                If Math.Abs(item.Value - (dblRate * 100)) < 2 Then
                    Return item.Key
                End If
            Next

            Return ""
        Catch ex As Exception
            Return ""
        End Try
    End Function

    Public Overridable Function getAccountingCardInternalID(clCustomer As GECustomerEntity, bIsGuest As Boolean, oParams As GESaleParams) As String
        Try
            Dim sCardName As String

            ' Defaulting ForceRefresh to False lets the Or test below evaluate it.
            If IsNothing(oParams.ForceRefresh) Then
                oParams.ForceRefresh = False
            End If

            'If we have an external ID then we don't need to search for it
            If Not IsNothing(clCustomer.external_id) Then
                If clCustomer.external_id.Trim = "0" Then
                    clCustomer.external_id = ""
                End If
                If clCustomer.external_id.Trim <> "" Then
                    Return CStr(clCustomer.external_id)
                End If
            End If

            ' The full list is reloaded when a refresh is forced or no list exists yet.
            ' GenerateCashCustomer forces a refresh so that a card it has just written appears in
            ' the reloaded list.
            If oParams.ForceRefresh Or IsNothing(_CardIDList) Then
                LoadCardList(New List(Of String) From {"DisplayID ne ''"})
            End If


            'Quick function to work out which ID to use for a cash customer
            Dim sReturnID As String = ""
            Dim sHeader As String = CStr(oParams.Header)
            Dim sCardID As String = clCustomer.entity_number
            Dim iCashCustomerOption As CashCustomerOption = CashCustomerOption.CASH_CUST_OPT_NEVER
            If Not IsNothing(oParams.CashCustomer) Then
                iCashCustomerOption = oParams.CashCustomer
            End If
            Dim sCashCustomerID As String = ""
            If Not IsNothing(oParams.CashCustomerID) Then
                sCashCustomerID = oParams.CashCustomerID
            End If

            Try
                ' When the card number is Nothing or empty, it is built from the header and the
                ' zero-padded internal ID to a total of 8 characters. Example: header "WEB" with
                ' internal ID 42 gives "000000042", and Right with length 5 gives "00042", so the
                ' result is "WEB00042". A header longer than 8 makes Right fail, and sCardID then
                ' stays empty.
                If sCardID = "" Then
                    sCardID = sHeader & Right("0000000" & clCustomer.internal_id, 8 - Len(sHeader))
                End If
            Catch ex As Exception
            End Try

            ' An empty cached list marks a failed full load. The card is fetched on its own, the
            ' cache is reset to a new empty dictionary, and a card that is found returns its
            ' internal ID at once. If it is not found, every key check below misses.
            If _CardIDList.Count = 0 Then
                Dim clCustomerEntity = LoadSingleCard(sCardID)

                _CardIDList = New Dictionary(Of String, GECustomerEntity)
                If Not IsNothing(clCustomerEntity) Then
                    Return clCustomerEntity.internal_id
                End If
            End If

            Select Case iCashCustomerOption
                Case CashCustomerOption.CASH_CUST_OPT_ALWAYS
                    ' Item is read without a ContainsKey check, so a CashCustomerID missing from
                    ' the list raises an error, which is logged and gives an empty result.
                    sReturnID = _CardIDList.Item(sCashCustomerID).internal_id

                Case CashCustomerOption.CASH_CUST_OPT_CASH_SALES
                    If bIsGuest Then
                        If _CardIDList.ContainsKey(sCashCustomerID) Then
                            sReturnID = _CardIDList.Item(sCashCustomerID).internal_id
                        End If
                        If sReturnID = "" Then
                            ' A guest with no cash card on file gets "-1", since the integer is
                            ' converted to a string. That value is not empty, so it is returned as
                            ' the ID.
                            sReturnID = -1
                        End If
                    Else
                        If _CardIDList.ContainsKey(sCardID) Then
                            sReturnID = _CardIDList.Item(sCardID).internal_id
                        End If
                    End If

                Case CashCustomerOption.CASH_CUST_OPT_NEVER
                    If _CardIDList.ContainsKey(sCardID) Then
                        sReturnID = _CardIDList.Item(sCardID).internal_id
                    End If

                Case CashCustomerOption.CASH_CUST_OPT_NOT_IN_MYOB
                    If _CardIDList.ContainsKey(sCardID) Then
                        sReturnID = _CardIDList.Item(sCardID).internal_id
                    End If
                    If sReturnID = "" Then
                        If _CardIDList.ContainsKey(sCashCustomerID) Then
                            sReturnID = _CardIDList.Item(sCashCustomerID).internal_id
                        End If
                    End If

                Case CashCustomerOption.CASH_CUST_OPT_GENERATE
                    If bIsGuest Then
                        sReturnID = GenerateCashCustomer(clCustomer, oParams)
                    Else
                        If _CardIDList.ContainsKey(sCardID) Then
                            sReturnID = _CardIDList(sCardID).internal_id
                        End If
                    End If

            End Select

            If sReturnID <> "" Then
                Return sReturnID
            End If

            'Not found by CardID have a load around with MatchEmail
            If oParams.MatchEmail Then
                sCardName = ""
                ' customer_email wins whenever it is not Nothing, even when it is blank. In that
                ' case billing_email is never tried and no email match runs.
                If Not IsNothing(clCustomer.customer_email) Then
                    sCardName = clCustomer.customer_email
                ElseIf Not IsNothing(clCustomer.billing_email) Then
                    sCardName = clCustomer.billing_email
                End If
                If sCardName.Trim <> "" Then
                    ' An empty email dictionary follows the same single-load-and-reset pattern as
                    ' the card list above.
                    If _CardEmailList.Count = 0 Then
                        Dim clCustomerEntity = LoadSingleCardByEmail(sCardName)

                        _CardEmailList = New Dictionary(Of String, GECustomerEntity)
                        If Not IsNothing(clCustomerEntity) Then
                            Return clCustomerEntity.internal_id
                        End If
                    Else
                        If _CardEmailList.ContainsKey(sCardName) Then
                            sReturnID = _CardEmailList.Item(sCardName).internal_id
                        End If
                    End If

                End If
            End If

            If sReturnID <> "" Then
                Return sReturnID
            End If

            'Still cant find it and we have never loaded the list so must have failed on the call then create guest customer
            If _CardIDList.Count = 0 Then
                If iCashCustomerOption = CashCustomerOption.CASH_CUST_OPT_GENERATE Then
                    sReturnID = GenerateCashCustomer(clCustomer, oParams)
                End If
            End If
            Return sReturnID

        Catch ex As Exception
            ' Any error is logged and the method falls through to return "".
            _LogErrors.AddGenericError(ex, Me.GetType.Name, Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Unhandled Error", "")
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' Checks the cached list first and otherwise fetches the single card, which is returned but
    ''' not added to the cache. Any error, such as the list never having been created, gives
    ''' Nothing.
    ''' </summary>
    Public Function LoadCardID(sIdentification As String) As GECustomerEntity
        Try
            If _CardIDList.ContainsKey(sIdentification) Then
                Return _CardIDList.Item(sIdentification)
            End If

            Return LoadSingleCard(sIdentification)
        Catch
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' These loaders fill the caches above. Callers here ignore the result of LoadPriceLevels and
    ''' test the map afterwards, and they treat False from LoadTaxRates as no match. They also read
    ''' _CardIDList right after LoadCardList without checking its result.
    ''' </summary>
    Protected MustOverride Function LoadPriceLevels(oParams As GEParams) As Boolean
    Protected MustOverride Function LoadTaxRates(oParams As GESaleParams) As Boolean
    Protected MustOverride Function LoadSalesPersonIDList() As Boolean

    Protected MustOverride Function LoadCardList(Optional sCriteria As List(Of String) = Nothing) As Boolean
    Protected MustOverride Function LoadSingleCard(sCardIdentification As String) As GECustomerEntity

    Protected MustOverride Function LoadSingleCardByEmail(sEmail As String) As GECustomerEntity

    ''' <summary>
    ''' Creates or reuses a per-order cash card and returns its internal ID as found by
    ''' getAccountingCardInternalID. It returns "" when the card cannot be written and 0 on an
    ''' error. The passed customer is changed in place, because its card number and tax code are
    ''' overwritten.
    ''' </summary>
    Public Overridable Function GenerateCashCustomer(clCustomerEntity As GECustomerEntity, oParams As GESaleParams) As Object
        Try
            Dim sOrderID As String = "0"
            If Not IsNothing(oParams.OrderID) Then
                sOrderID = oParams.OrderID
            End If
            ' Example: OrderID 1234 is padded to "00000001234" and the last 8 characters are kept,
            ' giving "CASH_00001234". With no OrderID the result is "CASH_00000000".
            clCustomerEntity.entity_number = "CASH_" & Right("0000000" & sOrderID, 8)
            clCustomerEntity.tax_code = oParams.DefaultTaxCode
            'check to see if we have already created a generic customer and if so use that one
            Dim clCustomerEntity2 = LoadSingleCard(clCustomerEntity.entity_number)
            If Not IsNothing(clCustomerEntity2) Then
                Return clCustomerEntity2.internal_id
            End If

            If PutCustomer(clCustomerEntity) Then
                ' Switching to NEVER stops the nested lookup from generating again, and
                ' ForceRefresh reloads the list so the new card is found by number. The option is
                ' restored afterwards, while ForceRefresh remains on oParams for the caller.
                Dim oCashCustomer = oParams.CashCustomer
                oParams.CashCustomer = CashCustomerOption.CASH_CUST_OPT_NEVER
                oParams.ForceRefresh = True
                Dim oResult = getAccountingCardInternalID(clCustomerEntity, False, oParams)
                oParams.CashCustomer = oCashCustomer
                Return oResult

            Else
                _LogErrors.AddGenericError(Nothing, Me.GetType.Name, Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Unable to generate Cash Customer for Order", "Order ID:" & sOrderID)
                Return ""
            End If
        Catch ex As Exception
            _LogErrors.AddGenericError(ex, Me.GetType.Name, Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Unhandled Error", "")
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Returns a new list sorted by the chosen field for the four known orders, and the original
    ''' list for any other value. LINQ Order By is stable, so lines with equal keys keep their
    ''' invoice order. On error, for example when the list is Nothing, the input is returned
    ''' unchanged.
    ''' </summary>
    Protected Overridable Function ReorderLines(ItemList As List(Of GESaleItem), ReorderInvoiceLines As InvoiceLineOrder) As List(Of GESaleItem)
        Try
            Select Case ReorderInvoiceLines
                Case InvoiceLineOrder.AmountAscending
                    Return (From x In ItemList Order By x.tax_exclusive_total Select x).ToList
                Case InvoiceLineOrder.AmountDecending
                    Return (From x In ItemList Order By x.tax_exclusive_total Descending Select x).ToList
                Case InvoiceLineOrder.Description
                    Return (From x In ItemList Order By x.item_description Select x).ToList
                Case InvoiceLineOrder.ItemCode
                    Return (From x In ItemList Order By x.sku Select x).ToList
                Case Else
                    Return ItemList
            End Select
        Catch
            Return ItemList
        End Try
    End Function

End Class
End Namespace
