' Stand-in for the MYOB AccountRight SDK, written from the calls that RalleBex and IxraVel make.
' Cards. Every service reads its resource with GetRange (from the base); the others add what
' the callers use.
Imports MYOB.AccountRight.SDK.Contracts
Imports MYOB.AccountRight.SDK.Contracts.Version2.Contact

Namespace Services.Contact

    ''' <summary>
    ''' Every errorLevel argument in this class goes unused in this stub: the Get, Insert and Update
    ''' overloads never pass it on, unlike the SDK, where it chooses whether warnings the API
    ''' returns count as errors.
    ''' </summary>
    Public Class CustomerService
        Inherits ReadableRangeService(Of Customer)

        Public Sub New(configuration As IApiConfiguration, Optional webRequestFactory As IWebRequestFactory = Nothing, Optional keyService As IOAuthKeyService = Nothing)
            MyBase.New(configuration, webRequestFactory, keyService, "Contact/Customer")
        End Sub

        Public Function [Get](cf As CompanyFile, uid As Guid, credentials As CompanyFileCredentials, Optional errorLevel As ErrorLevel = ErrorLevel.IgnoreWarnings) As Customer
            Return GetRecord(cf, RecordUri(cf, uid), credentials)
        End Function

        Public Sub [Get](cf As CompanyFile, uid As Guid, credentials As CompanyFileCredentials, onComplete As Action(Of HttpStatusCode, Customer), onError As Action(Of Uri, Exception), Optional errorLevel As ErrorLevel = ErrorLevel.IgnoreWarnings)
            GetRecord(cf, RecordUri(cf, uid), credentials, onComplete, onError)
        End Sub

        ''' <summary>POSTs a new record; returns the record's location.</summary>
        Public Function Insert(cf As CompanyFile, entity As Customer, credentials As CompanyFileCredentials, Optional errorLevel As ErrorLevel = ErrorLevel.IgnoreWarnings) As String
            Return Save(cf, entity, credentials, True)
        End Function

        Public Sub Insert(cf As CompanyFile, entity As Customer, credentials As CompanyFileCredentials, onComplete As Action(Of HttpStatusCode, String), onError As Action(Of Uri, Exception), Optional errorLevel As ErrorLevel = ErrorLevel.IgnoreWarnings)
            Save(cf, entity, credentials, True, onComplete, onError)
        End Sub

        ''' <summary>PUTs the record back at its UID; returns the record's location.</summary>
        Public Function Update(cf As CompanyFile, entity As Customer, credentials As CompanyFileCredentials, Optional errorLevel As ErrorLevel = ErrorLevel.IgnoreWarnings) As String
            Return Save(cf, entity, credentials, False)
        End Function

        Public Sub Update(cf As CompanyFile, entity As Customer, credentials As CompanyFileCredentials, onComplete As Action(Of HttpStatusCode, String), onError As Action(Of Uri, Exception), Optional errorLevel As ErrorLevel = ErrorLevel.IgnoreWarnings)
            Save(cf, entity, credentials, False, onComplete, onError)
        End Sub
    End Class

    ''' <summary>
    ''' As in CustomerService, errorLevel is ignored here, unlike the SDK, where it decides whether
    ''' API warnings count as errors.
    ''' </summary>
    Public Class EmployeeService
        Inherits ReadableRangeService(Of Employee)

        Public Sub New(configuration As IApiConfiguration, Optional webRequestFactory As IWebRequestFactory = Nothing, Optional keyService As IOAuthKeyService = Nothing)
            MyBase.New(configuration, webRequestFactory, keyService, "Contact/Employee")
        End Sub

        Public Function [Get](cf As CompanyFile, uid As Guid, credentials As CompanyFileCredentials, Optional errorLevel As ErrorLevel = ErrorLevel.IgnoreWarnings) As Employee
            Return GetRecord(cf, RecordUri(cf, uid), credentials)
        End Function

        Public Sub [Get](cf As CompanyFile, uid As Guid, credentials As CompanyFileCredentials, onComplete As Action(Of HttpStatusCode, Employee), onError As Action(Of Uri, Exception), Optional errorLevel As ErrorLevel = ErrorLevel.IgnoreWarnings)
            GetRecord(cf, RecordUri(cf, uid), credentials, onComplete, onError)
        End Sub

        ''' <summary>POSTs a new record; returns the record's location.</summary>
        Public Function Insert(cf As CompanyFile, entity As Employee, credentials As CompanyFileCredentials, Optional errorLevel As ErrorLevel = ErrorLevel.IgnoreWarnings) As String
            Return Save(cf, entity, credentials, True)
        End Function

        Public Sub Insert(cf As CompanyFile, entity As Employee, credentials As CompanyFileCredentials, onComplete As Action(Of HttpStatusCode, String), onError As Action(Of Uri, Exception), Optional errorLevel As ErrorLevel = ErrorLevel.IgnoreWarnings)
            Save(cf, entity, credentials, True, onComplete, onError)
        End Sub

        ''' <summary>PUTs the record back at its UID; returns the record's location.</summary>
        Public Function Update(cf As CompanyFile, entity As Employee, credentials As CompanyFileCredentials, Optional errorLevel As ErrorLevel = ErrorLevel.IgnoreWarnings) As String
            Return Save(cf, entity, credentials, False)
        End Function

        Public Sub Update(cf As CompanyFile, entity As Employee, credentials As CompanyFileCredentials, onComplete As Action(Of HttpStatusCode, String), onError As Action(Of Uri, Exception), Optional errorLevel As ErrorLevel = ErrorLevel.IgnoreWarnings)
            Save(cf, entity, credentials, False, onComplete, onError)
        End Sub
    End Class

    ''' <summary>
    ''' As in CustomerService, errorLevel is ignored here, unlike the SDK, where it decides whether
    ''' API warnings count as errors.
    ''' </summary>
    Public Class SupplierService
        Inherits ReadableRangeService(Of Supplier)

        Public Sub New(configuration As IApiConfiguration, Optional webRequestFactory As IWebRequestFactory = Nothing, Optional keyService As IOAuthKeyService = Nothing)
            MyBase.New(configuration, webRequestFactory, keyService, "Contact/Supplier")
        End Sub

        Public Function [Get](cf As CompanyFile, uid As Guid, credentials As CompanyFileCredentials, Optional errorLevel As ErrorLevel = ErrorLevel.IgnoreWarnings) As Supplier
            Return GetRecord(cf, RecordUri(cf, uid), credentials)
        End Function

        Public Sub [Get](cf As CompanyFile, uid As Guid, credentials As CompanyFileCredentials, onComplete As Action(Of HttpStatusCode, Supplier), onError As Action(Of Uri, Exception), Optional errorLevel As ErrorLevel = ErrorLevel.IgnoreWarnings)
            GetRecord(cf, RecordUri(cf, uid), credentials, onComplete, onError)
        End Sub

        ''' <summary>POSTs a new record; returns the record's location.</summary>
        Public Function Insert(cf As CompanyFile, entity As Supplier, credentials As CompanyFileCredentials, Optional errorLevel As ErrorLevel = ErrorLevel.IgnoreWarnings) As String
            Return Save(cf, entity, credentials, True)
        End Function

        Public Sub Insert(cf As CompanyFile, entity As Supplier, credentials As CompanyFileCredentials, onComplete As Action(Of HttpStatusCode, String), onError As Action(Of Uri, Exception), Optional errorLevel As ErrorLevel = ErrorLevel.IgnoreWarnings)
            Save(cf, entity, credentials, True, onComplete, onError)
        End Sub

        ''' <summary>PUTs the record back at its UID; returns the record's location.</summary>
        Public Function Update(cf As CompanyFile, entity As Supplier, credentials As CompanyFileCredentials, Optional errorLevel As ErrorLevel = ErrorLevel.IgnoreWarnings) As String
            Return Save(cf, entity, credentials, False)
        End Function

        Public Sub Update(cf As CompanyFile, entity As Supplier, credentials As CompanyFileCredentials, onComplete As Action(Of HttpStatusCode, String), onError As Action(Of Uri, Exception), Optional errorLevel As ErrorLevel = ErrorLevel.IgnoreWarnings)
            Save(cf, entity, credentials, False, onComplete, onError)
        End Sub
    End Class

End Namespace
