' Turns a sale row from an ADODB recordset into the generic sale. The constructor's map pairs sale
' fields with columns, and the base LoadRecordset receives the row first. The override then fills
' the customer reference, ship-to address, payment, tax-inclusive flag and sale type from further
' columns.
Namespace Tables.GenericEntites.MYOBBrivodex
Public Class GEMYOBBrivodexSale
    Inherits GESale

    Public dTaxRate As Double = 0
    Public sSpecialLevel As String = ""
    Public sMYOFile As String
    Public Sub New()

        Me.nvcRecordsetMapString = New Specialized.NameValueCollection From {
            {"internal_id", "SaleID"},
            {"document_number", "InvoiceNumber"},
            {"cust_po_number", "CustomerPONumber"},
            {"sale_date", "InvoiceDate"},
            {"freight_exclusive_amount", "TaxExclusiveFreight"},
            {"freight_inclusive_amount", "TaxInclusiveFreight"},
            {"sale_exclusive_total_lines", "TotalLines"},
            {"sale_memo", "Memo"},
            {"sale_comment", "Comment"}
        }
    End Sub

    Public Overrides Function LoadRecordset(ByVal rstRecordset As ADODB.Recordset) As Boolean

        Try

            Dim bSuccess As Boolean = MyBase.LoadRecordset(rstRecordset)
            Me.customer_entity = New GECustomerEntity
            ' Only the card's record ID is set on a new customer entity, and no other customer
            ' details are read here.
            Me.customer_entity.internal_id = rstRecordset.Fields("CardRecordID").Value
            Me.shipping_address = New GEAddress
            With Me.shipping_address
                .address_line_1 = rstRecordset.Fields("ShipToAddressLine1").Value
                .address_line_2 = rstRecordset.Fields("ShipToAddressLine2").Value
                .address_line_3 = rstRecordset.Fields("ShipToAddressLine3").Value
                .address_line_4 = rstRecordset.Fields("ShipToAddressLine4").Value
            End With
            ' A payment is created only when TotalPaid is above zero, so a zero or negative total
            ' leaves payment as it was before this call.
            If rstRecordset.Fields("TotalPaid").Value > 0 Then
                Me.payment = New GEPayment
                Me.payment.payment_amount = rstRecordset.Fields("TotalPaid").Value
            End If
            If rstRecordset.Fields("IsTaxInclusive").Value.ToString.ToUpper = "Y" Then
                Me.isInclusive = True
            Else
                Me.isInclusive = False
            End If
            ' The upper-cased InvoiceTypeID picks the sale type, so "i" becomes "I" and gives
            ' ItemSale. Any code other than S, I, P, M or T leaves _sale_type unchanged.
            Select Case rstRecordset.Fields("InvoiceTypeID").Value.ToString.ToUpper
                Case "S"
                    Me._sale_type = GESaleType.ServiceSale
                Case "I"
                    Me._sale_type = GESaleType.ItemSale
                Case "P"
                    Me._sale_type = GESaleType.Professional
                Case "M"
                    Me._sale_type = GESaleType.Miscellaneous
                Case "T"
                    Me._sale_type = GESaleType.TimeBilling
            End Select
            Return bSuccess
        Catch ex As Exception
            Return False
        End Try

    End Function

End Class
End Namespace
