' Extends GEPurchase to load one purchase from an ADODB recordset whose columns have their own
' names. The constructor installs a name map for the simpler columns. LoadRecordset runs the base
' loading first, then reads the supplier card id, shipping address lines, amount paid,
' tax-inclusive flag and purchase type straight from named fields, and returns False on any
' exception.
Imports RalleBex.Tables.GenericEntites
Namespace Tables.GenericEntites.MYOB19
    Public Class GEMYOB19Purchase
        Inherits GEPurchase

        ''' <summary>
        ''' dTaxRate starts at 0; LoadRecordset does not set these three fields.
        ''' </summary>
        Public dTaxRate As Double = 0
        Public sSpecialLevel As String = ""
        Public sMYOFile As String

        Public Sub New()
            MyBase.New()


            ' Each pair links a name on the left to a recordset column on the right; columns not
            ' listed here are read by name in LoadRecordset.
            Me.nvcRecordsetMapString = New System.Collections.Specialized.NameValueCollection() From {
                {"internal_id", "PurchaseID"},
                {"document_number", "PurchaseNumber"},
                {"cust_po_number", "SuppliersNumber"},
                {"purchase_date", "PurchaseDate"},
                {"freight_exclusive_amount", "TaxExclusiveFreight"},
                {"freight_inclusive_amount", "TaxInclusiveFreight"},
                {"purchase_exclusive_total_lines", "TotalLines"},
                {"purchase_memo", "Memo"},
                {"purchase_comment", "Comment"}
            }
        End Sub

        Public Overrides Function LoadRecordset(ByVal rstRecordset As ADODB.Recordset) As Boolean
            Try
                ' The base result is kept and returned at the end, so the steps below do not
                ' change the success flag, though an exception from them still yields False.
                Dim bResult = MyBase.LoadRecordset(rstRecordset)

                Me.supplier_entity = New GESupplierEntity
                Me.supplier_entity.internal_id = rstRecordset.Fields("CardRecordID").Value
                Me.shipping_address = New GEAddress
                With Me.shipping_address
                    .address_line_1 = rstRecordset.Fields("ShipToAddressLine1").Value
                    .address_line_2 = rstRecordset.Fields("ShipToAddressLine2").Value
                    .address_line_3 = rstRecordset.Fields("ShipToAddressLine3").Value
                    .address_line_4 = rstRecordset.Fields("ShipToAddressLine4").Value
                End With

                ' Only a positive total creates a payment; 0 leaves payment as it was.
                If rstRecordset.Fields("TotalPaid").Value > 0 Then
                    Me.payment = New GEPayment
                    Me.payment.payment_amount = rstRecordset.Fields("TotalPaid").Value
                End If


                ' Case-insensitive: "y" or "Y" gives True, and any other text gives False.
                If rstRecordset.Fields("IsTaxInclusive").Value.ToString.ToUpper = "Y" Then
                    Me.isInclusive = True
                Else
                    Me.isInclusive = False
                End If

                ' ***************************************************************
                'PurchaseTypeID	Purchase Type
                '4297 -- S	Service purchase
                '4298 -- I	Item purchase
                '4299 -- P	Professional
                '4300 -- M	Miscellaneous
                '48914 --	T Time Billing


                Select Case rstRecordset.Fields("PurchaseTypeID").Value.ToString.ToUpper
                    ' Upper-cased text is matched against single letters: "i" becomes "I" and
                    ' gives Itempurchase, and text matching no case leaves _purchase_type
                    ' unchanged.
                    Case "S"
                        _purchase_type = GEPurchaseType.Servicepurchase
                    Case "I"
                        _purchase_type = GEPurchaseType.Itempurchase
                    Case "P"
                        _purchase_type = GEPurchaseType.Professional
                    Case "M"
                        _purchase_type = GEPurchaseType.Miscellaneous
                    Case "T"
                        _purchase_type = GEPurchaseType.TimeBilling
                End Select

                Return bResult
            Catch ex As Exception
                ' Fields assigned before the exception keep their new values.
                Return False
            End Try
        End Function

    End Class
End Namespace
