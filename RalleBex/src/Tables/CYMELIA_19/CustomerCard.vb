' Builds generic customer entities from MYOB tables. Lookup tables (price levels, tax codes, terms
' and addresses) are first read into in-memory collections. One pass over the filtered customers
' then joins those collections by CardRecordID and TermsID. The constructor binds the class to
' MYOB.Customers, keyed by CardRecordID, with its own import table. Any failure during the load
' surfaces to the caller as one wrapped exception.
Imports RalleBex.Common.DatabaseFunctions
Imports RalleBex.Tables.GenericEntites
Imports RalleBex.Tables.GenericEntites.MYOB19

Namespace Tables.CYMELIA_19
Public Class CustomerCard
    Inherits CYMELIA.CustomerCard

    ''' <summary>
    ''' Sets the input table, the key field and the import output table used by the inherited table
    ''' logic.
    ''' </summary>
    Sub New()
        MyBase.New("MYOB.Customers", "CardRecordID", "Myob.Import_Customer_Cards")
    End Sub


    Public Overrides Function GetGenericCustomers(oParams As GECustomerParams) As List(Of GECustomerEntity)

        Try
            Dim _customers = New List(Of GECustomerEntity)
            Dim _taxCodes As New Collections.Specialized.NameValueCollection
            Dim sSQL As String = "SELECT * FROM MYOB.PriceLevels ORDER BY PriceLevelID"
            Dim rs As ADODB.Recordset
            Dim dd = New Dictionary(Of String, String)
            rs = GetRecordset(sSQL)
            Do Until rs.EOF
                ' Dictionary.Add throws on a repeated PriceLevelID, which would abort the whole
                ' load through the outer Catch.
                dd.Add(rs.Fields("PriceLevelID").Value, rs.Fields("Description").Value)
                rs.MoveNext()
            Loop
            'Tax codes
            sSQL = "SELECT * FROM MYOB.TaxCodes ORDER BY TaxCodeID;"
            rs = GetRecordset(sSQL)
            Do Until rs.EOF
                ' Keys are the TaxCodeID prefixed with "T:". NameValueCollection accepts a
                ' repeated key and keeps both values under it rather than throwing.
                _taxCodes.Add("T:" & rs.Fields("TaxCodeID").Value, rs.Fields("TaxPercentageRate").Value)
                rs.MoveNext()
                Application.DoEvents()
            Loop

            Dim dTerms = New Dictionary(Of Integer, GETerms)
            sSQL = "SELECT * FROM MYOB.Terms ORDER BY TermsID;"
            rs = GetRecordset(sSQL)
            Do Until rs.EOF
                Dim _term = New GETerms
                _term.terms_id = rs.Fields("TermsID").Value
                ' Val on the text form yields 0 for blank or non-numeric values instead of failing
                ' the conversion.
                _term.balance_due_days = Val(rs.Fields("BalanceDueDays").Value.ToString)
                _term.discount_days = Val(rs.Fields("DiscountDays").Value.ToString)
                _term.discount_percentage = Val(rs.Fields("EarlyPaymentDiscountPercent").Value.ToString)
                _term.terms_of_payment = rs.Fields("TermsOfPaymentID").Value
                dTerms.Add(_term.terms_id, _term)
                rs.MoveNext()
                Application.DoEvents()
            Loop

            ' Ordering by CardRecordID keeps each card's address rows contiguous, which the
            ' group-break logic below depends on.
            sSQL = "SELECT * FROM MYOB.Address ORDER BY CardRecordID, Location;"
            rs = GetMYOBRecordset(sSQL, 50)
            Dim cID = ""
            Dim billing_address = New Dictionary(Of String, GEAddress)
            Dim shipping_addresses = New Dictionary(Of String, List(Of GEAddress))
            Dim AddrList = New List(Of GEAddress)
            Dim AddressContacts = New Dictionary(Of String, AddressContactInfo)
            Do Until rs.EOF
                'Look for end of Group
                If rs.Fields("CardRecordID").Value.ToString <> cID And cID <> "" Then
                    shipping_addresses.Add(cID, AddrList)
                    AddrList = New List(Of GEAddress)
                End If
                cID = rs.Fields("CardRecordID").Value

                'Get address for customer
                Dim _ad = New RalleBex.Tables.GenericEntites.MYOB19.GEMYOB19Address
                _ad.LoadRecordset(rs)

                ' Location 1 is treated as the billing address and also supplies the phone, email,
                ' website and contact details. Every other location is collected as a shipping
                ' address.
                If rs.Fields("Location").Value = 1 Then

                    ' A second Location 1 row for the same card throws on Add.
                    billing_address.Add(rs.Fields("CardRecordID").Value, _ad)
                    Dim _acType = New AddressContactInfo
                    _acType.phone1 = rs.Fields("Phone1").Value.ToString
                    _acType.phone2 = rs.Fields("Phone2").Value.ToString
                    _acType.phone3 = rs.Fields("Phone3").Value.ToString
                    _acType.fax = rs.Fields("Fax").Value.ToString
                    _acType.email = rs.Fields("Email").Value.ToString
                    _acType.contact_name = rs.Fields("ContactName").Value.ToString
                    _acType.website = rs.Fields("WWW").Value.ToString
                    AddressContacts.Add(rs.Fields("CardRecordID").Value, _acType)
                Else
                    AddrList.Add(_ad)
                End If

                rs.MoveNext()
                Application.DoEvents()
            Loop
            ' Flushes the last card's group, which no later row can close. It is skipped when the
            ' address table returned no rows.
            If cID <> "" Then
                shipping_addresses.Add(cID, AddrList)
            End If

            ' The criteria text from oParams is placed directly between the table name and ORDER
            ' BY.
            sSQL = "SELECT * FROM MYOB.Customers " & oParams.getSQLCriteria & " ORDER BY Name;"
            rs = GetMYOBRecordset(sSQL, 50)
            Do Until rs.EOF
                Dim _customer = New GEMYOB19Customer
                With _customer
                    ' A failed load is only logged as a minor error; the customer is still
                    ' enriched and added to the result.
                    If Not .LoadRecordset(rs) Then
                        __LogErrors.AddGenericError(Nothing, Me.GetType.Name, Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Error Loading MYOB Record", "")
                    End If
                    If billing_address.ContainsKey(rs.Fields("CardRecordID").Value) Then
                        _customer.billing_address = billing_address.Item(rs.Fields("CardRecordID").Value)
                    End If

                    If shipping_addresses.ContainsKey(rs.Fields("CardRecordID").Value) Then
                        _customer.shipping_addresses = shipping_addresses.Item(rs.Fields("CardRecordID").Value)
                    End If

                    If Not IsNothing(rs.Fields("taxidnumber").Value) Then
                        .tax_number = rs.Fields("taxidnumber").Value.ToString.Trim
                    End If
                    If Not IsNothing(rs.Fields("IsInactive").Value) Then
                        ' Active is True only when IsInactive trims and uppercases to "N". It
                        ' keeps its default when the field is Nothing.
                        .active = rs.Fields("IsInactive").Value.ToString.Trim.ToUpper = "N"
                    End If
                    .price_level = rs.Fields("PriceLevelID").Value.ToString

                    If AddressContacts.ContainsKey(rs.Fields("CardRecordID").Value) Then
                        Dim _ad = AddressContacts(rs.Fields("CardRecordID").Value)
                        .billing_email = _ad.email
                        .phone1 = _ad.phone1
                        .phone2 = _ad.phone2
                        .phone3 = _ad.phone3
                        .fax = _ad.fax
                        .website = _ad.website
                        .contacts = New List(Of GEContactEntity)
                        ' After trimming, a blank contact name gives a single empty element, so
                        ' the check below adds no contact. A one-word name becomes first_name
                        ' only.
                        Dim sNames = _ad.contact_name.Trim.Split(" "c)

                        If sNames(UBound(sNames)).Trim.Length > 0 Then
                            If UBound(sNames) = 0 Then
                                .contacts.Add(New GEContactEntity With {.last_name = "", .first_name = sNames(UBound(sNames)),
                                   .email = _ad.email, .phone1 = _ad.phone1, .fax = _ad.fax})
                            Else
                                ' The last word becomes last_name, and first_name is the trimmed
                                ' name cut short by that word's length. For "Jane Mary Smith" (15
                                ' chars), the name loses "Smith" (5) and becomes "Jane Mary".
                                .contacts.Add(New GEContactEntity With {.last_name = sNames(UBound(sNames)), .first_name = Left(_ad.contact_name.Trim, Len(_ad.contact_name.Trim) - Len(.last_name)).Trim,
                                  .email = _ad.email, .phone1 = _ad.phone1, .fax = _ad.fax})

                            End If



                        End If
                    End If

                    'add terms
                    If dTerms.ContainsKey(rs.Fields("TermsID").Value) Then
                        Dim _t = dTerms.Item(rs.Fields("TermsID").Value)
                        ' Each customer gets its own copy of the terms, so later edits don't
                        ' change the shared lookup entry or other customers.
                        .customer_terms = New GETerms With {.terms_id = _t.terms_id, .balance_due_days = _t.balance_due_days,
                            .discount_days = _t.discount_days, .discount_percentage = _t.discount_percentage,
                            .terms_of_payment = _t.terms_of_payment}
                        ' Kept in its own Try so that a missing or unconvertible VolumeDiscount
                        ' leaves the value unset without dropping the customer.
                        Try
                            _customer.customer_terms.volume_discount = rs.Fields("VolumeDiscount").Value
                        Catch ex As Exception

                        End Try
                    End If
                    .changecontrol = rs.Fields("ChangeControl").Value
                End With

                _customers.Add(_customer)
                Application.DoEvents()
                rs.MoveNext()
            Loop
            Return _customers
        Catch ex As Exception
            ' Any failure in the lookups or the customer pass is rethrown with the original
            ' exception as the inner exception.
            Throw New Exception("Error retrieving Customers ", ex)
        End Try

    End Function


End Class
End Namespace
