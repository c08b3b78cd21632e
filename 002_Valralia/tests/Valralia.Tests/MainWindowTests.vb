''' <summary>
''' The main window on a new profile, with the licence server stand-in refusing every sign-in.
''' </summary>
Public Class MainWindowTests

    <Fact>
    Public Sub MainWindowOpensUnlicensedWithTheSyncButtonsOff()
        ' A profile of its own, chosen as the profile picker does.
        Valralia.PROFILE_ID = New Random().Next(1000, 1000000)
        Valralia.sProfile = "Profiles\Profile" & Valralia.PROFILE_ID & "\"
        Valralia.REGKEY_OPTIONS.RegKey = Valralia.sProfile & "General"

        Using f As New Valralia.frmValralia
            f.Show()
            Assert.Equal("No Subscription", f.lblHomeSubscriptionStatus.Text)
            Assert.False(f.btnFullSync.Enabled)
            Assert.False(f.btnQuickSync.Enabled)
            Assert.False(f.btnContinuous.Enabled)
        End Using
    End Sub

End Class
