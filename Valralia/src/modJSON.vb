' Sends a byte payload to a URI with the given method and content type, and returns the whole
' response body as text.
Imports System.Net

Module modJSON
    Function SendRequest(uri As Uri, jsonDataBytes As Byte(), contentType As String, method As String) As String
        Dim req As WebRequest = WebRequest.Create(uri)
        req.ContentType = contentType
        req.Method = method
        req.ContentLength = jsonDataBytes.Length
        Using stream = req.GetRequestStream()
            stream.Write(jsonDataBytes, 0, jsonDataBytes.Length)
        End Using
        ' GetResponse blocks until the server answers and raises WebException for error statuses,
        ' which this function does not catch.
        Using response As WebResponse = req.GetResponse()
            Dim responseStream As System.IO.Stream = response.GetResponseStream
            Using sr = New System.IO.StreamReader(responseStream)
                Dim jsonResponse = sr.ReadToEnd()
                sr.Close()
                responseStream.Close()
                Return jsonResponse
            End Using
        End Using
    End Function
End Module
