Imports RalleBex.Common
Imports ADODB
Imports RalleBex.Tables.GenericEntites
Imports RalleBex.Tables.CYMELIA

Namespace Tables.CYMELIA_19
    Public Class ServiceSaleLine
        Inherits CYMELIA.ServiceSaleLine

        ''' <summary>
        ''' The input table defaults to CYMELIA.ServiceSaleLines, while the output table is in the
        ''' MYOB schema.
        ''' </summary>
        Public Sub New(Optional ByVal sInputTable As String = "CYMELIA.ServiceSaleLines", Optional ByVal sRecordID As String = "ServiceSaleLineID", Optional sOutputTable As String = "MYOB.Import_Service_Sales")
            MyBase.New(sInputTable, sRecordID, sOutputTable)

        End Sub

        ''' <summary>
        ''' Builds a new array on each call by splitting the pipe-separated list. The order of the
        ''' names is the order of the fields returned, ending with CardID and RecordID.
        ''' </summary>
        Public Overrides Function GetWriteFields() As String()
            Return "CoLastName|FirstName|AddressLine1|AddressLine2|AddressLine3|AddressLine4|InvoiceNumber|SaleDate|CustomersNumber|ShipVia|DeliveryStatus|Description|AccountNumber|Amount|IncTaxAmount|Job|Comment|Memo|SalespersonLastName|SalespersonFirstName|ShippingDate|TaxCode|GSTAmount|FreightAmount|FreightTaxCode|FreightGSTAmount|SaleStatus|CurrencyCode|ExchangeRate|PaymentIsDue|DiscountDays|BalanceDueDays|PercentDiscount|PercentMonthlyCharge|ReferralSource|AmountPaid|PaymentMethod|PaymentNotes|NameOnCard|CardNumber|ExpiryDate|AuthorisationCode|DrawerChequeNumber|Inclusive|Category|CardID|RecordID".Split("|")
        End Function

        ''' <summary>
        ''' Returns a new ServiceSale, whose constructor creates its own ServiceSaleLine.
        ''' </summary>
        Public Overrides Function getParent() As ML_MYOB_Table
            Return New ServiceSale
        End Function
    End Class

    Public Class ServiceSale
        Inherits CYMELIA.ServiceSale


        Public Sub New()
            ' Uses InvoiceNumber as the key column, with the same CYMELIA line table and MYOB
            ' import table as the line defaults.
            MyBase.New("CYMELIA.ServiceSaleLines", "InvoiceNumber", "Myob.Import_Service_Sales", New ServiceSaleLine)
        End Sub

        ''' <summary>
        ''' Headers are read from MYOB.SalesInvoices. Criteria are pasted in as written, and an
        ''' empty Ordering orders by the safe-quoted index field.
        ''' </summary>
        Public Overrides Function GetRecords(Optional strCriteria As String = "", Optional Ordering As String = "", Optional MakeSafe As Boolean = True) As Recordset
            If Ordering = "" Then Ordering = "ORDER BY " & SafeName(_INDEX_FIELD) & " "
            GetRecords = Common.DatabaseFunctions.GetMYOBRecordset("SELECT * FROM MYOB.SalesInvoices " & strCriteria & " " & Ordering & ";", 0)
        End Function

        ''' <summary>
        ''' Runs the same SQL as ItemSale's version, against MYOB.Sales rather than the
        ''' SalesInvoices table that GetRecords uses. A header such as "SV" becomes
        ''' LEFT(InvoiceNumber, 2) = 'SV'. A Nothing recordset, no rows, or an exception all return
        ''' an empty string.
        ''' </summary>
        Public Overrides Function GetLastInvoiceNumber(sHeader As String) As String

            Try
                Dim sql As String
                If sHeader = "" Then
                    sql = "SELECT MAX(InvoiceNumber) As LastNumber FROM MYOB.Sales;"
                Else
                    sql = "SELECT MAX(InvoiceNumber) As LastNumber FROM MYOB.Sales WHERE LEFT(InvoiceNumber, " & sHeader.Length & ") = '" & Replace(sHeader, "'", "''") & "';"
                End If
                Dim rst As ADODB.Recordset = GetRecordset(sql, "")
                If IsNothing(rst) Then
                    Return ""
                End If
                If Not rst.EOF Then
                    Return rst.Fields("LastNumber").Value
                End If
                Return ""
            Catch ex As Exception
                Return ""
            End Try
        End Function

        ''' <summary>
        ''' The service sales matching the criteria, headers only; Nothing on failure.
        ''' </summary>
        Public Overrides Function getGenericSales(oParams As GESaleParams) As List(Of GESale)
            Try
                ' Params are passed straight through with no defaults filled in. If the recordset
                ' is Nothing, reading EOF throws, which is caught and returns Nothing. An empty
                ' recordset skips the loop and returns an empty list.
                Dim rst As ADODB.Recordset = GetRecords(oParams.getSQLCriteria, oParams.Ordering, oParams.MakeSafe)
                Dim RecordList As New List(Of GESale)
                Do While Not rst.EOF
                    Dim r As New GenericEntites.MYOB19.GEMYOB19Sale
                    ' Rows whose LoadRecordset returns False are skipped. The Accounting source
                    ' takes the external ID from the customer PO number; any other source uses the
                    ' document number.
                    If r.LoadRecordset(rst) Then
                        If oParams.InvoiceNumberSource = InvoiceNumberSources.Accounting Then
                            r.external_id = r.cust_po_number
                        Else
                            r.external_id = r.document_number
                        End If
                        RecordList.Add(r)
                    End If
                    rst.MoveNext()
                Loop
                Return RecordList
            Catch ex As Exception
                Return Nothing
            End Try
        End Function

    End Class

End Namespace
