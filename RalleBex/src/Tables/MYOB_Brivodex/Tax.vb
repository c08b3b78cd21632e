' Tax code table for the SDK-backed connection. The base gets the MYOB.TaxCodes table, the
' TaxCodeID index and an import procedure, while GetDataObject pulls tax codes straight from the
' AccountRight TaxCodeService.
Option Strict On
Option Explicit On

Imports System.Data.SqlClient
Imports MYOB.AccountRight.SDK.Contracts.Version2
Imports MYOB.AccountRight.SDK.Contracts.Version2.Inventory
Imports MYOB.AccountRight.SDK.Extensions
Imports MYOB.AccountRight.SDK.Services
Imports MYOB.AccountRight.SDK.Services.Inventory

Namespace Tables.MYOB_Brivodex
Public Class Tax
    Inherits RalleBex.Tables.MYOB.Tax
    Public Sub New()
        MyBase.New("MYOB.TaxCodes", "TaxCodeID", "MYOB.Import_TaxCodes")
    End Sub
    Public Overrides Function Load(ByVal strIndex As String, Optional ByVal ExtraParams() As String = Nothing) As Boolean
    End Function

    Public Overrides Function GetDataObject(Optional ByVal sCriteria As String = "", Optional ByVal sOrdering As String = "") As Object
        Dim oTaxCodes As New Global.MYOB.AccountRight.SDK.Services.GeneralLedger.TaxCodeService(_ConnectedDatabase._configuration, Nothing, _ConnectedDatabase._oAuthKeyService)
        Dim oTaxCodesPaged As Global.MYOB.AccountRight.SDK.Contracts.Version2.PagedCollection(Of Global.MYOB.AccountRight.SDK.Contracts.Version2.GeneralLedger.TaxCode)
        ' No query string is passed, so the service's default range is requested and the
        ' PagedCollection itself is returned, leaving callers to read its Items.
        oTaxCodesPaged = oTaxCodes.GetRange(_ConnectedDatabase._company_file, Nothing, _ConnectedDatabase._credentials)
        Return oTaxCodesPaged


    End Function

End Class
End Namespace
