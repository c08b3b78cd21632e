Imports System
Imports System.Collections.Generic
Imports System.Text
Imports Newtonsoft.Json
Imports System.Web
Imports System.Net
Imports System.Net.WebResponse
Imports System.Web.HttpUtility

Public Class clsMessaging

    Public Class UnifiedMessage
        Public MessageId As String ' the ID of the message
        Public SenderId As String ' the ID of the ChatMember that sent this message
        Public ChatId As String ' the chat to which this message belongs
        Public ReplyTo As String ' optional - ID of this message replies to
        Public EditOf As String ' optional - ID of the message this message edits
        Public SendAt As Long ' the UNIX timestamp when this was sent
        Public MessageText As String
    End Class

    Public Class MSTeams

        Private urlToPost As String = ""

        Public Sub New(urlToPost As String)

            Me.urlToPost = urlToPost

        End Sub

        ''' <summary>
        ''' Posts to the webhook URL in the options, not to this instance's urlToPost. A URL
        ''' shorter than 5 characters is treated as not configured and returns False.
        ''' </summary>
        Public Function OutputToTeams(sMessage As Object) As Boolean
            Try

                If VALRALIA_OPTIONS.Logging.teams.teams_webhook_url.Trim.Length < 5 Then
                    Return False
                End If

                Dim NewMsg As New MSTeams(VALRALIA_OPTIONS.Logging.teams.teams_webhook_url)
                Dim Variables As New Dictionary(Of String, Object)


                ' Uses the connector MessageCard layout. The @type, @context and summary keys
                ' are what mark it as a card.
                Variables = New Dictionary(Of String, Object) From {
                  {"@type", "MessageCard"},
                  {"@context", "https://schema.org/extensions"},
                  {"summary", "Valralia Sync Completed"},
                  {"themeColor", "#2196F3"},
                  {"text", sMessage},
                  {"title", "Valralia Sync Completed"}
                }

                Return NewMsg.postData(Variables)

            Catch ex As Exception
                Return False

            End Try

        End Function

        Protected Function postData(dictData As Dictionary(Of String, Object)) As Boolean
            Dim wclWebClient As New WebClient
            Dim responsebytes As Byte()
            Dim sRequestString As Byte()

            Try
                wclWebClient.Headers("content-type") = "application/json"

                'convert request data to byte[]
                sRequestString = System.Text.Encoding.UTF8.GetBytes(JsonConvert.SerializeObject(dictData, Formatting.Indented))
                ' UploadData throws a WebException on a non-success HTTP status, so such
                ' responses end up in the catch and return False.
                responsebytes = wclWebClient.UploadData(urlToPost, "post", sRequestString)
                'convert response byte[] to string

                Console.WriteLine(System.Text.Encoding.Default.GetString(responsebytes))

                wclWebClient.Dispose()
                wclWebClient = Nothing
                Return True
            Catch ex As Exception
                wclWebClient.Dispose()
                Return False
            End Try
        End Function

    End Class

End Class
