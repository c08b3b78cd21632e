' Stand-in host: a local SMTP server (EHLO/HELO, AUTH PLAIN/LOGIN, MAIL, RCPT, DATA, RSET, NOOP, QUIT)
' that keeps each message: in memory (read back with GET /mail on the http port) and as mail/<n>.eml in
' the data folder.
Imports System.Net.Sockets
Imports System.Text.RegularExpressions

''' <summary>
''' Accepts SMTP sessions on the loopback address, one thread-pool work item per connection, and
''' records each finished DATA transaction in the shared Stored list under a lock, so Messages can
''' hand out deep copies while sessions keep adding; nothing is ever relayed onward.
''' </summary>
Public Module Smtp
    Private ReadOnly Stored As New List(Of JObject)

    Public Function Messages() As JArray
        SyncLock Stored
            Return New JArray(Stored.Select(Function(m) m.DeepClone()))
        End SyncLock
    End Function

    Public Sub Serve(port As Integer)
        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Do
            Dim client = listener.AcceptTcpClient()
            Threading.ThreadPool.QueueUserWorkItem(Sub() Session(client))
        Loop
    End Sub

    Private Sub Session(client As TcpClient)
        Try
            Using stream As NetworkStream = client.GetStream(), reader As New StreamReader(stream, Encoding.UTF8), writer As New StreamWriter(stream, New UTF8Encoding(False))
                writer.NewLine = vbCrLf
                writer.AutoFlush = True
                writer.WriteLine("220 localhost HostStandIn SMTP ready")
                Dim from As String = Nothing
                Dim rcpt As New List(Of String)
                Do
                    Dim line = reader.ReadLine()
                    If line Is Nothing Then Exit Do
                    Dim verb = line.Split(" "c)(0).ToUpperInvariant()
                    Select Case verb
                        Case "EHLO"
                            writer.WriteLine("250-localhost")
                            writer.WriteLine("250-8BITMIME")
                            writer.WriteLine("250 AUTH PLAIN LOGIN")
                        Case "HELO" : writer.WriteLine("250 localhost")
                        ' Any AUTH succeeds here: for LOGIN, or for PLAIN without an initial
                        ' response, the credential lines are read and thrown away unchecked,
                        ' whereas a real server verifies them and can answer 535.
                        Case "AUTH"
                            Dim parts = line.Split(" "c)
                            If parts.Length > 1 AndAlso parts(1).ToUpperInvariant() = "LOGIN" Then
                                writer.WriteLine("334 VXNlcm5hbWU6")
                                reader.ReadLine()
                                writer.WriteLine("334 UGFzc3dvcmQ6")
                                reader.ReadLine()
                            ElseIf parts.Length = 2 Then
                                writer.WriteLine("334 ")
                                reader.ReadLine()
                            End If
                            writer.WriteLine("235 2.7.0 Authentication successful")
                        Case "MAIL"
                            from = Address(line)
                            rcpt.Clear()
                            writer.WriteLine("250 2.1.0 OK")
                        Case "RCPT"
                            If from Is Nothing Then
                                writer.WriteLine("503 5.5.1 MAIL first")
                            Else
                                rcpt.Add(Address(line))
                                writer.WriteLine("250 2.1.5 OK")
                            End If
                        Case "DATA"
                            If rcpt.Count = 0 Then
                                writer.WriteLine("503 5.5.1 RCPT first")
                                Continue Do
                            End If
                            writer.WriteLine("354 End data with <CR><LF>.<CR><LF>")
                            Dim data As New StringBuilder
                            Do
                                Dim l = reader.ReadLine()
                                If l Is Nothing OrElse l = "." Then Exit Do
                                data.Append(If(l.StartsWith(".."), l.Substring(1), l)).Append(vbCrLf)
                            Loop
                            Keep(from, rcpt, data.ToString())
                            from = Nothing
                            rcpt.Clear()
                            writer.WriteLine("250 2.0.0 OK queued")
                        Case "RSET"
                            from = Nothing
                            rcpt.Clear()
                            writer.WriteLine("250 2.0.0 OK")
                        Case "NOOP" : writer.WriteLine("250 2.0.0 OK")
                        Case "QUIT"
                            writer.WriteLine("221 2.0.0 Bye")
                            Exit Do
                        Case Else : writer.WriteLine("502 5.5.2 Command not recognized")
                    End Select
                Loop
            End Using
        Catch ex As IOException
        End Try
    End Sub

    Private Function Address(line As String) As String
        Dim m = Regex.Match(line, "<([^>]*)>")
        Return If(m.Success, m.Groups(1).Value, line.Substring(line.IndexOf(":"c) + 1).Trim())
    End Function

    Private Sub Keep(from As String, rcpt As List(Of String), data As String)
        Dim headerEnd = data.IndexOf(vbCrLf & vbCrLf)
        Dim headers = If(headerEnd < 0, data, data.Substring(0, headerEnd))
        Dim subject = Regex.Match(headers, "^Subject:[ \t]*(.*(?:\r\n[ \t].*)*)", RegexOptions.Multiline Or RegexOptions.IgnoreCase).Groups(1).Value
        subject = Regex.Replace(subject.Replace(vbCrLf, ""), "=\?([^?]+)\?[Bb]\?([^?]*)\?=", Function(m) Encoding.GetEncoding(m.Groups(1).Value).GetString(Convert.FromBase64String(m.Groups(2).Value))).Trim()
        SyncLock Stored
            Dim n = Stored.Count + 1
            Dim file = Path.Combine(DataDir, "mail", n.ToString("00000") & ".eml")
            Directory.CreateDirectory(Path.GetDirectoryName(file))
            IO.File.WriteAllText(file, data)
            Stored.Add(New JObject From {{"id", n}, {"received", Store.Now()}, {"from", from}, {"to", New JArray(rcpt)}, {"subject", subject}, {"file", file}, {"data", data}})
        End SyncLock
    End Sub
End Module
