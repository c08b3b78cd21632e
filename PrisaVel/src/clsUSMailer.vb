Imports System.Net.Mail

''' <summary>
''' Class USMailer
''' Older Mailer Class
''' </summary>
''' <remarks></remarks>
Public Class clsUSMailer


    ''' <summary>
    ''' Older SendMail method
    ''' </summary>
    ''' <param name="From">Your Email Address</param>
    ''' <param name="To">Your Receiver's Email Address</param>
    ''' <param name="Subject">The Subject Title Of Your Email</param>
    ''' <param name="Body">The Body Content Of Your Email</param>
    ''' <param name="MailServer">Your Mail Server's Smtp Hostname Address</param>
    ''' <param name="IsBodyHtml">Do you want Html Enabled In Your Message Body</param>
    ''' <param name="MailPort">The Mail Server's port to connect to</param>
    ''' <param name="Attachments">An array of files as strings that you intend to send with the mail message</param>
    ''' <param name="AuthUsername">The SMTP server's authentication username</param>
    ''' <param name="AuthPassword">The SMTP server's authentication password</param>
    ''' <remarks></remarks>
    Public Sub SendMail(ByVal From As String, ByVal [To] As String, ByVal Subject As String, ByVal Body As String, ByVal MailServer As String, Optional ByVal IsBodyHtml As Boolean = True, Optional ByVal MailPort As Integer = 25, Optional ByVal Attachments() As String = Nothing, Optional ByVal AuthUsername As String = Nothing, Optional ByVal AuthPassword As String = Nothing)
        ' Create smtpclient object with the mail server hostname and port
        Using mailclient As New SmtpClient(MailServer, MailPort)

        ' Create a MailMessage object
        Using message As New MailMessage(From, [To], Subject, Body)
        message.IsBodyHtml = IsBodyHtml ' enable or disable html in your message body

        ' Should we supply a username and password
        If AuthUsername IsNot Nothing AndAlso AuthPassword IsNot Nothing Then
            ' Apply the username and password
            mailclient.Credentials = New System.Net.NetworkCredential(AuthUsername, AuthPassword)
        End If

        ' Look through the attachments array for our files and apply them
        If Attachments IsNot Nothing Then
            For Each file As String In Attachments
                message.Attachments.Add(New Attachment(file))
            Next
        End If

        ' Send the mail off
        mailclient.Send(message)
        End Using
        End Using
    End Sub

End Class
