' Loads a purchase entity from a recordset row. The constructor maps entity field names to
' purchase column names. LoadRecordset runs the base load first, then builds the supplier
' reference, shipping address, optional payment, tax-inclusive flag and purchase type from further
' columns. Any exception is caught and returned as False, and whatever was set before it stays in
' place.
Imports System.ComponentModel.DataAnnotations
Imports System.Text.Json.Serialization
Imports PrisaVel
Imports RalleBex.RestSharpBase
Imports RalleBex.Tables.GenericEntites.Magento

Namespace Tables.GenericEntites.MYOBBrivodex
Public Class GEMYOBBrivodexPurchase
    Inherits GEPurchase

    Public dTaxRate As Double = 0.0
    Public sSpecialLevel As String = ""
    Public sMYOFile As String

    Public Sub New()

        Me.nvcRecordsetMapString = New Specialized.NameValueCollection From {
            {"internal_id", "UID"},
            {"document_number", "PurchaseNumber"},
            {"supplier_inv_number", "SupplierInvoiceNumber"},
            {"purchase_date", "Date"},
            {"freight_exclusive_amount", "TaxExclusiveFreight"},
            {"freight_inclusive_amount", "TaxInclusiveFreight"},
            {"sale_exclusive_total_lines", "TotalLines"},
            {"sale_memo", "Memo"},
            {"sale_comment", "Comment"}
        }

    End Sub

    Public Overrides Function LoadRecordset(rstRecordset As ADODB.Recordset) As Boolean
        Try


            Dim bSuccess As Boolean = MyBase.LoadRecordset(rstRecordset)

            'Try and get the supplier entity
            Me.supplier_entity = New GESupplierEntity
            ' Only the supplier's internal id is filled, from CardRecordID. A fresh supplier
            ' object replaces any previous one on each load.
            Me.supplier_entity.internal_id = rstRecordset.Fields("CardRecordID").Value

            Me.shipping_address = New GEAddress
            With Me.shipping_address
                .address_line_1 = rstRecordset.Fields("ShipToAddressLine1").Value
                .address_line_2 = rstRecordset.Fields("ShipToAddressLine2").Value
                .address_line_3 = rstRecordset.Fields("ShipToAddressLine3").Value
                .address_line_4 = rstRecordset.Fields("ShipToAddressLine4").Value
            End With

            ' A payment is created only for a positive total: for example, 150 gives a
            ' payment_amount of 150. Zero or a negative total leaves payment as it was.
            If rstRecordset.Fields("TotalPaid").Value > 0 Then
                Me.payment = New GEPayment
                Me.payment.payment_amount = rstRecordset.Fields("TotalPaid").Value
            End If

            ' The value is upper-cased but not trimmed, so "y" is inclusive while " Y" is not.
            If rstRecordset.Fields("IsTaxInclusive").Value.ToString.ToUpper = "Y" Then
                Me.isInclusive = True
            Else
                Me.isInclusive = False
            End If

            ' There is no Case Else, so an unlisted or empty type code leaves _purchase_type
            ' unchanged.
            Select Case rstRecordset.Fields("InvoiceTypeID").Value.ToString.ToUpper
                Case "S"
                    'Service Purchase
                    Me._purchase_type = GEPurchaseType.Servicepurchase
                Case "I"
                    'Item Purchase
                    Me._purchase_type = GEPurchaseType.Itempurchase
                Case "P"
                    'Professional Purchase
                    Me._purchase_type = GEPurchaseType.Professional
                Case "M"
                    'Miscelaneous Purchase
                    Me._purchase_type = GEPurchaseType.Miscellaneous
                Case "T"
                    'Time Billing Purchase
                    Me._purchase_type = GEPurchaseType.TimeBilling
            End Select


            Return bSuccess

        Catch ex As Exception
            Return False
        End Try
    End Function

End Class
End Namespace
