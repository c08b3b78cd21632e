' Fetches general ledger categories from the connected company file through the AccountRight SDK
' category service. The configuration, OAuth key service, company file and credentials all come
' from the base table's shared _ConnectedDatabase.
Imports MYOB.AccountRight.SDK
Imports MYOB.AccountRight.SDK.Contracts
Imports MYOB.AccountRight.SDK.Services
Imports MYOB.AccountRight.SDK.Services.GeneralLedger
Imports Core = MYOB.AccountRight.SDK.Contracts.Version2
Namespace Tables.MYOB_Brivodex
    Public Class Category
        Inherits RalleBex.Tables.MYOB.MYOB_Table
        Public Sub New(Optional InputTable As String = "MYOB.Category",
                       Optional IndexField As String = "AccountNumber",
                       Optional OutputTable As String = "MYOB.Import_Categories")
            MyBase.New(InputTable, IndexField, OutputTable, Nothing)
        End Sub

        Public Overrides Function Load(strIndex As String, Optional ExtraParams() As String = Nothing) As Boolean
            ' Returns False for any index, so no single category is loaded here.
            Return False
        End Function

        Public Overrides Function GetDataObject(Optional sCriteria As String = "", Optional sOrdering As String = "") As Object
            Dim categoryService As ReadableRangeService(Of Core.GeneralLedger.Category) = New CategoryService(
                _ConnectedDatabase._Configuration, Nothing, _ConnectedDatabase._OAuthKeyService)
            ' The request uses Nothing in place of sCriteria and sOrdering, so no filter or
            ' ordering is sent and the service's full response is returned as an untyped Object.
            Dim resp = categoryService.GetRange(_ConnectedDatabase._Company_File,
                                               Nothing,
                                               _ConnectedDatabase._Credentials,
                                               Nothing
                                               )
            Return resp
        End Function


    End Class
End Namespace
