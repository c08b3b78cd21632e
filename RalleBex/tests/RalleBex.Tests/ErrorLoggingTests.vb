Imports RalleBex

''' <summary>
''' Each test creates its own clsErrorLogging or clsNSErrorHandler, so no log state carries over
''' from one test to the next.
''' </summary>
Public Class ErrorLoggingTests
    <Fact>
    Public Sub LoggedErrorComesOutOfOutputErrorsToString()
        Dim clLog As New clsErrorLogging
        clLog.AddGenericError(New Exception("disk full"), "clsTransferItems", "AddItem", ErrorSeverity.MinorError, "Unable to save item", "Sku: A1")

        Dim sOutput As String = clLog.OutputErrorsToString(99999)

        ' The expected text shows the layout this test depends on: source and method joined by a
        ' dot, the extra detail in parentheses, a colon, the message, then a dash and the
        ' exception's own message.
        Assert.Contains("clsTransferItems.AddItem (Sku: A1): Unable to save item - disk full", sOutput)
        Assert.Equal(1, clLog.ErrorCount)
    End Sub

    <Fact>
    Public Sub NoticesAreNotErrorsAndStayOutOfAnErrorsOnlyOutput()
        Dim clLog As New clsErrorLogging
        clLog.AddNotice("Valralia", "Run Transfer", "StartOfRun", "", "")
        ' A Nothing exception is accepted here, and the entry still counts as an error, so
        ' ErrorCount is 1 while the notice adds nothing.
        clLog.AddGenericError(Nothing, "modTransfer", "RunTransfer", ErrorSeverity.Warning, "Unable to save log to database")

        Assert.Equal(1, clLog.ErrorCount)
        ' The same log gives different output by threshold: at Warning the notice is filtered out,
        ' at Notice it is included.
        Assert.DoesNotContain("StartOfRun", clLog.OutputErrorsToString(ErrorSeverity.Warning))
        Assert.Contains("StartOfRun", clLog.OutputErrorsToString(ErrorSeverity.Notice))
    End Sub

    <Fact>
    Public Sub OnlyAnErrorAtTheAbortStatusOrWorseAbortsTheSync()
        Dim clLog As New clsErrorLogging With {.StatusToAbort = ErrorSeverity.MajorError}
        clLog.AddGenericError(Nothing, "GCVirtuemart", "TransferItems", ErrorSeverity.Minor, "Unable to add item")
        ' Minor is below the MajorError threshold set above, so the flag stays False; the Critical
        ' entry then sets it, and ResetLog must clear both the flag and every entry.
        Assert.False(clLog.AbortSync)
        clLog.AddGenericError(Nothing, "GCVirtuemart", "TransferItems", ErrorSeverity.Critical, "Lost connection")
        Assert.True(clLog.AbortSync)
        clLog.ResetLog()
        Assert.False(clLog.AbortSync)
        Assert.Empty(clLog.LogEntries)
    End Sub

    <Fact>
    Public Sub PermanentNetsuiteErrorFailsAndOnlyATransientOneIsRetried()
        Dim clHandler As New clsNSErrorHandler

        ' A rejected login is treated as permanent and returns Fail, while a timeout message maps
        ' to Retry.
        Assert.Equal(clsNSErrorHandler.NetsuiteErrorHandling.Fail, clHandler.HandleNetsuiteError("Invalid login attempt."))
        Assert.Equal(clsNSErrorHandler.NetsuiteErrorHandling.Retry, clHandler.HandleNetsuiteError("The operation has timed out"))
    End Sub
End Class
