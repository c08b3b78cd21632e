''' <summary>
''' The licence login against the licence server stand-in (App.config LicenceServerUrl), which refuses everyone.
''' </summary>
Public Class LicenceTests

    <Fact>
    Public Sub LoginIsRefusedByTheLicenceServer()
        Dim iMessages As Integer = 0
        Using oTimer As New Timer With {.Interval = 200}
            ' A message box would say the server could not be reached: it is counted and closed.
            AddHandler oTimer.Tick, Sub()
                                        For Each oOpen As Form In Application.OpenForms.Cast(Of Form).ToList
                                            iMessages += 1
                                            oOpen.Close()
                                        Next
                                    End Sub
            oTimer.Start()

            Assert.Null(New Valralia.Unified.users().LoginUser("someone@example.test", "a password"))
        End Using
        Assert.Equal(0, iMessages)
    End Sub

End Class
