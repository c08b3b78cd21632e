' Stand-in hosts: Slack and Teams incoming webhooks, recording each post and reading them back, and the
' update check, which answers the latest version from the file the run sets.
Public Module Webhooks

    ''' <summary>
    ''' POST /slack/&lt;hook path&gt; or /teams/&lt;hook path&gt; records the body (Slack answers "ok",
    ''' Teams "1"); GET on the same path lists what was posted there, oldest first.
    ''' </summary>
    Public Sub Handle(r As Req, host As String)
        Dim key = "hooks" & r.Path.ToLowerInvariant().TrimEnd("/"c)
        If r.Method = "GET" Then
            r.Json(200, New JArray(Records(key)))
        ElseIf r.Method = "POST" Then
            Dim body As JToken
            Try
                body = r.JsonBody()
            Catch ex As Newtonsoft.Json.JsonException
                r.Text(400, "invalid_payload")
                Return
            End Try
            If body Is Nothing Then
                r.Text(400, "no_text")
                Return
            End If
            Records(key).Add(New JObject From {{"received", Now()}, {"contentType", r.Ctx.Request.ContentType}, {"body", body}})
            r.Text(200, If(host = "slack", "ok", "1"))
        Else
            r.Text(405, "method not allowed")
        End If
    End Sub

    ''' <summary>
    ''' GET /updates/&lt;subfolder&gt;version.php?app=Name: the latest version, read from
    ''' latest-version-&lt;app&gt;.txt or else latest-version.txt in the data folder.
    ''' </summary>
    Public Sub UpdateCheck(r As Req)
        If Not r.Path.EndsWith("version.php", StringComparison.OrdinalIgnoreCase) Then
            r.Text(404, "not found")
            Return
        End If
        Dim app As String = If(r.Query("app"), "")
        For Each name In {"latest-version-" & app & ".txt", "latest-version.txt"}
            Dim file = IO.Path.Combine(DataDir, name)
            If app.IndexOfAny(IO.Path.GetInvalidFileNameChars()) < 0 AndAlso IO.File.Exists(file) Then
                r.Text(200, IO.File.ReadAllText(file).Trim())
                Return
            End If
        Next
        r.Text(404, "no version set")
    End Sub

End Module
