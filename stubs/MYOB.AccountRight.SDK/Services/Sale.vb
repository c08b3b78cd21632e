' Stand-in for the MYOB AccountRight SDK, written from the calls that RalleBex and IxraVel make.
' Sales. Every service reads its resource with GetRange (from the base); the others add what
' the callers use.
Imports MYOB.AccountRight.SDK.Contracts
Imports MYOB.AccountRight.SDK.Contracts.Version2.Sale

Namespace Services.Sale

    Public Class CreditSettlementService
        Inherits ReadableRangeService(Of CreditSettlement)

        ''' <summary>
        ''' The base constructor drops webRequestFactory, so a factory passed here never makes the
        ''' requests, unlike the real SDK, which sends its calls through the factory it is given.
        ''' </summary>
        Public Sub New(configuration As IApiConfiguration, Optional webRequestFactory As IWebRequestFactory = Nothing, Optional keyService As IOAuthKeyService = Nothing)
            MyBase.New(configuration, webRequestFactory, keyService, "Sale/CreditSettlement")
        End Sub

        Public Function [Get](cf As CompanyFile, uid As Guid, credentials As CompanyFileCredentials, Optional errorLevel As ErrorLevel = ErrorLevel.IgnoreWarnings) As CreditSettlement
            Return GetRecord(cf, RecordUri(cf, uid), credentials)
        End Function

        Public Sub [Get](cf As CompanyFile, uid As Guid, credentials As CompanyFileCredentials, onComplete As Action(Of HttpStatusCode, CreditSettlement), onError As Action(Of Uri, Exception), Optional errorLevel As ErrorLevel = ErrorLevel.IgnoreWarnings)
            GetRecord(cf, RecordUri(cf, uid), credentials, onComplete, onError)
        End Sub

        ''' <summary>POSTs a new record; returns the record's location.</summary>
        Public Function Insert(cf As CompanyFile, entity As CreditSettlement, credentials As CompanyFileCredentials, Optional errorLevel As ErrorLevel = ErrorLevel.IgnoreWarnings) As String
            ' errorLevel is accepted but never used, here and in every other write of this file,
            ' so each write acts as IgnoreWarnings, whereas the real SDK passes a
            ' warnings-as-errors choice on to the API.
            Return Save(cf, entity, credentials, True)
        End Function

        Public Sub Insert(cf As CompanyFile, entity As CreditSettlement, credentials As CompanyFileCredentials, onComplete As Action(Of HttpStatusCode, String), onError As Action(Of Uri, Exception), Optional errorLevel As ErrorLevel = ErrorLevel.IgnoreWarnings)
            Save(cf, entity, credentials, True, onComplete, onError)
        End Sub

        ''' <summary>PUTs the record back at its UID; returns the record's location.</summary>
        Public Function Update(cf As CompanyFile, entity As CreditSettlement, credentials As CompanyFileCredentials, Optional errorLevel As ErrorLevel = ErrorLevel.IgnoreWarnings) As String
            Return Save(cf, entity, credentials, False)
        End Function

        Public Sub Update(cf As CompanyFile, entity As CreditSettlement, credentials As CompanyFileCredentials, onComplete As Action(Of HttpStatusCode, String), onError As Action(Of Uri, Exception), Optional errorLevel As ErrorLevel = ErrorLevel.IgnoreWarnings)
            Save(cf, entity, credentials, False, onComplete, onError)
        End Sub
    End Class

    Public Class CustomerPaymentService
        Inherits ReadableRangeService(Of CustomerPayment)

        Public Sub New(configuration As IApiConfiguration, Optional webRequestFactory As IWebRequestFactory = Nothing, Optional keyService As IOAuthKeyService = Nothing)
            MyBase.New(configuration, webRequestFactory, keyService, "Sale/CustomerPayment")
        End Sub

        Public Function [Get](cf As CompanyFile, uid As Guid, credentials As CompanyFileCredentials, Optional errorLevel As ErrorLevel = ErrorLevel.IgnoreWarnings) As CustomerPayment
            Return GetRecord(cf, RecordUri(cf, uid), credentials)
        End Function

        Public Sub [Get](cf As CompanyFile, uid As Guid, credentials As CompanyFileCredentials, onComplete As Action(Of HttpStatusCode, CustomerPayment), onError As Action(Of Uri, Exception), Optional errorLevel As ErrorLevel = ErrorLevel.IgnoreWarnings)
            GetRecord(cf, RecordUri(cf, uid), credentials, onComplete, onError)
        End Sub

        ''' <summary>POSTs a new record; returns the record's location.</summary>
        Public Function Insert(cf As CompanyFile, entity As CustomerPayment, credentials As CompanyFileCredentials, Optional errorLevel As ErrorLevel = ErrorLevel.IgnoreWarnings) As String
            Return Save(cf, entity, credentials, True)
        End Function

        Public Sub Insert(cf As CompanyFile, entity As CustomerPayment, credentials As CompanyFileCredentials, onComplete As Action(Of HttpStatusCode, String), onError As Action(Of Uri, Exception), Optional errorLevel As ErrorLevel = ErrorLevel.IgnoreWarnings)
            Save(cf, entity, credentials, True, onComplete, onError)
        End Sub

        ''' <summary>PUTs the record back at its UID; returns the record's location.</summary>
        Public Function Update(cf As CompanyFile, entity As CustomerPayment, credentials As CompanyFileCredentials, Optional errorLevel As ErrorLevel = ErrorLevel.IgnoreWarnings) As String
            Return Save(cf, entity, credentials, False)
        End Function

        Public Sub Update(cf As CompanyFile, entity As CustomerPayment, credentials As CompanyFileCredentials, onComplete As Action(Of HttpStatusCode, String), onError As Action(Of Uri, Exception), Optional errorLevel As ErrorLevel = ErrorLevel.IgnoreWarnings)
            Save(cf, entity, credentials, False, onComplete, onError)
        End Sub
    End Class

    ''' <summary>
    ''' Only GetRange and Insert are offered here, while the real service also reads single records
    ''' by UID and updates them, so code that calls those will not build against this stub.
    ''' </summary>
    Public Class ItemInvoiceService
        Inherits ReadableRangeService(Of ItemInvoice)

        Public Sub New(configuration As IApiConfiguration, Optional webRequestFactory As IWebRequestFactory = Nothing, Optional keyService As IOAuthKeyService = Nothing)
            MyBase.New(configuration, webRequestFactory, keyService, "Sale/Invoice/Item")
        End Sub

        ''' <summary>POSTs a new record; returns the record's location.</summary>
        Public Function Insert(cf As CompanyFile, entity As ItemInvoice, credentials As CompanyFileCredentials, Optional errorLevel As ErrorLevel = ErrorLevel.IgnoreWarnings) As String
            Return Save(cf, entity, credentials, True)
        End Function

        Public Sub Insert(cf As CompanyFile, entity As ItemInvoice, credentials As CompanyFileCredentials, onComplete As Action(Of HttpStatusCode, String), onError As Action(Of Uri, Exception), Optional errorLevel As ErrorLevel = ErrorLevel.IgnoreWarnings)
            Save(cf, entity, credentials, True, onComplete, onError)
        End Sub
    End Class

    Public Class ItemOrderService
        Inherits ReadableRangeService(Of ItemOrder)

        Public Sub New(configuration As IApiConfiguration, Optional webRequestFactory As IWebRequestFactory = Nothing, Optional keyService As IOAuthKeyService = Nothing)
            MyBase.New(configuration, webRequestFactory, keyService, "Sale/Order/Item")
        End Sub

        Public Function [Get](cf As CompanyFile, uid As Guid, credentials As CompanyFileCredentials, Optional errorLevel As ErrorLevel = ErrorLevel.IgnoreWarnings) As ItemOrder
            Return GetRecord(cf, RecordUri(cf, uid), credentials)
        End Function

        Public Sub [Get](cf As CompanyFile, uid As Guid, credentials As CompanyFileCredentials, onComplete As Action(Of HttpStatusCode, ItemOrder), onError As Action(Of Uri, Exception), Optional errorLevel As ErrorLevel = ErrorLevel.IgnoreWarnings)
            GetRecord(cf, RecordUri(cf, uid), credentials, onComplete, onError)
        End Sub

        ''' <summary>POSTs a new record; returns the record's location.</summary>
        Public Function Insert(cf As CompanyFile, entity As ItemOrder, credentials As CompanyFileCredentials, Optional errorLevel As ErrorLevel = ErrorLevel.IgnoreWarnings) As String
            Return Save(cf, entity, credentials, True)
        End Function

        Public Sub Insert(cf As CompanyFile, entity As ItemOrder, credentials As CompanyFileCredentials, onComplete As Action(Of HttpStatusCode, String), onError As Action(Of Uri, Exception), Optional errorLevel As ErrorLevel = ErrorLevel.IgnoreWarnings)
            Save(cf, entity, credentials, True, onComplete, onError)
        End Sub

        ''' <summary>PUTs the record back at its UID; returns the record's location.</summary>
        Public Function Update(cf As CompanyFile, entity As ItemOrder, credentials As CompanyFileCredentials, Optional errorLevel As ErrorLevel = ErrorLevel.IgnoreWarnings) As String
            Return Save(cf, entity, credentials, False)
        End Function

        Public Sub Update(cf As CompanyFile, entity As ItemOrder, credentials As CompanyFileCredentials, onComplete As Action(Of HttpStatusCode, String), onError As Action(Of Uri, Exception), Optional errorLevel As ErrorLevel = ErrorLevel.IgnoreWarnings)
            Save(cf, entity, credentials, False, onComplete, onError)
        End Sub
    End Class

    ''' <summary>
    ''' Like the item invoice service, this one lacks the single-record Get and Update that the real
    ''' service has.
    ''' </summary>
    Public Class ItemQuoteService
        Inherits ReadableRangeService(Of ItemQuote)

        Public Sub New(configuration As IApiConfiguration, Optional webRequestFactory As IWebRequestFactory = Nothing, Optional keyService As IOAuthKeyService = Nothing)
            MyBase.New(configuration, webRequestFactory, keyService, "Sale/Quote/Item")
        End Sub

        ''' <summary>POSTs a new record; returns the record's location.</summary>
        Public Function Insert(cf As CompanyFile, entity As ItemQuote, credentials As CompanyFileCredentials, Optional errorLevel As ErrorLevel = ErrorLevel.IgnoreWarnings) As String
            Return Save(cf, entity, credentials, True)
        End Function

        Public Sub Insert(cf As CompanyFile, entity As ItemQuote, credentials As CompanyFileCredentials, onComplete As Action(Of HttpStatusCode, String), onError As Action(Of Uri, Exception), Optional errorLevel As ErrorLevel = ErrorLevel.IgnoreWarnings)
            Save(cf, entity, credentials, True, onComplete, onError)
        End Sub
    End Class

    ''' <summary>
    ''' Only GetRange is offered here and on the two service classes below, while the real services
    ''' also read, insert and update single records.
    ''' </summary>
    Public Class ServiceInvoiceService
        Inherits ReadableRangeService(Of ServiceInvoice)

        Public Sub New(configuration As IApiConfiguration, Optional webRequestFactory As IWebRequestFactory = Nothing, Optional keyService As IOAuthKeyService = Nothing)
            MyBase.New(configuration, webRequestFactory, keyService, "Sale/Invoice/Service")
        End Sub
    End Class

    Public Class ServiceOrderService
        Inherits ReadableRangeService(Of ServiceOrder)

        Public Sub New(configuration As IApiConfiguration, Optional webRequestFactory As IWebRequestFactory = Nothing, Optional keyService As IOAuthKeyService = Nothing)
            MyBase.New(configuration, webRequestFactory, keyService, "Sale/Order/Service")
        End Sub
    End Class

    Public Class ServiceQuoteService
        Inherits ReadableRangeService(Of ServiceQuote)

        Public Sub New(configuration As IApiConfiguration, Optional webRequestFactory As IWebRequestFactory = Nothing, Optional keyService As IOAuthKeyService = Nothing)
            MyBase.New(configuration, webRequestFactory, keyService, "Sale/Quote/Service")
        End Sub
    End Class

End Namespace
