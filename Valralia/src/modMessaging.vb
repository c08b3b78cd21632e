Imports System.Text.RegularExpressions
Imports Microsoft.Win32
Imports SlackMessenger

Module modMessaging
    ''' <summary>
    ''' Both validators share this field, so it only ever holds the last cleaned message.
    ''' </summary>
    Public sNewMessage As String = ""

    'takes a plain text message and sends it to slack while processing it to be more slack friendly
    Public Function SendSlackMessage(ByVal sMessage As String) As Boolean
        Try
            If (VALRALIA_OPTIONS.Logging.log_to_slack = False) Then
                Return True
            End If
            Dim sWebHook As String = VALRALIA_OPTIONS.Logging.slack.webhook_url
            Dim Slack As New SlackClient(sWebHook)

            ' The message is cleaned before the "<!channel> " prefix is added, because the filter
            ' would strip the <, ! and > of the mention.
            sMessage = ValidateSlackMessage(sMessage)

            '''' Build JSON request
            Dim Message As New SlackMessenger.Message("<!channel> " & sMessage)
            Slack.Send(Message)

            Return True
        Catch ex As Exception
            ' Any failure is rethrown wrapped, so callers must catch it; a disabled setting
            ' returns True without sending.
            Throw New Exception("Error writing to slack", ex)
        End Try
    End Function

    Function ValidateSlackMessage(ByVal sMessage As String) As String
        Try
            'Reformat the message so \\n doesn't get transformed into a newline in JSON
            'i.e. this means a windows path won't get mangled.
            sMessage = sMessage.Replace("\", "\\").Replace("\\n", "\n")
            'Slack is a bit particular about the special characters it likes, so make sure these things go through properly
            Dim rgx As New Regex("[^a-zA-Z0-9_ .+\\:]")
            sNewMessage = rgx.Replace(sMessage, "")
            sNewMessage = Trim(sNewMessage & " ")
            Return sNewMessage
        Catch ex As Exception
            ' On any failure the unfiltered input is returned.
            Return sMessage
        End Try
    End Function

    'takes a plain text message and sends it to teams
    Public Function SendTeamsMessage(ByVal sMessage As String) As Boolean
        Try
            If (VALRALIA_OPTIONS.Logging.log_to_teams = False) Then
                Return True
            End If

            Dim sWebhook As String = VALRALIA_OPTIONS.Logging.slack.webhook_url
            Dim oTeams As New clsMessaging.MSTeams(sWebhook)

            sMessage = ValidateTeamsMessage(sMessage)

            Return oTeams.OutputToTeams(sMessage)
        Catch ex As Exception
            Throw New Exception("Error writing to teams", ex)
        End Try
    End Function

    Function ValidateTeamsMessage(ByVal sMessage As String) As String
        Try
            'Reformat the message so \\n doesn't get transformed into a newline in JSON
            sMessage = sMessage.Replace(vbCrLf, "<br>").Replace("\\n", "<br>").Replace("\n", "<br>")
            'Teams is a bit particular about the special characters it likes, so make sure these things go through properly
            Dim rgx As New Regex("[^a-zA-Z0-9_\- <>.+\\:]")
            sNewMessage = rgx.Replace(sMessage, "")
            sNewMessage = Trim(sNewMessage & " ")
            Return sNewMessage
        Catch ex As Exception
            Return sMessage
        End Try
    End Function

End Module
