''' <summary>
''' How serious a logged entry is. The number is what frmWarnings shows and filters by (0 Critical,
''' 1 Major, 2 Minor, 3 Warning, 4 Notice), so the parts' many spellings are aliases holding the
''' same five values.
''' </summary>
Public Enum ErrorSeverity
    Critical = 0
    ErrorCritical = 0
    Severe = 0
    SevereError = 0
    Fatal = 0
    FatalError = 0
    ErrorFatal = 0
    Crash = 0
    EmergencyErrors = 0
    Unhandled = 0
    Ushop_Error_Critical = 0

    MajorError = 1
    Major = 1
    [Error] = 1
    Errors = 1
    ErrorsOnly = 1
    Err = 1
    Err_Module = 1
    ERR_FTP = 1
    ERR_NETSUITE = 1
    High = 1
    Important = 1
    HighError = 1
    Failure = 1
    Failure_Processing = 1
    Fail_Error = 1
    Exception_Error = 1
    Error_With_Option = 1
    ssError = 1
    Ushop_Error_Major = 1

    MinorError = 2
    Minor = 2
    Moderate = 2
    Medium = 2
    MediumError = 2
    Course = 2
    Normal = 2
    Display = 2
    Extended = 2
    TRANSFER = 2

    Warning = 3
    Warnings = 3
    Warn = 3
    ErrorWarning = 3
    ssWarning = 3
    Exclamation = 3
    Warning_No_Option = 3
    Examine = 3
    Low = 3
    Log = 3

    Notice = 4
    FYI = 4
    NA = 4
End Enum

''' <summary>
''' One logged error or notice.
''' </summary>
Public Class ErrorLogEntry
    Public Message As String = ""
    Public IDNumber As String = ""
    Public ModuleName As String = ""
    Public FunctionName As String = ""
    Public Severity As ErrorSeverity
    Public InnerException As Exception
    Public dtTimestamp As Date = Now
    Public Explanation As String = ""
    Public ErrorNumber As Integer
End Class

''' <summary>
''' The log a sync run, a table or a connection keeps of what went wrong. Callers copy entries
''' from one log into another through LogEntries.
''' </summary>
Public Class clsErrorLogging
    Public LogEntries As ErrorLogEntry() = New ErrorLogEntry() {}
    ''' <summary>
    ''' An entry at this severity or worse (a lower number) sets AbortSync, which stops a
    ''' continuous sync from repeating.
    ''' </summary>
    Public Property StatusToAbort As Integer = -1
    Public Property AbortSync As Boolean = False

    ''' <summary>
    ''' Entries other than notices.
    ''' </summary>
    Public ReadOnly Property ErrorCount As Integer
        Get
            Return LogEntries.Count(Function(e) e.Severity < ErrorSeverity.Notice)
        End Get
    End Property

    Public Sub ResetLog()
        LogEntries = New ErrorLogEntry() {}
        AbortSync = False
    End Sub

    Protected Sub AddEntry(clEntry As ErrorLogEntry)
        Dim iCount As Integer = LogEntries.Length
        ReDim Preserve LogEntries(iCount)
        LogEntries(iCount) = clEntry
        If clEntry.Severity <= StatusToAbort Then AbortSync = True
    End Sub

    ''' <summary>
    ''' sExtra is the record the error concerns, such as "Sale: 1001".
    ''' </summary>
    Public Sub AddGenericError(ex As Exception, sModuleName As String, sFunctionName As String,
                               Optional clSeverity As ErrorSeverity = ErrorSeverity.MinorError,
                               Optional sMessage As String = "", Optional sExtra As String = "")
        AddEntry(New ErrorLogEntry With {
            .InnerException = ex,
            .ModuleName = sModuleName,
            .FunctionName = sFunctionName,
            .Severity = clSeverity,
            .Message = If(sMessage = "" AndAlso ex IsNot Nothing, ex.Message, sMessage),
            .IDNumber = sExtra})
    End Sub

    ''' <summary>
    ''' The form the image uploads call with named arguments; the log is this machine's, so
    ''' For_Computer adds nothing to the entry.
    ''' </summary>
    Public Sub AddGenericError(sender As String, ProcName As String, severity As ErrorSeverity, message As String,
                               Optional For_Computer As String = "")
        AddGenericError(Nothing, sender, ProcName, severity, message)
    End Sub

    Public Sub AddGenericError(clAddition As ErrorLogAddition)
        AddEntry(New ErrorLogEntry With {
            .InnerException = clAddition.exException,
            .ModuleName = clAddition.sComponentModuleName,
            .FunctionName = clAddition.sComponentFunctionName,
            .Severity = clAddition.clServerity,
            .Message = clAddition.sExplanation,
            .Explanation = clAddition.sExplanation,
            .IDNumber = clAddition.sID,
            .ErrorNumber = clAddition.iErrorID})
    End Sub

    Public Sub AddGenericErrorOld(ex As Exception, sModuleName As String, sFunctionName As String,
                                  clSeverity As ErrorSeverity, sMessage As String, Optional sExtra As String = "")
        AddGenericError(ex, sModuleName, sFunctionName, clSeverity, sMessage, sExtra)
    End Sub

    Public Sub AddNotice(sModuleName As String, sFunctionName As String, sID As String,
                         sMessage As String, sExplanation As String)
        AddEntry(New ErrorLogEntry With {
            .ModuleName = sModuleName,
            .FunctionName = sFunctionName,
            .IDNumber = sID,
            .Message = sMessage,
            .Explanation = sExplanation,
            .Severity = ErrorSeverity.Notice})
    End Sub

    ''' <summary>
    ''' One line per entry at iSeverity or worse, e.g. "[2] clsX.Save (Sale: 1001): Unable to save".
    ''' </summary>
    Public Function OutputErrorsToString(iSeverity As Integer) As String
        Dim sb As New System.Text.StringBuilder
        For Each clEntry In LogEntries.Where(Function(e) e.Severity <= iSeverity)
            With clEntry
                sb.Append("[" & CInt(.Severity) & "] " & .ModuleName & "." & .FunctionName)
                If .IDNumber <> "" Then sb.Append(" (" & .IDNumber & ")")
                sb.Append(": " & .Message)
                If .InnerException IsNot Nothing AndAlso .InnerException.Message <> .Message Then sb.Append(" - " & .InnerException.Message)
                If .Explanation <> "" AndAlso .Explanation <> .Message Then sb.Append(" - " & .Explanation)
                sb.AppendLine()
            End With
        Next
        Return sb.ToString
    End Function

    ''' <summary>
    ''' The same lines for a Slack or Teams message, with the module and message in bold.
    ''' </summary>
    Public Function OutputErrorsToSlackString(iSeverity As Integer) As String
        Dim sb As New System.Text.StringBuilder
        For Each clEntry In LogEntries.Where(Function(e) e.Severity <= iSeverity)
            With clEntry
                sb.AppendLine("*" & .ModuleName & "* " & .FunctionName & If(.IDNumber <> "", " (" & .IDNumber & ")", "") & ": " & .Message &
                              If(.InnerException IsNot Nothing, " - " & .InnerException.Message, ""))
            End With
        Next
        Return sb.ToString
    End Function
End Class
