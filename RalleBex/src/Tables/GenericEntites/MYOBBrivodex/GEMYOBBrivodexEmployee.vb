' Loads an employee entity from a card recordset row. The constructor maps entity field names to
' recordset column names. LoadRecordset runs the base load, then uses IsIndividual to keep either
' the personal names or the company name. Any exception is reported as False.
Imports System.ComponentModel.DataAnnotations
Imports System.Text.Json.Serialization
Imports PrisaVel
Imports RalleBex.RestSharpBase
Imports RalleBex.Tables.GenericEntites.Magento

Namespace Tables.GenericEntites.MYOBBrivodex
Public Class GEMYOBBrivodexEmployee
    Inherits GEEmployeeEntity

    Public sMYOFile As String

    Public Sub New()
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
     {"identifiers", "Identifiers"},
     {"printing_status", "InvoiceDeliveryID"},
     {"version", "ChangeControl"}
        }

    End Sub

    Public Overrides Function LoadRecordset(rstRecordset As ADODB.Recordset) As Boolean
        Try
            ' The base result is returned only after the name handling, so a False from the base
            ' still lets the individual or company fields be set.
            Dim bSuccess As Boolean = MyBase.LoadRecordset(rstRecordset)
            Me.contacts = New List(Of GEContactEntity)

            ' The flag is trimmed and upper-cased, so " y " counts as individual. Any other value,
            ' including empty, is treated as a company.
            If rstRecordset.Fields("IsIndividual").Value.ToString.Trim.ToUpper = "Y" Then
                'Individual
                Me.company_name = Nothing
                Me.is_individual = True

            Else
                'Company
                Me.first_name = Nothing
                Me.last_name = Nothing
                Me.is_individual = False

            End If


            Return bSuccess

        Catch ex As Exception
            Return False
        End Try
    End Function

End Class
End Namespace
