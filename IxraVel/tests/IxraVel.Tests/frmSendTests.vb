Imports IxraVel
Imports Newtonsoft.Json.Linq

''' <summary>
''' The warnings window's Send report against the SMTP stand-in of stubs/HostStandIn (App.config: 127.0.0.1:2525;
''' stored messages read back with GET /mail on HOSTSTANDIN_PORT, 8085 unless set).
''' </summary>
Public Class frmSendTests

    <Fact>
    Public Sub SendReport_StoresTheMailWithTheSettings()
        Dim sMarker As String = "Report " & Guid.NewGuid.ToString("N")
        Dim iMessages As Integer = 0
        Dim bSent As Boolean = False
        ' The report attaches the program's saved settings, so there is one saved as the program saves them.
        Call New PrisaVel.clsPrisaVel(False).SaveReg("General", "report_marker", sMarker)
        Using oWarnings As New frmWarnings With {.StringOnlyOutputErrors = "Item not saved", .ShowEmail = True}, oTimer As New Timer With {.Interval = 200}
            ' The report form is filled and sent once; each message box is counted and closed.
            AddHandler oTimer.Tick, Sub()
                                        For Each oOpen As Form In Application.OpenForms.Cast(Of Form).ToList
                                            If TypeOf oOpen Is frmSend Then
                                                If bSent Then Continue For
                                                bSent = True
                                                oOpen.Controls.Find("your_name", True)(0).Text = "Test User"
                                                oOpen.Controls.Find("your_email", True)(0).Text = "test@example.com"
                                                oOpen.Controls.Find("your_message", True)(0).Text = sMarker
                                                ' Clicked from the message loop: the timer does not tick again inside its own Tick.
                                                oOpen.BeginInvoke(Sub()
                                                                      CType(oOpen.Controls.Find("btnSend", True)(0), Button).PerformClick()
                                                                      ' A failed send leaves the form open.
                                                                      If oOpen.Visible Then oOpen.Close()
                                                                  End Sub)
                                            ElseIf oOpen IsNot oWarnings Then
                                                iMessages += 1
                                                oOpen.Close()
                                            End If
                                        Next
                                    End Sub
            oTimer.Start()
            oWarnings.Show()
            CType(oWarnings.Controls.Find("btnSend", True)(0), Button).PerformClick()
        End Using

        ' One message: the success one.
        Assert.Equal(1, iMessages)
        Dim sMail As String = New Net.WebClient().DownloadString("http://127.0.0.1:" & If(Environment.GetEnvironmentVariable("HOSTSTANDIN_PORT"), "8085") & "/mail")
        Dim oMail As JToken = JArray.Parse(sMail).Single(Function(m) m("data").ToString.Contains(sMarker))
        Assert.StartsWith("Error message from ", oMail("subject").ToString)
        Assert.Contains("Item not saved", oMail("data").ToString)
        Assert.Contains("settings.bak", oMail("data").ToString)
    End Sub

End Class
