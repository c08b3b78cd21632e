Imports RalleBex.Tables
Imports RalleBex.Tables.GenericEntites

''' <summary>
''' A sync run with NetSuite as the accounting system, against the NetSuite stand-in
''' (stubs/HostStandIn on 127.0.0.1:8085).
''' </summary>
Public Class NetsuiteRunTests

    <Fact>
    Public Sub TheRunConnectsNetsuiteAsTheAccountingSystem()
        ' The service URL setting as the program's App.config sets it (under Mono, My.Settings reads
        ' the program's config only, not the test's).
        Dim oSettings As Configuration.ApplicationSettingsBase = Type.GetType("RalleBex.My.MySettings, RalleBex").GetProperty("Default").GetValue(Nothing)
        oSettings("RalleBex_com_netsuite_webservices_NetSuiteService") = "http://127.0.0.1:8085/netsuite.com/services/NetSuitePort_2023_2"
        Valralia.PROFILE_ID = New Random().Next(1000, 1000000)
        Valralia.sProfile = "Profiles\Profile" & Valralia.PROFILE_ID & "\"
        Valralia.REGKEY_OPTIONS.RegKey = Valralia.sProfile & "General"
        Valralia.clCommon.SetRegValue({Valralia.sProfile}, "version", "4.1")
        Valralia.clCommon.SetRegValue({Valralia.sProfile, "Accounting"}, "accounting_product", CInt(GEAccountingSystem.AccountingSystemType.Netsuite))
        For Each sKey In {"account_id", "auth_consumer_key", "auth_consumer_secret", "auth_token_id", "auth_token_secret"}
            Valralia.clCommon.SetRegValue({Valralia.sProfile, "Accounting", "Netsuite", "Connection"}, sKey, "TST" & sKey)
        Next
        For Each sKey In {"dashboard_item_search_ids", "dashboard_transaction_search_ids"}
            Valralia.clCommon.SetRegValue({Valralia.sProfile, "Accounting", "Netsuite", "Dashboard"}, sKey, "")
        Next
        Valralia.clCommon.SetRegValue({"Profiles", "Profile" & Valralia.PROFILE_ID, "ShoppingCart"}, "cart_type", CInt(UnifiedShoppingCarts.clsGECartRegistryUpgrades.ShoppingCartTypes.Virtuemart))
        Valralia.ConnectedAccountingSystem = New Netsuite.NetsuiteAccountingSystem

        ' The run's message boxes (the cart database here is not set up) are closed as they open.
        Using pw As New RalleBex.ProgressWindow, lsv As New ComponentOwl.BetterListView.BetterListView, tmrClose As New Timer With {.Interval = 200}, tmrDelay As New Timer
            AddHandler tmrClose.Tick, Sub() Application.OpenForms.Cast(Of Form).Where(Function(f) f IsNot pw AndAlso f.Modal).ToList.ForEach(Sub(f) f.Close())
            tmrClose.Start()
            Valralia.RunTransfer(pw, New ProgressBar, lsv, New ToolStripStatusLabel, True, False, tmrDelay)
        End Using

        Dim oDatabase = Assert.IsType(Of clsNetSuite)(Valralia.ConnectedAccountingSystem._ConnectedDatabase)
        Assert.NotNull(oDatabase._NetsuiteConnection.tokenPassport)
        Assert.NotNull(Valralia.ConnectedAccountingSystem.GetCustomers(New RalleBex.GECustomerParams))
    End Sub

End Class
