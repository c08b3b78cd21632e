' Fetches the general-ledger categories of an AccountRight company file through the MYOB SDK.
' GetDataObject builds a category service, sets bMYOBBrivodexStillRunning and starts GetRange with
' two callbacks. Whether it succeeded is then left to ProcessMYOBBrivodexOutput, and the result
' comes back through the shared oMYOBBrivodexObject.
Namespace Tables.CYMELIA_Brivodex
Public Class Category
  Inherits CYMELIA.MYOB_Table
  Public Sub New(Optional InputTable As String = "MYOB.Category", Optional IndexField As String = "AccountNumber", Optional OutputTable As String = "MYOB.Import_Categories")
    MyBase.New(InputTable, IndexField, OutputTable)
  End Sub
  Public Overrides Function Load(strIndex As String, Optional ExtraParams() As String = Nothing) As Boolean

  End Function

  Public Overrides Function GetDataObject(Optional sCriteria As String = "", Optional sOrdering As String = "") As Object
    Dim service As MYOB.AccountRight.SDK.Services.GeneralLedger.CategoryService
    ' A company file on localhost gets no OAuth key service; a file on any other host gets
    ' _oAuthKeyService.
    If _ConnectedDatabase._company_file.Uri.Host = "localhost" Then
      service = New MYOB.AccountRight.SDK.Services.GeneralLedger.CategoryService(_ConnectedDatabase._configuration, Nothing, Nothing)
    Else
      service = New MYOB.AccountRight.SDK.Services.GeneralLedger.CategoryService(_ConnectedDatabase._configuration, Nothing, _ConnectedDatabase._oAuthKeyService)
    End If
    bMYOBBrivodexStillRunning = True
    With service
      .GetRange(
        _ConnectedDatabase._company_file,
        Nothing,
        _ConnectedDatabase._credentials,
        AddressOf MYOBHuxleyonGetComplete,
        AddressOf MYOBBrivodexOnError,
        Nothing)
    End With

    ' If ProcessMYOBBrivodexOutput returns False, the method returns Nothing instead of a
    ' collection, so callers must check for Nothing.
    If Not ProcessMYOBBrivodexOutput(Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, "", LogErrors.LogEntries) Then Return Nothing

    ' This cast throws if oMYOBBrivodexObject holds any other non-null type.
    Return CType(oMYOBBrivodexObject, MYOB.AccountRight.SDK.Contracts.Version2.PagedCollection(Of MYOB.AccountRight.SDK.Contracts.Version2.GeneralLedger.Category))

  End Function

End Class
End Namespace
