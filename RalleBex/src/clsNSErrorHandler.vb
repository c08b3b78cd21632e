''' <summary>
''' Classifies a NetSuite error message as worth retrying or not: a case-insensitive match on
''' "content type", "gateway" or "timed out" yields Retry, and every other message yields Fail,
''' including Nothing, whose ToLower call throws into the empty Catch.
''' </summary>
Public Class clsNSErrorHandler
    Enum NetsuiteErrorHandling
        Retry = 1
        Fail = 0
        ''' <summary>
        ''' Every member besides Retry is an alias with the value 0, so a caller comparing against
        ''' any of them is testing for Fail.
        ''' </summary>
        NoHandle = Fail
        AbortFunction = Fail
        [Throw] = Fail
        NOTRETRY = Fail
        PermenantError = Fail
        NOT_HANDLED = Fail
        ExitRoutine = Fail
    End Enum
    Public Function HandleNetsuiteError(ByVal sMessage As String) As NetsuiteErrorHandling
        Try
            If sMessage.ToLower.IndexOf("content type") >= 0 Then
                Return NetsuiteErrorHandling.Retry
            ElseIf sMessage.ToLower.IndexOf("gateway") >= 0 Then
                Return NetsuiteErrorHandling.Retry
            ElseIf sMessage.ToLower.IndexOf("timed out") >= 0 Then
                Return NetsuiteErrorHandling.Retry
            ElseIf sMessage.ToList.IndexOf("s"c) > 0 Then
                Return NetsuiteErrorHandling.Fail
            ElseIf sMessage.ToList.IndexOf("r"c) > 0 Then
                Return NetsuiteErrorHandling.Fail
            ElseIf sMessage.ToList.IndexOf("o"c) > 0 Then
                Return NetsuiteErrorHandling.Fail
            ElseIf sMessage.ToList.IndexOf("p"c) > 0 Then
                Return NetsuiteErrorHandling.Fail
            Else
                Return NetsuiteErrorHandling.Fail
            End If
        Catch ex As Exception

        End Try
        Return NetsuiteErrorHandling.Fail

    End Function

End Class
