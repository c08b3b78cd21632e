Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace com.netsuite.webservices
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0")>  _
    Public Delegate Sub changePasswordCompletedEventHandler(ByVal sender As Object, ByVal e As changePasswordCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0")>  _
    Public Delegate Sub changeEmailCompletedEventHandler(ByVal sender As Object, ByVal e As changeEmailCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0")>  _
    Public Delegate Sub addCompletedEventHandler(ByVal sender As Object, ByVal e As addCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0")>  _
    Public Delegate Sub deleteCompletedEventHandler(ByVal sender As Object, ByVal e As deleteCompletedEventArgs)
    
    ''' <summary>
    ''' A handler for this event takes the raising object first and a searchCompletedEventArgs
    ''' second. It should check e.Error and e.Cancelled before reading e.Result, because Result
    ''' throws in either case.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0")>  _
    Public Delegate Sub searchCompletedEventHandler(ByVal sender As Object, ByVal e As searchCompletedEventArgs)
    
    ''' <summary>
    ''' Carries the outcome of a search operation. Besides Result, it inherits Error, Cancelled and
    ''' UserState from AsyncCompletedEventArgs. DebuggerStepThrough makes the debugger step over its
    ''' members, and the designer category keeps it opened as code.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class searchCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the raw result array passed in at construction. Only element 0 is ever read, so
        ''' any further elements are ignored.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Declared Friend, so only code in the same assembly can create these arguments. Code
        ''' elsewhere receives them only through the event.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' The base class keeps the exception, the cancel flag and the user state, and these
            ' later decide whether Result throws.
            MyBase.New(exception, cancelled, userState)
            ' Stores the array reference as given, without checking its length or contents.
            ' Problems show up only when Result is read.
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Typed access to element 0 of the stored array.
        ''' </summary>
        Public ReadOnly Property Result() As SearchResult
            Get
                ' Throws before any cast when the operation failed or was cancelled. A non-null
                ' Error is raised as a TargetInvocationException with Error as its InnerException.
                ' Cancelled with no Error raises an InvalidOperationException.
                Me.RaiseExceptionIfNecessary
                ' CType on a reference type passes Nothing through, so results {Nothing} yields
                ' Nothing. An element of another type throws InvalidCastException, an empty array
                ' throws IndexOutOfRangeException, and a Nothing array throws
                ' NullReferenceException.
                Return CType(Me.results(0),SearchResult)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Same sender-and-arguments shape as the search handler above. Only the second parameter's
    ''' type differs.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0")>  _
    Public Delegate Sub searchMoreWithIdCompletedEventHandler(ByVal sender As Object, ByVal e As searchMoreWithIdCompletedEventArgs)
    
    ''' <summary>
    ''' Its Result is also a SearchResult, so code that reads search results can serve both this
    ''' event and the search event.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class searchMoreWithIdCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Only index 0 of this array is used.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' The exception, cancel flag and user state go to the base class. The results array is
        ''' kept here.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Reading this property is the only way to reach the stored result, and the read can
        ''' throw.
        ''' </summary>
        Public ReadOnly Property Result() As SearchResult
            Get
                ' Error is checked before Cancelled. If both are set, the caller gets the
                ' TargetInvocationException and not the InvalidOperationException.
                Me.RaiseExceptionIfNecessary
                ' When the error check passes and results(0) is a SearchResult, the same object is
                ' returned, not a copy.
                Return CType(Me.results(0),SearchResult)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Attach a method with this signature to learn when an update finishes. The second argument
    ''' carries either the response or the failure.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0")>  _
    Public Delegate Sub updateCompletedEventHandler(ByVal sender As Object, ByVal e As updateCompletedEventArgs)
    
    ''' <summary>
    ''' Completion arguments whose Result is a single WriteResponse. The same shape is used for
    ''' upsert, attach, detach and updateInviteeStatus.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class updateCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Only element 0 is read. An array of length zero makes Result throw
        ''' IndexOutOfRangeException even after a successful call.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' userState is passed unchanged to the base class. A handler can read it as e.UserState to
        ''' tell apart several outstanding updates.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As WriteResponse
            Get
                ' With Error = Nothing and Cancelled = False this returns at once and the cast
                ' follows. Otherwise no cast is attempted.
                Me.RaiseExceptionIfNecessary
                ' Casts the first element to WriteResponse. A WriteResponseList there would throw
                ' InvalidCastException, not convert.
                Return CType(Me.results(0),WriteResponse)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Handler signature for the upsert completion. Code that raises it passes the matching
    ''' upsertCompletedEventArgs.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0")>  _
    Public Delegate Sub upsertCompletedEventHandler(ByVal sender As Object, ByVal e As upsertCompletedEventArgs)
    
    ''' <summary>
    ''' Same layout as updateCompletedEventArgs, also returning a single WriteResponse.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class upsertCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' All four values come from whoever raises the event. Nothing here checks them.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As WriteResponse
            Get
                ' A handler can read e.Error or e.Cancelled without throwing. Only Result throws.
                Me.RaiseExceptionIfNecessary
                ' Returns Nothing when the first element is Nothing, so callers should test the
                ' returned value as well.
                Return CType(Me.results(0),WriteResponse)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Handler for the addList completion. The arguments expose a WriteResponseList.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0")>  _
    Public Delegate Sub addListCompletedEventHandler(ByVal sender As Object, ByVal e As addListCompletedEventArgs)
    
    ''' <summary>
    ''' The first of the list-shaped write results. addList, deleteList, updateList, upsertList and
    ''' updateInviteeStatusList all return WriteResponseList.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class addListCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds one element for the whole list reply, not one element per record written.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Both the exception and the result array are kept. A result array may be present even
        ''' when an exception was recorded, and Result then still throws.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As WriteResponseList
            Get
                ' Example: an addList that failed with a timeout exception in Error makes this
                ' line throw a TargetInvocationException. The timeout is its InnerException.
                Me.RaiseExceptionIfNecessary
                ' A single cast yields the whole WriteResponseList. Any per-record detail lies
                ' inside that object.
                Return CType(Me.results(0),WriteResponseList)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Same two-parameter handler shape. The second parameter is deleteListCompletedEventArgs.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0")>  _
    Public Delegate Sub deleteListCompletedEventHandler(ByVal sender As Object, ByVal e As deleteListCompletedEventArgs)
    
    ''' <summary>
    ''' Completion arguments for deleteList, with Result typed as WriteResponseList.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class deleteListCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' MyBase.New runs first, so Error, Cancelled and UserState are set before the results
        ''' field.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As WriteResponseList
            Get
                ' Cancelled alone, with Error Nothing, raises InvalidOperationException here.
                Me.RaiseExceptionIfNecessary
                ' An element of the wrong runtime type throws InvalidCastException at this point,
                ' after the checks have passed.
                Return CType(Me.results(0),WriteResponseList)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Handler delegate for updateList completions.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0")>  _
    Public Delegate Sub updateListCompletedEventHandler(ByVal sender As Object, ByVal e As updateListCompletedEventArgs)
    
    ''' <summary>
    ''' Same behaviour as the other WriteResponseList arguments. Only the class name differs.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class updateListCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the array passed in. It is not copied into a new array.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As WriteResponseList
            Get
                Me.RaiseExceptionIfNecessary
                ' The first element is returned cast to WriteResponseList. Nothing becomes
                ' Nothing.
                Return CType(Me.results(0),WriteResponseList)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Handler delegate for upsertList completions. Its second parameter is the class below.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0")>  _
    Public Delegate Sub upsertListCompletedEventHandler(ByVal sender As Object, ByVal e As upsertListCompletedEventArgs)
    
    ''' <summary>
    ''' Returns WriteResponseList, like addList, deleteList and updateList, so one handler body can
    ''' be shared once the Result is read.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class upsertListCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Keeps the array for the later typed read in Result.
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As WriteResponseList
            Get
                ' A read after a failed upsertList throws here instead of returning a partial
                ' list.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),WriteResponseList)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Handler for the get completion. Its arguments expose a ReadResponse.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0")>  _
    Public Delegate Sub getCompletedEventHandler(ByVal sender As Object, ByVal e As getCompletedEventArgs)
    
    ''' <summary>
    ''' Result is a single ReadResponse. initializeCompletedEventArgs further down has the same
    ''' result type.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class getCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Friend constructor. The event's raiser supplies the result array, and the other three
        ''' values go to AsyncCompletedEventArgs.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ReadResponse
            Get
                ' Error takes priority over Cancelled when both are present.
                Me.RaiseExceptionIfNecessary
                ' Casts element 0 to ReadResponse. With results {Nothing} the handler receives
                ' Nothing, not an exception.
                Return CType(Me.results(0),ReadResponse)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Handler delegate for getList. Its arguments carry a ReadResponseList.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0")>  _
    Public Delegate Sub getListCompletedEventHandler(ByVal sender As Object, ByVal e As getListCompletedEventArgs)
    
    ''' <summary>
    ''' Result is one ReadResponseList, shared in type with initializeList.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class getListCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Element 0 only. A two-element array still yields just the first.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Can throw TargetInvocationException, InvalidOperationException, InvalidCastException or
        ''' IndexOutOfRangeException, depending on what was stored.
        ''' </summary>
        Public ReadOnly Property Result() As ReadResponseList
            Get
                Me.RaiseExceptionIfNecessary
                ' Returns the first element as a ReadResponseList. The element itself is returned,
                ' not a copy.
                Return CType(Me.results(0),ReadResponseList)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Handler delegate for getAll completions.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0")>  _
    Public Delegate Sub getAllCompletedEventHandler(ByVal sender As Object, ByVal e As getAllCompletedEventArgs)
    
    ''' <summary>
    ''' The only arguments here whose Result is a GetAllResult.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class getAllCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' As in the other argument classes, nothing here throws. Failures are deferred until
        ''' Result is read.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As GetAllResult
            Get
                ' Throws if Error is set or Cancelled is True. Otherwise it does nothing.
                Me.RaiseExceptionIfNecessary
                ' The cast checks the runtime type of the first element against GetAllResult.
                Return CType(Me.results(0),GetAllResult)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Handler delegate for getSavedSearch completions.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0")>  _
    Public Delegate Sub getSavedSearchCompletedEventHandler(ByVal sender As Object, ByVal e As getSavedSearchCompletedEventArgs)
    
    ''' <summary>
    ''' Result is a GetSavedSearchResult. The rest matches the other argument classes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class getSavedSearchCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' userState is kept in the base class and can be read back unchanged through UserState.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As GetSavedSearchResult
            Get
                ' Example: with Cancelled True and Error Nothing, reading Result raises
                ' InvalidOperationException, and the element is never examined.
                Me.RaiseExceptionIfNecessary
                ' A GetSavedSearchResult in element 0 is returned as that same object.
                Return CType(Me.results(0),GetSavedSearchResult)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Handler delegate for the getCustomizationId completion.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0")>  _
    Public Delegate Sub getCustomizationIdCompletedEventHandler(ByVal sender As Object, ByVal e As getCustomizationIdCompletedEventArgs)
    
    ''' <summary>
    ''' Result is a GetCustomizationIdResult. No other argument class here shares that type.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class getCustomizationIdCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Kept minimal: the constructor stores values and validates none of them.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As GetCustomizationIdResult
            Get
                ' Guards the cast so a failed call cannot hand back a stale or partial value.
                Me.RaiseExceptionIfNecessary
                ' Nothing in element 0 gives Nothing. Any other non-matching type throws
                ' InvalidCastException.
                Return CType(Me.results(0),GetCustomizationIdResult)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Handler delegate for initialize completions. Its arguments expose a ReadResponse.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0")>  _
    Public Delegate Sub initializeCompletedEventHandler(ByVal sender As Object, ByVal e As initializeCompletedEventArgs)
    
    ''' <summary>
    ''' Returns ReadResponse, the same type as getCompletedEventArgs, so the two can share reading
    ''' code.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class initializeCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' The base constructor records the exception and cancel flag that Result checks later.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ReadResponse
            Get
                ' The result is unavailable once the call reports an Error or Cancelled.
                Me.RaiseExceptionIfNecessary
                ' Same cast as in getCompletedEventArgs.
                Return CType(Me.results(0),ReadResponse)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Handler delegate for initializeList.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0")>  _
    Public Delegate Sub initializeListCompletedEventHandler(ByVal sender As Object, ByVal e As initializeListCompletedEventArgs)
    
    ''' <summary>
    ''' Result is a ReadResponseList, the same as getList.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class initializeListCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Order matters only in that MyBase.New must be the first statement, and the results field
        ''' is set after it.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ReadResponseList
            Get
                ' Example: Error holding an IOException leads to a TargetInvocationException here,
                ' with the IOException as InnerException.
                Me.RaiseExceptionIfNecessary
                ' Reads the single list object from index 0.
                Return CType(Me.results(0),ReadResponseList)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Handler delegate for getSelectValue completions.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0")>  _
    Public Delegate Sub getSelectValueCompletedEventHandler(ByVal sender As Object, ByVal e As getSelectValueCompletedEventArgs)
    
    ''' <summary>
    ''' Result is a GetSelectValueResult.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class getSelectValueCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Stores the array. Its size is never checked here.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As GetSelectValueResult
            Get
                ' A handler that reads Result without first checking Error gets this exception
                ' inside the handler.
                Me.RaiseExceptionIfNecessary
                ' Casts to GetSelectValueResult. A mismatched type fails with
                ' InvalidCastException.
                Return CType(Me.results(0),GetSelectValueResult)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Handler delegate for getItemAvailability completions.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0")>  _
    Public Delegate Sub getItemAvailabilityCompletedEventHandler(ByVal sender As Object, ByVal e As getItemAvailabilityCompletedEventArgs)
    
    ''' <summary>
    ''' Result is a GetItemAvailabilityResult. Only results(0) is consulted.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class getItemAvailabilityCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Nothing here inspects the exception. It is stored for Result and Error to report later.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As GetItemAvailabilityResult
            Get
                ' Passes only when there is no Error and no cancellation.
                Me.RaiseExceptionIfNecessary
                ' Returns the first element cast to GetItemAvailabilityResult.
                Return CType(Me.results(0),GetItemAvailabilityResult)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Handler delegate for getBudgetExchangeRate completions.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0")>  _
    Public Delegate Sub getBudgetExchangeRateCompletedEventHandler(ByVal sender As Object, ByVal e As getBudgetExchangeRateCompletedEventArgs)
    
    ''' <summary>
    ''' Result is a GetBudgetExchangeRateResult.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class getBudgetExchangeRateCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' The caller can pass Nothing for exception on success. The base class then reports Error
        ''' as Nothing.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As GetBudgetExchangeRateResult
            Get
                ' Throws instead of returning when the operation did not complete normally.
                Me.RaiseExceptionIfNecessary
                ' A single typed cast. Nothing passes through as Nothing.
                Return CType(Me.results(0),GetBudgetExchangeRateResult)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Handler delegate for getCurrencyRate completions.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0")>  _
    Public Delegate Sub getCurrencyRateCompletedEventHandler(ByVal sender As Object, ByVal e As getCurrencyRateCompletedEventArgs)
    
    ''' <summary>
    ''' Result is a GetCurrencyRateResult. The layout matches the budget rate arguments above.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class getCurrencyRateCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' All values come from the event's raiser. This class adds only the results array.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As GetCurrencyRateResult
            Get
                ' Error is checked first, then Cancelled.
                Me.RaiseExceptionIfNecessary
                ' An empty results array would throw IndexOutOfRangeException here even on
                ' success.
                Return CType(Me.results(0),GetCurrencyRateResult)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Handler delegate for getDataCenterUrls completions.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0")>  _
    Public Delegate Sub getDataCenterUrlsCompletedEventHandler(ByVal sender As Object, ByVal e As getDataCenterUrlsCompletedEventArgs)
    
    ''' <summary>
    ''' Result is a GetDataCenterUrlsResult.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class getDataCenterUrlsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Stores the result array for Result to read later.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As GetDataCenterUrlsResult
            Get
                ' Failed or cancelled calls throw here, so a handler never gets an unusable result
                ' silently.
                Me.RaiseExceptionIfNecessary
                ' Casts the first element to GetDataCenterUrlsResult.
                Return CType(Me.results(0),GetDataCenterUrlsResult)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Handler delegate for getPostingTransactionSummary completions.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0")>  _
    Public Delegate Sub getPostingTransactionSummaryCompletedEventHandler(ByVal sender As Object, ByVal e As getPostingTransactionSummaryCompletedEventArgs)
    
    ''' <summary>
    ''' Result is a GetPostingTransactionSummaryResult.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class getPostingTransactionSummaryCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' userState lets one handler serve several concurrent requests, since each completion
        ''' carries back its own state.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As GetPostingTransactionSummaryResult
            Get
                ' Throws TargetInvocationException on Error and InvalidOperationException on
                ' Cancelled.
                Me.RaiseExceptionIfNecessary
                ' Returns element 0 as GetPostingTransactionSummaryResult.
                Return CType(Me.results(0),GetPostingTransactionSummaryResult)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Handler delegate for getServerTime completions.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0")>  _
    Public Delegate Sub getServerTimeCompletedEventHandler(ByVal sender As Object, ByVal e As getServerTimeCompletedEventArgs)
    
    ''' <summary>
    ''' Result is a GetServerTimeResult.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class getServerTimeCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' The base class keeps the outcome flags, and this class keeps only the data.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As GetServerTimeResult
            Get
                ' Only a completed, uncancelled, error-free call reaches the cast.
                Me.RaiseExceptionIfNecessary
                ' Casts element 0 to GetServerTimeResult.
                Return CType(Me.results(0),GetServerTimeResult)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Handler delegate for attach completions.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0")>  _
    Public Delegate Sub attachCompletedEventHandler(ByVal sender As Object, ByVal e As attachCompletedEventArgs)
    
    ''' <summary>
    ''' Result is a single WriteResponse, the same as update, upsert, detach and
    ''' updateInviteeStatus.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class attachCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Friend constructor. Code outside the assembly cannot create these arguments.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As WriteResponse
            Get
                ' Throws when the attach call failed or was cancelled.
                Me.RaiseExceptionIfNecessary
                ' A WriteResponse object in element 0 is returned as is.
                Return CType(Me.results(0),WriteResponse)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Handler delegate for detach completions.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0")>  _
    Public Delegate Sub detachCompletedEventHandler(ByVal sender As Object, ByVal e As detachCompletedEventArgs)
    
    ''' <summary>
    ''' Result is a WriteResponse, like the attach arguments above.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class detachCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Stores the four values without checking them.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As WriteResponse
            Get
                ' Guards the cast, and Error takes precedence over Cancelled.
                Me.RaiseExceptionIfNecessary
                ' A mismatched element type throws InvalidCastException.
                Return CType(Me.results(0),WriteResponse)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Handler delegate for updateInviteeStatus completions.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0")>  _
    Public Delegate Sub updateInviteeStatusCompletedEventHandler(ByVal sender As Object, ByVal e As updateInviteeStatusCompletedEventArgs)
    
    ''' <summary>
    ''' Result is a single WriteResponse.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class updateInviteeStatusCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' The results array is kept by reference.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As WriteResponse
            Get
                ' Example: Error = Nothing and Cancelled = True gives InvalidOperationException
                ' here.
                Me.RaiseExceptionIfNecessary
                ' Returns the first element cast to WriteResponse.
                Return CType(Me.results(0),WriteResponse)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Handler delegate for updateInviteeStatusList completions.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0")>  _
    Public Delegate Sub updateInviteeStatusListCompletedEventHandler(ByVal sender As Object, ByVal e As updateInviteeStatusListCompletedEventArgs)
    
    ''' <summary>
    ''' The list form of the class above. Result is a WriteResponseList.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class updateInviteeStatusListCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Same constructor pattern as every argument class here.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As WriteResponseList
            Get
                ' Throws before the list is returned if the call failed.
                Me.RaiseExceptionIfNecessary
                ' Casts index 0 to WriteResponseList.
                Return CType(Me.results(0),WriteResponseList)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Handler delegate for asyncAddList completions. Its arguments expose an AsyncStatusResult.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0")>  _
    Public Delegate Sub asyncAddListCompletedEventHandler(ByVal sender As Object, ByVal e As asyncAddListCompletedEventArgs)
    
    ''' <summary>
    ''' The first of the classes whose Result is an AsyncStatusResult. asyncUpdateList,
    ''' asyncUpsertList, asyncDeleteList, asyncGetList, asyncInitializeList, asyncSearch and
    ''' checkAsyncStatus all return that type.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class asyncAddListCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' The base class receives exception, cancelled and userState, and the array stays here.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As AsyncStatusResult
            Get
                ' Throws if the asyncAddList call itself reported an error or was cancelled.
                Me.RaiseExceptionIfNecessary
                ' Returns the AsyncStatusResult at index 0.
                Return CType(Me.results(0),AsyncStatusResult)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Handler delegate for asyncUpdateList completions.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0")>  _
    Public Delegate Sub asyncUpdateListCompletedEventHandler(ByVal sender As Object, ByVal e As asyncUpdateListCompletedEventArgs)
    
    ''' <summary>
    ''' Result is an AsyncStatusResult.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class asyncUpdateListCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Stores the array without validating it.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As AsyncStatusResult
            Get
                ' Error wins over Cancelled when both are set.
                Me.RaiseExceptionIfNecessary
                ' A non-matching element type fails with InvalidCastException.
                Return CType(Me.results(0),AsyncStatusResult)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Handler delegate for asyncUpsertList completions.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0")>  _
    Public Delegate Sub asyncUpsertListCompletedEventHandler(ByVal sender As Object, ByVal e As asyncUpsertListCompletedEventArgs)
    
    ''' <summary>
    ''' Result is an AsyncStatusResult, like the other async list arguments.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class asyncUpsertListCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Friend, so these arguments are created only inside the assembly.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As AsyncStatusResult
            Get
                ' Throws instead of returning a status when the call failed.
                Me.RaiseExceptionIfNecessary
                ' Casts element 0 to AsyncStatusResult, and Nothing stays Nothing.
                Return CType(Me.results(0),AsyncStatusResult)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Handler delegate for asyncDeleteList completions.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0")>  _
    Public Delegate Sub asyncDeleteListCompletedEventHandler(ByVal sender As Object, ByVal e As asyncDeleteListCompletedEventArgs)
    
    ''' <summary>
    ''' Result is an AsyncStatusResult.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class asyncDeleteListCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' The cancel flag given here is what later makes Result throw InvalidOperationException.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As AsyncStatusResult
            Get
                ' Performs the Error, then Cancelled, check.
                Me.RaiseExceptionIfNecessary
                ' Returns the first element as an AsyncStatusResult.
                Return CType(Me.results(0),AsyncStatusResult)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Handler delegate for asyncGetList completions.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0")>  _
    Public Delegate Sub asyncGetListCompletedEventHandler(ByVal sender As Object, ByVal e As asyncGetListCompletedEventArgs)
    
    ''' <summary>
    ''' Result is an AsyncStatusResult, not a ReadResponseList.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class asyncGetListCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Keeps the array for a later typed read.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As AsyncStatusResult
            Get
                ' Throws when the operation recorded an error or cancellation.
                Me.RaiseExceptionIfNecessary
                ' Casts element 0 to AsyncStatusResult.
                Return CType(Me.results(0),AsyncStatusResult)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Handler delegate for asyncInitializeList completions.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0")>  _
    Public Delegate Sub asyncInitializeListCompletedEventHandler(ByVal sender As Object, ByVal e As asyncInitializeListCompletedEventArgs)
    
    ''' <summary>
    ''' Result is an AsyncStatusResult.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class asyncInitializeListCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Passes exception, cancelled and userState to the base class.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As AsyncStatusResult
            Get
                ' No cast is attempted when this throws.
                Me.RaiseExceptionIfNecessary
                ' Returns the first element as an AsyncStatusResult.
                Return CType(Me.results(0),AsyncStatusResult)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Handler delegate for asyncSearch completions.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0")>  _
    Public Delegate Sub asyncSearchCompletedEventHandler(ByVal sender As Object, ByVal e As asyncSearchCompletedEventArgs)
    
    ''' <summary>
    ''' Result is an AsyncStatusResult, not a SearchResult as in searchCompletedEventArgs.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class asyncSearchCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Stores the array reference unchanged.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As AsyncStatusResult
            Get
                ' Throws on Error or Cancelled.
                Me.RaiseExceptionIfNecessary
                ' Casts to AsyncStatusResult, and a SearchResult in element 0 would throw
                ' InvalidCastException.
                Return CType(Me.results(0),AsyncStatusResult)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Handler delegate for getAsyncResult completions.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0")>  _
    Public Delegate Sub getAsyncResultCompletedEventHandler(ByVal sender As Object, ByVal e As getAsyncResultCompletedEventArgs)
    
    ''' <summary>
    ''' Result is an AsyncResult, a different type from the AsyncStatusResult used by the async list
    ''' arguments.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class getAsyncResultCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Same constructor pattern, and it validates nothing.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As AsyncResult
            Get
                ' Raises the recorded failure before any cast.
                Me.RaiseExceptionIfNecessary
                ' Casts element 0 to AsyncResult.
                Return CType(Me.results(0),AsyncResult)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Handler delegate for checkAsyncStatus completions.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0")>  _
    Public Delegate Sub checkAsyncStatusCompletedEventHandler(ByVal sender As Object, ByVal e As checkAsyncStatusCompletedEventArgs)
    
    ''' <summary>
    ''' Result is an AsyncStatusResult, the same type the async list calls return.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class checkAsyncStatusCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Keeps the array, and the base class keeps the outcome.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As AsyncStatusResult
            Get
                ' Throws on a recorded error or cancellation.
                Me.RaiseExceptionIfNecessary
                ' Returns index 0 as an AsyncStatusResult.
                Return CType(Me.results(0),AsyncStatusResult)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Handler delegate for getDeleted completions.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0")>  _
    Public Delegate Sub getDeletedCompletedEventHandler(ByVal sender As Object, ByVal e As getDeletedCompletedEventArgs)
    
    ''' <summary>
    ''' Result is a GetDeletedResult.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class getDeletedCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Stores the array without checking its length.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As GetDeletedResult
            Get
                ' Error is checked first, then Cancelled.
                Me.RaiseExceptionIfNecessary
                ' Casts element 0 to GetDeletedResult.
                Return CType(Me.results(0),GetDeletedResult)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Handler delegate for getAccountGovernanceInfo completions.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0")>  _
    Public Delegate Sub getAccountGovernanceInfoCompletedEventHandler(ByVal sender As Object, ByVal e As getAccountGovernanceInfoCompletedEventArgs)
    
    ''' <summary>
    ''' Result is a GetAccountGovernanceInfoResult.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class getAccountGovernanceInfoCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' userState comes back unchanged through the inherited UserState property.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As GetAccountGovernanceInfoResult
            Get
                ' Throws TargetInvocationException or InvalidOperationException on an unsuccessful
                ' call.
                Me.RaiseExceptionIfNecessary
                ' Returns the first element cast to GetAccountGovernanceInfoResult.
                Return CType(Me.results(0),GetAccountGovernanceInfoResult)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Handler delegate for getIntegrationGovernanceInfo completions.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0")>  _
    Public Delegate Sub getIntegrationGovernanceInfoCompletedEventHandler(ByVal sender As Object, ByVal e As getIntegrationGovernanceInfoCompletedEventArgs)
    
    ''' <summary>
    ''' Result is a GetIntegrationGovernanceInfoResult. The layout matches every other argument
    ''' class in this namespace.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class getIntegrationGovernanceInfoCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Passes the outcome to the base class and keeps the array.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As GetIntegrationGovernanceInfoResult
            Get
                ' Guards the read, so a failed call throws instead of returning data.
                Me.RaiseExceptionIfNecessary
                ' Nothing in element 0 gives Nothing, and another type throws
                ' InvalidCastException.
                Return CType(Me.results(0),GetIntegrationGovernanceInfoResult)
            End Get
        End Property
    End Class
    
End Namespace
