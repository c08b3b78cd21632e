' Stand-in for the SlackMessenger library (not served by any registry here): posts a message
' as JSON ({"text": ...}) to the incoming-webhook URL given to SlackClient.
Imports System.Net
Imports System.Text
Imports Newtonsoft.Json

Public Class Message
    <JsonProperty("text")>
    Private ReadOnly _Text As String

    Public Sub New(text As String)
        _Text = text
    End Sub
End Class

Public Class SlackClient
    Private ReadOnly _WebhookUrl As String

    Public Sub New(webhookUrl As String)
        _WebhookUrl = webhookUrl
    End Sub

    ''' <summary>Sends the message; a refused post throws the WebException.</summary>
    Public Sub Send(message As Message)
        Using client As New WebClient()
            client.Encoding = Encoding.UTF8
            client.Headers(HttpRequestHeader.ContentType) = "application/json"
            client.UploadString(_WebhookUrl, "POST", JsonConvert.SerializeObject(message))
        End Using
    End Sub
End Class
