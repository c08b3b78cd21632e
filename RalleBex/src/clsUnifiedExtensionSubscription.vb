' Talks to the licensing server over HTTPS. SendRequest posts a byte body and returns the raw
' response text, while the subscription functions build URL-encoded form data, post it and read
' the JSON reply. GetExtensionSubscription fetches an existing subscription; when the server does
' not answer with status OK, it calls CreateExtensionSubscription and then calls itself again.
' ConvertResponsetoExtension copies the first subscription in the reply onto a new
' clsValraliaExtension by matching JSON keys to property names. Failures surface as message boxes
' and a False or Nothing result rather than as exceptions.
Imports RestSharp
Imports Newtonsoft.Json.Linq
Imports Newtonsoft.Json
Imports System.Net
Imports System.IO
Imports System.Text
Imports System.Web

Module modJSON
    ''' <summary>
    ''' Used to send a JSON Request to the licensing server
    ''' </summary>
    ''' <param name="uri"></param>
    ''' <param name="jsonDataBytes"></param>
    ''' <param name="contentType"></param>
    ''' <param name="method"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function SendRequest(ByVal uri As Uri, ByVal jsonDataBytes As Byte(), ByVal contentType As String, ByVal method As String) As String
        Dim request As WebRequest = WebRequest.Create(uri)
        request.ContentType = contentType
        request.Method = method
        ' ContentLength has to be set before GetRequestStream is called, because the body is then
        ' written in one piece of exactly that many bytes.
        request.ContentLength = jsonDataBytes.Length
        Dim requestStream As Stream = request.GetRequestStream()
        requestStream.Write(jsonDataBytes, 0, jsonDataBytes.Length)
        requestStream.Close()
        ' GetResponse throws a WebException for failed HTTP statuses, so callers see errors as
        ' exceptions rather than as an error string.
        Dim responseStream As Stream = request.GetResponse().GetResponseStream()
        Dim responseReader As New StreamReader(responseStream)
        Dim json As String = responseReader.ReadToEnd()
        responseReader.Close()
        responseStream.Close()
        Return json
    End Function


End Module
Module modunifiedextensions
    Public Function CreateExtensionSubscription(ByVal sHardwareID As String, ByVal sApplicationID As String, Optional ByVal sNotes As String = "") As Boolean
        'Ensure Registration
        Try

            ' Forces TLS 1.2 process-wide for every later ServicePointManager connection, not just
            ' for this request.
            ServicePointManager.Expect100Continue = True
            ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12
            Dim apiServerURL As String = "https://licensing.example/index.php?option=com_office&task=extensioncreatesub&controller=authenticate"
            ' Example body: hardware id "A:B", application "app" and version 3.2 give
            ' machine=A%3aB&application=app&major=3&minor=2.
            Dim dataStr As String = "machine=" & HttpUtility.UrlEncode(sHardwareID) & "&application=" & HttpUtility.UrlEncode(sApplicationID) & "&major=" & My.Application.Info.Version.Major & "&minor=" & My.Application.Info.Version.Minor
            If sNotes.Trim.Length > 0 Then
                dataStr &= "&notes=" & HttpUtility.UrlEncode(sNotes)
            End If
            Dim dataByteArray As Byte() = Encoding.UTF8.GetBytes(dataStr)


            Dim serverUri As Uri = New Uri(apiServerURL)
            Dim contentType As String = "application/json"
            ' The second assignment wins, so the request is sent as form data, which matches the
            ' body built above.
            contentType = "application/x-www-form-urlencoded"
            Dim method As String = "POST"

            Dim response As String = ""
            ' Clipboard access outside an STA thread throws, and that exception lands in the outer
            ' Catch and returns False with no message.
            Clipboard.SetText(dataStr)
            Try
                response = SendRequest(serverUri, dataByteArray, contentType, method)
                ' Any reply shorter than 10 characters after trimming is treated as not being JSON
                ' and ends the call with False.
                If response.Trim.Length < 10 Then
                    'Invalid response from the server
                    Return False
                End If
                Dim responseObj As Object = JsonConvert.DeserializeObject(response)
                ' A late-bound lookup on the deserialized object; only a status value of exactly
                ' "OK" counts as success.
                If responseObj("status") = "OK" Then
                    Return True
                Else
                    MsgBox("Failed To assign license, " & responseObj("message"))
                End If
                Return False

            Catch ex As Exception
                MsgBox("Warning, I was unable to create the trial subscription on Example Software's Servers" & vbNewLine &
                   "For further assistance please contact Example Software on sales@software.example" & vbNewLine &
                   "[" & ex.Message & "]" _
                   , MsgBoxStyle.Exclamation)
                Return False
            End Try


        Catch ex As Exception
            Return False
        End Try
        Return False


    End Function
    Public Function GetExtensionSubscription(ByVal sHardwareID As String, ByVal sApplicationName As String, Optional ByVal sNotes As String = "") As clsValraliaExtension
        'Ensure Registration
        Try
            ServicePointManager.Expect100Continue = True
            ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12
            Dim apiServerURL As String = "https://licensing.example/index.php?option=com_office&task=extensiongetsub&controller=authenticate"
            Dim dataStr As String = "machine=" & HttpUtility.UrlEncode(sHardwareID) & "&application=" & HttpUtility.UrlEncode(sApplicationName)
            If sNotes.Trim.Length > 0 Then
                dataStr &= "&notes=" & HttpUtility.UrlEncode(sNotes)
            End If
            Dim dataByteArray As Byte() = Encoding.UTF8.GetBytes(dataStr)


            Dim serverUri As Uri = New Uri(apiServerURL)
            Dim contentType As String = "application/json"
            contentType = "application/x-www-form-urlencoded"
            Dim method As String = "POST"

            Dim response As String = ""
            Clipboard.SetText(dataStr)
            Try
                response = SendRequest(serverUri, dataByteArray, contentType, method)
                If response.Trim.Length < 10 Then
                    'Invalid response from the server
                    Return Nothing
                End If
                Dim responseObj As Object = JsonConvert.DeserializeObject(response)
                If responseObj("status") = "OK" Then
                    ' The whole subscriptions value is passed on, and ConvertResponsetoExtension
                    ' reads only its first element.
                    Return ConvertResponsetoExtension(responseObj("subscriptions"))
                Else
                    ' A non-OK reply is taken to mean that no subscription exists yet: one is
                    ' created, and this function calls itself with the same arguments to read it
                    ' back.
                    If CreateExtensionSubscription(sHardwareID, sApplicationName, sNotes) Then
                        Return GetExtensionSubscription(sHardwareID, sApplicationName, sNotes)
                    Else
                        MsgBox("Failed To assign license, " & responseObj("message"))
                        Return Nothing
                    End If
                End If

            Catch ex As Exception
                MsgBox("Warning, I was unable to get the subscription from Example Software's Servers" & vbNewLine &
                   "For further assistance please contact Example Software on sales@software.example" & vbNewLine &
                   "[" & ex.Message & "]" _
                   , MsgBoxStyle.Exclamation)
                Return Nothing
            End Try


        Catch ex As Exception
            Return Nothing
        End Try
        Return Nothing


    End Function

    Public Function ConvertResponsetoExtension(ByVal oResponse As Object) As clsValraliaExtension
        Try
            Dim oExtension As New clsValraliaExtension
            Dim properties As Reflection.PropertyInfo() = oExtension.GetType.GetProperties()
            For Each propertyitem In properties
                Try
                    ' Each public property, including read-only and inherited ones, is tried by
                    ' name. A missing key or a property that cannot be set throws and is skipped,
                    ' so unmatched fields keep their defaults. An empty subscriptions array makes
                    ' every attempt fail, and the result is then a blank object rather than
                    ' Nothing.
                    CallByName(oExtension, propertyitem.Name, CallType.Set, oResponse(0)(propertyitem.Name))
                Catch ex As Exception
                    'Potential for bloat, liberal use of errors

                End Try
            Next
            Return oExtension
        Catch ex As Exception
            Return Nothing
        End Try

    End Function
End Module
