' Stand-in for the MYOB AccountRight SDK, written from the calls that RalleBex and IxraVel make.
' Inventory. Every service reads its resource with GetRange (from the base); the others add what
' the callers use.
Imports MYOB.AccountRight.SDK.Contracts
Imports MYOB.AccountRight.SDK.Contracts.Version2.Inventory

Namespace Services.Inventory

    Public Class ItemService
        Inherits ReadableRangeService(Of Item)

        Public Sub New(configuration As IApiConfiguration, Optional webRequestFactory As IWebRequestFactory = Nothing, Optional keyService As IOAuthKeyService = Nothing)
            MyBase.New(configuration, webRequestFactory, keyService, "Inventory/Item")
        End Sub

        ''' <summary>POSTs a new record; returns the record's location.</summary>
        Public Function Insert(cf As CompanyFile, entity As Item, credentials As CompanyFileCredentials, Optional errorLevel As ErrorLevel = ErrorLevel.IgnoreWarnings) As String
            Return Save(cf, entity, credentials, True)
        End Function

        Public Sub Insert(cf As CompanyFile, entity As Item, credentials As CompanyFileCredentials, onComplete As Action(Of HttpStatusCode, String), onError As Action(Of Uri, Exception), Optional errorLevel As ErrorLevel = ErrorLevel.IgnoreWarnings)
            Save(cf, entity, credentials, True, onComplete, onError)
        End Sub

        ''' <summary>PUTs the record back at its UID; returns the record's location.</summary>
        Public Function Update(cf As CompanyFile, entity As Item, credentials As CompanyFileCredentials, Optional errorLevel As ErrorLevel = ErrorLevel.IgnoreWarnings) As String
            Return Save(cf, entity, credentials, False)
        End Function

        Public Sub Update(cf As CompanyFile, entity As Item, credentials As CompanyFileCredentials, onComplete As Action(Of HttpStatusCode, String), onError As Action(Of Uri, Exception), Optional errorLevel As ErrorLevel = ErrorLevel.IgnoreWarnings)
            Save(cf, entity, credentials, False, onComplete, onError)
        End Sub

        ''' <summary>The picture of an item, as the bytes the API sends from &lt;item&gt;/Photo.</summary>
        Public Function GetPhoto(cf As CompanyFile, uid As Guid, credentials As CompanyFileCredentials) As Byte()
            Return Send("GET", New Uri(RecordUri(cf, uid).AbsoluteUri & "/Photo"), credentials, Nothing).Body
        End Function
    End Class

    Public Class ItemPriceMatrixService
        Inherits ReadableRangeService(Of ItemPriceMatrix)

        Public Sub New(configuration As IApiConfiguration, Optional webRequestFactory As IWebRequestFactory = Nothing, Optional keyService As IOAuthKeyService = Nothing)
            MyBase.New(configuration, webRequestFactory, keyService, "Inventory/ItemPriceMatrix")
        End Sub

        ''' <summary>Reads the record at the given address, such as an item's PriceMatrixURI.</summary>
        Public Function [Get](cf As CompanyFile, uri As Uri, credentials As CompanyFileCredentials, Optional errorLevel As ErrorLevel = ErrorLevel.IgnoreWarnings) As ItemPriceMatrix
            Return GetRecord(cf, uri, credentials)
        End Function

        ''' <summary>POSTs a new record; returns the record's location.</summary>
        Public Function Insert(cf As CompanyFile, entity As ItemPriceMatrix, credentials As CompanyFileCredentials, Optional errorLevel As ErrorLevel = ErrorLevel.IgnoreWarnings) As String
            Return Save(cf, entity, credentials, True)
        End Function

        Public Sub Insert(cf As CompanyFile, entity As ItemPriceMatrix, credentials As CompanyFileCredentials, onComplete As Action(Of HttpStatusCode, String), onError As Action(Of Uri, Exception), Optional errorLevel As ErrorLevel = ErrorLevel.IgnoreWarnings)
            Save(cf, entity, credentials, True, onComplete, onError)
        End Sub

        ''' <summary>PUTs the record back at its UID; returns the record's location.</summary>
        Public Function Update(cf As CompanyFile, entity As ItemPriceMatrix, credentials As CompanyFileCredentials, Optional errorLevel As ErrorLevel = ErrorLevel.IgnoreWarnings) As String
            Return Save(cf, entity, credentials, False)
        End Function

        Public Sub Update(cf As CompanyFile, entity As ItemPriceMatrix, credentials As CompanyFileCredentials, onComplete As Action(Of HttpStatusCode, String), onError As Action(Of Uri, Exception), Optional errorLevel As ErrorLevel = ErrorLevel.IgnoreWarnings)
            Save(cf, entity, credentials, False, onComplete, onError)
        End Sub
    End Class

    Public Class LocationService
        Inherits ReadableRangeService(Of Location)

        Public Sub New(configuration As IApiConfiguration, Optional webRequestFactory As IWebRequestFactory = Nothing, Optional keyService As IOAuthKeyService = Nothing)
            MyBase.New(configuration, webRequestFactory, keyService, "Inventory/Location")
        End Sub

        ''' <summary>POSTs a new record; returns the record's location.</summary>
        Public Function Insert(cf As CompanyFile, entity As Location, credentials As CompanyFileCredentials, Optional errorLevel As ErrorLevel = ErrorLevel.IgnoreWarnings) As String
            Return Save(cf, entity, credentials, True)
        End Function

        Public Sub Insert(cf As CompanyFile, entity As Location, credentials As CompanyFileCredentials, onComplete As Action(Of HttpStatusCode, String), onError As Action(Of Uri, Exception), Optional errorLevel As ErrorLevel = ErrorLevel.IgnoreWarnings)
            Save(cf, entity, credentials, True, onComplete, onError)
        End Sub

        ''' <summary>PUTs the record back at its UID; returns the record's location.</summary>
        Public Function Update(cf As CompanyFile, entity As Location, credentials As CompanyFileCredentials, Optional errorLevel As ErrorLevel = ErrorLevel.IgnoreWarnings) As String
            Return Save(cf, entity, credentials, False)
        End Function

        Public Sub Update(cf As CompanyFile, entity As Location, credentials As CompanyFileCredentials, onComplete As Action(Of HttpStatusCode, String), onError As Action(Of Uri, Exception), Optional errorLevel As ErrorLevel = ErrorLevel.IgnoreWarnings)
            Save(cf, entity, credentials, False, onComplete, onError)
        End Sub
    End Class

End Namespace
