Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace com.netsuite.webservices

    ''' <summary>
    ''' Client for the NetSuiteBinding SOAP endpoint. Each operation comes in three forms: a
    ''' blocking method, two ...Async overloads that return at once, and a private handler that
    ''' raises the matching ...Completed event. All calls on one instance share one set of header
    ''' properties, so setting tokenPassport or preferences affects every later call. XmlInclude
    ''' lets XmlSerializer write SearchColumnField instances where a base type is declared.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="NetSuiteBinding", [Namespace]:="urn:platform_2023_2.webservices.netsuite.com"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(SearchColumnField))>  _
    Public Class NetSuiteService
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        ''' <summary>
        ''' These backing fields hold the SOAP headers. Their matching properties are what the
        ''' SoapHeader attributes name.
        ''' </summary>
        Private tokenPassportField As TokenPassport

        ''' <summary>
        ''' Backs applicationInfo. Each operation in this class, changePassword and changeEmail
        ''' included, names this member in a SoapHeader attribute. Whatever it holds is attached to
        ''' each request made after it is assigned.
        ''' </summary>
        Private applicationInfoField As ApplicationInfo

        ''' <summary>
        ''' Backs partnerInfo. Like applicationInfo and tokenPassport, it is declared as an In
        ''' header on all operations. One value is shared by every call on the instance, overlapping
        ''' async calls included.
        ''' </summary>
        Private partnerInfoField As PartnerInfo

        ''' <summary>
        ''' Completion callbacks, one per operation, each created on first use by its ...Async
        ''' method and kept for the lifetime of the instance.
        ''' </summary>
        Private changePasswordOperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' Holds the delegate for changeEmail completions. It stays Nothing until changeEmailAsync
        ''' with a userState argument first runs, and is then reused for every later
        ''' changeEmailAsync call on this instance.
        ''' </summary>
        Private changeEmailOperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' Backs preferences. Record, list, lookup and job operations read it as an In header. The
        ''' search family, the session calls and the governance calls do not, so setting it has no
        ''' effect on those requests.
        ''' </summary>
        Private preferencesField As Preferences

        ''' <summary>
        ''' Backs documentInfo. All operations except changePassword and changeEmail declare it with
        ''' Direction Out, so responses fill it and requests never carry it.
        ''' </summary>
        Private documentInfoField As DocumentInfo

        ''' <summary>
        ''' Delegate for add completions, bound to OnaddOperationCompleted. The two-argument
        ''' addAsync creates it lazily, and the one-argument overload reaches it through that
        ''' method.
        ''' </summary>
        Private addOperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' Delegate for delete completions. It belongs to the instance, not to a call, so it
        ''' carries no call-specific data. The userState passed to deleteAsync is what separates
        ''' overlapping deletes.
        ''' </summary>
        Private deleteOperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' Backs searchPreferences. Only search, searchMoreWithId and asyncSearch declare it.
        ''' getSavedSearch, getAsyncResult and the other operations ignore its value.
        ''' </summary>
        Private searchPreferencesField As SearchPreferences

        ''' <summary>
        ''' Delegate for searchAsync completions. Once created, it stays for the instance's lifetime
        ''' and routes each finished search to OnsearchOperationCompleted.
        ''' </summary>
        Private searchOperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' Delegate for searchMoreWithIdAsync. Its completions raise searchMoreWithIdCompleted,
        ''' kept separate from searchCompleted even though both carry a SearchResult.
        ''' </summary>
        Private searchMoreWithIdOperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' Delegate for updateAsync completions, created on the first call of the two-argument
        ''' updateAsync.
        ''' </summary>
        Private updateOperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' Delegate for upsertAsync. upsert and update keep separate delegates so that each
        ''' completion reaches its own event.
        ''' </summary>
        Private upsertOperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' Delegate for addListAsync. One delegate serves any number of addListAsync calls, and the
        ''' userState argument is the only per-call marker.
        ''' </summary>
        Private addListOperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' Delegate for deleteListAsync, bound to OndeleteListOperationCompleted the first time it
        ''' is needed.
        ''' </summary>
        Private deleteListOperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' Delegate for updateListAsync completions, reused after the first call.
        ''' </summary>
        Private updateListOperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' Delegate for upsertListAsync completions, reused after the first call.
        ''' </summary>
        Private upsertListOperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' Delegate for getAsync. The Async method and the handler use plain get in their names,
        ''' without the brackets that the blocking [get] method needs.
        ''' </summary>
        Private getOperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' Delegate for getListAsync completions.
        ''' </summary>
        Private getListOperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' Delegate for getAllAsync completions.
        ''' </summary>
        Private getAllOperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' Delegate for getSavedSearchAsync. It is separate from the search delegates, matching the
        ''' fact that getSavedSearch sends preferences rather than searchPreferences.
        ''' </summary>
        Private getSavedSearchOperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' Delegate for getCustomizationIdAsync completions.
        ''' </summary>
        Private getCustomizationIdOperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' Delegate for initializeAsync. Its completions raise initializeCompleted, not
        ''' getCompleted, even though both operations return a ReadResponse.
        ''' </summary>
        Private initializeOperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' Delegate for initializeListAsync completions.
        ''' </summary>
        Private initializeListOperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' Delegate for getSelectValueAsync. Pages requested through it all complete through this
        ''' one delegate.
        ''' </summary>
        Private getSelectValueOperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' Delegate for getItemAvailabilityAsync completions.
        ''' </summary>
        Private getItemAvailabilityOperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' Delegate for getBudgetExchangeRateAsync completions.
        ''' </summary>
        Private getBudgetExchangeRateOperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' Delegate for getCurrencyRateAsync completions.
        ''' </summary>
        Private getCurrencyRateOperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' Delegate for getDataCenterUrlsAsync. Its completion leaves Url untouched; any change of
        ''' endpoint is up to the event handler.
        ''' </summary>
        Private getDataCenterUrlsOperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' Delegate for getPostingTransactionSummaryAsync completions.
        ''' </summary>
        Private getPostingTransactionSummaryOperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' Delegate for getServerTimeAsync. The calls it completes send a zero-length argument
        ''' array.
        ''' </summary>
        Private getServerTimeOperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' Delegate for attachAsync completions.
        ''' </summary>
        Private attachOperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' Delegate for detachAsync completions.
        ''' </summary>
        Private detachOperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' Delegate for updateInviteeStatusAsync completions.
        ''' </summary>
        Private updateInviteeStatusOperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' Delegate for updateInviteeStatusListAsync completions.
        ''' </summary>
        Private updateInviteeStatusListOperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' Delegate for asyncAddListAsync. Its completion carries the AsyncStatusResult of the
        ''' request, not the write results. Those need later checkAsyncStatus or getAsyncResult
        ''' calls, each with its own delegate.
        ''' </summary>
        Private asyncAddListOperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' Delegate for asyncUpdateListAsync. It completes with an AsyncStatusResult.
        ''' </summary>
        Private asyncUpdateListOperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' Delegate for asyncUpsertListAsync. It completes with an AsyncStatusResult.
        ''' </summary>
        Private asyncUpsertListOperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' Delegate for asyncDeleteListAsync. It completes with an AsyncStatusResult.
        ''' </summary>
        Private asyncDeleteListOperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' Delegate for asyncGetListAsync. It completes with an AsyncStatusResult rather than
        ''' records.
        ''' </summary>
        Private asyncGetListOperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' Delegate for asyncInitializeListAsync completions.
        ''' </summary>
        Private asyncInitializeListOperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' Delegate for asyncSearchAsync. It is separate from searchOperationCompleted, so a
        ''' started search job and a direct search raise different events.
        ''' </summary>
        Private asyncSearchOperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' Delegate for getAsyncResultAsync. Each requested page completes through it.
        ''' </summary>
        Private getAsyncResultOperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' Delegate for checkAsyncStatusAsync. Repeated status polls share this one delegate.
        ''' </summary>
        Private checkAsyncStatusOperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' Delegate for getDeletedAsync completions.
        ''' </summary>
        Private getDeletedOperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' Delegate for getAccountGovernanceInfoAsync, whose calls carry no parameters.
        ''' </summary>
        Private getAccountGovernanceInfoOperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' Delegate for getIntegrationGovernanceInfoAsync, whose calls carry no parameters.
        ''' </summary>
        Private getIntegrationGovernanceInfoOperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' This flag is True once a caller has assigned UseDefaultCredentials, or when the instance
        ''' started with a non-local endpoint. While it is False, the Url setter may clear the
        ''' automatic local-host default.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean

        ''' <summary>
        ''' Creates a client aimed at the endpoint in the application settings and picks the
        ''' starting credential mode from that URL. Nothing here assigns a header property.
        ''' tokenPassport, preferences and the other headers therefore start as Nothing, and no
        ''' header goes out until the caller assigns one.
        ''' </summary>
        Public Sub New()
            ' The base constructor has to finish first. The Url setter below reads MyBase.Url and
            ' may write MyBase.UseDefaultCredentials, and both belong to the base object.
            MyBase.New
            ' This assignment goes through the overloaded Url setter below. MyBase.Url is still
            ' Nothing at this point, so the setter's first check returns False and credentials are
            ' left alone. The endpoint is read from the application settings, so changing that
            ' setting retargets every instance created afterwards.
            Me.Url = My.MySettings.Default.RalleBex_com_netsuite_webservices_NetSuiteService
            ' This check reads the URL just assigned and decides the starting credentials for the
            ' instance.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' A local-host endpoint starts with the current Windows credentials. Any other
                ' endpoint starts without them, because this branch is the only place in the class
                ' that turns them on.
                Me.UseDefaultCredentials = true
                ' This line must come after the one above. Assigning through
                ' Me.UseDefaultCredentials also sets the explicit flag to True. Resetting it here
                ' marks the local-host default as automatic, and the Url setter depends on that
                ' False value to drop default credentials if the URL later moves off the local
                ' host.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' A non-local starting endpoint counts as explicitly configured. Later Url changes
                ' therefore never alter UseDefaultCredentials on this instance.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub

        ''' <summary>
        ''' Sent as the authentication header on every operation in this class. Leaving it Nothing
        ''' omits the header from the request.
        ''' </summary>
        Public Property tokenPassport() As TokenPassport
            Get
                ' SOAP header members must derive from the SoapHeader class, so this returns a
                ' reference to the same object the next call will send. Changing its members
                ' without reassigning the property still changes what later requests carry.
                Return Me.tokenPassportField
            End Get
            Set
                ' Stores the reference without validation. Assigning a new TokenPassport between
                ' calls changes the credentials of a long-lived instance without creating another
                ' client.
                Me.tokenPassportField = value
            End Set
        End Property

        ''' <summary>
        ''' Sent on every operation. Nothing omits the header.
        ''' </summary>
        Public Property applicationInfo() As ApplicationInfo
            Get
                ' Returns the stored ApplicationInfo by reference. Edits to it reach each later
                ' request, because all operations declare this header.
                Return Me.applicationInfoField
            End Get
            Set
                ' Plain store with no checks. The new value is used from the next Invoke or
                ' InvokeAsync onward.
                Me.applicationInfoField = value
            End Set
        End Property

        ''' <summary>
        ''' Sent on every operation. Nothing omits the header.
        ''' </summary>
        Public Property partnerInfo() As PartnerInfo
            Get
                ' Returns the stored PartnerInfo reference. Like the other header getters, it
                ' hands back the field itself.
                Return Me.partnerInfoField
            End Get
            Set
                ' Plain store. One instance shares this value, so threads that need different
                ' partner settings need separate NetSuiteService instances.
                Me.partnerInfoField = value
            End Set
        End Property

        ''' <summary>
        ''' Sent only on record, list, lookup and async-job operations. search, searchMoreWithId,
        ''' asyncSearch, changePassword, changeEmail, getServerTime and the two governance calls
        ''' never send it.
        ''' </summary>
        Public Property preferences() As Preferences
            Get
                ' Returns the Preferences object that record and list operations will send. Search
                ' calls take searchPreferences instead, so this value says nothing about how a
                ' search will behave.
                Return Me.preferencesField
            End Get
            Set
                ' Plain store. A Preferences value set here and a SearchPreferences value are
                ' independent; neither is derived from the other.
                Me.preferencesField = value
            End Set
        End Property

        ''' <summary>
        ''' Never sent. Operations that declare it as an Out header fill it from the response
        ''' instead. With several async calls in flight on one instance, it holds whichever response
        ''' was processed last.
        ''' </summary>
        Public Property documentInfo() As DocumentInfo
            Get
                ' When a blocking call that declares documentInfo returns, this holds what that
                ' response's header produced. Read it before issuing the next call on the same
                ' instance.
                Return Me.documentInfoField
            End Get
            Set
                ' A caller can assign here, but no operation sends documentInfo. The value only
                ' sits in the field until a response fills the member.
                Me.documentInfoField = value
            End Set
        End Property

        ''' <summary>
        ''' Sent only by search, searchMoreWithId and asyncSearch. Paging through an asyncSearch job
        ''' with getAsyncResult sends preferences instead.
        ''' </summary>
        Public Property searchPreferences() As SearchPreferences
            Get
                ' Returns the SearchPreferences reference shared by search, searchMoreWithId and
                ' asyncSearch.
                Return Me.searchPreferencesField
            End Get
            Set
                ' Plain store. Each request reads the header member anew, so paging with different
                ' settings means reassigning before each searchMoreWithId call.
                Me.searchPreferencesField = value
            End Set
        End Property

        ''' <summary>
        ''' This overload exists so a URL change can undo the automatic local-host credential
        ''' default. Reads pass straight through to the base property.
        ''' </summary>
        Public Overloads Property Url() As String
            Get
                ' Returns the base value, which is the settings URL unless a caller assigned Url
                ' later. The automatic credential logic lives only in the setter.
                Return MyBase.Url
            End Get
            Set
                ' Worked cases, with the automatic default in force (flag False) and an old URL of
                ' localhost on port 8080. Moving to a remote host makes all three tests True, so
                ' credentials are switched off. Moving to localhost on port 9090 fails the third
                ' test, so they stay on. AndAlso short-circuits, so value is parsed only when the
                ' first two tests pass. Otherwise a malformed value is stored without being parsed
                ' here.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' This writes to MyBase so the explicit flag stays False. Going through
                    ' Me.UseDefaultCredentials would record the change as the caller's choice and
                    ' stop all later automatic adjustment.
                    MyBase.UseDefaultCredentials = false
                End If
                ' The URL is stored after the check because the check has to read the old value
                ' from MyBase.Url. Storing it first would compare the new URL with itself.
                MyBase.Url = value
            End Set
        End Property

        ''' <summary>
        ''' This shadows the base property only to record that a caller chose the value. Reads and
        ''' writes still go to the base class.
        ''' </summary>
        Public Overloads Property UseDefaultCredentials() As Boolean
            Get
                ' Reads the base value. It can be False even after the constructor set True,
                ' because the Url setter may have cleared the automatic local-host default.
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                ' Writing through MyBase is required here. Assigning Me.UseDefaultCredentials
                ' inside its own setter would call this setter again without end.
                MyBase.UseDefaultCredentials = value
                ' Any assignment marks the choice as explicit, even one that repeats the current
                ' value. From then on the Url setter never changes UseDefaultCredentials for the
                ' life of this instance.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property

        ''' <summary>
        ''' Each ...Completed event fires when the matching ...Async call finishes, never for the
        ''' blocking method of the same name.
        ''' </summary>
        Public Event changePasswordCompleted As changePasswordCompletedEventHandler

        ''' <summary>
        ''' Raised from OnchangeEmailOperationCompleted when a changeEmailAsync call finishes. Its
        ''' arguments wrap the SessionResponse results, any Error, the Cancelled flag and the
        ''' caller's userState.
        ''' </summary>
        Public Event changeEmailCompleted As changeEmailCompletedEventHandler

        ''' <summary>
        ''' Raised when addAsync completes. The wrapped results come from the writeResponse element
        ''' of a single-record add.
        ''' </summary>
        Public Event addCompleted As addCompletedEventHandler

        ''' <summary>
        ''' Raised when deleteAsync completes, carrying the WriteResponse results together with
        ''' Error, Cancelled and userState.
        ''' </summary>
        Public Event deleteCompleted As deleteCompletedEventHandler

        ''' <summary>
        ''' Raised when searchAsync completes. Its results hold the SearchResult read from the core
        ''' namespace.
        ''' </summary>
        Public Event searchCompleted As searchCompletedEventHandler

        ''' <summary>
        ''' Raised for searchMoreWithIdAsync completions, not for searchAsync ones, even though both
        ''' return a SearchResult.
        ''' </summary>
        Public Event searchMoreWithIdCompleted As searchMoreWithIdCompletedEventHandler

        ''' <summary>
        ''' Raised when updateAsync completes, with the WriteResponse results of the update.
        ''' </summary>
        Public Event updateCompleted As updateCompletedEventHandler

        ''' <summary>
        ''' Raised when upsertAsync completes, with the WriteResponse results of the upsert.
        ''' </summary>
        Public Event upsertCompleted As upsertCompletedEventHandler

        ''' <summary>
        ''' Raised once per addListAsync call, not once per record. Its results hold one
        ''' WriteResponseList for the whole batch.
        ''' </summary>
        Public Event addListCompleted As addListCompletedEventHandler

        ''' <summary>
        ''' Raised once per deleteListAsync call, with the WriteResponseList for all baseRef entries
        ''' sent.
        ''' </summary>
        Public Event deleteListCompleted As deleteListCompletedEventHandler

        ''' <summary>
        ''' Raised once per updateListAsync call, with the batch's WriteResponseList.
        ''' </summary>
        Public Event updateListCompleted As updateListCompletedEventHandler

        ''' <summary>
        ''' Raised once per upsertListAsync call, with the batch's WriteResponseList.
        ''' </summary>
        Public Event upsertListCompleted As upsertListCompletedEventHandler

        ''' <summary>
        ''' Raised when getAsync completes, carrying the ReadResponse from the readResponse element.
        ''' </summary>
        Public Event getCompleted As getCompletedEventHandler

        ''' <summary>
        ''' Raised when getListAsync completes, carrying one ReadResponseList for all requested
        ''' references.
        ''' </summary>
        Public Event getListCompleted As getListCompletedEventHandler

        ''' <summary>
        ''' Raised when getAllAsync completes, with the GetAllResult.
        ''' </summary>
        Public Event getAllCompleted As getAllCompletedEventHandler

        ''' <summary>
        ''' Raised when getSavedSearchAsync completes, with the GetSavedSearchResult.
        ''' </summary>
        Public Event getSavedSearchCompleted As getSavedSearchCompletedEventHandler

        ''' <summary>
        ''' Raised when getCustomizationIdAsync completes, with the GetCustomizationIdResult.
        ''' </summary>
        Public Event getCustomizationIdCompleted As getCustomizationIdCompletedEventHandler

        ''' <summary>
        ''' Raised when initializeAsync completes, with a ReadResponse, the same result type get
        ''' produces.
        ''' </summary>
        Public Event initializeCompleted As initializeCompletedEventHandler

        ''' <summary>
        ''' Raised when initializeListAsync completes, with a ReadResponseList.
        ''' </summary>
        Public Event initializeListCompleted As initializeListCompletedEventHandler

        ''' <summary>
        ''' Raised when getSelectValueAsync completes, with the GetSelectValueResult for the
        ''' requested page.
        ''' </summary>
        Public Event getSelectValueCompleted As getSelectValueCompletedEventHandler

        ''' <summary>
        ''' Raised when getItemAvailabilityAsync completes, with the GetItemAvailabilityResult.
        ''' </summary>
        Public Event getItemAvailabilityCompleted As getItemAvailabilityCompletedEventHandler

        ''' <summary>
        ''' Raised when getBudgetExchangeRateAsync completes, with the GetBudgetExchangeRateResult.
        ''' </summary>
        Public Event getBudgetExchangeRateCompleted As getBudgetExchangeRateCompletedEventHandler

        ''' <summary>
        ''' Raised when getCurrencyRateAsync completes, with the GetCurrencyRateResult.
        ''' </summary>
        Public Event getCurrencyRateCompleted As getCurrencyRateCompletedEventHandler

        ''' <summary>
        ''' Raised when getDataCenterUrlsAsync completes, with the GetDataCenterUrlsResult. Raising
        ''' it does not change Url.
        ''' </summary>
        Public Event getDataCenterUrlsCompleted As getDataCenterUrlsCompletedEventHandler

        ''' <summary>
        ''' Raised when getPostingTransactionSummaryAsync completes, with the result for the
        ''' requested page.
        ''' </summary>
        Public Event getPostingTransactionSummaryCompleted As getPostingTransactionSummaryCompletedEventHandler

        ''' <summary>
        ''' Raised when getServerTimeAsync completes, with the GetServerTimeResult.
        ''' </summary>
        Public Event getServerTimeCompleted As getServerTimeCompletedEventHandler

        ''' <summary>
        ''' Raised when attachAsync completes, with a WriteResponse.
        ''' </summary>
        Public Event attachCompleted As attachCompletedEventHandler

        ''' <summary>
        ''' Raised when detachAsync completes, with a WriteResponse.
        ''' </summary>
        Public Event detachCompleted As detachCompletedEventHandler

        ''' <summary>
        ''' Raised when updateInviteeStatusAsync completes, with a WriteResponse.
        ''' </summary>
        Public Event updateInviteeStatusCompleted As updateInviteeStatusCompletedEventHandler

        ''' <summary>
        ''' Raised when updateInviteeStatusListAsync completes, with a WriteResponseList.
        ''' </summary>
        Public Event updateInviteeStatusListCompleted As updateInviteeStatusListCompletedEventHandler

        ''' <summary>
        ''' Raised when the asyncAddList request itself is answered. Its results hold an
        ''' AsyncStatusResult, and the write outcomes still have to be fetched with later calls.
        ''' </summary>
        Public Event asyncAddListCompleted As asyncAddListCompletedEventHandler

        ''' <summary>
        ''' Raised when the asyncUpdateList request is answered, carrying an AsyncStatusResult
        ''' rather than write results.
        ''' </summary>
        Public Event asyncUpdateListCompleted As asyncUpdateListCompletedEventHandler

        ''' <summary>
        ''' Raised when the asyncUpsertList request is answered, carrying an AsyncStatusResult.
        ''' </summary>
        Public Event asyncUpsertListCompleted As asyncUpsertListCompletedEventHandler

        ''' <summary>
        ''' Raised when the asyncDeleteList request is answered, carrying an AsyncStatusResult.
        ''' </summary>
        Public Event asyncDeleteListCompleted As asyncDeleteListCompletedEventHandler

        ''' <summary>
        ''' Raised when the asyncGetList request is answered, carrying an AsyncStatusResult rather
        ''' than records.
        ''' </summary>
        Public Event asyncGetListCompleted As asyncGetListCompletedEventHandler

        ''' <summary>
        ''' Raised when the asyncInitializeList request is answered, carrying an AsyncStatusResult.
        ''' </summary>
        Public Event asyncInitializeListCompleted As asyncInitializeListCompletedEventHandler

        ''' <summary>
        ''' Raised when the asyncSearch request is answered, carrying an AsyncStatusResult rather
        ''' than a SearchResult.
        ''' </summary>
        Public Event asyncSearchCompleted As asyncSearchCompletedEventHandler

        ''' <summary>
        ''' Raised when getAsyncResultAsync completes, with the AsyncResult page that was requested.
        ''' </summary>
        Public Event getAsyncResultCompleted As getAsyncResultCompletedEventHandler

        ''' <summary>
        ''' Raised when checkAsyncStatusAsync completes, with the AsyncStatusResult for the job id
        ''' that was sent.
        ''' </summary>
        Public Event checkAsyncStatusCompleted As checkAsyncStatusCompletedEventHandler

        ''' <summary>
        ''' Raised when getDeletedAsync completes, with the GetDeletedResult page.
        ''' </summary>
        Public Event getDeletedCompleted As getDeletedCompletedEventHandler

        ''' <summary>
        ''' Raised when getAccountGovernanceInfoAsync completes, with the
        ''' GetAccountGovernanceInfoResult.
        ''' </summary>
        Public Event getAccountGovernanceInfoCompleted As getAccountGovernanceInfoCompletedEventHandler

        ''' <summary>
        ''' Raised when getIntegrationGovernanceInfoAsync completes, with the
        ''' GetIntegrationGovernanceInfoResult.
        ''' </summary>
        Public Event getIntegrationGovernanceInfoCompleted As getIntegrationGovernanceInfoCompletedEventHandler

        ''' <summary>
        ''' The header strings name members of this class and are looked up by name, so renaming
        ''' tokenPassport, applicationInfo or partnerInfo without changing these strings breaks the
        ''' call. A header whose member is Nothing is left out of the request. changePassword sends
        ''' no preferences and gets no documentInfo back.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("applicationInfo"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("tokenPassport"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("partnerInfo"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("changePassword", RequestNamespace:="urn:messages_2023_2.platform.webservices.netsuite.com", ResponseNamespace:="urn:messages_2023_2.platform.webservices.netsuite.com", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function changePassword(<System.Xml.Serialization.XmlElementAttribute("changePassword")> ByVal changePassword1 As ChangePassword) As <System.Xml.Serialization.XmlElementAttribute("sessionResponse")> SessionResponse
            ' The first string must stay equal to this method's name: Invoke finds the method's
            ' SOAP attributes by that name. The array order must match the parameter order.
            ' results(0) holds the return value.
            Dim results() As Object = Me.Invoke("changePassword", New Object() {changePassword1})
            ' A SOAP fault from the server is thrown from Invoke as a SoapException, so this line
            ' only runs for a normal response. A response without the expected element yields
            ' Nothing here.
            Return CType(results(0),SessionResponse)
        End Function

        ''' <summary>
        ''' Convenience overload that passes Nothing as userState. A call started this way cannot be
        ''' told apart from others in the completion event.
        ''' </summary>
        Public Overloads Sub changePasswordAsync(ByVal changePassword1 As ChangePassword)
            ' Delegating keeps the lazy delegate setup in one overload. The Nothing passed here is
            ' the value CancelAsync would have to match.
            Me.changePasswordAsync(changePassword1, Nothing)
        End Sub

        ''' <summary>
        ''' Starts the call and returns at once. The result or error arrives only through
        ''' changePasswordCompleted. userState is handed back unchanged in the event arguments, and
        ''' it is the key CancelAsync uses.
        ''' </summary>
        Public Overloads Sub changePasswordAsync(ByVal changePassword1 As ChangePassword, ByVal userState As Object)
            ' The delegate is created once per instance, on first use, and reused by every later
            ' call of this operation. Each operation keeps its own field so each completion is
            ' routed to the matching event.
            If (Me.changePasswordOperationCompleted Is Nothing) Then
                ' AddressOf binds the handler to this instance, so completions are delivered to
                ' the object that started the call.
                Me.changePasswordOperationCompleted = AddressOf Me.OnchangePasswordOperationCompleted
            End If
            ' InvokeAsync looks up changePassword by this string and reuses the blocking method's
            ' SOAP attributes, so headers and element names match the synchronous form. The
            ' argument array is built here, at call time, and InvokeAsync returns without waiting
            ' for the response.
            Me.InvokeAsync("changePassword", New Object() {changePassword1}, Me.changePasswordOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Completion callback passed to InvokeAsync. Under the event-based pattern it runs through
        ''' the SynchronizationContext captured when the call started, so a call begun on the
        ''' Windows Forms UI thread completes on that thread. The cast relies on InvokeAsync handing
        ''' this callback an InvokeCompletedEventArgs.
        ''' </summary>
        Private Sub OnchangePasswordOperationCompleted(ByVal arg As Object)
            ' The event is raised only when at least one handler is subscribed.
            ' changePasswordCompletedEvent is the backing field VB declares for the event. With no
            ' handler, the result and any error from the call are dropped without a trace, so
            ' subscribe before starting the call.
            If (Not (Me.changePasswordCompletedEvent) Is Nothing) Then
                ' invokeArgs.Results is the same kind of object array that Invoke returns in the
                ' blocking form, so its element 0 is the SessionResponse.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' A new args object is built for each completion from that call's Results, Error,
                ' Cancelled and UserState, so handlers of overlapping calls never share one.
                RaiseEvent changePasswordCompleted(Me, New changePasswordCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Like changePassword, this sends no preferences header and gets no documentInfo back. The
        ''' response type is SessionResponse.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("applicationInfo"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("tokenPassport"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("partnerInfo"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("changeEmail", RequestNamespace:="urn:messages_2023_2.platform.webservices.netsuite.com", ResponseNamespace:="urn:messages_2023_2.platform.webservices.netsuite.com", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function changeEmail(<System.Xml.Serialization.XmlElementAttribute("changeEmail")> ByVal changeEmail1 As ChangeEmail) As <System.Xml.Serialization.XmlElementAttribute("sessionResponse")> SessionResponse
            ' The attribute on the parameter names the element changeEmail; the parameter name
            ' changeEmail1 does not. Invoke blocks the calling thread for the whole round trip,
            ' bounded by the inherited Timeout property.
            Dim results() As Object = Me.Invoke("changeEmail", New Object() {changeEmail1})
            ' If results(0) holds anything other than a SessionResponse, this cast throws
            ' InvalidCastException.
            Return CType(results(0),SessionResponse)
        End Function

        ''' <summary>
        ''' Passes Nothing as userState. Such a call has no distinct key for CancelAsync or for
        ''' telling completions apart in changeEmailCompleted.
        ''' </summary>
        Public Overloads Sub changeEmailAsync(ByVal changeEmail1 As ChangeEmail)
            ' Forwards to the overload that owns the delegate setup.
            Me.changeEmailAsync(changeEmail1, Nothing)
        End Sub

        ''' <summary>
        ''' Starts changeEmail without blocking. The SessionResponse or the error arrives later
        ''' through changeEmailCompleted.
        ''' </summary>
        Public Overloads Sub changeEmailAsync(ByVal changeEmail1 As ChangeEmail, ByVal userState As Object)
            ' The delegate is created only on the first call; later calls reuse it.
            If (Me.changeEmailOperationCompleted Is Nothing) Then
                Me.changeEmailOperationCompleted = AddressOf Me.OnchangeEmailOperationCompleted
            End If
            ' Same operation string and argument shape as the blocking changeEmail, so both forms
            ' build the same request.
            Me.InvokeAsync("changeEmail", New Object() {changeEmail1}, Me.changeEmailOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Completion callback for changeEmailAsync, called with the InvokeCompletedEventArgs that
        ''' InvokeAsync builds.
        ''' </summary>
        Private Sub OnchangeEmailOperationCompleted(ByVal arg As Object)
            ' changeEmailCompletedEvent is the backing field VB creates for changeEmailCompleted.
            ' With no subscriber, the result and any error are discarded here.
            If (Not (Me.changeEmailCompletedEvent) Is Nothing) Then
                ' The cast assumes InvokeAsync's args type, as in the other handlers.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState pass through unchanged into
                ' changeEmailCompletedEventArgs.
                RaiseEvent changeEmailCompleted(Me, New changeEmailCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Adds one record. Sends preferences rather than searchPreferences, and documentInfo is
        ''' read back from the response into the property, not sent. The record is written as a
        ''' single child element of the add request.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("applicationInfo"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("preferences"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("documentInfo", Direction:=System.Web.Services.Protocols.SoapHeaderDirection.Out),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("tokenPassport"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("partnerInfo"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("add", RequestNamespace:="urn:messages_2023_2.platform.webservices.netsuite.com", ResponseNamespace:="urn:messages_2023_2.platform.webservices.netsuite.com", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function add(ByVal record As Record) As <System.Xml.Serialization.XmlElementAttribute("writeResponse")> WriteResponse
            ' The record is passed by reference into the serializer. Changing it on another thread
            ' while the call runs changes what is sent.
            Dim results() As Object = Me.Invoke("add", New Object() {record})
            ' The WriteResponse returned here describes the one record sent. documentInfo has
            ' already been updated from the same response before this line runs.
            Return CType(results(0),WriteResponse)
        End Function

        ''' <summary>
        ''' One-argument form, with userState Nothing.
        ''' </summary>
        Public Overloads Sub addAsync(ByVal record As Record)
            ' Forwards so the delegate is set up in one place.
            Me.addAsync(record, Nothing)
        End Sub

        ''' <summary>
        ''' Non-blocking add. The argument array built below references the record object that was
        ''' passed in.
        ''' </summary>
        Public Overloads Sub addAsync(ByVal record As Record, ByVal userState As Object)
            ' Creates addOperationCompleted lazily, once per instance.
            If (Me.addOperationCompleted Is Nothing) Then
                ' Binds the completion to OnaddOperationCompleted on this instance.
                Me.addOperationCompleted = AddressOf Me.OnaddOperationCompleted
            End If
            ' Same operation name and argument shape as add, so preferences, tokenPassport,
            ' applicationInfo and partnerInfo go out as in the blocking call.
            Me.InvokeAsync("add", New Object() {record}, Me.addOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Runs when an addAsync call finishes, whether it succeeded, failed or was cancelled.
        ''' </summary>
        Private Sub OnaddOperationCompleted(ByVal arg As Object)
            ' With no subscriber the completion is dropped, a failed add included.
            If (Not (Me.addCompletedEvent) Is Nothing) Then
                ' Recovers the InvokeCompletedEventArgs that InvokeAsync passed as Object.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The add result reaches subscribers only through these args; the handler keeps no
                ' copy of it.
                RaiseEvent addCompleted(Me, New addCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Deletes one record. Two parameters are sent as sibling children in this order: baseRef,
        ''' then deletionReason.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("applicationInfo"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("preferences"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("documentInfo", Direction:=System.Web.Services.Protocols.SoapHeaderDirection.Out),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("tokenPassport"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("partnerInfo"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("delete", RequestNamespace:="urn:messages_2023_2.platform.webservices.netsuite.com", ResponseNamespace:="urn:messages_2023_2.platform.webservices.netsuite.com", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function delete(ByVal baseRef As BaseRef, ByVal deletionReason As DeletionReason) As <System.Xml.Serialization.XmlElementAttribute("writeResponse")> WriteResponse
            ' Argument order must match the parameter order. Swapping the two would serialize each
            ' under the wrong element.
            Dim results() As Object = Me.Invoke("delete", New Object() {baseRef, deletionReason})
            ' Returns the WriteResponse for the one reference deleted. Nothing here checks either
            ' parameter before Invoke serializes them.
            Return CType(results(0),WriteResponse)
        End Function

        ''' <summary>
        ''' Convenience overload with no userState.
        ''' </summary>
        Public Overloads Sub deleteAsync(ByVal baseRef As BaseRef, ByVal deletionReason As DeletionReason)
            ' Forwards both request values unchanged, in the same order.
            Me.deleteAsync(baseRef, deletionReason, Nothing)
        End Sub

        ''' <summary>
        ''' userState comes after both request parameters and never goes to the server.
        ''' </summary>
        Public Overloads Sub deleteAsync(ByVal baseRef As BaseRef, ByVal deletionReason As DeletionReason, ByVal userState As Object)
            ' Delegate created on first use.
            If (Me.deleteOperationCompleted Is Nothing) Then
                ' Binds to OndeleteOperationCompleted.
                Me.deleteOperationCompleted = AddressOf Me.OndeleteOperationCompleted
            End If
            ' baseRef and deletionReason keep the order used in delete. Swapping them here would
            ' send each under the wrong element.
            Me.InvokeAsync("delete", New Object() {baseRef, deletionReason}, Me.deleteOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Completion callback for deleteAsync.
        ''' </summary>
        Private Sub OndeleteOperationCompleted(ByVal arg As Object)
            ' Skips raising when no handler is attached.
            If (Not (Me.deleteCompletedEvent) Is Nothing) Then
                ' Cast from the Object that InvokeAsync passes.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Wraps the deleteAsync outcome for deleteCompleted subscribers.
                RaiseEvent deleteCompleted(Me, New deleteCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Sends searchPreferences instead of preferences, so settings placed in preferences have
        ''' no effect on this search. The result element is in the core namespace rather than the
        ''' messages namespace used for the request.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("applicationInfo"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("searchPreferences"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("documentInfo", Direction:=System.Web.Services.Protocols.SoapHeaderDirection.Out),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("tokenPassport"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("partnerInfo"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("search", RequestNamespace:="urn:messages_2023_2.platform.webservices.netsuite.com", ResponseNamespace:="urn:messages_2023_2.platform.webservices.netsuite.com", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function search(ByVal searchRecord As SearchRecord) As <System.Xml.Serialization.XmlElementAttribute([Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com")> SearchResult
            ' The SearchRecord's runtime type decides the xsi:type written for it. A type unknown
            ' to the serializer fails when the request is written, not at the server.
            Dim results() As Object = Me.Invoke("search", New Object() {searchRecord})
            ' Returns the SearchResult read from the core namespace. documentInfo has already been
            ' refreshed from the same response.
            Return CType(results(0),SearchResult)
        End Function

        ''' <summary>
        ''' One-argument search with userState Nothing.
        ''' </summary>
        Public Overloads Sub searchAsync(ByVal searchRecord As SearchRecord)
            ' Forwards to the two-argument form.
            Me.searchAsync(searchRecord, Nothing)
        End Sub

        ''' <summary>
        ''' Non-blocking search. The result arrives through searchCompleted.
        ''' </summary>
        Public Overloads Sub searchAsync(ByVal searchRecord As SearchRecord, ByVal userState As Object)
            ' Lazy delegate creation.
            If (Me.searchOperationCompleted Is Nothing) Then
                ' Binds to OnsearchOperationCompleted.
                Me.searchOperationCompleted = AddressOf Me.OnsearchOperationCompleted
            End If
            ' InvokeAsync reuses search's header attributes, so this request carries
            ' searchPreferences, not preferences.
            Me.InvokeAsync("search", New Object() {searchRecord}, Me.searchOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Completion callback for searchAsync.
        ''' </summary>
        Private Sub OnsearchOperationCompleted(ByVal arg As Object)
            ' Returns silently when nothing is subscribed.
            If (Not (Me.searchCompletedEvent) Is Nothing) Then
                ' Cast from the Object that InvokeAsync passes.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Passes the search outcome to searchCompleted subscribers.
                RaiseEvent searchCompleted(Me, New searchCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Continues a search by id and page. It uses searchPreferences, like search. searchId and
        ''' pageIndex are sent unchanged, with no range check here, and an Integer pageIndex is
        ''' always written, including 0.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("applicationInfo"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("searchPreferences"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("documentInfo", Direction:=System.Web.Services.Protocols.SoapHeaderDirection.Out),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("tokenPassport"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("partnerInfo"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("searchMoreWithId", RequestNamespace:="urn:messages_2023_2.platform.webservices.netsuite.com", ResponseNamespace:="urn:messages_2023_2.platform.webservices.netsuite.com", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function searchMoreWithId(ByVal searchId As String, ByVal pageIndex As Integer) As <System.Xml.Serialization.XmlElementAttribute("searchResult", [Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com")> SearchResult
            ' pageIndex is boxed into the argument array here, so its value at call time is what
            ' goes out. searchId is passed on as given, Nothing included.
            Dim results() As Object = Me.Invoke("searchMoreWithId", New Object() {searchId, pageIndex})
            ' Returns the requested page as a SearchResult under the searchResult element name in
            ' the core namespace.
            Return CType(results(0),SearchResult)
        End Function

        ''' <summary>
        ''' Two-parameter form with userState Nothing.
        ''' </summary>
        Public Overloads Sub searchMoreWithIdAsync(ByVal searchId As String, ByVal pageIndex As Integer)
            ' Forwards searchId and pageIndex unchanged.
            Me.searchMoreWithIdAsync(searchId, pageIndex, Nothing)
        End Sub

        ''' <summary>
        ''' Paged search continuation without blocking. Overlapping page requests are told apart
        ''' only by their userState values.
        ''' </summary>
        Public Overloads Sub searchMoreWithIdAsync(ByVal searchId As String, ByVal pageIndex As Integer, ByVal userState As Object)
            ' Lazy delegate creation.
            If (Me.searchMoreWithIdOperationCompleted Is Nothing) Then
                ' Binds to OnsearchMoreWithIdOperationCompleted.
                Me.searchMoreWithIdOperationCompleted = AddressOf Me.OnsearchMoreWithIdOperationCompleted
            End If
            ' Argument order searchId, pageIndex matches the blocking method.
            Me.InvokeAsync("searchMoreWithId", New Object() {searchId, pageIndex}, Me.searchMoreWithIdOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Completion callback for searchMoreWithIdAsync.
        ''' </summary>
        Private Sub OnsearchMoreWithIdOperationCompleted(ByVal arg As Object)
            ' Nothing is raised without a subscriber.
            If (Not (Me.searchMoreWithIdCompletedEvent) Is Nothing) Then
                ' Cast from the Object that InvokeAsync passes.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Delivers the page to searchMoreWithIdCompleted subscribers.
                RaiseEvent searchMoreWithIdCompleted(Me, New searchMoreWithIdCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Updates one record. Its headers and shape match add; only the operation name differs.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("applicationInfo"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("preferences"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("documentInfo", Direction:=System.Web.Services.Protocols.SoapHeaderDirection.Out),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("tokenPassport"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("partnerInfo"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("update", RequestNamespace:="urn:messages_2023_2.platform.webservices.netsuite.com", ResponseNamespace:="urn:messages_2023_2.platform.webservices.netsuite.com", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function update(ByVal record As Record) As <System.Xml.Serialization.XmlElementAttribute("writeResponse")> WriteResponse
            ' Same request shape as add, but under the update operation name.
            Dim results() As Object = Me.Invoke("update", New Object() {record})
            ' Returns the WriteResponse for the record updated.
            Return CType(results(0),WriteResponse)
        End Function

        ''' <summary>
        ''' One-argument update with userState Nothing.
        ''' </summary>
        Public Overloads Sub updateAsync(ByVal record As Record)
            ' Forwards to the two-argument form.
            Me.updateAsync(record, Nothing)
        End Sub

        ''' <summary>
        ''' Non-blocking update.
        ''' </summary>
        Public Overloads Sub updateAsync(ByVal record As Record, ByVal userState As Object)
            ' Lazy delegate creation.
            If (Me.updateOperationCompleted Is Nothing) Then
                ' Binds to OnupdateOperationCompleted.
                Me.updateOperationCompleted = AddressOf Me.OnupdateOperationCompleted
            End If
            ' Uses the update operation string, so the server sees an update, not an add.
            Me.InvokeAsync("update", New Object() {record}, Me.updateOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Completion callback for updateAsync.
        ''' </summary>
        Private Sub OnupdateOperationCompleted(ByVal arg As Object)
            ' Skips raising without a subscriber.
            If (Not (Me.updateCompletedEvent) Is Nothing) Then
                ' Cast from the Object that InvokeAsync passes.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Wraps the update outcome for updateCompleted subscribers.
                RaiseEvent updateCompleted(Me, New updateCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Inserts or updates one record. Its headers and shape match add; only the operation name
        ''' differs.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("applicationInfo"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("preferences"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("documentInfo", Direction:=System.Web.Services.Protocols.SoapHeaderDirection.Out),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("tokenPassport"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("partnerInfo"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("upsert", RequestNamespace:="urn:messages_2023_2.platform.webservices.netsuite.com", ResponseNamespace:="urn:messages_2023_2.platform.webservices.netsuite.com", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function upsert(ByVal record As Record) As <System.Xml.Serialization.XmlElementAttribute("writeResponse")> WriteResponse
            ' Same request shape as add, under the upsert operation name.
            Dim results() As Object = Me.Invoke("upsert", New Object() {record})
            ' Returns the WriteResponse for the record upserted.
            Return CType(results(0),WriteResponse)
        End Function

        ''' <summary>
        ''' One-argument upsert with userState Nothing.
        ''' </summary>
        Public Overloads Sub upsertAsync(ByVal record As Record)
            ' Forwards to the two-argument form.
            Me.upsertAsync(record, Nothing)
        End Sub

        ''' <summary>
        ''' Non-blocking upsert.
        ''' </summary>
        Public Overloads Sub upsertAsync(ByVal record As Record, ByVal userState As Object)
            ' Lazy delegate creation.
            If (Me.upsertOperationCompleted Is Nothing) Then
                ' Binds to OnupsertOperationCompleted.
                Me.upsertOperationCompleted = AddressOf Me.OnupsertOperationCompleted
            End If
            ' Uses the upsert operation string, which alone separates this request from update.
            Me.InvokeAsync("upsert", New Object() {record}, Me.upsertOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Completion callback for upsertAsync.
        ''' </summary>
        Private Sub OnupsertOperationCompleted(ByVal arg As Object)
            ' Skips raising without a subscriber.
            If (Not (Me.upsertCompletedEvent) Is Nothing) Then
                ' Cast from the Object that InvokeAsync passes.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Wraps the upsert outcome for upsertCompleted subscribers.
                RaiseEvent upsertCompleted(Me, New upsertCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Adds several records in one request. The record attribute on the array writes each
        ''' element as its own record child, with no wrapping element, so three records produce
        ''' three sibling record elements. No count limit is applied here, and an empty array sends
        ''' no record elements at all.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("applicationInfo"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("preferences"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("documentInfo", Direction:=System.Web.Services.Protocols.SoapHeaderDirection.Out),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("tokenPassport"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("partnerInfo"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("addList", RequestNamespace:="urn:messages_2023_2.platform.webservices.netsuite.com", ResponseNamespace:="urn:messages_2023_2.platform.webservices.netsuite.com", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function addList(<System.Xml.Serialization.XmlElementAttribute("record")> ByVal record() As Record) As <System.Xml.Serialization.XmlElementAttribute("writeResponseList")> WriteResponseList
            ' The array is passed as one item of the argument array. The serializer, not this
            ' code, expands it into repeated elements.
            Dim results() As Object = Me.Invoke("addList", New Object() {record})
            ' One WriteResponseList comes back for the whole array sent.
            Return CType(results(0),WriteResponseList)
        End Function

        ''' <summary>
        ''' The array reference goes through unchanged, with userState Nothing.
        ''' </summary>
        Public Overloads Sub addListAsync(ByVal record() As Record)
            ' Forwards to the two-argument form.
            Me.addListAsync(record, Nothing)
        End Sub

        ''' <summary>
        ''' Non-blocking addList. The array is referenced, not rebuilt, by the argument array below.
        ''' </summary>
        Public Overloads Sub addListAsync(ByVal record() As Record, ByVal userState As Object)
            ' Lazy delegate creation.
            If (Me.addListOperationCompleted Is Nothing) Then
                ' Binds to OnaddListOperationCompleted.
                Me.addListOperationCompleted = AddressOf Me.OnaddListOperationCompleted
            End If
            ' The record array is wrapped as a single item of the argument array, as in addList,
            ' so it still expands into sibling record elements.
            Me.InvokeAsync("addList", New Object() {record}, Me.addListOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Completion callback for addListAsync.
        ''' </summary>
        Private Sub OnaddListOperationCompleted(ByVal arg As Object)
            ' Skips raising without a subscriber.
            If (Not (Me.addListCompletedEvent) Is Nothing) Then
                ' Cast from the Object that InvokeAsync passes.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Delivers the batch result to addListCompleted subscribers.
                RaiseEvent addListCompleted(Me, New addListCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' The baseRef array expands into repeated baseRef elements, followed by a single
        ''' deletionReason element. The argument order in the Invoke call must stay baseRef, then
        ''' deletionReason.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("applicationInfo"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("preferences"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("documentInfo", Direction:=System.Web.Services.Protocols.SoapHeaderDirection.Out),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("tokenPassport"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("partnerInfo"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("deleteList", RequestNamespace:="urn:messages_2023_2.platform.webservices.netsuite.com", ResponseNamespace:="urn:messages_2023_2.platform.webservices.netsuite.com", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function deleteList(<System.Xml.Serialization.XmlElementAttribute("baseRef")> ByVal baseRef() As BaseRef, ByVal deletionReason As DeletionReason) As <System.Xml.Serialization.XmlElementAttribute("writeResponseList")> WriteResponseList
            ' The array and the single deletionReason are two items of the argument array. The
            ' serializer expands only the first into repeated elements.
            Dim results() As Object = Me.Invoke("deleteList", New Object() {baseRef, deletionReason})
            ' Returns one WriteResponseList for all references sent.
            Return CType(results(0),WriteResponseList)
        End Function

        ''' <summary>
        ''' Two-parameter form with userState Nothing.
        ''' </summary>
        Public Overloads Sub deleteListAsync(ByVal baseRef() As BaseRef, ByVal deletionReason As DeletionReason)
            ' Forwards both values unchanged.
            Me.deleteListAsync(baseRef, deletionReason, Nothing)
        End Sub

        ''' <summary>
        ''' Non-blocking deleteList.
        ''' </summary>
        Public Overloads Sub deleteListAsync(ByVal baseRef() As BaseRef, ByVal deletionReason As DeletionReason, ByVal userState As Object)
            ' Lazy delegate creation.
            If (Me.deleteListOperationCompleted Is Nothing) Then
                ' Binds to OndeleteListOperationCompleted.
                Me.deleteListOperationCompleted = AddressOf Me.OndeleteListOperationCompleted
            End If
            ' Order baseRef array, then deletionReason, as in the blocking call.
            Me.InvokeAsync("deleteList", New Object() {baseRef, deletionReason}, Me.deleteListOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Completion callback for deleteListAsync.
        ''' </summary>
        Private Sub OndeleteListOperationCompleted(ByVal arg As Object)
            ' Skips raising without a subscriber.
            If (Not (Me.deleteListCompletedEvent) Is Nothing) Then
                ' Cast from the Object that InvokeAsync passes.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Delivers the batch result to deleteListCompleted subscribers.
                RaiseEvent deleteListCompleted(Me, New deleteListCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Same shape as addList: repeated record elements, preferences sent, documentInfo
        ''' returned. The WriteResponseList comes back as one element.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("applicationInfo"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("preferences"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("documentInfo", Direction:=System.Web.Services.Protocols.SoapHeaderDirection.Out),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("tokenPassport"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("partnerInfo"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("updateList", RequestNamespace:="urn:messages_2023_2.platform.webservices.netsuite.com", ResponseNamespace:="urn:messages_2023_2.platform.webservices.netsuite.com", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function updateList(<System.Xml.Serialization.XmlElementAttribute("record")> ByVal record() As Record) As <System.Xml.Serialization.XmlElementAttribute("writeResponseList")> WriteResponseList
            ' The record array goes in as one argument and expands into repeated record elements.
            Dim results() As Object = Me.Invoke("updateList", New Object() {record})
            ' Returns one WriteResponseList for the batch.
            Return CType(results(0),WriteResponseList)
        End Function

        ''' <summary>
        ''' One-argument updateList with userState Nothing.
        ''' </summary>
        Public Overloads Sub updateListAsync(ByVal record() As Record)
            ' Forwards to the two-argument form.
            Me.updateListAsync(record, Nothing)
        End Sub

        ''' <summary>
        ''' Non-blocking updateList.
        ''' </summary>
        Public Overloads Sub updateListAsync(ByVal record() As Record, ByVal userState As Object)
            ' Lazy delegate creation.
            If (Me.updateListOperationCompleted Is Nothing) Then
                ' Binds to OnupdateListOperationCompleted.
                Me.updateListOperationCompleted = AddressOf Me.OnupdateListOperationCompleted
            End If
            ' Uses the updateList operation string and the same argument shape as the blocking
            ' call.
            Me.InvokeAsync("updateList", New Object() {record}, Me.updateListOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Completion callback for updateListAsync.
        ''' </summary>
        Private Sub OnupdateListOperationCompleted(ByVal arg As Object)
            ' Skips raising without a subscriber.
            If (Not (Me.updateListCompletedEvent) Is Nothing) Then
                ' Cast from the Object that InvokeAsync passes.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Delivers the batch result to updateListCompleted subscribers.
                RaiseEvent updateListCompleted(Me, New updateListCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Same shape as addList, but under the upsertList operation name. The request carries no
        ''' marker of its own that separates upsert from update.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("applicationInfo"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("preferences"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("documentInfo", Direction:=System.Web.Services.Protocols.SoapHeaderDirection.Out),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("tokenPassport"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("partnerInfo"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("upsertList", RequestNamespace:="urn:messages_2023_2.platform.webservices.netsuite.com", ResponseNamespace:="urn:messages_2023_2.platform.webservices.netsuite.com", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function upsertList(<System.Xml.Serialization.XmlElementAttribute("record")> ByVal record() As Record) As <System.Xml.Serialization.XmlElementAttribute("writeResponseList")> WriteResponseList
            ' The record array goes in as one argument under the upsertList operation name.
            Dim results() As Object = Me.Invoke("upsertList", New Object() {record})
            ' Returns one WriteResponseList for the batch.
            Return CType(results(0),WriteResponseList)
        End Function

        ''' <summary>
        ''' One-argument upsertList with userState Nothing.
        ''' </summary>
        Public Overloads Sub upsertListAsync(ByVal record() As Record)
            ' Forwards to the two-argument form.
            Me.upsertListAsync(record, Nothing)
        End Sub

        ''' <summary>
        ''' Non-blocking upsertList.
        ''' </summary>
        Public Overloads Sub upsertListAsync(ByVal record() As Record, ByVal userState As Object)
            ' Lazy delegate creation.
            If (Me.upsertListOperationCompleted Is Nothing) Then
                ' Binds to OnupsertListOperationCompleted.
                Me.upsertListOperationCompleted = AddressOf Me.OnupsertListOperationCompleted
            End If
            ' The upsertList operation string is the only difference from the updateList request.
            Me.InvokeAsync("upsertList", New Object() {record}, Me.upsertListOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Completion callback for upsertListAsync.
        ''' </summary>
        Private Sub OnupsertListOperationCompleted(ByVal arg As Object)
            ' Skips raising without a subscriber.
            If (Not (Me.upsertListCompletedEvent) Is Nothing) Then
                ' Cast from the Object that InvokeAsync passes.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Delivers the batch result to upsertListCompleted subscribers.
                RaiseEvent upsertListCompleted(Me, New upsertListCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Get is a VB keyword, so the brackets let the method use the name get. The operation name
        ''' on the wire is still get, set by the attribute and by the Invoke string.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("applicationInfo"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("preferences"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("documentInfo", Direction:=System.Web.Services.Protocols.SoapHeaderDirection.Out),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("tokenPassport"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("partnerInfo"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("get", RequestNamespace:="urn:messages_2023_2.platform.webservices.netsuite.com", ResponseNamespace:="urn:messages_2023_2.platform.webservices.netsuite.com", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function [get](ByVal baseRef As BaseRef) As <System.Xml.Serialization.XmlElementAttribute("readResponse")> ReadResponse
            ' "get" here must equal the method name without brackets. Invoke looks the method up
            ' by that plain name.
            Dim results() As Object = Me.Invoke("get", New Object() {baseRef})
            ' Returns the ReadResponse for the single baseRef sent.
            Return CType(results(0),ReadResponse)
        End Function

        ''' <summary>
        ''' getAsync is not a keyword, so this name needs no brackets.
        ''' </summary>
        Public Overloads Sub getAsync(ByVal baseRef As BaseRef)
            ' Forwards with userState Nothing.
            Me.getAsync(baseRef, Nothing)
        End Sub

        ''' <summary>
        ''' Non-blocking read of one record.
        ''' </summary>
        Public Overloads Sub getAsync(ByVal baseRef As BaseRef, ByVal userState As Object)
            ' Lazy delegate creation.
            If (Me.getOperationCompleted Is Nothing) Then
                ' Binds to OngetOperationCompleted.
                Me.getOperationCompleted = AddressOf Me.OngetOperationCompleted
            End If
            ' The operation string is the plain get here too, and that lets InvokeAsync find the
            ' bracketed [get] method.
            Me.InvokeAsync("get", New Object() {baseRef}, Me.getOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Completion callback for getAsync.
        ''' </summary>
        Private Sub OngetOperationCompleted(ByVal arg As Object)
            ' getCompletedEvent is the backing field of getCompleted. Without a subscriber nothing
            ' is raised.
            If (Not (Me.getCompletedEvent) Is Nothing) Then
                ' Cast from the Object that InvokeAsync passes.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Delivers the ReadResponse outcome to getCompleted subscribers.
                RaiseEvent getCompleted(Me, New getCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Reads several records. The baseRef array expands into repeated baseRef elements, and the
        ''' reply is a single readResponseList element.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("applicationInfo"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("preferences"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("documentInfo", Direction:=System.Web.Services.Protocols.SoapHeaderDirection.Out),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("tokenPassport"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("partnerInfo"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("getList", RequestNamespace:="urn:messages_2023_2.platform.webservices.netsuite.com", ResponseNamespace:="urn:messages_2023_2.platform.webservices.netsuite.com", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function getList(<System.Xml.Serialization.XmlElementAttribute("baseRef")> ByVal baseRef() As BaseRef) As <System.Xml.Serialization.XmlElementAttribute("readResponseList")> ReadResponseList
            ' The baseRef array is one argument that expands into repeated baseRef elements.
            Dim results() As Object = Me.Invoke("getList", New Object() {baseRef})
            ' Returns one ReadResponseList for all references sent.
            Return CType(results(0),ReadResponseList)
        End Function

        ''' <summary>
        ''' One-argument getList with userState Nothing.
        ''' </summary>
        Public Overloads Sub getListAsync(ByVal baseRef() As BaseRef)
            ' Forwards to the two-argument form.
            Me.getListAsync(baseRef, Nothing)
        End Sub

        ''' <summary>
        ''' Non-blocking getList.
        ''' </summary>
        Public Overloads Sub getListAsync(ByVal baseRef() As BaseRef, ByVal userState As Object)
            ' Lazy delegate creation.
            If (Me.getListOperationCompleted Is Nothing) Then
                ' Binds to OngetListOperationCompleted.
                Me.getListOperationCompleted = AddressOf Me.OngetListOperationCompleted
            End If
            ' Same operation string and argument shape as the blocking getList.
            Me.InvokeAsync("getList", New Object() {baseRef}, Me.getListOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Completion callback for getListAsync.
        ''' </summary>
        Private Sub OngetListOperationCompleted(ByVal arg As Object)
            ' Skips raising without a subscriber.
            If (Not (Me.getListCompletedEvent) Is Nothing) Then
                ' Cast from the Object that InvokeAsync passes.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Delivers the list result to getListCompleted subscribers.
                RaiseEvent getListCompleted(Me, New getListCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Fetches all records of the kind named by a GetAllRecord. The result element is in the
        ''' core namespace.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("applicationInfo"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("preferences"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("documentInfo", Direction:=System.Web.Services.Protocols.SoapHeaderDirection.Out),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("tokenPassport"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("partnerInfo"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("getAll", RequestNamespace:="urn:messages_2023_2.platform.webservices.netsuite.com", ResponseNamespace:="urn:messages_2023_2.platform.webservices.netsuite.com", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function getAll(ByVal record As GetAllRecord) As <System.Xml.Serialization.XmlElementAttribute([Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com")> GetAllResult
            ' A single GetAllRecord is the only argument.
            Dim results() As Object = Me.Invoke("getAll", New Object() {record})
            ' Returns the GetAllResult read from the core namespace.
            Return CType(results(0),GetAllResult)
        End Function

        ''' <summary>
        ''' One-argument getAll with userState Nothing.
        ''' </summary>
        Public Overloads Sub getAllAsync(ByVal record As GetAllRecord)
            ' Forwards to the two-argument form.
            Me.getAllAsync(record, Nothing)
        End Sub

        ''' <summary>
        ''' Non-blocking getAll.
        ''' </summary>
        Public Overloads Sub getAllAsync(ByVal record As GetAllRecord, ByVal userState As Object)
            ' Lazy delegate creation.
            If (Me.getAllOperationCompleted Is Nothing) Then
                ' Binds to OngetAllOperationCompleted.
                Me.getAllOperationCompleted = AddressOf Me.OngetAllOperationCompleted
            End If
            ' Same operation string and argument shape as the blocking getAll.
            Me.InvokeAsync("getAll", New Object() {record}, Me.getAllOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Completion callback for getAllAsync.
        ''' </summary>
        Private Sub OngetAllOperationCompleted(ByVal arg As Object)
            ' Skips raising without a subscriber.
            If (Not (Me.getAllCompletedEvent) Is Nothing) Then
                ' Cast from the Object that InvokeAsync passes.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Delivers the GetAllResult outcome to getAllCompleted subscribers.
                RaiseEvent getAllCompleted(Me, New getAllCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Fetches saved searches for the given GetSavedSearchRecord. Sends preferences, not
        ''' searchPreferences, even though the call concerns searches.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("applicationInfo"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("preferences"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("documentInfo", Direction:=System.Web.Services.Protocols.SoapHeaderDirection.Out),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("tokenPassport"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("partnerInfo"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("getSavedSearch", RequestNamespace:="urn:messages_2023_2.platform.webservices.netsuite.com", ResponseNamespace:="urn:messages_2023_2.platform.webservices.netsuite.com", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function getSavedSearch(ByVal record As GetSavedSearchRecord) As <System.Xml.Serialization.XmlElementAttribute([Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com")> GetSavedSearchResult
            ' A single GetSavedSearchRecord is the only argument. The preferences header goes with
            ' it.
            Dim results() As Object = Me.Invoke("getSavedSearch", New Object() {record})
            ' Returns the GetSavedSearchResult from the core namespace.
            Return CType(results(0),GetSavedSearchResult)
        End Function

        ''' <summary>
        ''' One-argument form with userState Nothing.
        ''' </summary>
        Public Overloads Sub getSavedSearchAsync(ByVal record As GetSavedSearchRecord)
            ' Forwards to the two-argument form.
            Me.getSavedSearchAsync(record, Nothing)
        End Sub

        ''' <summary>
        ''' Non-blocking getSavedSearch.
        ''' </summary>
        Public Overloads Sub getSavedSearchAsync(ByVal record As GetSavedSearchRecord, ByVal userState As Object)
            ' Lazy delegate creation.
            If (Me.getSavedSearchOperationCompleted Is Nothing) Then
                ' Binds to OngetSavedSearchOperationCompleted.
                Me.getSavedSearchOperationCompleted = AddressOf Me.OngetSavedSearchOperationCompleted
            End If
            ' Same operation string and argument shape as the blocking call.
            Me.InvokeAsync("getSavedSearch", New Object() {record}, Me.getSavedSearchOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Completion callback for getSavedSearchAsync.
        ''' </summary>
        Private Sub OngetSavedSearchOperationCompleted(ByVal arg As Object)
            ' Skips raising without a subscriber.
            If (Not (Me.getSavedSearchCompletedEvent) Is Nothing) Then
                ' Cast from the Object that InvokeAsync passes.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Delivers the result to getSavedSearchCompleted subscribers.
                RaiseEvent getSavedSearchCompleted(Me, New getSavedSearchCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' The Boolean includeInactives is a value type and is always written, so False is sent
        ''' explicitly rather than left out.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("applicationInfo"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("preferences"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("documentInfo", Direction:=System.Web.Services.Protocols.SoapHeaderDirection.Out),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("tokenPassport"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("partnerInfo"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("getCustomizationId", RequestNamespace:="urn:messages_2023_2.platform.webservices.netsuite.com", ResponseNamespace:="urn:messages_2023_2.platform.webservices.netsuite.com", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function getCustomizationId(ByVal customizationType As CustomizationType, ByVal includeInactives As Boolean) As <System.Xml.Serialization.XmlElementAttribute([Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com")> GetCustomizationIdResult
            ' includeInactives is boxed into the argument array, so its value at call time is what
            ' gets sent. The order is customizationType, then includeInactives.
            Dim results() As Object = Me.Invoke("getCustomizationId", New Object() {customizationType, includeInactives})
            ' Returns the GetCustomizationIdResult from the core namespace.
            Return CType(results(0),GetCustomizationIdResult)
        End Function

        ''' <summary>
        ''' Two-parameter form with userState Nothing.
        ''' </summary>
        Public Overloads Sub getCustomizationIdAsync(ByVal customizationType As CustomizationType, ByVal includeInactives As Boolean)
            ' Forwards both values unchanged.
            Me.getCustomizationIdAsync(customizationType, includeInactives, Nothing)
        End Sub

        ''' <summary>
        ''' Non-blocking getCustomizationId.
        ''' </summary>
        Public Overloads Sub getCustomizationIdAsync(ByVal customizationType As CustomizationType, ByVal includeInactives As Boolean, ByVal userState As Object)
            ' Lazy delegate creation.
            If (Me.getCustomizationIdOperationCompleted Is Nothing) Then
                ' Binds to OngetCustomizationIdOperationCompleted.
                Me.getCustomizationIdOperationCompleted = AddressOf Me.OngetCustomizationIdOperationCompleted
            End If
            ' Same order as the blocking method, so the Boolean stays in the second element.
            Me.InvokeAsync("getCustomizationId", New Object() {customizationType, includeInactives}, Me.getCustomizationIdOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Completion callback for getCustomizationIdAsync.
        ''' </summary>
        Private Sub OngetCustomizationIdOperationCompleted(ByVal arg As Object)
            ' Skips raising without a subscriber.
            If (Not (Me.getCustomizationIdCompletedEvent) Is Nothing) Then
                ' Cast from the Object that InvokeAsync passes.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Delivers the result to getCustomizationIdCompleted subscribers.
                RaiseEvent getCustomizationIdCompleted(Me, New getCustomizationIdCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Returns a ReadResponse, the same type as get, for an InitializeRecord request.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("applicationInfo"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("preferences"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("documentInfo", Direction:=System.Web.Services.Protocols.SoapHeaderDirection.Out),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("tokenPassport"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("partnerInfo"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("initialize", RequestNamespace:="urn:messages_2023_2.platform.webservices.netsuite.com", ResponseNamespace:="urn:messages_2023_2.platform.webservices.netsuite.com", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function initialize(ByVal initializeRecord As InitializeRecord) As <System.Xml.Serialization.XmlElementAttribute("readResponse")> ReadResponse
            ' A single InitializeRecord is the only argument.
            Dim results() As Object = Me.Invoke("initialize", New Object() {initializeRecord})
            ' Returns a ReadResponse, read from the readResponse element as for get.
            Return CType(results(0),ReadResponse)
        End Function

        ''' <summary>
        ''' One-argument form with userState Nothing.
        ''' </summary>
        Public Overloads Sub initializeAsync(ByVal initializeRecord As InitializeRecord)
            ' Forwards to the two-argument form.
            Me.initializeAsync(initializeRecord, Nothing)
        End Sub

        ''' <summary>
        ''' Non-blocking initialize.
        ''' </summary>
        Public Overloads Sub initializeAsync(ByVal initializeRecord As InitializeRecord, ByVal userState As Object)
            ' Lazy delegate creation.
            If (Me.initializeOperationCompleted Is Nothing) Then
                ' Binds to OninitializeOperationCompleted.
                Me.initializeOperationCompleted = AddressOf Me.OninitializeOperationCompleted
            End If
            ' Same operation string and argument shape as the blocking initialize.
            Me.InvokeAsync("initialize", New Object() {initializeRecord}, Me.initializeOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Completion callback for initializeAsync.
        ''' </summary>
        Private Sub OninitializeOperationCompleted(ByVal arg As Object)
            ' Skips raising without a subscriber.
            If (Not (Me.initializeCompletedEvent) Is Nothing) Then
                ' Cast from the Object that InvokeAsync passes.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Delivers the ReadResponse outcome to initializeCompleted subscribers.
                RaiseEvent initializeCompleted(Me, New initializeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' List form of initialize. Each array element becomes its own initializeRecord element.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("applicationInfo"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("preferences"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("documentInfo", Direction:=System.Web.Services.Protocols.SoapHeaderDirection.Out),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("tokenPassport"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("partnerInfo"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("initializeList", RequestNamespace:="urn:messages_2023_2.platform.webservices.netsuite.com", ResponseNamespace:="urn:messages_2023_2.platform.webservices.netsuite.com", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function initializeList(<System.Xml.Serialization.XmlElementAttribute("initializeRecord")> ByVal initializeRecord() As InitializeRecord) As <System.Xml.Serialization.XmlElementAttribute("readResponseList")> ReadResponseList
            ' The InitializeRecord array is one argument that expands into repeated elements.
            Dim results() As Object = Me.Invoke("initializeList", New Object() {initializeRecord})
            ' Returns one ReadResponseList for the batch.
            Return CType(results(0),ReadResponseList)
        End Function

        ''' <summary>
        ''' One-argument form with userState Nothing.
        ''' </summary>
        Public Overloads Sub initializeListAsync(ByVal initializeRecord() As InitializeRecord)
            ' Forwards to the two-argument form.
            Me.initializeListAsync(initializeRecord, Nothing)
        End Sub

        ''' <summary>
        ''' Non-blocking initializeList.
        ''' </summary>
        Public Overloads Sub initializeListAsync(ByVal initializeRecord() As InitializeRecord, ByVal userState As Object)
            ' Lazy delegate creation.
            If (Me.initializeListOperationCompleted Is Nothing) Then
                ' Binds to OninitializeListOperationCompleted.
                Me.initializeListOperationCompleted = AddressOf Me.OninitializeListOperationCompleted
            End If
            ' Same operation string and argument shape as the blocking call.
            Me.InvokeAsync("initializeList", New Object() {initializeRecord}, Me.initializeListOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Completion callback for initializeListAsync.
        ''' </summary>
        Private Sub OninitializeListOperationCompleted(ByVal arg As Object)
            ' Skips raising without a subscriber.
            If (Not (Me.initializeListCompletedEvent) Is Nothing) Then
                ' Cast from the Object that InvokeAsync passes.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Delivers the list result to initializeListCompleted subscribers.
                RaiseEvent initializeListCompleted(Me, New initializeListCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' getSelectValue takes a pageIndex as well. The Integer is always sent, with no bounds
        ''' check here.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("applicationInfo"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("preferences"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("documentInfo", Direction:=System.Web.Services.Protocols.SoapHeaderDirection.Out),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("tokenPassport"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("partnerInfo"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("getSelectValue", RequestNamespace:="urn:messages_2023_2.platform.webservices.netsuite.com", ResponseNamespace:="urn:messages_2023_2.platform.webservices.netsuite.com", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function getSelectValue(ByVal fieldDescription As GetSelectValueFieldDescription, ByVal pageIndex As Integer) As <System.Xml.Serialization.XmlElementAttribute([Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com")> GetSelectValueResult
            ' Order fieldDescription, then pageIndex. The Integer is boxed at call time.
            Dim results() As Object = Me.Invoke("getSelectValue", New Object() {fieldDescription, pageIndex})
            ' Returns the GetSelectValueResult for the page asked for.
            Return CType(results(0),GetSelectValueResult)
        End Function

        ''' <summary>
        ''' Two-parameter form with userState Nothing.
        ''' </summary>
        Public Overloads Sub getSelectValueAsync(ByVal fieldDescription As GetSelectValueFieldDescription, ByVal pageIndex As Integer)
            ' Forwards both values unchanged.
            Me.getSelectValueAsync(fieldDescription, pageIndex, Nothing)
        End Sub

        ''' <summary>
        ''' Non-blocking getSelectValue. Several pages in flight are told apart by userState.
        ''' </summary>
        Public Overloads Sub getSelectValueAsync(ByVal fieldDescription As GetSelectValueFieldDescription, ByVal pageIndex As Integer, ByVal userState As Object)
            ' Lazy delegate creation.
            If (Me.getSelectValueOperationCompleted Is Nothing) Then
                ' Binds to OngetSelectValueOperationCompleted.
                Me.getSelectValueOperationCompleted = AddressOf Me.OngetSelectValueOperationCompleted
            End If
            ' Same order as the blocking method.
            Me.InvokeAsync("getSelectValue", New Object() {fieldDescription, pageIndex}, Me.getSelectValueOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Completion callback for getSelectValueAsync.
        ''' </summary>
        Private Sub OngetSelectValueOperationCompleted(ByVal arg As Object)
            ' Skips raising without a subscriber.
            If (Not (Me.getSelectValueCompletedEvent) Is Nothing) Then
                ' Cast from the Object that InvokeAsync passes.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Delivers the page to getSelectValueCompleted subscribers.
                RaiseEvent getSelectValueCompleted(Me, New getSelectValueCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' A single filter object is the only parameter. The result element is in the core
        ''' namespace.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("applicationInfo"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("preferences"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("documentInfo", Direction:=System.Web.Services.Protocols.SoapHeaderDirection.Out),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("tokenPassport"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("partnerInfo"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("getItemAvailability", RequestNamespace:="urn:messages_2023_2.platform.webservices.netsuite.com", ResponseNamespace:="urn:messages_2023_2.platform.webservices.netsuite.com", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function getItemAvailability(ByVal itemAvailabilityFilter As ItemAvailabilityFilter) As <System.Xml.Serialization.XmlElementAttribute([Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com")> GetItemAvailabilityResult
            ' A single ItemAvailabilityFilter is the only argument.
            Dim results() As Object = Me.Invoke("getItemAvailability", New Object() {itemAvailabilityFilter})
            ' Returns the GetItemAvailabilityResult from the core namespace.
            Return CType(results(0),GetItemAvailabilityResult)
        End Function

        ''' <summary>
        ''' One-argument form with userState Nothing.
        ''' </summary>
        Public Overloads Sub getItemAvailabilityAsync(ByVal itemAvailabilityFilter As ItemAvailabilityFilter)
            ' Forwards to the two-argument form.
            Me.getItemAvailabilityAsync(itemAvailabilityFilter, Nothing)
        End Sub

        ''' <summary>
        ''' Non-blocking getItemAvailability.
        ''' </summary>
        Public Overloads Sub getItemAvailabilityAsync(ByVal itemAvailabilityFilter As ItemAvailabilityFilter, ByVal userState As Object)
            ' Lazy delegate creation.
            If (Me.getItemAvailabilityOperationCompleted Is Nothing) Then
                ' Binds to OngetItemAvailabilityOperationCompleted.
                Me.getItemAvailabilityOperationCompleted = AddressOf Me.OngetItemAvailabilityOperationCompleted
            End If
            ' Same operation string and argument shape as the blocking call.
            Me.InvokeAsync("getItemAvailability", New Object() {itemAvailabilityFilter}, Me.getItemAvailabilityOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Completion callback for getItemAvailabilityAsync.
        ''' </summary>
        Private Sub OngetItemAvailabilityOperationCompleted(ByVal arg As Object)
            ' Skips raising without a subscriber.
            If (Not (Me.getItemAvailabilityCompletedEvent) Is Nothing) Then
                ' Cast from the Object that InvokeAsync passes.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Delivers the result to getItemAvailabilityCompleted subscribers.
                RaiseEvent getItemAvailabilityCompleted(Me, New getItemAvailabilityCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Takes a single BudgetExchangeRateFilter. The result element is in the core namespace.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("applicationInfo"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("preferences"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("documentInfo", Direction:=System.Web.Services.Protocols.SoapHeaderDirection.Out),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("tokenPassport"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("partnerInfo"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("getBudgetExchangeRate", RequestNamespace:="urn:messages_2023_2.platform.webservices.netsuite.com", ResponseNamespace:="urn:messages_2023_2.platform.webservices.netsuite.com", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function getBudgetExchangeRate(ByVal budgetExchangeRateFilter As BudgetExchangeRateFilter) As <System.Xml.Serialization.XmlElementAttribute([Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com")> GetBudgetExchangeRateResult
            ' A single BudgetExchangeRateFilter is the only argument.
            Dim results() As Object = Me.Invoke("getBudgetExchangeRate", New Object() {budgetExchangeRateFilter})
            ' Returns the GetBudgetExchangeRateResult.
            Return CType(results(0),GetBudgetExchangeRateResult)
        End Function

        ''' <summary>
        ''' One-argument form with userState Nothing.
        ''' </summary>
        Public Overloads Sub getBudgetExchangeRateAsync(ByVal budgetExchangeRateFilter As BudgetExchangeRateFilter)
            ' Forwards to the two-argument form.
            Me.getBudgetExchangeRateAsync(budgetExchangeRateFilter, Nothing)
        End Sub

        ''' <summary>
        ''' Non-blocking getBudgetExchangeRate.
        ''' </summary>
        Public Overloads Sub getBudgetExchangeRateAsync(ByVal budgetExchangeRateFilter As BudgetExchangeRateFilter, ByVal userState As Object)
            ' Lazy delegate creation.
            If (Me.getBudgetExchangeRateOperationCompleted Is Nothing) Then
                ' Binds to OngetBudgetExchangeRateOperationCompleted.
                Me.getBudgetExchangeRateOperationCompleted = AddressOf Me.OngetBudgetExchangeRateOperationCompleted
            End If
            ' Same operation string and argument shape as the blocking call.
            Me.InvokeAsync("getBudgetExchangeRate", New Object() {budgetExchangeRateFilter}, Me.getBudgetExchangeRateOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Completion callback for getBudgetExchangeRateAsync.
        ''' </summary>
        Private Sub OngetBudgetExchangeRateOperationCompleted(ByVal arg As Object)
            ' Skips raising without a subscriber.
            If (Not (Me.getBudgetExchangeRateCompletedEvent) Is Nothing) Then
                ' Cast from the Object that InvokeAsync passes.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Delivers the result to getBudgetExchangeRateCompleted subscribers.
                RaiseEvent getBudgetExchangeRateCompleted(Me, New getBudgetExchangeRateCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Takes a single CurrencyRateFilter. The result element is in the core namespace.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("applicationInfo"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("preferences"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("documentInfo", Direction:=System.Web.Services.Protocols.SoapHeaderDirection.Out),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("tokenPassport"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("partnerInfo"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("getCurrencyRate", RequestNamespace:="urn:messages_2023_2.platform.webservices.netsuite.com", ResponseNamespace:="urn:messages_2023_2.platform.webservices.netsuite.com", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function getCurrencyRate(ByVal currencyRateFilter As CurrencyRateFilter) As <System.Xml.Serialization.XmlElementAttribute([Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com")> GetCurrencyRateResult
            ' A single CurrencyRateFilter is the only argument.
            Dim results() As Object = Me.Invoke("getCurrencyRate", New Object() {currencyRateFilter})
            ' Returns the GetCurrencyRateResult.
            Return CType(results(0),GetCurrencyRateResult)
        End Function

        ''' <summary>
        ''' One-argument form with userState Nothing.
        ''' </summary>
        Public Overloads Sub getCurrencyRateAsync(ByVal currencyRateFilter As CurrencyRateFilter)
            ' Forwards to the two-argument form.
            Me.getCurrencyRateAsync(currencyRateFilter, Nothing)
        End Sub

        ''' <summary>
        ''' Non-blocking getCurrencyRate.
        ''' </summary>
        Public Overloads Sub getCurrencyRateAsync(ByVal currencyRateFilter As CurrencyRateFilter, ByVal userState As Object)
            ' Lazy delegate creation.
            If (Me.getCurrencyRateOperationCompleted Is Nothing) Then
                ' Binds to OngetCurrencyRateOperationCompleted.
                Me.getCurrencyRateOperationCompleted = AddressOf Me.OngetCurrencyRateOperationCompleted
            End If
            ' Same operation string and argument shape as the blocking call.
            Me.InvokeAsync("getCurrencyRate", New Object() {currencyRateFilter}, Me.getCurrencyRateOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Completion callback for getCurrencyRateAsync.
        ''' </summary>
        Private Sub OngetCurrencyRateOperationCompleted(ByVal arg As Object)
            ' Skips raising without a subscriber.
            If (Not (Me.getCurrencyRateCompletedEvent) Is Nothing) Then
                ' Cast from the Object that InvokeAsync passes.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Delivers the result to getCurrencyRateCompleted subscribers.
                RaiseEvent getCurrencyRateCompleted(Me, New getCurrencyRateCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' The account string is sent as given. The endpoint used for this call is still the
        ''' configured Url, whatever the response contains.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("applicationInfo"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("preferences"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("documentInfo", Direction:=System.Web.Services.Protocols.SoapHeaderDirection.Out),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("tokenPassport"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("partnerInfo"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("getDataCenterUrls", RequestNamespace:="urn:messages_2023_2.platform.webservices.netsuite.com", ResponseNamespace:="urn:messages_2023_2.platform.webservices.netsuite.com", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function getDataCenterUrls(ByVal account As String) As <System.Xml.Serialization.XmlElementAttribute([Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com")> GetDataCenterUrlsResult
            ' The account string goes into the argument array with no check; a Nothing account is
            ' passed on.
            Dim results() As Object = Me.Invoke("getDataCenterUrls", New Object() {account})
            ' Returns the GetDataCenterUrlsResult. Applying a URL from it means assigning Url,
            ' which runs the credential check in its setter.
            Return CType(results(0),GetDataCenterUrlsResult)
        End Function

        ''' <summary>
        ''' One-argument form with userState Nothing.
        ''' </summary>
        Public Overloads Sub getDataCenterUrlsAsync(ByVal account As String)
            ' Forwards to the two-argument form.
            Me.getDataCenterUrlsAsync(account, Nothing)
        End Sub

        ''' <summary>
        ''' Non-blocking getDataCenterUrls. It is sent to the Url in effect when the call starts.
        ''' </summary>
        Public Overloads Sub getDataCenterUrlsAsync(ByVal account As String, ByVal userState As Object)
            ' Lazy delegate creation.
            If (Me.getDataCenterUrlsOperationCompleted Is Nothing) Then
                ' Binds to OngetDataCenterUrlsOperationCompleted.
                Me.getDataCenterUrlsOperationCompleted = AddressOf Me.OngetDataCenterUrlsOperationCompleted
            End If
            ' Same operation string and argument shape as the blocking call.
            Me.InvokeAsync("getDataCenterUrls", New Object() {account}, Me.getDataCenterUrlsOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Completion callback for getDataCenterUrlsAsync.
        ''' </summary>
        Private Sub OngetDataCenterUrlsOperationCompleted(ByVal arg As Object)
            ' Skips raising without a subscriber.
            If (Not (Me.getDataCenterUrlsCompletedEvent) Is Nothing) Then
                ' Cast from the Object that InvokeAsync passes.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Delivers the result to getDataCenterUrlsCompleted subscribers.
                RaiseEvent getDataCenterUrlsCompleted(Me, New getDataCenterUrlsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Four parameters are sent in the order fields, filters, pageIndex, operationId. The async
        ''' overloads below pass them in that same order.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("applicationInfo"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("preferences"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("documentInfo", Direction:=System.Web.Services.Protocols.SoapHeaderDirection.Out),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("tokenPassport"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("partnerInfo"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("getPostingTransactionSummary", RequestNamespace:="urn:messages_2023_2.platform.webservices.netsuite.com", ResponseNamespace:="urn:messages_2023_2.platform.webservices.netsuite.com", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function getPostingTransactionSummary(ByVal fields As PostingTransactionSummaryField, ByVal filters As PostingTransactionSummaryFilter, ByVal pageIndex As Integer, ByVal operationId As String) As <System.Xml.Serialization.XmlElementAttribute([Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com")> GetPostingTransactionSummaryResult
            ' The argument array order must match the parameter order. pageIndex is boxed as an
            ' Integer, so it is always written.
            Dim results() As Object = Me.Invoke("getPostingTransactionSummary", New Object() {fields, filters, pageIndex, operationId})
            ' Returns the GetPostingTransactionSummaryResult for the page asked for.
            Return CType(results(0),GetPostingTransactionSummaryResult)
        End Function

        ''' <summary>
        ''' Four-parameter form with userState Nothing.
        ''' </summary>
        Public Overloads Sub getPostingTransactionSummaryAsync(ByVal fields As PostingTransactionSummaryField, ByVal filters As PostingTransactionSummaryFilter, ByVal pageIndex As Integer, ByVal operationId As String)
            ' Forwards all four values in their declared order.
            Me.getPostingTransactionSummaryAsync(fields, filters, pageIndex, operationId, Nothing)
        End Sub

        ''' <summary>
        ''' userState comes after the four request parameters and is never sent to the server.
        ''' </summary>
        Public Overloads Sub getPostingTransactionSummaryAsync(ByVal fields As PostingTransactionSummaryField, ByVal filters As PostingTransactionSummaryFilter, ByVal pageIndex As Integer, ByVal operationId As String, ByVal userState As Object)
            ' Lazy delegate creation.
            If (Me.getPostingTransactionSummaryOperationCompleted Is Nothing) Then
                ' Binds to OngetPostingTransactionSummaryOperationCompleted.
                Me.getPostingTransactionSummaryOperationCompleted = AddressOf Me.OngetPostingTransactionSummaryOperationCompleted
            End If
            ' Same four-item order as the blocking call. pageIndex is boxed at call time.
            Me.InvokeAsync("getPostingTransactionSummary", New Object() {fields, filters, pageIndex, operationId}, Me.getPostingTransactionSummaryOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Like every handler here, this raises nothing when no handler is attached, so an error
        ''' from the call goes unseen.
        ''' </summary>
        Private Sub OngetPostingTransactionSummaryOperationCompleted(ByVal arg As Object)
            ' getPostingTransactionSummaryCompletedEvent is the backing field of the event.
            If (Not (Me.getPostingTransactionSummaryCompletedEvent) Is Nothing) Then
                ' Cast from the Object that InvokeAsync passes.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Delivers the page to getPostingTransactionSummaryCompleted subscribers.
                RaiseEvent getPostingTransactionSummaryCompleted(Me, New getPostingTransactionSummaryCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Sends no preferences or searchPreferences header, only applicationInfo, tokenPassport
        ''' and partnerInfo. documentInfo is still read back.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("applicationInfo"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("documentInfo", Direction:=System.Web.Services.Protocols.SoapHeaderDirection.Out),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("tokenPassport"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("partnerInfo"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("getServerTime", RequestNamespace:="urn:messages_2023_2.platform.webservices.netsuite.com", ResponseNamespace:="urn:messages_2023_2.platform.webservices.netsuite.com", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function getServerTime() As <System.Xml.Serialization.XmlElementAttribute([Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com")> GetServerTimeResult
            ' New Object(-1) {} is a zero-length array: an upper bound of -1 gives no elements,
            ' matching the empty parameter list. Passing Nothing instead would not mean the same
            ' to Invoke.
            Dim results() As Object = Me.Invoke("getServerTime", New Object(-1) {})
            ' results still has an element 0 even with no request parameters, because it holds the
            ' return value.
            Return CType(results(0),GetServerTimeResult)
        End Function

        ''' <summary>
        ''' Parameterless form. It forwards Nothing as userState.
        ''' </summary>
        Public Overloads Sub getServerTimeAsync()
            ' Passes Nothing, so such calls carry no distinct key.
            Me.getServerTimeAsync(Nothing)
        End Sub

        ''' <summary>
        ''' Non-blocking getServerTime.
        ''' </summary>
        Public Overloads Sub getServerTimeAsync(ByVal userState As Object)
            ' Lazy delegate creation.
            If (Me.getServerTimeOperationCompleted Is Nothing) Then
                ' Binds to OngetServerTimeOperationCompleted.
                Me.getServerTimeOperationCompleted = AddressOf Me.OngetServerTimeOperationCompleted
            End If
            ' The same zero-length argument array is used for the event-based form.
            Me.InvokeAsync("getServerTime", New Object(-1) {}, Me.getServerTimeOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Completion callback for getServerTimeAsync.
        ''' </summary>
        Private Sub OngetServerTimeOperationCompleted(ByVal arg As Object)
            ' Skips raising without a subscriber.
            If (Not (Me.getServerTimeCompletedEvent) Is Nothing) Then
                ' Cast from the Object that InvokeAsync passes.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Delivers the server time result to getServerTimeCompleted subscribers.
                RaiseEvent getServerTimeCompleted(Me, New getServerTimeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Attaches using an AttachReference. Returns a WriteResponse like the single-record write
        ''' operations.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("applicationInfo"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("preferences"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("documentInfo", Direction:=System.Web.Services.Protocols.SoapHeaderDirection.Out),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("tokenPassport"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("partnerInfo"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("attach", RequestNamespace:="urn:messages_2023_2.platform.webservices.netsuite.com", ResponseNamespace:="urn:messages_2023_2.platform.webservices.netsuite.com", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function attach(ByVal attachReference As AttachReference) As <System.Xml.Serialization.XmlElementAttribute("writeResponse")> WriteResponse
            ' A single AttachReference is the only argument.
            Dim results() As Object = Me.Invoke("attach", New Object() {attachReference})
            ' Returns the WriteResponse for the attach.
            Return CType(results(0),WriteResponse)
        End Function

        ''' <summary>
        ''' One-argument form with userState Nothing.
        ''' </summary>
        Public Overloads Sub attachAsync(ByVal attachReference As AttachReference)
            ' Forwards to the two-argument form.
            Me.attachAsync(attachReference, Nothing)
        End Sub

        ''' <summary>
        ''' Non-blocking attach.
        ''' </summary>
        Public Overloads Sub attachAsync(ByVal attachReference As AttachReference, ByVal userState As Object)
            ' Lazy delegate creation.
            If (Me.attachOperationCompleted Is Nothing) Then
                ' Binds to OnattachOperationCompleted.
                Me.attachOperationCompleted = AddressOf Me.OnattachOperationCompleted
            End If
            ' Same operation string and argument shape as the blocking call.
            Me.InvokeAsync("attach", New Object() {attachReference}, Me.attachOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Completion callback for attachAsync.
        ''' </summary>
        Private Sub OnattachOperationCompleted(ByVal arg As Object)
            ' Skips raising without a subscriber.
            If (Not (Me.attachCompletedEvent) Is Nothing) Then
                ' Cast from the Object that InvokeAsync passes.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Delivers the result to attachCompleted subscribers.
                RaiseEvent attachCompleted(Me, New attachCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Mirror of attach, taking a DetachReference. Returns a WriteResponse.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("applicationInfo"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("preferences"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("documentInfo", Direction:=System.Web.Services.Protocols.SoapHeaderDirection.Out),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("tokenPassport"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("partnerInfo"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("detach", RequestNamespace:="urn:messages_2023_2.platform.webservices.netsuite.com", ResponseNamespace:="urn:messages_2023_2.platform.webservices.netsuite.com", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function detach(ByVal detachReference As DetachReference) As <System.Xml.Serialization.XmlElementAttribute("writeResponse")> WriteResponse
            ' A single DetachReference is the only argument.
            Dim results() As Object = Me.Invoke("detach", New Object() {detachReference})
            ' Returns the WriteResponse for the detach.
            Return CType(results(0),WriteResponse)
        End Function

        ''' <summary>
        ''' One-argument form with userState Nothing.
        ''' </summary>
        Public Overloads Sub detachAsync(ByVal detachReference As DetachReference)
            ' Forwards to the two-argument form.
            Me.detachAsync(detachReference, Nothing)
        End Sub

        ''' <summary>
        ''' Non-blocking detach.
        ''' </summary>
        Public Overloads Sub detachAsync(ByVal detachReference As DetachReference, ByVal userState As Object)
            ' Lazy delegate creation.
            If (Me.detachOperationCompleted Is Nothing) Then
                ' Binds to OndetachOperationCompleted.
                Me.detachOperationCompleted = AddressOf Me.OndetachOperationCompleted
            End If
            ' Same operation string and argument shape as the blocking call.
            Me.InvokeAsync("detach", New Object() {detachReference}, Me.detachOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Completion callback for detachAsync.
        ''' </summary>
        Private Sub OndetachOperationCompleted(ByVal arg As Object)
            ' Skips raising without a subscriber.
            If (Not (Me.detachCompletedEvent) Is Nothing) Then
                ' Cast from the Object that InvokeAsync passes.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Delivers the result to detachCompleted subscribers.
                RaiseEvent detachCompleted(Me, New detachCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Takes one UpdateInviteeStatusReference and returns a WriteResponse.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("applicationInfo"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("preferences"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("documentInfo", Direction:=System.Web.Services.Protocols.SoapHeaderDirection.Out),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("tokenPassport"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("partnerInfo"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("updateInviteeStatus", RequestNamespace:="urn:messages_2023_2.platform.webservices.netsuite.com", ResponseNamespace:="urn:messages_2023_2.platform.webservices.netsuite.com", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function updateInviteeStatus(ByVal updateInviteeStatusReference As UpdateInviteeStatusReference) As <System.Xml.Serialization.XmlElementAttribute("writeResponse")> WriteResponse
            ' A single UpdateInviteeStatusReference is the only argument.
            Dim results() As Object = Me.Invoke("updateInviteeStatus", New Object() {updateInviteeStatusReference})
            ' Returns the WriteResponse for the status change.
            Return CType(results(0),WriteResponse)
        End Function

        ''' <summary>
        ''' One-argument form with userState Nothing.
        ''' </summary>
        Public Overloads Sub updateInviteeStatusAsync(ByVal updateInviteeStatusReference As UpdateInviteeStatusReference)
            ' Forwards to the two-argument form.
            Me.updateInviteeStatusAsync(updateInviteeStatusReference, Nothing)
        End Sub

        ''' <summary>
        ''' Non-blocking updateInviteeStatus.
        ''' </summary>
        Public Overloads Sub updateInviteeStatusAsync(ByVal updateInviteeStatusReference As UpdateInviteeStatusReference, ByVal userState As Object)
            ' Lazy delegate creation.
            If (Me.updateInviteeStatusOperationCompleted Is Nothing) Then
                ' Binds to OnupdateInviteeStatusOperationCompleted.
                Me.updateInviteeStatusOperationCompleted = AddressOf Me.OnupdateInviteeStatusOperationCompleted
            End If
            ' Same operation string and argument shape as the blocking call.
            Me.InvokeAsync("updateInviteeStatus", New Object() {updateInviteeStatusReference}, Me.updateInviteeStatusOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Completion callback for updateInviteeStatusAsync.
        ''' </summary>
        Private Sub OnupdateInviteeStatusOperationCompleted(ByVal arg As Object)
            ' Skips raising without a subscriber.
            If (Not (Me.updateInviteeStatusCompletedEvent) Is Nothing) Then
                ' Cast from the Object that InvokeAsync passes.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Delivers the result to updateInviteeStatusCompleted subscribers.
                RaiseEvent updateInviteeStatusCompleted(Me, New updateInviteeStatusCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' List form. Each array element becomes its own updateInviteeStatusReference element.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("applicationInfo"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("preferences"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("documentInfo", Direction:=System.Web.Services.Protocols.SoapHeaderDirection.Out),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("tokenPassport"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("partnerInfo"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("updateInviteeStatusList", RequestNamespace:="urn:messages_2023_2.platform.webservices.netsuite.com", ResponseNamespace:="urn:messages_2023_2.platform.webservices.netsuite.com", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function updateInviteeStatusList(<System.Xml.Serialization.XmlElementAttribute("updateInviteeStatusReference")> ByVal updateInviteeStatusReference() As UpdateInviteeStatusReference) As <System.Xml.Serialization.XmlElementAttribute("writeResponseList")> WriteResponseList
            ' The reference array is one argument that expands into repeated elements.
            Dim results() As Object = Me.Invoke("updateInviteeStatusList", New Object() {updateInviteeStatusReference})
            ' Returns one WriteResponseList for the batch.
            Return CType(results(0),WriteResponseList)
        End Function

        ''' <summary>
        ''' One-argument form with userState Nothing.
        ''' </summary>
        Public Overloads Sub updateInviteeStatusListAsync(ByVal updateInviteeStatusReference() As UpdateInviteeStatusReference)
            ' Forwards to the two-argument form.
            Me.updateInviteeStatusListAsync(updateInviteeStatusReference, Nothing)
        End Sub

        ''' <summary>
        ''' Non-blocking updateInviteeStatusList.
        ''' </summary>
        Public Overloads Sub updateInviteeStatusListAsync(ByVal updateInviteeStatusReference() As UpdateInviteeStatusReference, ByVal userState As Object)
            ' Lazy delegate creation.
            If (Me.updateInviteeStatusListOperationCompleted Is Nothing) Then
                ' Binds to OnupdateInviteeStatusListOperationCompleted.
                Me.updateInviteeStatusListOperationCompleted = AddressOf Me.OnupdateInviteeStatusListOperationCompleted
            End If
            ' Same operation string and argument shape as the blocking call.
            Me.InvokeAsync("updateInviteeStatusList", New Object() {updateInviteeStatusReference}, Me.updateInviteeStatusListOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Completion callback for updateInviteeStatusListAsync.
        ''' </summary>
        Private Sub OnupdateInviteeStatusListOperationCompleted(ByVal arg As Object)
            ' Skips raising without a subscriber.
            If (Not (Me.updateInviteeStatusListCompletedEvent) Is Nothing) Then
                ' Cast from the Object that InvokeAsync passes.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Delivers the batch result to updateInviteeStatusListCompleted subscribers.
                RaiseEvent updateInviteeStatusListCompleted(Me, New updateInviteeStatusListCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Despite its name, this method blocks like every other non-Async method.
        ''' asyncAddListAsync below is the event-based form. The response is an AsyncStatusResult,
        ''' not the write results; those are fetched later through a job id with checkAsyncStatus
        ''' and getAsyncResult.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("applicationInfo"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("preferences"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("documentInfo", Direction:=System.Web.Services.Protocols.SoapHeaderDirection.Out),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("tokenPassport"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("partnerInfo"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("asyncAddList", RequestNamespace:="urn:messages_2023_2.platform.webservices.netsuite.com", ResponseNamespace:="urn:messages_2023_2.platform.webservices.netsuite.com", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function asyncAddList(<System.Xml.Serialization.XmlElementAttribute("record")> ByVal record() As Record) As <System.Xml.Serialization.XmlElementAttribute("asyncStatusResult", [Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com")> AsyncStatusResult
            ' results(0) is an AsyncStatusResult here. Casting it to WriteResponseList would fail
            ' at run time.
            Dim results() As Object = Me.Invoke("asyncAddList", New Object() {record})
            ' The status returned here is what a later checkAsyncStatus or getAsyncResult call
            ' needs for its jobId.
            Return CType(results(0),AsyncStatusResult)
        End Function

        ''' <summary>
        ''' One-argument form with userState Nothing.
        ''' </summary>
        Public Overloads Sub asyncAddListAsync(ByVal record() As Record)
            ' Forwards to the two-argument form.
            Me.asyncAddListAsync(record, Nothing)
        End Sub

        ''' <summary>
        ''' Event-based form. Its completion is the answer to the request, not the end of the server
        ''' job.
        ''' </summary>
        Public Overloads Sub asyncAddListAsync(ByVal record() As Record, ByVal userState As Object)
            ' Lazy delegate creation.
            If (Me.asyncAddListOperationCompleted Is Nothing) Then
                ' Binds to OnasyncAddListOperationCompleted.
                Me.asyncAddListOperationCompleted = AddressOf Me.OnasyncAddListOperationCompleted
            End If
            ' Same operation string and argument shape as the blocking asyncAddList.
            Me.InvokeAsync("asyncAddList", New Object() {record}, Me.asyncAddListOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Completion callback for asyncAddListAsync.
        ''' </summary>
        Private Sub OnasyncAddListOperationCompleted(ByVal arg As Object)
            ' Skips raising without a subscriber.
            If (Not (Me.asyncAddListCompletedEvent) Is Nothing) Then
                ' Cast from the Object that InvokeAsync passes.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Delivers the AsyncStatusResult to asyncAddListCompleted subscribers.
                RaiseEvent asyncAddListCompleted(Me, New asyncAddListCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Blocking call that returns an AsyncStatusResult. The record array expands into repeated
        ''' record elements, as in updateList.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("applicationInfo"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("preferences"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("documentInfo", Direction:=System.Web.Services.Protocols.SoapHeaderDirection.Out),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("tokenPassport"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("partnerInfo"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("asyncUpdateList", RequestNamespace:="urn:messages_2023_2.platform.webservices.netsuite.com", ResponseNamespace:="urn:messages_2023_2.platform.webservices.netsuite.com", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function asyncUpdateList(<System.Xml.Serialization.XmlElementAttribute("record")> ByVal record() As Record) As <System.Xml.Serialization.XmlElementAttribute("asyncStatusResult", [Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com")> AsyncStatusResult
            ' The record array is one argument under the asyncUpdateList operation name.
            Dim results() As Object = Me.Invoke("asyncUpdateList", New Object() {record})
            ' The cast target is AsyncStatusResult, not WriteResponseList.
            Return CType(results(0),AsyncStatusResult)
        End Function

        ''' <summary>
        ''' One-argument form with userState Nothing.
        ''' </summary>
        Public Overloads Sub asyncUpdateListAsync(ByVal record() As Record)
            ' Forwards to the two-argument form.
            Me.asyncUpdateListAsync(record, Nothing)
        End Sub

        ''' <summary>
        ''' Event-based form of asyncUpdateList.
        ''' </summary>
        Public Overloads Sub asyncUpdateListAsync(ByVal record() As Record, ByVal userState As Object)
            ' Lazy delegate creation.
            If (Me.asyncUpdateListOperationCompleted Is Nothing) Then
                ' Binds to OnasyncUpdateListOperationCompleted.
                Me.asyncUpdateListOperationCompleted = AddressOf Me.OnasyncUpdateListOperationCompleted
            End If
            ' Same operation string and argument shape as the blocking call.
            Me.InvokeAsync("asyncUpdateList", New Object() {record}, Me.asyncUpdateListOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Completion callback for asyncUpdateListAsync.
        ''' </summary>
        Private Sub OnasyncUpdateListOperationCompleted(ByVal arg As Object)
            ' Skips raising without a subscriber.
            If (Not (Me.asyncUpdateListCompletedEvent) Is Nothing) Then
                ' Cast from the Object that InvokeAsync passes.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Delivers the AsyncStatusResult to asyncUpdateListCompleted subscribers.
                RaiseEvent asyncUpdateListCompleted(Me, New asyncUpdateListCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Blocking call that returns an AsyncStatusResult. The record array expands into repeated
        ''' record elements, as in upsertList.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("applicationInfo"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("preferences"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("documentInfo", Direction:=System.Web.Services.Protocols.SoapHeaderDirection.Out),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("tokenPassport"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("partnerInfo"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("asyncUpsertList", RequestNamespace:="urn:messages_2023_2.platform.webservices.netsuite.com", ResponseNamespace:="urn:messages_2023_2.platform.webservices.netsuite.com", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function asyncUpsertList(<System.Xml.Serialization.XmlElementAttribute("record")> ByVal record() As Record) As <System.Xml.Serialization.XmlElementAttribute("asyncStatusResult", [Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com")> AsyncStatusResult
            ' The record array is one argument under the asyncUpsertList operation name.
            Dim results() As Object = Me.Invoke("asyncUpsertList", New Object() {record})
            ' The cast target is AsyncStatusResult.
            Return CType(results(0),AsyncStatusResult)
        End Function

        ''' <summary>
        ''' One-argument form with userState Nothing.
        ''' </summary>
        Public Overloads Sub asyncUpsertListAsync(ByVal record() As Record)
            ' Forwards to the two-argument form.
            Me.asyncUpsertListAsync(record, Nothing)
        End Sub

        ''' <summary>
        ''' Event-based form of asyncUpsertList.
        ''' </summary>
        Public Overloads Sub asyncUpsertListAsync(ByVal record() As Record, ByVal userState As Object)
            ' Lazy delegate creation.
            If (Me.asyncUpsertListOperationCompleted Is Nothing) Then
                ' Binds to OnasyncUpsertListOperationCompleted.
                Me.asyncUpsertListOperationCompleted = AddressOf Me.OnasyncUpsertListOperationCompleted
            End If
            ' Same operation string and argument shape as the blocking call.
            Me.InvokeAsync("asyncUpsertList", New Object() {record}, Me.asyncUpsertListOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Completion callback for asyncUpsertListAsync.
        ''' </summary>
        Private Sub OnasyncUpsertListOperationCompleted(ByVal arg As Object)
            ' Skips raising without a subscriber.
            If (Not (Me.asyncUpsertListCompletedEvent) Is Nothing) Then
                ' Cast from the Object that InvokeAsync passes.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Delivers the AsyncStatusResult to asyncUpsertListCompleted subscribers.
                RaiseEvent asyncUpsertListCompleted(Me, New asyncUpsertListCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Blocking call that returns an AsyncStatusResult. Parameters are sent in the order
        ''' baseRef elements, then deletionReason, as in deleteList.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("applicationInfo"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("preferences"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("documentInfo", Direction:=System.Web.Services.Protocols.SoapHeaderDirection.Out),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("tokenPassport"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("partnerInfo"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("asyncDeleteList", RequestNamespace:="urn:messages_2023_2.platform.webservices.netsuite.com", ResponseNamespace:="urn:messages_2023_2.platform.webservices.netsuite.com", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function asyncDeleteList(<System.Xml.Serialization.XmlElementAttribute("baseRef")> ByVal baseRef() As BaseRef, ByVal deletionReason As DeletionReason) As <System.Xml.Serialization.XmlElementAttribute("asyncStatusResult", [Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com")> AsyncStatusResult
            ' Two arguments, the baseRef array first, then deletionReason.
            Dim results() As Object = Me.Invoke("asyncDeleteList", New Object() {baseRef, deletionReason})
            ' The cast target is AsyncStatusResult.
            Return CType(results(0),AsyncStatusResult)
        End Function

        ''' <summary>
        ''' Two-parameter form with userState Nothing.
        ''' </summary>
        Public Overloads Sub asyncDeleteListAsync(ByVal baseRef() As BaseRef, ByVal deletionReason As DeletionReason)
            ' Forwards both values unchanged.
            Me.asyncDeleteListAsync(baseRef, deletionReason, Nothing)
        End Sub

        ''' <summary>
        ''' Event-based form of asyncDeleteList.
        ''' </summary>
        Public Overloads Sub asyncDeleteListAsync(ByVal baseRef() As BaseRef, ByVal deletionReason As DeletionReason, ByVal userState As Object)
            ' Lazy delegate creation.
            If (Me.asyncDeleteListOperationCompleted Is Nothing) Then
                ' Binds to OnasyncDeleteListOperationCompleted.
                Me.asyncDeleteListOperationCompleted = AddressOf Me.OnasyncDeleteListOperationCompleted
            End If
            ' Keeps the baseRef, deletionReason order of the blocking call.
            Me.InvokeAsync("asyncDeleteList", New Object() {baseRef, deletionReason}, Me.asyncDeleteListOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Completion callback for asyncDeleteListAsync.
        ''' </summary>
        Private Sub OnasyncDeleteListOperationCompleted(ByVal arg As Object)
            ' Skips raising without a subscriber.
            If (Not (Me.asyncDeleteListCompletedEvent) Is Nothing) Then
                ' Cast from the Object that InvokeAsync passes.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Delivers the AsyncStatusResult to asyncDeleteListCompleted subscribers.
                RaiseEvent asyncDeleteListCompleted(Me, New asyncDeleteListCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Blocking call that returns an AsyncStatusResult. The baseRef array expands into repeated
        ''' baseRef elements.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("applicationInfo"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("preferences"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("documentInfo", Direction:=System.Web.Services.Protocols.SoapHeaderDirection.Out),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("tokenPassport"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("partnerInfo"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("asyncGetList", RequestNamespace:="urn:messages_2023_2.platform.webservices.netsuite.com", ResponseNamespace:="urn:messages_2023_2.platform.webservices.netsuite.com", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function asyncGetList(<System.Xml.Serialization.XmlElementAttribute("baseRef")> ByVal baseRef() As BaseRef) As <System.Xml.Serialization.XmlElementAttribute("asyncStatusResult", [Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com")> AsyncStatusResult
            ' The baseRef array is one argument that expands into repeated baseRef elements.
            Dim results() As Object = Me.Invoke("asyncGetList", New Object() {baseRef})
            ' The cast target is AsyncStatusResult, not ReadResponseList.
            Return CType(results(0),AsyncStatusResult)
        End Function

        ''' <summary>
        ''' One-argument form with userState Nothing.
        ''' </summary>
        Public Overloads Sub asyncGetListAsync(ByVal baseRef() As BaseRef)
            ' Forwards to the two-argument form.
            Me.asyncGetListAsync(baseRef, Nothing)
        End Sub

        ''' <summary>
        ''' Event-based form of asyncGetList.
        ''' </summary>
        Public Overloads Sub asyncGetListAsync(ByVal baseRef() As BaseRef, ByVal userState As Object)
            ' Lazy delegate creation.
            If (Me.asyncGetListOperationCompleted Is Nothing) Then
                ' Binds to OnasyncGetListOperationCompleted.
                Me.asyncGetListOperationCompleted = AddressOf Me.OnasyncGetListOperationCompleted
            End If
            ' Same operation string and argument shape as the blocking call.
            Me.InvokeAsync("asyncGetList", New Object() {baseRef}, Me.asyncGetListOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Completion callback for asyncGetListAsync.
        ''' </summary>
        Private Sub OnasyncGetListOperationCompleted(ByVal arg As Object)
            ' Skips raising without a subscriber.
            If (Not (Me.asyncGetListCompletedEvent) Is Nothing) Then
                ' Cast from the Object that InvokeAsync passes.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Delivers the AsyncStatusResult to asyncGetListCompleted subscribers.
                RaiseEvent asyncGetListCompleted(Me, New asyncGetListCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Blocking call that returns an AsyncStatusResult. Each initializeRecord is written as its
        ''' own element.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("applicationInfo"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("preferences"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("documentInfo", Direction:=System.Web.Services.Protocols.SoapHeaderDirection.Out),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("tokenPassport"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("partnerInfo"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("asyncInitializeList", RequestNamespace:="urn:messages_2023_2.platform.webservices.netsuite.com", ResponseNamespace:="urn:messages_2023_2.platform.webservices.netsuite.com", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function asyncInitializeList(<System.Xml.Serialization.XmlElementAttribute("initializeRecord")> ByVal initializeRecord() As InitializeRecord) As <System.Xml.Serialization.XmlElementAttribute("asyncStatusResult", [Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com")> AsyncStatusResult
            ' The InitializeRecord array is one argument that expands into repeated elements.
            Dim results() As Object = Me.Invoke("asyncInitializeList", New Object() {initializeRecord})
            ' The cast target is AsyncStatusResult.
            Return CType(results(0),AsyncStatusResult)
        End Function

        ''' <summary>
        ''' One-argument form with userState Nothing.
        ''' </summary>
        Public Overloads Sub asyncInitializeListAsync(ByVal initializeRecord() As InitializeRecord)
            ' Forwards to the two-argument form.
            Me.asyncInitializeListAsync(initializeRecord, Nothing)
        End Sub

        ''' <summary>
        ''' Event-based form of asyncInitializeList.
        ''' </summary>
        Public Overloads Sub asyncInitializeListAsync(ByVal initializeRecord() As InitializeRecord, ByVal userState As Object)
            ' Lazy delegate creation.
            If (Me.asyncInitializeListOperationCompleted Is Nothing) Then
                ' Binds to OnasyncInitializeListOperationCompleted.
                Me.asyncInitializeListOperationCompleted = AddressOf Me.OnasyncInitializeListOperationCompleted
            End If
            ' Same operation string and argument shape as the blocking call.
            Me.InvokeAsync("asyncInitializeList", New Object() {initializeRecord}, Me.asyncInitializeListOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Completion callback for asyncInitializeListAsync.
        ''' </summary>
        Private Sub OnasyncInitializeListOperationCompleted(ByVal arg As Object)
            ' Skips raising without a subscriber.
            If (Not (Me.asyncInitializeListCompletedEvent) Is Nothing) Then
                ' Cast from the Object that InvokeAsync passes.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Delivers the AsyncStatusResult to asyncInitializeListCompleted subscribers.
                RaiseEvent asyncInitializeListCompleted(Me, New asyncInitializeListCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Uses searchPreferences, like search. The pages of this job's results are read with
        ''' getAsyncResult, which sends preferences instead.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("applicationInfo"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("searchPreferences"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("documentInfo", Direction:=System.Web.Services.Protocols.SoapHeaderDirection.Out),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("tokenPassport"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("partnerInfo"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("asyncSearch", RequestNamespace:="urn:messages_2023_2.platform.webservices.netsuite.com", ResponseNamespace:="urn:messages_2023_2.platform.webservices.netsuite.com", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function asyncSearch(ByVal searchRecord As SearchRecord) As <System.Xml.Serialization.XmlElementAttribute("asyncStatusResult", [Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com")> AsyncStatusResult
            ' The SearchRecord's runtime type decides the xsi:type written, as in search.
            Dim results() As Object = Me.Invoke("asyncSearch", New Object() {searchRecord})
            ' Returns an AsyncStatusResult rather than a SearchResult.
            Return CType(results(0),AsyncStatusResult)
        End Function

        ''' <summary>
        ''' One-argument form with userState Nothing.
        ''' </summary>
        Public Overloads Sub asyncSearchAsync(ByVal searchRecord As SearchRecord)
            ' Forwards to the two-argument form.
            Me.asyncSearchAsync(searchRecord, Nothing)
        End Sub

        ''' <summary>
        ''' Event-based form of asyncSearch. searchPreferences goes with the request.
        ''' </summary>
        Public Overloads Sub asyncSearchAsync(ByVal searchRecord As SearchRecord, ByVal userState As Object)
            ' Lazy delegate creation.
            If (Me.asyncSearchOperationCompleted Is Nothing) Then
                ' Binds to OnasyncSearchOperationCompleted.
                Me.asyncSearchOperationCompleted = AddressOf Me.OnasyncSearchOperationCompleted
            End If
            ' Same operation string and argument shape as the blocking call.
            Me.InvokeAsync("asyncSearch", New Object() {searchRecord}, Me.asyncSearchOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Completion callback for asyncSearchAsync.
        ''' </summary>
        Private Sub OnasyncSearchOperationCompleted(ByVal arg As Object)
            ' Skips raising without a subscriber.
            If (Not (Me.asyncSearchCompletedEvent) Is Nothing) Then
                ' Cast from the Object that InvokeAsync passes.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Delivers the AsyncStatusResult to asyncSearchCompleted subscribers.
                RaiseEvent asyncSearchCompleted(Me, New asyncSearchCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Reads one page of a job's results by jobId and pageIndex. Sends preferences, not
        ''' searchPreferences, even for jobs started by asyncSearch.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("applicationInfo"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("preferences"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("documentInfo", Direction:=System.Web.Services.Protocols.SoapHeaderDirection.Out),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("tokenPassport"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("partnerInfo"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("getAsyncResult", RequestNamespace:="urn:messages_2023_2.platform.webservices.netsuite.com", ResponseNamespace:="urn:messages_2023_2.platform.webservices.netsuite.com", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function getAsyncResult(ByVal jobId As String, ByVal pageIndex As Integer) As <System.Xml.Serialization.XmlElementAttribute("asyncResult")> AsyncResult
            ' Order jobId, then pageIndex. The Integer is boxed at call time, and jobId is passed
            ' on as given.
            Dim results() As Object = Me.Invoke("getAsyncResult", New Object() {jobId, pageIndex})
            ' Returns the AsyncResult read from the asyncResult element.
            Return CType(results(0),AsyncResult)
        End Function

        ''' <summary>
        ''' Two-parameter form with userState Nothing.
        ''' </summary>
        Public Overloads Sub getAsyncResultAsync(ByVal jobId As String, ByVal pageIndex As Integer)
            ' Forwards both values unchanged.
            Me.getAsyncResultAsync(jobId, pageIndex, Nothing)
        End Sub

        ''' <summary>
        ''' Event-based page fetch. Overlapping page requests are told apart by userState.
        ''' </summary>
        Public Overloads Sub getAsyncResultAsync(ByVal jobId As String, ByVal pageIndex As Integer, ByVal userState As Object)
            ' Lazy delegate creation.
            If (Me.getAsyncResultOperationCompleted Is Nothing) Then
                ' Binds to OngetAsyncResultOperationCompleted.
                Me.getAsyncResultOperationCompleted = AddressOf Me.OngetAsyncResultOperationCompleted
            End If
            ' Same order as the blocking call.
            Me.InvokeAsync("getAsyncResult", New Object() {jobId, pageIndex}, Me.getAsyncResultOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Completion callback for getAsyncResultAsync.
        ''' </summary>
        Private Sub OngetAsyncResultOperationCompleted(ByVal arg As Object)
            ' Skips raising without a subscriber.
            If (Not (Me.getAsyncResultCompletedEvent) Is Nothing) Then
                ' Cast from the Object that InvokeAsync passes.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Delivers the page to getAsyncResultCompleted subscribers.
                RaiseEvent getAsyncResultCompleted(Me, New getAsyncResultCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Takes only the jobId string and returns an AsyncStatusResult, the same type the async*
        ''' operations return when they start.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("applicationInfo"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("preferences"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("documentInfo", Direction:=System.Web.Services.Protocols.SoapHeaderDirection.Out),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("tokenPassport"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("partnerInfo"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("checkAsyncStatus", RequestNamespace:="urn:messages_2023_2.platform.webservices.netsuite.com", ResponseNamespace:="urn:messages_2023_2.platform.webservices.netsuite.com", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function checkAsyncStatus(ByVal jobId As String) As <System.Xml.Serialization.XmlElementAttribute("asyncStatusResult", [Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com")> AsyncStatusResult
            ' The jobId string is the only argument, with no check.
            Dim results() As Object = Me.Invoke("checkAsyncStatus", New Object() {jobId})
            ' Returns an AsyncStatusResult read from the core namespace.
            Return CType(results(0),AsyncStatusResult)
        End Function

        ''' <summary>
        ''' One-argument form with userState Nothing.
        ''' </summary>
        Public Overloads Sub checkAsyncStatusAsync(ByVal jobId As String)
            ' Forwards to the two-argument form.
            Me.checkAsyncStatusAsync(jobId, Nothing)
        End Sub

        ''' <summary>
        ''' Event-based status poll.
        ''' </summary>
        Public Overloads Sub checkAsyncStatusAsync(ByVal jobId As String, ByVal userState As Object)
            ' Lazy delegate creation.
            If (Me.checkAsyncStatusOperationCompleted Is Nothing) Then
                ' Binds to OncheckAsyncStatusOperationCompleted.
                Me.checkAsyncStatusOperationCompleted = AddressOf Me.OncheckAsyncStatusOperationCompleted
            End If
            ' Same operation string and argument shape as the blocking call.
            Me.InvokeAsync("checkAsyncStatus", New Object() {jobId}, Me.checkAsyncStatusOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Completion callback for checkAsyncStatusAsync.
        ''' </summary>
        Private Sub OncheckAsyncStatusOperationCompleted(ByVal arg As Object)
            ' Skips raising without a subscriber.
            If (Not (Me.checkAsyncStatusCompletedEvent) Is Nothing) Then
                ' Cast from the Object that InvokeAsync passes.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Delivers the status to checkAsyncStatusCompleted subscribers.
                RaiseEvent checkAsyncStatusCompleted(Me, New checkAsyncStatusCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Takes a GetDeletedFilter and a pageIndex, sent in that order. The Integer is always
        ''' written.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("applicationInfo"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("preferences"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("documentInfo", Direction:=System.Web.Services.Protocols.SoapHeaderDirection.Out),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("tokenPassport"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("partnerInfo"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("getDeleted", RequestNamespace:="urn:messages_2023_2.platform.webservices.netsuite.com", ResponseNamespace:="urn:messages_2023_2.platform.webservices.netsuite.com", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function getDeleted(ByVal getDeletedFilter As GetDeletedFilter, ByVal pageIndex As Integer) As <System.Xml.Serialization.XmlElementAttribute([Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com")> GetDeletedResult
            ' Order getDeletedFilter, then the boxed pageIndex.
            Dim results() As Object = Me.Invoke("getDeleted", New Object() {getDeletedFilter, pageIndex})
            ' Returns the GetDeletedResult for the page asked for.
            Return CType(results(0),GetDeletedResult)
        End Function

        ''' <summary>
        ''' Two-parameter form with userState Nothing.
        ''' </summary>
        Public Overloads Sub getDeletedAsync(ByVal getDeletedFilter As GetDeletedFilter, ByVal pageIndex As Integer)
            ' Forwards both values unchanged.
            Me.getDeletedAsync(getDeletedFilter, pageIndex, Nothing)
        End Sub

        ''' <summary>
        ''' Non-blocking getDeleted.
        ''' </summary>
        Public Overloads Sub getDeletedAsync(ByVal getDeletedFilter As GetDeletedFilter, ByVal pageIndex As Integer, ByVal userState As Object)
            ' Lazy delegate creation.
            If (Me.getDeletedOperationCompleted Is Nothing) Then
                ' Binds to OngetDeletedOperationCompleted.
                Me.getDeletedOperationCompleted = AddressOf Me.OngetDeletedOperationCompleted
            End If
            ' Same order as the blocking call.
            Me.InvokeAsync("getDeleted", New Object() {getDeletedFilter, pageIndex}, Me.getDeletedOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Completion callback for getDeletedAsync.
        ''' </summary>
        Private Sub OngetDeletedOperationCompleted(ByVal arg As Object)
            ' Skips raising without a subscriber.
            If (Not (Me.getDeletedCompletedEvent) Is Nothing) Then
                ' Cast from the Object that InvokeAsync passes.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Delivers the page to getDeletedCompleted subscribers.
                RaiseEvent getDeletedCompleted(Me, New getDeletedCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Takes no parameters and sends no preferences header. The zero-length array below matches
        ''' the empty parameter list.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("applicationInfo"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("documentInfo", Direction:=System.Web.Services.Protocols.SoapHeaderDirection.Out),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("tokenPassport"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("partnerInfo"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("getAccountGovernanceInfo", RequestNamespace:="urn:messages_2023_2.platform.webservices.netsuite.com", ResponseNamespace:="urn:messages_2023_2.platform.webservices.netsuite.com", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function getAccountGovernanceInfo() As <System.Xml.Serialization.XmlElementAttribute([Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com")> GetAccountGovernanceInfoResult
            ' Zero-length argument array, since the operation declares no parameters.
            Dim results() As Object = Me.Invoke("getAccountGovernanceInfo", New Object(-1) {})
            ' Element 0 holds the return value even though no parameters were sent.
            Return CType(results(0),GetAccountGovernanceInfoResult)
        End Function

        ''' <summary>
        ''' Parameterless form with userState Nothing.
        ''' </summary>
        Public Overloads Sub getAccountGovernanceInfoAsync()
            ' Forwards Nothing as userState.
            Me.getAccountGovernanceInfoAsync(Nothing)
        End Sub

        ''' <summary>
        ''' Non-blocking getAccountGovernanceInfo.
        ''' </summary>
        Public Overloads Sub getAccountGovernanceInfoAsync(ByVal userState As Object)
            ' Lazy delegate creation.
            If (Me.getAccountGovernanceInfoOperationCompleted Is Nothing) Then
                ' Binds to OngetAccountGovernanceInfoOperationCompleted.
                Me.getAccountGovernanceInfoOperationCompleted = AddressOf Me.OngetAccountGovernanceInfoOperationCompleted
            End If
            ' Zero-length array, matching the blocking call.
            Me.InvokeAsync("getAccountGovernanceInfo", New Object(-1) {}, Me.getAccountGovernanceInfoOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Completion callback for getAccountGovernanceInfoAsync.
        ''' </summary>
        Private Sub OngetAccountGovernanceInfoOperationCompleted(ByVal arg As Object)
            ' Skips raising without a subscriber.
            If (Not (Me.getAccountGovernanceInfoCompletedEvent) Is Nothing) Then
                ' Cast from the Object that InvokeAsync passes.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Delivers the result to getAccountGovernanceInfoCompleted subscribers.
                RaiseEvent getAccountGovernanceInfoCompleted(Me, New getAccountGovernanceInfoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Same shape as getAccountGovernanceInfo: no parameters and no preferences header.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("applicationInfo"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("documentInfo", Direction:=System.Web.Services.Protocols.SoapHeaderDirection.Out),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("tokenPassport"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("partnerInfo"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("getIntegrationGovernanceInfo", RequestNamespace:="urn:messages_2023_2.platform.webservices.netsuite.com", ResponseNamespace:="urn:messages_2023_2.platform.webservices.netsuite.com", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function getIntegrationGovernanceInfo() As <System.Xml.Serialization.XmlElementAttribute([Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com")> GetIntegrationGovernanceInfoResult
            ' Zero-length argument array, since the operation declares no parameters.
            Dim results() As Object = Me.Invoke("getIntegrationGovernanceInfo", New Object(-1) {})
            ' Element 0 holds the return value even though no parameters were sent.
            Return CType(results(0),GetIntegrationGovernanceInfoResult)
        End Function

        ''' <summary>
        ''' Parameterless form with userState Nothing.
        ''' </summary>
        Public Overloads Sub getIntegrationGovernanceInfoAsync()
            ' Forwards Nothing as userState.
            Me.getIntegrationGovernanceInfoAsync(Nothing)
        End Sub

        ''' <summary>
        ''' Non-blocking getIntegrationGovernanceInfo.
        ''' </summary>
        Public Overloads Sub getIntegrationGovernanceInfoAsync(ByVal userState As Object)
            ' Lazy delegate creation.
            If (Me.getIntegrationGovernanceInfoOperationCompleted Is Nothing) Then
                ' Binds to OngetIntegrationGovernanceInfoOperationCompleted.
                Me.getIntegrationGovernanceInfoOperationCompleted = AddressOf Me.OngetIntegrationGovernanceInfoOperationCompleted
            End If
            ' Zero-length array, matching the blocking call.
            Me.InvokeAsync("getIntegrationGovernanceInfo", New Object(-1) {}, Me.getIntegrationGovernanceInfoOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Completion callback for getIntegrationGovernanceInfoAsync.
        ''' </summary>
        Private Sub OngetIntegrationGovernanceInfoOperationCompleted(ByVal arg As Object)
            ' Skips raising without a subscriber.
            If (Not (Me.getIntegrationGovernanceInfoCompletedEvent) Is Nothing) Then
                ' Cast from the Object that InvokeAsync passes.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Delivers the result to getIntegrationGovernanceInfoCompleted subscribers.
                RaiseEvent getIntegrationGovernanceInfoCompleted(Me, New getIntegrationGovernanceInfoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' The base CancelAsync is protected, and this public member exposes it unchanged. Pass the
        ''' same userState object that was given to the ...Async call you want to cancel. The
        ''' completion event arguments carry the Cancelled flag, so handlers can tell a cancellation
        ''' from a failure.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' Shadows hides the base member by name, and the call goes straight to the base
            ' implementation. Calls started through the one-argument ...Async overloads pass
            ' Nothing as userState, so they carry no distinct key to cancel by.
            MyBase.CancelAsync(userState)
        End Sub

        ''' <summary>
        ''' Decides the local-host rule used for default credentials. A Nothing URL returns False
        ''' before any parsing. Other values are parsed with System.Uri, which throws
        ''' UriFormatException for a relative or malformed string. The constructor parses the
        ''' configured URL here, so a malformed setting makes construction fail.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' A Nothing url stops here, before New Uri, which would throw ArgumentNullException
            ' for it. The constructor and the Url setter can therefore pass an unset URL safely.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                ' Returning False means an unset endpoint never counts as local. The constructor
                ' then treats it as explicitly configured and leaves default credentials off.
                Return false
            End If
            ' Parsing happens only after the guard. An exception here propagates to whoever built
            ' the instance or assigned Url.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                ' Only this branch reports a local endpoint.
                Return true
            End If
            ' Any other host, or a port below 1024, counts as non-local.
            Return false
        End Function
    End Class

End Namespace
