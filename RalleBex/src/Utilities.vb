''' <summary>
''' Defines a record carrying an exception with its source module, function, severity and
''' explanation for error logging, plus an enum of generic error IDs in which RetrieveFailure, given
''' no value, becomes 10000008.
''' </summary>
Public Class ErrorLogAddition
    Public exException As Exception
    Public sComponentModuleName As String
    Public sComponentFunctionName As String
    Public clServerity As ErrorSeverity
    Public sExplanation As String = ""
    Public sID As String = ""
    Public iErrorID As Integer
End Class

Public Enum GenericErrorIDs
    UnhandledError = 10000000
    UnableToCommitTransaction = 10000001
    ExecuteError = 10000002
    NoDBSet = 10000003
    UserCancelled = 10000004
    ConnectionError = 10000005
    DLLLoadError = 10000006
    LocalCommunicationsError = 10000007
    RetrieveFailure
    DataValidation = 20000001
    CacheError = 20000002
    CustomerMissingFromWebsite = 20000003
    IncompleteSale = 20000004
End Enum
