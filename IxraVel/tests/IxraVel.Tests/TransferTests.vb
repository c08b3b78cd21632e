Imports IxraVel
Imports RalleBex

Public Class TransferTests

    ''' <summary>
    ''' A step as the program's steps are written: a description, a log entry, and a Boolean
    ''' outcome returned as a TransferStatus.
    ''' </summary>
    Private Class CountingStep
        Inherits clsUSTransfer

        Public Sub New()
            _Description = "Counting"
        End Sub

        Public Overrides Function RunFunction(ByRef pwProgressWindow As ProgressWindow, ByRef FormProgressBar As ProgressBar, ByRef lblStatusLabel As ToolStripStatusLabel) As TransferStatus
            FormProgressBar.Maximum = 2
            FormProgressBar.Value = 2
            lblStatusLabel.Text = "Counted 2 of 2"
            _LogErrors.AddGenericError(Nothing, Me.GetType.Name, "RunFunction", ErrorSeverity.Warning, "One record skipped", "")
            Dim bSuccess As Boolean = True
            Return CType(CInt(bSuccess), TransferStatus)
        End Function
    End Class

    <Fact>
    Public Sub RunFunction_ReturnsTheStepsStatus()
        ' Driven the way the program's run drives a step.
        Dim oStep As clsUSTransfer = New CountingStep
        oStep.Key = 1
        oStep.PROFILE_ID = 1
        oStep.SetupCustomLists()
        oStep.LogErrors.ResetLog()
        Dim oBar As New ProgressBar
        Dim oLabel As New ToolStripStatusLabel

        Dim tsResult As TransferStatus = oStep.RunFunction(New ProgressWindow, oBar, oLabel)

        Assert.Equal(TransferStatus.Success, tsResult)
        Assert.Equal(TransferStatus.TRANSFER_SUCCESSFUL, tsResult)
        Assert.Equal("Counting", oStep.Description)
        Assert.Equal("Counted 2 of 2", oLabel.Text)
        Assert.Single(oStep.LogErrors.LogEntries)
    End Sub

End Class
