''' <summary>
''' The main window on a new profile, with the licence server stand-in refusing every sign-in.
''' </summary>
Public Class MainWindowTests

    ' The main window; its sync starts behind the licence check.
    Private Class MainWindow
        Inherits Valralia.frmValralia
        Public Sub RunQuickSync()
            RunTransferSync(bQuickSync:=True)
        End Sub
    End Class

    ' A profile of its own, chosen as the profile picker does.
    Private Shared Sub NewProfile()
        Valralia.PROFILE_ID = New Random().Next(1000, 1000000)
        Valralia.sProfile = "Profiles\Profile" & Valralia.PROFILE_ID & "\"
        Valralia.REGKEY_OPTIONS.RegKey = Valralia.sProfile & "General"
    End Sub

    <Fact>
    Public Sub MainWindowOpensUnlicensedWithTheSyncButtonsOff()
        NewProfile()

        Using f As New Valralia.frmValralia
            f.Show()
            Assert.Equal("No Subscription", f.lblHomeSubscriptionStatus.Text)
            Assert.False(f.btnFullSync.Enabled)
            Assert.False(f.btnQuickSync.Enabled)
            Assert.False(f.btnContinuous.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub SyncWithoutALicenceStopsAtTheExpiredMessage()
        NewProfile()
        Dim iMessages As Integer = 0
        Using f As New MainWindow, oTimer As New Timer With {.Interval = 200}
            ' The message box that says the version is expired is counted and closed.
            AddHandler oTimer.Tick, Sub()
                                        For Each oOpen As Form In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Modal).ToList
                                            iMessages += 1
                                            oOpen.Close()
                                        Next
                                    End Sub
            f.Show()
            oTimer.Start()
            ' As the unattended start (/AUTO /QUICK) runs it from the window's first paint.
            f.RunQuickSync()
            Assert.Equal(1, iMessages)
            Assert.False(f.btnQuickSync.Enabled)
        End Using
    End Sub

End Class
