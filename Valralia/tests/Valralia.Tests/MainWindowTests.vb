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

    ' Runs the call with each question it asks answered Yes (any other window is closed).
    Private Shared Sub AnsweringYes(oCall As Action)
        Using oTimer As New Timer With {.Interval = 200}
            AddHandler oTimer.Tick, Sub()
                                        For Each oOpen As Form In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Modal).ToList
                                            Dim oYes = oOpen.Controls.OfType(Of Button).FirstOrDefault(Function(b) b.Text.Replace("&", "") = "Yes")
                                            If oYes IsNot Nothing Then oYes.PerformClick() Else oOpen.Close()
                                        Next
                                    End Sub
            oTimer.Start()
            oCall()
        End Using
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

    <Fact>
    Public Sub PickingAProfileWithoutACartDropsTheCartOfTheLastProfile()
        ' The window opens on a VirtueMart profile; the user then picks a profile that has no cart.
        NewProfile()
        Valralia.clCommon.SetRegValue({Valralia.sProfile, "ShoppingCart"}, "cart_type", CInt(UnifiedShoppingCarts.clsGECartRegistryUpgrades.ShoppingCartTypes.Virtuemart))
        Dim iNoCart As Integer = New Random().Next(1000, 1000000)
        Valralia.clCommon.SetRegValue({"Profiles", "Profile" & iNoCart}, "Profile_Name", "No cart " & iNoCart)
        Using f As New Valralia.frmValralia, oTimer As New Timer With {.Interval = 200}
            AddHandler oTimer.Tick, Sub()
                                        For Each oPicker In Application.OpenForms.OfType(Of Valralia.frmProfile).Where(Function(x) x.Modal).ToList
                                            Valralia.clCommon.FindComboItem(oPicker.cmbprofile, "Profile" & iNoCart, False)
                                            oPicker.btnOK.PerformClick()
                                        Next
                                    End Sub
            f.Show()
            Assert.NotNull(Valralia.ConnectedShoppingCart)
            oTimer.Start()
            f.btnProfile.PerformClick()
            Assert.Equal(iNoCart, Valralia.PROFILE_ID)
            Assert.Null(Valralia.ConnectedShoppingCart)
        End Using
    End Sub

    <Fact>
    Public Sub ContinuingOverAnotherUsersSyncLockWritesThisUsersLock()
        ' A profile of its own whose sync options warn of another user's sync.
        Valralia.PROFILE_ID = New Random().Next(1000, 1000000)
        Valralia.sProfile = "Profiles\Profile" & Valralia.PROFILE_ID & "\"
        RalleBex.ModTransfer.PROFILE = Valralia.sProfile
        Valralia.clCommon.SetRegValue({Valralia.sProfile & "Transfers"}, "multiuser_warning", True)
        Valralia.VALRALIA_OPTIONS = New Valralia.clsValraliaOptions(Valralia.PROFILE_ID)
        ' The shared documents folder of its own, holding the lock of another user's sync.
        Dim sDocuments As String = Valralia.DOCUMENTS_PATH
        Valralia.DOCUMENTS_PATH = IO.Path.Combine(IO.Path.GetTempPath(), "valralia-lock-" & Guid.NewGuid.ToString("N"))
        IO.Directory.CreateDirectory(IO.Path.Combine(Valralia.DOCUMENTS_PATH, "Valralia"))
        Dim sLock As String = IO.Path.Combine(Valralia.DOCUMENTS_PATH, "Valralia", "valralia.lck")
        IO.File.WriteAllText(sLock, "2026-01-01 09:00:00|another-user")
        Try
            ' The warning that another user is running a sync is answered Yes (continue).
            AnsweringYes(Sub() Assert.True(Valralia.UpdateMultiuser(True)))
            Assert.True(IO.File.Exists(sLock))
            Assert.EndsWith("|" & Environment.UserName, IO.File.ReadAllText(sLock))
        Finally
            IO.Directory.Delete(Valralia.DOCUMENTS_PATH, True)
            Valralia.DOCUMENTS_PATH = sDocuments
        End Try
    End Sub

    <Fact>
    Public Sub ConvertingAnOldMYOBProfileKeepsItsSalesJob()
        ' A profile of an older version, with MYOB AccountRight 19 and a job for the sales.
        NewProfile()
        Valralia.clCommon.SetRegValue({Valralia.sProfile, "General"}, "version", "3.5")
        Valralia.clCommon.SetRegValue({Valralia.sProfile, "MYOB"}, "myob_version", "19")
        Valralia.clCommon.SetRegValue({Valralia.sProfile, "MYOB"}, "job_id", "JOB42")
        ' The question whether to convert it is answered Yes.
        AnsweringYes(Sub() Valralia.CheckOldVersion())
        Assert.Equal("JOB42", CStr(Valralia.clCommon.GetRegValue({Valralia.sProfile, "Accounting", "MYOB19", "Sales"}, "job_id", "")))
    End Sub

    <Fact>
    Public Sub TheSiteVersionCheckAsksOnceWhenTheSiteDatabaseKeepsFailing()
        ' The site's database, connected and then gone, so each query of the check fails.
        SqlShopSalesRunTests.ShopCommand("", "DROP DATABASE IF EXISTS valralia_version_tests; CREATE DATABASE valralia_version_tests").ExecuteNonQuery()
        Dim oSite As New RalleBex.Tables.clsMYSQL_NET
        Assert.True(oSite.NewConnect(New RalleBex.GEMysqlParams With {.Server = "127.0.0.1", .Port = "3306", .Database = "valralia_version_tests", .Username = "backend", .Password = "backend"}))
        SqlShopSalesRunTests.ShopCommand("", "DROP DATABASE valralia_version_tests").ExecuteNonQuery()
        Dim oVersion As New Valralia.DBVersionControl With {._ConnectedDatabase = oSite}
        Dim iMessages As Integer = 0
        Dim dComesBack As Date = Now.AddSeconds(10)
        Using pw As New RalleBex.ProgressWindow, oTimer As New Timer With {.Interval = 200}
            AddHandler oTimer.Tick, Sub()
                                        ' The message that the database could not be upgraded is counted and closed.
                                        For Each oOpen As Form In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Modal).ToList
                                            iMessages += 1
                                            oOpen.Close()
                                        Next
                                        ' Ten seconds on, the site's database is back.
                                        If Now > dComesBack AndAlso iMessages = 0 Then
                                            SqlShopSalesRunTests.ShopCommand("", "CREATE DATABASE IF NOT EXISTS valralia_version_tests").ExecuteNonQuery()
                                            oSite.ExecuteSQL("USE valralia_version_tests")
                                        End If
                                    End Sub
            oTimer.Start()
            Assert.False(oVersion.oldCheckVersion(pw))
        End Using
        Assert.Equal(1, iMessages)
    End Sub

End Class
