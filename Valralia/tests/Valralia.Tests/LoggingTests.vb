Imports MySql.Data.MySqlClient
Imports Newtonsoft.Json.Linq
Imports RalleBex

''' <summary>
''' What the end of a run sends: the Slack message to the stand-in webhook (stubs/HostStandIn on 127.0.0.1:8085)
''' and the log rows to the log database (stubs/mariadb: valralia_log, backend/backend on 127.0.0.1:3306).
''' </summary>
Public Class LoggingTests

    <Fact>
    Public Sub SlackMessageIsRecordedByTheWebhook()
        ' A profile of its own, chosen as the main window does, whose logging options send to Slack.
        Valralia.PROFILE_ID = New Random().Next(1000, 1000000)
        Valralia.sProfile = "Profiles\Profile" & Valralia.PROFILE_ID & "\"
        RalleBex.ModTransfer.PROFILE = Valralia.sProfile
        Dim sLogging As String = Valralia.sProfile & "Logging"
        Dim sWebhook As String = "http://127.0.0.1:8085/slack/valralia-tests/" & Guid.NewGuid.ToString("N")
        Valralia.clCommon.SetRegValue({sLogging}, "log_to_slack", True)
        Valralia.clCommon.SetRegValue({sLogging, "Slack"}, "webhook_url", sWebhook)
        Valralia.VALRALIA_OPTIONS = New Valralia.clsValraliaOptions(Valralia.PROFILE_ID)

        Assert.True(Valralia.SendSlackMessage("Run finished: 2 errors"))

        Using oClient As New Net.WebClient
            Dim aPosts As JArray = JArray.Parse(oClient.DownloadString(sWebhook))
            Assert.Equal("<!channel> Run finished: 2 errors", aPosts.Single()("body")("text").ToString)
        End Using
    End Sub

    <Fact>
    Public Sub FirstRunOfAProfileWritesItsLogRow()
        ' A VirtueMart profile with MYOB Classic that has not run yet (no LastSync), logging to the log database, its
        ' options loaded as the main window loads them.
        SqlShopSalesRunTests.NewShopDatabase("valralia_first_run_log_tests", "virtuemart.sql")
        Dim SetReg = SqlShopSalesRunTests.NewMYOBClassicProfile(UnifiedShoppingCarts.clsGECartRegistryUpgrades.ShoppingCartTypes.Virtuemart, "Virtuemart",
                                                                 SqlShopSalesRunTests.ShopConnection("valralia_first_run_log_tests", "jos_"))
        SetReg("Logging", "log_to_db", True)
        For Each kv In SqlShopSalesRunTests.ShopConnection("valralia_log", "")
            SetReg("Logging\MySQL", kv.Key, kv.Value)
        Next
        SetReg("Logging\MySQL", "use_mysql_db", True)
        Valralia.VALRALIA_OPTIONS = New Valralia.clsValraliaOptions(Valralia.PROFILE_ID)
        Dim iLast = SqlShopSalesRunTests.ShopCommand("valralia_log", "SELECT COALESCE(MAX(id), 0) FROM valralia_errorlog").ExecuteScalar()

        Dim sWarnings = SqlShopSalesRunTests.RunTransferClosingDialogs()

        Assert.True(1 = SqlShopSalesRunTests.ShopCommand("valralia_log", "SELECT COUNT(*) FROM valralia_errorlog WHERE id > @p0 AND IDNumber = 'EndOfRun'", iLast).ExecuteScalar(), sWarnings)
    End Sub

    <Fact>
    Public Sub RunLogRowIsWrittenToTheLogDatabase()
        Dim sID As String = Guid.NewGuid.ToString("N")
        Dim cErrorLogging As New clsErrorLogging
        cErrorLogging.AddNotice("Valralia", "Run Transfer", sID, "EndOfRun", "")
        ' As the end of a run connects to the separate log database of the logging options.
        Dim clDBMySQLLog As New Tables.clsMYSQL_NET
        clDBMySQLLog.NewConnect(New GEMysqlParams With {.Server = "127.0.0.1", .Port = "3306", .Database = "valralia_log",
                                                        .Username = "backend", .Password = "backend"})
        Dim cLogTable As New Valralia.cbErrorLog("valralia_errorlog", "id", "valralia_errorlog") With {._ConnectedDatabase = clDBMySQLLog}

        Assert.True(cLogTable.StoreLog(cErrorLogging.LogEntries))

        Using oConnection As New MySqlConnection("Server=127.0.0.1;Port=3306;Database=valralia_log;Uid=backend;Pwd=backend;SslMode=None;")
            oConnection.Open()
            Using oCommand As New MySqlCommand("SELECT CONCAT(Severity, ' ', ModuleName, ' ', FunctionName, ' ', Message) FROM valralia_errorlog WHERE IDNumber = @id", oConnection)
                oCommand.Parameters.AddWithValue("@id", sID)
                Assert.Equal("4 Valralia Run Transfer EndOfRun", oCommand.ExecuteScalar())
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub LogDatabaseFieldsFollowItsSwitch()
        ' Options → Logging on a profile of its own: the log database switched on, then off again.
        Valralia.PROFILE_ID = New Random().Next(1000, 1000000)
        Valralia.sProfile = "Profiles\Profile" & Valralia.PROFILE_ID & "\"
        Using f As New Valralia.frmLoggingOptions
            f.Show()
            f.use_mysql_db.Checked = True
            Assert.True(f.server.Enabled)
            f.use_mysql_db.Checked = False
            Assert.False(f.server.Enabled)
            Assert.False(f.cmdTest.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub TeamsMessageIsDeliveredAndReportedSent()
        ' A profile of its own whose logging options send to Teams, as the end of a run sends.
        Valralia.PROFILE_ID = New Random().Next(1000, 1000000)
        Valralia.sProfile = "Profiles\Profile" & Valralia.PROFILE_ID & "\"
        RalleBex.ModTransfer.PROFILE = Valralia.sProfile
        Dim sLogging As String = Valralia.sProfile & "Logging"
        Dim sWebhook As String = "http://127.0.0.1:8085/teams/valralia-tests/" & Guid.NewGuid.ToString("N")
        Valralia.clCommon.SetRegValue({sLogging}, "log_to_teams", True)
        Valralia.clCommon.SetRegValue({sLogging, "Teams"}, "teams_webhook_url", sWebhook)
        Valralia.VALRALIA_OPTIONS = New Valralia.clsValraliaOptions(Valralia.PROFILE_ID)

        Assert.True(Valralia.SendTeamsMessage("Run finished: 2 errors"))

        Using oClient As New Net.WebClient
            Dim aPosts As JArray = JArray.Parse(oClient.DownloadString(sWebhook))
            Assert.Equal("Run finished: 2 errors", aPosts.Single()("body")("text").ToString)
        End Using
    End Sub

End Class
