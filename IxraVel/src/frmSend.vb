Public Class frmSend

    Public sWarnings As String = ""


    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()

    End Sub

    Private Sub btnSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSend.Click

        ' The dialog stays open on any failure so the user can correct the input and try again.
        If SendWarnings() Then Me.Close()

    End Sub

    ''' <summary>
    ''' Returns True only after the mail has been sent; every validation or send failure shows a
    ''' message and returns False.
    ''' </summary>
    Private Function SendWarnings() As Boolean

        Try

            ' get the appropriate information from the form
            Dim sName As String = your_name.Text.Trim
            Dim sEmail As String = your_email.Text.Trim
            Dim sMessage As String = your_message.Text.Trim

            Dim sDiagnosticsFile As String = ""

            Dim mail As New System.Net.Mail.MailMessage()

            ' data is set now - lets verify
            ' name
            'just a full name check - no first name check because admin added
            If sName.Length < 2 Then
                MsgBox("Sorry, you must specify a name", MsgBoxStyle.Exclamation)
                Return False
            End If
            ' we will assume the email has to be xxxx@yyyyy.zzzz  - so must contain '@' and '.' and no ' '
            If sEmail.Length < 5 Or sEmail.Contains("@") = False Or sEmail.Contains(".") = False Or sEmail.Contains(" ") Then
                MsgBox("Sorry, you must specify a valid email", MsgBoxStyle.Exclamation)
                Return False
            End If

            ' An address that passes the loose checks above can still be rejected here; the outer
            ' Catch reports that exception.
            mail.From = New System.Net.Mail.MailAddress(sEmail, sName)
            mail.To.Add("errors@vendor.example")

            ' set the subject
            Dim ai As Microsoft.VisualBasic.ApplicationServices.AssemblyInfo = My.Application.Info
            mail.Subject = "Error message from " & ai.Title & " - " & ai.Version.Major & "." & ai.Version.Minor & "." & ai.Version.Build & "." & ai.Version.Revision
            ai = Nothing


            If send_config.Checked Then
                'save a copy of the settings
                sDiagnosticsFile = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\settings.bak"
                Try
                    ' Deleting first means the FileExists test below sees only a file written by
                    ' this call; Kill on a missing file throws, which is ignored.
                    Kill(sDiagnosticsFile)
                Catch ex As Exception

                End Try

                BackupSettings(sDiagnosticsFile)        ' save settings to file

                If clCommon.FileExists(sDiagnosticsFile) Then
                    ' create the attachment
                    Dim myAttachment As New System.Net.Mail.Attachment(sDiagnosticsFile)
                    mail.Attachments.Add(myAttachment)
                Else
                    MsgBox("Sorry, unable to create the diagnostics file", MsgBoxStyle.Exclamation)
                    Return False
                End If
            End If

            ' set the body
            mail.Body = sMessage
            If send_warnings.Checked Then
                mail.Body &= vbCrLf & vbCrLf & "Error log:" & vbCrLf & sWarnings
            End If

            ' easier to send an Smtp client that needs host, user and password
            ' - use that as we don't rely on html/formmail a server which has previously been problematic
            ' The server comes from the ErrorReportSmtpHost and ErrorReportSmtpPort app settings when set.
            Dim client As New System.Net.Mail.SmtpClient(If(RalleBex.ModTransfer.AppSetting("ErrorReportSmtpHost"), "smtp.vendor.example"))
            client.Port = If(RalleBex.ModTransfer.AppSetting("ErrorReportSmtpPort"), "26")
            Dim basicAuthenticationInfo As New System.Net.NetworkCredential("errors@vendor.example", "<smtp-password>")
            client.Credentials = basicAuthenticationInfo
            client.Send(mail)

            ' get rid of the diagnostics file
            If send_config.Checked Then
                Try
                    ' Only reached after a successful send; if Send throws, the file stays until
                    ' the next attempt deletes it first.
                    Kill(sDiagnosticsFile)
                Catch ex As Exception

                End Try
            End If

            ' advise user
            MsgBox("Error message sent", MsgBoxStyle.Information)

            Return True

        Catch ex As Exception
            Dim sInner As String = ""
            ' The SMTP cause may be carried only in the inner exception.
            If ex.InnerException IsNot Nothing Then sInner = ex.InnerException.Message
            MsgBox("Sorry, unable to send warning information" & vbCrLf & ex.Message & vbCrLf & sInner, MsgBoxStyle.Exclamation)
            Return False
        End Try

    End Function

End Class
