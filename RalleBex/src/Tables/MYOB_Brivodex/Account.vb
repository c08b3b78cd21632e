' Account table for the SDK-backed connection. The base is given the MYOB.Accounts table, the
' AccountNumber index and an import procedure. GetDataObject fetches ledger accounts directly from
' the AccountRight API, using the configuration, OAuth key service, company file and credentials
' held by _ConnectedDatabase.
Option Strict On
Option Explicit On


Namespace Tables.MYOB_Brivodex
Public Class Account
    Inherits RalleBex.Tables.MYOB.Account
    Public Sub New()
        MyBase.New("MYOB.Accounts", "AccountNumber", "MYOB.Import_Accounts")
    End Sub

    Public Overrides Function Load(ByVal strIndex As String, Optional ByVal ExtraParams() As String = Nothing) As Boolean
    End Function

    Public Overrides Function GetDataObject(Optional ByVal sCriteria As String = "", Optional ByVal sOrdering As String = "") As Object
        Dim oAccounts As New Global.MYOB.AccountRight.SDK.Services.GeneralLedger.AccountService(_ConnectedDatabase._configuration, Nothing, _ConnectedDatabase._oAuthKeyService)
        Dim oAccountsPaged As Global.MYOB.AccountRight.SDK.Contracts.Version2.PagedCollection(Of Global.MYOB.AccountRight.SDK.Contracts.Version2.GeneralLedger.Account)
        ' A Nothing query asks the service for its default range with no filter, skip or top. The
        ' PagedCollection is returned as is, so callers read its Items themselves.
        oAccountsPaged = oAccounts.GetRange(_ConnectedDatabase._company_file, Nothing, _ConnectedDatabase._credentials)
        Return oAccountsPaged
    End Function
End Class
End Namespace
