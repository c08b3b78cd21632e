''' <summary>
''' The result of a transfer step. The steps spell the same outcomes many ways, so the spellings
''' are aliases sharing one value. Success is True (-1) and failure is False (0), so a Boolean
''' result cast to TransferStatus, and Not Failed, both read as these values.
''' </summary>
Public Enum TransferStatus
    ' Succeeded
    Success = -1
    Successful = Success
    Succeeded = Success
    TransferSuccess = Success
    TRANSFER_SUCCESSFUL = Success
    OK = Success
    Complete = Success
    Completed = Success
    ' No result set yet
    NotSet = Success
    UNDEFINED = Success
    Unknown = Success

    ' Failed
    Failed = 0
    Failure = Failed
    Fail = Failed
    TransferFailed = Failed
    TRANSFER_FAILED = Failed
    TransferError = Failed
    Errors = Failed
    ErrorOccured = Failed
    HadErrors = Failed
    Faulted = Failed
    Fatal = Failed
    Incomplete = Failed
    GracefulFailure = Failed

    ' Stopped by the user
    Cancelled = 1
    Cancel = Cancelled
    CancelledByUser = Cancelled
    HALTED = Cancelled

    ' Nothing needed doing
    NoAction = 2
    [Nothing] = NoAction
    NoChanges = NoAction
    NothingToTransfer = NoAction
    NoRecords = NoAction
    NotRequired = NoAction
    TransferSkipped = NoAction
    NOT_ENABLED = NoAction

    SucceededSkippedTransfer = 3
    TRANSFER_SUCCESSFUL_WITH_WARNING = 4
    FailedSkipTransfers = 5
    NetsuiteFailure = 6
End Enum
