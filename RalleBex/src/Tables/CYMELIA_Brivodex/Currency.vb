' Fetches the company file's currencies from MYOB AccountRight through the SDK's CurrencyService
' and returns them as a paged collection. GetDataObject picks a service constructor by host,
' raises a shared running flag, starts GetRange with completion and error callbacks, then lets
' ProcessMYOBBrivodexOutput decide whether the shared result object oMYOBBrivodexObject is
' returned.
Namespace Tables.CYMELIA_Brivodex
Public Class Currency
    Inherits CYMELIA.MYOB_Table

    Public Sub New(Optional ByVal InputTable As String = "MYOB.Currency", Optional ByVal IndexField As String = "AccountNumber", Optional ByVal OutputTable As String = "MYOB.Import_Currencies")
        MyBase.New(InputTable, IndexField, OutputTable, Nothing)
    End Sub

    Public Overrides Function Load(ByVal strIndex As String, Optional ByVal ExtraParams() As String = Nothing) As Boolean

    End Function

    Public Overrides Function GetDataObject(Optional ByVal sCriteria As String = "", Optional ByVal sOrdering As String = "") As Object
        Dim oCurrencyservice As MYOB.AccountRight.SDK.Services.GeneralLedger.CurrencyService
        ' A company file on localhost gets a service built from the configuration alone; any other
        ' host also gets the OAuth key service, with Nothing as the second argument.
        If _ConnectedDatabase._company_file.Uri.Host = "localhost" Then
            oCurrencyservice = New MYOB.AccountRight.SDK.Services.GeneralLedger.CurrencyService(_ConnectedDatabase._configuration)
        Else
            oCurrencyservice = New MYOB.AccountRight.SDK.Services.GeneralLedger.CurrencyService(_ConnectedDatabase._configuration, Nothing, _ConnectedDatabase._oAuthKeyService)
        End If
        bMYOBBrivodexStillRunning = True
        oCurrencyservice.GetRange(_ConnectedDatabase._company_file, Nothing, _ConnectedDatabase._credentials, Sub(obj As System.Net.HttpStatusCode, jsonString As MYOB.AccountRight.SDK.Contracts.Version2.PagedCollection(Of MYOB.AccountRight.SDK.Contracts.Version2.GeneralLedger.Currency))
                                                                                                              MYOBHuxleyonGetComplete(obj, jsonString)
                                                                                                          End Sub, AddressOf MYOBBrivodexOnError)
        ' Reflection supplies "Currency" and "GetDataObject" as labels; a False result yields
        ' Nothing instead of the collection.
        If Not ProcessMYOBBrivodexOutput(Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, "", __LogErrors.LogEntries) Then Return Nothing
        Return CType(oMYOBBrivodexObject, MYOB.AccountRight.SDK.Contracts.Version2.PagedCollection(Of MYOB.AccountRight.SDK.Contracts.Version2.GeneralLedger.Currency))
    End Function

End Class
End Namespace
