''' <summary>
''' Uploads a local file through a clsFTP control and reports the outcome as a Boolean. Failures are
''' logged as minor errors through the supplied logger rather than raised to the caller.
''' </summary>
Module modFTPUpload

    Public Function UploadFile(ByVal sLocalFile As String, ByVal sRemoteFile As String, ByRef ftpcontrol As clsFTP, ByRef _LogErrors As clsErrorLogging) As Boolean

        Try

            Dim oStatus As System.Net.FtpStatusCode = ftpcontrol.PutFile(sLocalFile, sRemoteFile)
            Select Case oStatus

                ' Only these three FTP status codes count as success; any other status is logged
                ' with the control's last error text and both file paths.
                Case Net.FtpStatusCode.CommandOK, Net.FtpStatusCode.ClosingData, Net.FtpStatusCode.FileActionOK
                    UploadFile = True

                Case Else

                    _LogErrors.AddGenericError(Nothing, "FTPUpload", System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MinorError, "FTP Error - Can't upload file, " & ftpcontrol.LastErrorText, "Local: " & sLocalFile & ", Remote: " & sRemoteFile)
                    UploadFile = False

            End Select

        Catch ex As Exception

            ' Exceptions from the upload are logged and turned into False, so callers only ever
            ' see the Boolean result.
            _LogErrors.AddGenericError(ex, "FTPUpload", System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Unhandled Error", "")
            Return False

        End Try

    End Function

End Module
