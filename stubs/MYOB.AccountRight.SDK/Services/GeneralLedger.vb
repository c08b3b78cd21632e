' Stand-in for the MYOB AccountRight SDK, written from the calls that RalleBex and IxraVel make.
' The general ledger. Every service reads its resource with GetRange (from the base); the others add what
' the callers use.
Imports MYOB.AccountRight.SDK.Contracts
Imports MYOB.AccountRight.SDK.Contracts.Version2.GeneralLedger

Namespace Services.GeneralLedger

    Public Class AccountService
        Inherits ReadableRangeService(Of Account)

        Public Sub New(configuration As IApiConfiguration, Optional webRequestFactory As IWebRequestFactory = Nothing, Optional keyService As IOAuthKeyService = Nothing)
            MyBase.New(configuration, webRequestFactory, keyService, "GeneralLedger/Account")
        End Sub
    End Class

    Public Class CategoryService
        Inherits ReadableRangeService(Of Category)

        Public Sub New(configuration As IApiConfiguration, Optional webRequestFactory As IWebRequestFactory = Nothing, Optional keyService As IOAuthKeyService = Nothing)
            MyBase.New(configuration, webRequestFactory, keyService, "GeneralLedger/Category")
        End Sub
    End Class

    Public Class CurrencyService
        Inherits ReadableRangeService(Of Currency)

        Public Sub New(configuration As IApiConfiguration, Optional webRequestFactory As IWebRequestFactory = Nothing, Optional keyService As IOAuthKeyService = Nothing)
            MyBase.New(configuration, webRequestFactory, keyService, "GeneralLedger/Currency")
        End Sub
    End Class

    ''' <summary>
    ''' The errorLevel argument of Insert is never passed on in this stub, unlike the SDK, where it
    ''' decides whether warnings the API returns count as errors.
    ''' </summary>
    Public Class GeneralJournalService
        Inherits ReadableRangeService(Of GeneralJournal)

        Public Sub New(configuration As IApiConfiguration, Optional webRequestFactory As IWebRequestFactory = Nothing, Optional keyService As IOAuthKeyService = Nothing)
            MyBase.New(configuration, webRequestFactory, keyService, "GeneralLedger/GeneralJournal")
        End Sub

        ''' <summary>POSTs a new record; returns the record's location.</summary>
        Public Function Insert(cf As CompanyFile, entity As GeneralJournal, credentials As CompanyFileCredentials, Optional errorLevel As ErrorLevel = ErrorLevel.IgnoreWarnings) As String
            Return Save(cf, entity, credentials, True)
        End Function

        Public Sub Insert(cf As CompanyFile, entity As GeneralJournal, credentials As CompanyFileCredentials, onComplete As Action(Of HttpStatusCode, String), onError As Action(Of Uri, Exception), Optional errorLevel As ErrorLevel = ErrorLevel.IgnoreWarnings)
            Save(cf, entity, credentials, True, onComplete, onError)
        End Sub
    End Class

    ''' <summary>
    ''' Insert and Update ignore errorLevel here, unlike the SDK, where it decides whether API
    ''' warnings count as errors.
    ''' </summary>
    Public Class JobService
        Inherits ReadableRangeService(Of Job)

        Public Sub New(configuration As IApiConfiguration, Optional webRequestFactory As IWebRequestFactory = Nothing, Optional keyService As IOAuthKeyService = Nothing)
            MyBase.New(configuration, webRequestFactory, keyService, "GeneralLedger/Job")
        End Sub

        ''' <summary>POSTs a new record; returns the record's location.</summary>
        Public Function Insert(cf As CompanyFile, entity As Job, credentials As CompanyFileCredentials, Optional errorLevel As ErrorLevel = ErrorLevel.IgnoreWarnings) As String
            Return Save(cf, entity, credentials, True)
        End Function

        Public Sub Insert(cf As CompanyFile, entity As Job, credentials As CompanyFileCredentials, onComplete As Action(Of HttpStatusCode, String), onError As Action(Of Uri, Exception), Optional errorLevel As ErrorLevel = ErrorLevel.IgnoreWarnings)
            Save(cf, entity, credentials, True, onComplete, onError)
        End Sub

        ''' <summary>PUTs the record back at its UID; returns the record's location.</summary>
        Public Function Update(cf As CompanyFile, entity As Job, credentials As CompanyFileCredentials, Optional errorLevel As ErrorLevel = ErrorLevel.IgnoreWarnings) As String
            Return Save(cf, entity, credentials, False)
        End Function

        Public Sub Update(cf As CompanyFile, entity As Job, credentials As CompanyFileCredentials, onComplete As Action(Of HttpStatusCode, String), onError As Action(Of Uri, Exception), Optional errorLevel As ErrorLevel = ErrorLevel.IgnoreWarnings)
            Save(cf, entity, credentials, False, onComplete, onError)
        End Sub
    End Class

    Public Class TaxCodeService
        Inherits ReadableRangeService(Of TaxCode)

        Public Sub New(configuration As IApiConfiguration, Optional webRequestFactory As IWebRequestFactory = Nothing, Optional keyService As IOAuthKeyService = Nothing)
            MyBase.New(configuration, webRequestFactory, keyService, "GeneralLedger/TaxCode")
        End Sub
    End Class

End Namespace
