' Fills the generic tax entity from one of two sources. An ADODB recordset goes through the column
' map set in the constructor and the base LoadRecordset. A TaxCode object from the AccountRight
' SDK goes through LoadMYOBTax. Both paths return True on success and False on any exception.
Imports MYOB.AccountRight.SDK.Contracts.Version2.GeneralLedger

Namespace Tables.GenericEntites.MYOBBrivodex
Public Class GEMYOBBrivodexTax
    Inherits GETax

    Public Sub New()
        Me.nvcRecordsetMapString = New Specialized.NameValueCollection From {
            {"internal_id", "UID"},
            {"tax_code", "Code"},
            {"tax_description", "Description"},
            {"tax_percentage_rate", "Rate"},
            {"version", "RowVersion"}
        }
    End Sub

    Public Overrides Function LoadRecordset(ByVal rstRecordset As ADODB.Recordset) As Boolean

        Try
            Return MyBase.LoadRecordset(rstRecordset)
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Each TaxCode property is copied only when it is not Nothing, so values already on the entity
    ''' stay for absent properties. Description feeds both tax_name and tax_description.
    ''' </summary>
    Public Overridable Function LoadMYOBTax(clTax As TaxCode, oParams As GEParams) As Boolean

        Try
            If Not IsNothing(clTax.Created) Then Me.createdDateField = clTax.Created
            If Not IsNothing(clTax.LastModified) Then Me.lastModifiedDateField = clTax.LastModified
            If Not IsNothing(clTax.Code) Then Me.tax_code = clTax.Code
            If Not IsNothing(clTax.UID) Then Me.internalIdField = clTax.UID.ToString
            ' The Type enum is stored as its integer value.
            If Not IsNothing(clTax.Type) Then Me.tax_code_type = CInt(clTax.Type)
            If Not IsNothing(clTax.Description) Then Me.tax_name = clTax.Description
            If Not IsNothing(clTax.Description) Then Me.tax_description = clTax.Description
            If Not IsNothing(clTax.RowVersion) Then Me.version = clTax.RowVersion
            If Not IsNothing(clTax.Rate) Then Me.tax_percentage_rate = clTax.Rate
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function


End Class
End Namespace
