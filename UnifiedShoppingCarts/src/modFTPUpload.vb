''' <summary>
''' Uploads one local file through the FTP wrapper passed in and returns a Boolean result. Failures
''' go to the caller's error logger instead of being thrown, so callers must check the return value.
''' </summary>
Module modFTPUpload
    ''' <summary>
    ''' Status codes 200, 226 and 250 count as success. Any other status is logged with the FTP
    ''' error text and both file paths. Exceptions are logged too, and every failure returns False.
    ''' </summary>
    Public Function UploadFile(sLocalFile As String, sRemoteFile As String, ByRef ftpcontrol As RalleBex.clsFTP, ByRef _LogErrors As RalleBex.clsErrorLogging) As Boolean
        Try
            ' The status from PutFile is matched against FtpStatusCode values, so any code not
            ' listed here, even another 2xx code, falls to the failure branch.
            Select Case ftpcontrol.PutFile(sLocalFile, sRemoteFile)
                Case Net.FtpStatusCode.CommandOK
                    Return True
                Case Net.FtpStatusCode.ClosingData
                    Return True
                Case Net.FtpStatusCode.FileActionOK
                    Return True
                Case Else
                    ' Nothing is passed as the exception because this branch only has a status
                    ' code, not a thrown error.
                    _LogErrors.AddGenericError(Nothing,
                                                  "FTPUpload",
                                                  System.Reflection.MethodInfo.GetCurrentMethod.Name,
                                                  RalleBex.ErrorSeverity.ErrorsOnly,
                                                  "FTP Error - Can't upload file, " & ftpcontrol.LastErrorText(),
                                                  "Local: " & sLocalFile & ", Remote: " & sRemoteFile)
                    Return False
            End Select


        Catch ex As Exception
            ' Unlike the status branch, this entry carries the exception but leaves the detail
            ' empty, so the file paths are not recorded.
            _LogErrors.AddGenericError(ex,
                                                  "FTPUpload",
                                                  System.Reflection.MethodInfo.GetCurrentMethod.Name,
                                                  RalleBex.ErrorSeverity.ErrorsOnly,
                                                  "Unhandled Error", "")
            Return False

        End Try
    End Function
End Module
