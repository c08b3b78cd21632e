' Turns a customer row from an ADODB recordset into the generic customer entity. The constructor
' fills nvcRecordsetMapString, and LoadRecordset passes the row to the base class first. It then
' adjusts the name fields and the credit-hold flag from the row's own columns.
Namespace Tables.GenericEntites.MYOBBrivodex
Public Class GEMYOBBrivodexCustomer
    Inherits GECustomerEntity

    Public dTaxRate As Double = 0
    Public sSpecialLevel As String = ""
    Public sMYOFile As String
    Public Sub New()

        ' Keys are entity field names and values are recordset column names, so "internal_id"
        ' pairs with "CardRecordID".
        Me.nvcRecordsetMapString = New Specialized.NameValueCollection From {
            {"last_name", "LastName"},
            {"first_name", "FirstName"},
            {"company_name", "Name"},
            {"internal_id", "CardRecordID"},
            {"external_id", "CardIdentification"},
            {"custom_field_1", "CustomField1"},
            {"custom_field_2", "CustomField2"},
            {"custom_field_3", "CustomField3"},
            {"custom_list_1", "CustomList1ID"},
            {"custom_list_2", "CustomList2ID"},
            {"custom_list_3", "CustomList3ID"},
            {"credit_limit", "CreditLimit"},
            {"current_balance", "CurrentBalance"},
            {"identifiers", "Identifiers"},
            {"printing_status", "InvoiceDeliveryID"},
            {"version", "ChangeControl"}
        }
    End Sub

    Public Overrides Function LoadRecordset(ByVal rstRecordset As ADODB.Recordset) As Boolean

        Try

            Dim bSuccess As Boolean = MyBase.LoadRecordset(rstRecordset)
            Me.contacts = New List(Of GEContactEntity)
            ' IsIndividual is trimmed and upper-cased, so " y" counts as "Y". Individuals lose
            ' company_name and companies lose first and last names, so only one naming style
            ' survives whatever the base load set.
            If rstRecordset.Fields("IsIndividual").Value.ToString.Trim.ToUpper = "Y" Then
                Me.company_name = Nothing
                Me.is_individual = True
            Else
                Me.first_name = Nothing
                Me.last_name = Nothing
                Me.is_individual = False
            End If
            Me.customer_terms = New GETerms
            ' OnHold is upper-cased but not trimmed, so only an exact "Y" or "y" sets the hold.
            If rstRecordset.Fields("OnHold").Value.ToString.ToUpper = "Y" Then
                Me.on_credit_hold = True
            Else
                Me.on_credit_hold = False
            End If
            Return bSuccess
        Catch ex As Exception
            Return False
        End Try

    End Function

End Class
End Namespace
