' Holds one item line of a sale as text fields and moves it between database rows and the generic
' sale-item entity. GetDetailedRecords joins the line table to the item, job and tax-code tables,
' and GetGenericRecords maps each joined row to a GESaleItem. GetRecords and getQuery build a
' plainer select with no joins. LoadFromGESaleItem works the other way: it lets the base class
' load first, then fills item number, description, prices, totals, discount, location, job, tax
' code and GST, and GetWriteFields names the output columns. The money properties strip currency
' signs when set and parse with Val when read, so string-typed properties hand back numbers.
Namespace Tables.CYMELIA
Public Class ItemSaleLine
    Inherits SaleLine

    ''' <summary>
    ''' The backing fields hold amounts as text. LoadFromGESaleItem writes them directly and skips
    ''' the setters' sign stripping, so the getters parse whatever is stored.
    ''' </summary>
    Protected _ItemNumber As String
    Protected _Quantity As String
    Protected _Price As String
    Protected _IncTaxPrice As String

    Protected _Discount As String
    Protected _Total As String
    Protected _IncTaxTotal As String

    Public Property ItemNumber As String
        Get
            Return _ItemNumber
        End Get
        Set(value As String)
            _ItemNumber = value
        End Set
    End Property

    Public Property Quantity As String
        Get
            Return _Quantity
        End Get
        Set(value As String)
            _Quantity = value
        End Set
    End Property

    ''' <summary>
    ''' Val stops at the first character it cannot read, so "$" and grouping commas are removed
    ''' first: "$1,234.50" then reads as 1234.5 rather than 0. A stored Nothing yields 0, which the
    ''' String return type turns into "0".
    ''' </summary>
    Public Property Price As String
        Get
            Try
                If Not IsNothing(_Price) Then
                    Return Val(_Price.ToString.Replace("$", "").Replace(",", ""))
                Else
                    Return 0
                End If
            Catch ex As Exception
                Return 0
            End Try

        End Get
        Set(value As String)

            Try
                ' A Nothing value makes Replace throw, and the empty Catch then leaves the
                ' previous _Price in place.
                _Price = value.Replace("$", "")
            Catch ex As Exception
            End Try
        End Set
    End Property

    ''' <summary>
    ''' Reads and writes the same _Price field as Price, so the two always agree. Only the failure
    ''' result differs: an empty string here, 0 there.
    ''' </summary>
    Public Property ExTaxPrice As String
        Get

            Try
                If Not IsNothing(_Price) Then
                    Return Val(_Price.ToString.Replace("$", "").Replace(",", ""))
                Else
                    Return 0
                End If
            Catch ex As Exception
                Return ""
            End Try

        End Get
        Set(value As String)

            Try
                _Price = value.Replace("$", "")
            Catch ex As Exception
            End Try
        End Set
    End Property

    Public Property IncTaxPrice As String
        Get
            Try
                If Not IsNothing(_IncTaxPrice) Then
                    ' Commas are removed before Val, so a FormatNumber result such as "1,100.0000"
                    ' reads as 1100.
                    Return Val(_IncTaxPrice.ToString.Replace("%", "").Replace(",", ""))
                Else
                    Return 0
                End If
            Catch ex As Exception
                Return 0
            End Try
        End Get
        Set(value As String)
            Try
                _IncTaxPrice = value.Replace("$", "")
            Catch ex As Exception
            End Try
        End Set
    End Property

    ''' <summary>
    ''' Passes the base class's _FreightAmount through as text, without the Val parsing the item
    ''' amounts get.
    ''' </summary>
    Public Property FreightExTaxAmount As String
        Get
            Try
                Return _FreightAmount
            Catch ex As Exception
                Return ""
            End Try
        End Get
        Set(value As String)
            Try
                _FreightAmount = value.Replace("$", "")
            Catch ex As Exception
            End Try
        End Set
    End Property
    Public Property FreightIncTaxAmount As String
        Get
            Try
                ' Adds the ex-tax freight and its GST as numbers, so "10" and "1" give 11. Text
                ' that Val cannot read counts as 0.
                Return Val(_FreightAmount) + Val(_FreightGSTAmount)
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
        Set(value As String)

        End Set
    End Property

    ''' <summary>
    ''' Percent signs are removed on both write and read, so "12.5%" is stored and returned as
    ''' "12.5". Unlike the amounts, the discount text is returned unparsed.
    ''' </summary>
    Public Property Discount As String
        Get
            Try
                If Not IsNothing(_Discount) Then
                    Return _Discount.Replace("%", "")
                Else
                    Return ""
                End If

            Catch ex As Exception
                Return ""
            End Try

        End Get
        Set(value As String)
            Try
                _Discount = value.Replace("%", "")
            Catch ex As Exception
            End Try
        End Set
    End Property

    ''' <summary>
    ''' Parsed the same way as Price, but a caught error returns an empty string instead of 0.
    ''' </summary>
    Public Property Total As String
        Get
            Try
                If Not IsNothing(_Total) Then
                    Return Val(_Total.ToString.Replace("$", "").Replace(",", ""))
                Else
                    Return 0
                End If
            Catch ex As Exception
                Return ""
            End Try

        End Get
        Set(value As String)
            Try
                _Total = value.Replace("$", "")
            Catch ex As Exception
            End Try
        End Set
    End Property

    Public Property IncTaxTotal As String
        Get
            If Not IsNothing(_IncTaxTotal) Then
                Return Val(_IncTaxTotal.ToString.Replace("$", "").Replace(",", ""))
            Else
                Return 0
            End If
        End Get
        Set(value As String)
            Try

                ' Nothing is stored as is instead of being passed to Replace, so clearing the
                ' total does not depend on the Catch.
                If Not IsNothing(value) Then
                    _IncTaxTotal = value.Replace("$", "")
                Else
                    _IncTaxTotal = value
                End If
            Catch ex As Exception
            End Try
        End Set
    End Property

    Public Property _LogErrors As clsErrorLogging

    ''' <summary>
    ''' The default input table, record ID column and output table go straight to the base
    ''' constructor.
    ''' </summary>
    Sub New(Optional sInputTable As String = "MYOB.ItemSaleLines", Optional sRecordID As String = "SaleID", Optional sOutputTable As String = "Myob.Import_Item_Sales")
        MyBase.New(sInputTable, sRecordID, sOutputTable)
    End Sub


    ''' <summary>
    ''' Output column names, split on "|" into an array in the listed order. The item-line columns,
    ''' ItemNumber through IncTaxTotal, sit among the sale header and payment columns.
    ''' </summary>
    Public Overrides Function GetWriteFields() As String()
        Return "CoLastName|FirstName|AddressLine1|AddressLine2|AddressLine3|AddressLine4|InvoiceNumber|SaleDate|CustomersNumber|ShipVia|DeliveryStatus|ItemNumber|Quantity|Description|Price|IncTaxPrice|Discount|Total|IncTaxTotal|Job|Comment|Memo|SalespersonLastName|SalespersonFirstName|ShippingDate|TaxCode|GSTAmount|FreightAmount|FreightTaxCode|FreightGSTAmount|SaleStatus|CurrencyCode|ExchangeRate|PaymentIsDue|DiscountDays|BalanceDueDays|PercentDiscount|PercentMonthlyCharge|ReferralSource|AmountPaid|PaymentMethod|PaymentNotes|NameOnCard|CardNumber|ExpiryDate|AuthorisationCode|DrawerChequeNumber|Inclusive|Category|Location|CardID|RecordID".Split("|")
    End Function

    ''' <summary>
    ''' With no ordering given, rows sort by the index field. strCriteria is pasted verbatim between
    ''' the table name and ORDER BY, so it must carry its own WHERE keyword. _TRANSLATION_FIELDS
    ''' follows "SELECT *", so it must be empty or begin with a comma.
    ''' </summary>
    Public Overrides Function GetRecords(Optional strCriteria As String = "", Optional Ordering As String = "", Optional MakeSafe As Boolean = True) As ADODB.Recordset

        If Ordering = "" Then
            Ordering = "ORDER BY " & SafeName(_INDEX_FIELD)
        End If

        Dim strSelect As String = "SELECT * " & _TRANSLATION_FIELDS & " FROM " & _INPUT_TABLE & " " & strCriteria & " " & Ordering & ";"

        Return GetRecordset(strSelect)

    End Function

    ''' <summary>
    ''' Builds the same SQL text as GetRecords without running it, so the two must change together
    ''' to stay identical.
    ''' </summary>
    Overrides Function getQuery(Optional strCriteria As String = "", Optional Ordering As String = "", Optional MakeSafe As Boolean = True) As String
        If Ordering = "" Then
            Ordering = "ORDER BY " & SafeName(_INDEX_FIELD)
        End If

        Return "SELECT * " & _TRANSLATION_FIELDS & " FROM " & _INPUT_TABLE & " " & strCriteria & " " & Ordering & ";"

    End Function
    ''' <summary>
    ''' Returns an empty list when the query finds no rows. It returns Nothing when the recordset is
    ''' Nothing or any field read throws, so callers must check for both.
    ''' </summary>
    Public Overridable Function GetGenericRecords(Optional strCriteria As String = "", Optional Ordering As String = "") As List(Of GenericEntites.GESaleItem)
        Try
            Dim rsRecords As ADODB.Recordset = GetDetailedRecords(strCriteria, Ordering)

            Dim oSales As New List(Of GenericEntites.GESaleItem)

            If Not IsNothing(rsRecords) Then
                While Not rsRecords.EOF

                    ' ItemNumber, TaxCode and JobNumber come from the joins in GetDetailedRecords.
                    ' ToString turns a database null in TaxCode or JobNumber, from an unmatched
                    ' join, into an empty string. The other fields are assigned their raw values.
                    Dim oSale = New GenericEntites.GESaleItem With {
                        .sku = rsRecords.Fields("ItemNumber").Value,
                        .line_id = rsRecords.Fields("LineNumber").Value,
                        .item_description = rsRecords.Fields("Description").Value,
                        .tax_exclusive_price = rsRecords.Fields("TaxExclusiveUnitPrice").Value,
                        .tax_inclusive_price = rsRecords.Fields("TaxInclusiveUnitPrice").Value,
                        .quantity = rsRecords.Fields("Quantity").Value,
                        .discount = rsRecords.Fields("Discount").Value,
                        .tax_code = rsRecords.Fields("TaxCode").Value.ToString,
                        .tax_code_id = rsRecords.Fields("TaxCodeID").Value,
                        .tax_exclusive_total = rsRecords.Fields("TaxExclusiveTotal").Value,
                        .tax_inclusive_total = rsRecords.Fields("TaxInclusiveTotal").Value,
                        .job_id = rsRecords.Fields("JobID").Value,
                        .job = rsRecords.Fields("JobNumber").Value.ToString}

                    oSales.Add(oSale)
                    ' Lets the window process pending messages between rows, so a long read does
                    ' not freeze it.
                    Application.DoEvents()
                    rsRecords.MoveNext()
                End While
                Return oSales
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Return Nothing
        End Try


    End Function

    ''' <summary>
    ''' Sale lines are kept even when their item, job or tax code has no match, because the joins
    ''' are LEFT JOINs; those columns then come back null. strCriteria is placed after the joins, so
    ''' its column names may need the SaleLine alias.
    ''' </summary>
    Public Overridable Function GetDetailedRecords(Optional strCriteria As String = "", Optional Ordering As String = "") As ADODB.Recordset
        If Ordering = "" Then
            Ordering = "ORDER BY " & _FIELD_HEADER_START & _INDEX_FIELD & _FIELD_HEADER_END
        End If

        Dim strSelect As String = "SELECT SaleLine.* " & _TRANSLATION_FIELDS & ", Item.ItemNumber, Job.JobNumber, Tax.TaxCode " & _
            "FROM " & _INPUT_TABLE & " AS SaleLine " & _
            "LEFT JOIN MYOB.Items AS Item ON Item.ItemID = SaleLine.ItemID " & _
            "LEFT JOIN MYOB.Jobs AS Job ON Job.JobID = SaleLine.JobID " & _
            "LEFT JOIN MYOB.Taxcodes AS Tax ON Tax.TaxCodeID = SaleLine.TaxCodeID  " & _
            "" & strCriteria & " " & Ordering & ";"

        Return GetRecordset(strSelect)

    End Function

    ''' <summary>
    ''' The base load runs first, and its result is returned unless the SKU check fails. Any
    ''' exception is rethrown with this method's message and the original as InnerException.
    ''' </summary>
    Public Overrides Function LoadFromGESaleItem(ByVal oWebsiteOrderItem As GenericEntites.GESaleItem, ByRef ConnectedAccountingSystem As GenericEntites.GEAccountingSystem, ByRef oParams As GESaleParams) As Boolean
        Try
            Dim oRet = MyBase.LoadFromGESaleItem(oWebsiteOrderItem, ConnectedAccountingSystem, oParams)


            With oWebsiteOrderItem

                ' When a SKU list is supplied, an unknown SKU is logged as a minor error and the
                ' line is rejected with False. Whatever the base load already set is left in
                ' place.
                If Not IsNothing(oParams.SkuList) Then
                    If Not oParams.SkuList.ContainsKey(oWebsiteOrderItem.sku) Then
                        MyBase.__LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Unable to find SKU in MYOB", "Sku: " & oWebsiteOrderItem.sku)
                        Return False
                    End If

                End If

                _ItemNumber = .sku

                ' With option 0 or no option, item_description overrides item_name when both
                ' exist. Any other option value leaves _Description as the base load set it.
                If Not IsNothing(oParams.SaleItemDescription) Then
                    Select Case oParams.SaleItemDescription
                        Case 0
                            If Not IsNothing(.item_name) Then
                                _Description = .item_name
                            End If
                            If Not IsNothing(.item_description) Then
                                _Description = .item_description
                            End If
                    End Select
                Else
                    If Not IsNothing(.item_name) Then
                        _Description = .item_name
                    End If
                    If Not IsNothing(.item_description) Then
                        _Description = .item_description
                    End If
                End If

                _Quantity = .quantity
                If Not IsNothing(.tax_exclusive_price) Then _Price = .tax_exclusive_price
                If Not IsNothing(.tax_inclusive_price) Then _IncTaxPrice = .tax_inclusive_price


                ' Under the standard-price option, a higher list price replaces the sale price,
                ' and the gap later becomes a discount. Example: sale ex 8 and standard ex 10 give
                ' _Price 10 and clear _IncTaxPrice; a standard inc price of 11, above the sale inc
                ' 8.8, then sets it to 11. Errors here are ignored, and the sale prices stand.
                Try
                    Select Case oParams.BaseItemPrices
                        Case BaseItemPriceOptions.StandardPrice

                            If Not IsNothing(.tax_exclusive_standard_price) Then
                                If .tax_exclusive_standard_price > .tax_exclusive_price Then
                                    _Price = .tax_exclusive_standard_price
                                    _IncTaxPrice = Nothing
                                End If
                            End If
                            If Not IsNothing(.tax_inclusive_standard_price) Then
                                If .tax_inclusive_standard_price > .tax_inclusive_price Then
                                    If Not IsNothing(.tax_inclusive_standard_price) Then
                                        _IncTaxPrice = .tax_inclusive_standard_price
                                    End If
                                End If
                            End If

                    End Select
                Catch ex As Exception

                End Try

                If Not IsNothing(.tax_exclusive_total) Then _Total = .tax_exclusive_total
                If Not IsNothing(.tax_inclusive_total) Then _IncTaxTotal = .tax_inclusive_total

                If IsNothing(_GSTAmount) And Not IsNothing(_IncTaxTotal) And Not IsNothing(_Total) Then
                    _GSTAmount = _IncTaxTotal - _Total

                End If

                ' Reconciles the unit price with the line total. Example: price 10, quantity 2,
                ' total 16 gives 20, more than a cent off, so Discount becomes (10 − 16/2)/10 ×
                ' 100 = "20.0000". With price 3.333, quantity 3 and total 10, the gap is 0.001, so
                ' Price is reset to 10/3 as "3.3333".
                If CDbl(_Price) * CDbl(_Quantity) <> CDbl(_Total) Then
                    If Math.Abs(CDbl(_Price) * CDbl(_Quantity) - CDbl(_Total)) > 0.01 Then
                        ' FormatNumber may insert grouping commas in large values, which is why
                        ' the getters strip commas before Val.
                        _Discount = FormatNumber(((CDbl(_Price) - (CDbl(_Total) / CDbl(_Quantity))) / CDbl(_Price)) * 100, 4)
                    Else
                        _Price = FormatNumber(CDbl(_Total) / CDbl(_Quantity), 4)
                    End If

                End If

                ' A location that does not parse as a GUID is treated as a name and mapped to its
                ' LocationID through LocationList. A name missing from the list stays as it is,
                ' and a blank name or an empty list clears it. A value that already parses as a
                ' GUID is kept.
                If Not IsNothing(oParams.LocationList) And Not IsNothing(_Location) Then
                    Select Case True
                        Case _Location.GetType().Equals(Guid.Empty)
                            _Location = Nothing
                        Case Not Guid.TryParse(_Location, Nothing)
                            Select Case (_Location.Trim.Length > 0) And oParams.LocationList.Count > 0
                                Case True
                                    If oParams.LocationList.ContainsKey(_Location) Then
                                        _Location = oParams.LocationList(_Location).LocationID
                                    End If
                                Case Else
                                    _Location = Nothing
                            End Select
                    End Select

                End If
                ' The default applies only after mapping, so an unmatched name that was left
                ' unchanged is not replaced by the default.
                If IsNothing(_Location) And Not IsNothing(oParams.DefaultLocation) Then
                    _Location = oParams.DefaultLocation
                End If

                ' This runs after the default is applied, so a line for the configured freight
                ' item ends with no location even when a default exists.
                If Not IsNothing(oParams.FreightAsItem) Then
                    If oParams.FreightAsItem Then
                        If Not IsNothing(oParams.FreightItem) Then
                            If oParams.FreightItem = _ItemNumber Then
                                _Location = Nothing
                            End If
                        End If
                    End If
                End If

                If Not IsNothing(.job) Then _Job = .job
                ' A missing or empty tax code is looked up by rate from the totals. Inc 22 over ex
                ' 20 gives 1.1, minus 1, rounded to three places, so 0.1 goes to
                ' GetTaxRateByValue.
                If IsNothing(.tax_code) Then
                    'Need to reverse tax calc for inclusive price 
                    _TaxCode = ConnectedAccountingSystem.GetTaxRateByValue(Math.Round(Val(.tax_inclusive_total / .tax_exclusive_total) - 1, 3), oParams)
                Else
                    If Not (.tax_code = "") Then
                        _TaxCode = .tax_code
                    Else
                        _TaxCode = ConnectedAccountingSystem.GetTaxRateByValue(Math.Round(Val(.tax_inclusive_total / .tax_exclusive_total) - 1, 3), oParams)
                    End If
                End If

                ' A tax amount from the source wins. Otherwise GST is the difference of the two
                ' totals, converted to numbers for the subtraction, so 22 − 20 gives 2.
                If Not IsNothing(.tax_amount) Then
                    _GSTAmount = .tax_amount
                Else
                    _GSTAmount = _IncTaxTotal - _Total
                End If

            End With
            Return oRet
        Catch ex As Exception
            Throw New Exception("Unable to load ItemSaleItem from GESaleItem", ex)
        End Try
    End Function


End Class
End Namespace
