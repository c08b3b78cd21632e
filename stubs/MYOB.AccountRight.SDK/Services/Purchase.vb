' Stand-in for the MYOB AccountRight SDK, written from the calls that RalleBex and IxraVel make.
' Purchases. Every service reads its resource with GetRange (from the base); the others add what
' the callers use.
Imports MYOB.AccountRight.SDK.Contracts
Imports MYOB.AccountRight.SDK.Contracts.Version2.Purchase

Namespace Services.Purchase

    Public Class ItemBillService
        Inherits ReadableRangeService(Of ItemBill)

        ''' <summary>
        ''' The base constructor drops webRequestFactory, so a factory passed here never makes the
        ''' requests, unlike the real SDK, which sends its calls through the factory it is given.
        ''' </summary>
        Public Sub New(configuration As IApiConfiguration, Optional webRequestFactory As IWebRequestFactory = Nothing, Optional keyService As IOAuthKeyService = Nothing)
            MyBase.New(configuration, webRequestFactory, keyService, "Purchase/Bill/Item")
        End Sub

        ''' <summary>POSTs a new record; returns the record's location.</summary>
        Public Function Insert(cf As CompanyFile, entity As ItemBill, credentials As CompanyFileCredentials, Optional errorLevel As ErrorLevel = ErrorLevel.IgnoreWarnings) As String
            ' errorLevel is accepted but never used, so every write here acts as IgnoreWarnings
            ' whatever the caller asks, whereas the real SDK passes a warnings-as-errors choice on
            ' to the API.
            Return Save(cf, entity, credentials, True)
        End Function

        Public Sub Insert(cf As CompanyFile, entity As ItemBill, credentials As CompanyFileCredentials, onComplete As Action(Of HttpStatusCode, String), onError As Action(Of Uri, Exception), Optional errorLevel As ErrorLevel = ErrorLevel.IgnoreWarnings)
            Save(cf, entity, credentials, True, onComplete, onError)
        End Sub
    End Class

    Public Class ItemPurchaseOrderService
        Inherits ReadableRangeService(Of ItemPurchaseOrder)

        Public Sub New(configuration As IApiConfiguration, Optional webRequestFactory As IWebRequestFactory = Nothing, Optional keyService As IOAuthKeyService = Nothing)
            MyBase.New(configuration, webRequestFactory, keyService, "Purchase/Order/Item")
        End Sub

        Public Function [Get](cf As CompanyFile, uid As Guid, credentials As CompanyFileCredentials, Optional errorLevel As ErrorLevel = ErrorLevel.IgnoreWarnings) As ItemPurchaseOrder
            Return GetRecord(cf, RecordUri(cf, uid), credentials)
        End Function

        Public Sub [Get](cf As CompanyFile, uid As Guid, credentials As CompanyFileCredentials, onComplete As Action(Of HttpStatusCode, ItemPurchaseOrder), onError As Action(Of Uri, Exception), Optional errorLevel As ErrorLevel = ErrorLevel.IgnoreWarnings)
            GetRecord(cf, RecordUri(cf, uid), credentials, onComplete, onError)
        End Sub

        ''' <summary>POSTs a new record; returns the record's location.</summary>
        Public Function Insert(cf As CompanyFile, entity As ItemPurchaseOrder, credentials As CompanyFileCredentials, Optional errorLevel As ErrorLevel = ErrorLevel.IgnoreWarnings) As String
            Return Save(cf, entity, credentials, True)
        End Function

        Public Sub Insert(cf As CompanyFile, entity As ItemPurchaseOrder, credentials As CompanyFileCredentials, onComplete As Action(Of HttpStatusCode, String), onError As Action(Of Uri, Exception), Optional errorLevel As ErrorLevel = ErrorLevel.IgnoreWarnings)
            Save(cf, entity, credentials, True, onComplete, onError)
        End Sub

        ''' <summary>PUTs the record back at its UID; returns the record's location.</summary>
        Public Function Update(cf As CompanyFile, entity As ItemPurchaseOrder, credentials As CompanyFileCredentials, Optional errorLevel As ErrorLevel = ErrorLevel.IgnoreWarnings) As String
            Return Save(cf, entity, credentials, False)
        End Function

        Public Sub Update(cf As CompanyFile, entity As ItemPurchaseOrder, credentials As CompanyFileCredentials, onComplete As Action(Of HttpStatusCode, String), onError As Action(Of Uri, Exception), Optional errorLevel As ErrorLevel = ErrorLevel.IgnoreWarnings)
            Save(cf, entity, credentials, False, onComplete, onError)
        End Sub
    End Class

    ''' <summary>
    ''' Only GetRange is offered here, while the real service also reads, inserts and updates single
    ''' records, so code that calls those will not build against this stub.
    ''' </summary>
    Public Class ServiceBillService
        Inherits ReadableRangeService(Of ServiceBill)

        Public Sub New(configuration As IApiConfiguration, Optional webRequestFactory As IWebRequestFactory = Nothing, Optional keyService As IOAuthKeyService = Nothing)
            MyBase.New(configuration, webRequestFactory, keyService, "Purchase/Bill/Service")
        End Sub
    End Class

    Public Class ServicePurchaseOrderService
        Inherits ReadableRangeService(Of ServicePurchaseOrder)

        Public Sub New(configuration As IApiConfiguration, Optional webRequestFactory As IWebRequestFactory = Nothing, Optional keyService As IOAuthKeyService = Nothing)
            MyBase.New(configuration, webRequestFactory, keyService, "Purchase/Order/Service")
        End Sub
    End Class

    Public Class SupplierPaymentService
        Inherits ReadableRangeService(Of SupplierPayment)

        Public Sub New(configuration As IApiConfiguration, Optional webRequestFactory As IWebRequestFactory = Nothing, Optional keyService As IOAuthKeyService = Nothing)
            MyBase.New(configuration, webRequestFactory, keyService, "Purchase/SupplierPayment")
        End Sub

        ''' <summary>POSTs a new record; returns the record's location.</summary>
        Public Function Insert(cf As CompanyFile, entity As SupplierPayment, credentials As CompanyFileCredentials, Optional errorLevel As ErrorLevel = ErrorLevel.IgnoreWarnings) As String
            Return Save(cf, entity, credentials, True)
        End Function

        Public Sub Insert(cf As CompanyFile, entity As SupplierPayment, credentials As CompanyFileCredentials, onComplete As Action(Of HttpStatusCode, String), onError As Action(Of Uri, Exception), Optional errorLevel As ErrorLevel = ErrorLevel.IgnoreWarnings)
            Save(cf, entity, credentials, True, onComplete, onError)
        End Sub
    End Class

End Namespace
