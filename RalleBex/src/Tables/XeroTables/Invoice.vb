' Holds one invoice record, with its line items, and converts it into the generic GESale shape
' used elsewhere. Invoice inherits the connection, the logger and the retrieval methods of
' XeroTable. ToGESale copies only the identifier, number, date, currency, totals and reference,
' and leaves line items, tax and payment data behind.
Imports System.Text.Json
Imports System.Text.Json.Serialization
Imports RalleBex.Tables.GenericEntites

Namespace Tables.XeroTables
    ''' <summary>
    ''' Nullable properties let a value that was never set be told apart from zero. Properties typed
    ''' Object accept whatever value is assigned, without conversion.
    ''' </summary>
    Public Class Invoice
        Inherits XeroTable

        Public Property Type As String
        Public Property Contact As Contact
        Public Property [Date] As Date
        Public Property DueDate As Date?
        Public Property Status As String
        Public Property LineAmountTypes As Object
        Public Property LineItems As List(Of LineItems)
        Public Property SubTotal As Double?
        Public Property TotalTax As Double?
        Public Property Total As Double?
        Public Property TotalDiscount As Double?
        Public Property UpdatedDateUTC As String
        Public Property CurrencyCode As String
        Public Property CurrencyRate As Double
        Public Property InvoiceID As Guid
        Public Property InvoiceNumber As String
        Public Property Reference As String
        Public Property BrandingThemeID As Object
        Public Property Url As String
        Public Property SentToContact As Boolean?
        Public Property ExpectedPaymentDate As Date?
        Public Property PlannedPaymentDate As Date?
        Public Property HasAttachments As Boolean?
        Public Property RepeatingInvoiceID As Guid?
        Public Property Payments As Object
        Public Property CreditNotes As Object
        Public Property Prepayments As Object
        Public Property Overpayments As Object
        Public Property AmountDue As Double?
        Public Property AmountPaid As Double?
        Public Property CISDeduction As Double?
        Public Property FullyPaidOnDate As Date?
        Public Property AmountCredited As Double?

        ''' <summary>
        ''' Reading .Value on a SubTotal or Total that is Nothing throws InvalidOperationException.
        ''' The Catch turns that, or any other failure, into an empty GESale, so callers get a blank
        ''' object instead of an exception and must check its fields themselves.
        ''' </summary>
        Public Function ToGESale() As GESale
            Try
                Return New GESale With {
                    .internal_id = InvoiceID.ToString,
                    .document_number = InvoiceNumber,
                    .sale_date = [Date],
                    .currency_code = CurrencyCode,
                    .sale_exclusive_total = SubTotal.Value,
                    .sale_inclusive_total = Total.Value,
                    .external_id = Reference
                    }
            Catch ex As Exception
                Return New GESale
            End Try
        End Function
    End Class

    ''' <summary>
    ''' One line of an invoice, held in Invoice.LineItems. Amounts use Decimal, while DiscountRate
    ''' alone is Double.
    ''' </summary>
    Public Class LineItems

        Public Property Description As String
        Public Property Quantity As Decimal?
        Public Property UnitAmount As Decimal?
        Public Property ItemCode As String
        Public Property AccountCode As String
        Public Property LineItemID As Guid?
        Public Property TaxType As String
        Public Property TaxAmount As Decimal?
        Public Property LineAmount As Decimal?
        Public Property DiscountRate As Double?
        Public Property DiscountAmount As Decimal?
        Public Property Tracking As String
    End Class


End Namespace
