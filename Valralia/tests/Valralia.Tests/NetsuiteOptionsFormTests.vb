Imports RalleBex.com.netsuite.webservices

''' <summary>
''' The NetSuite options form, opened as the main window's Accounting Options opens it, against the NetSuite stand-in
''' (stubs/HostStandIn on 127.0.0.1:8085; saved searches and access tokens from its data folder).
''' </summary>
Public Class NetsuiteOptionsFormTests

    ''' <summary>
    ''' The first opening saves choices through OK; the second opening checks that they come back
    ''' and that the lists are fetched again.
    ''' </summary>
    <Fact>
    Public Sub FormFillsItsListsFromNetsuiteAndKeepsWhatOKSaved()
        Dim iID As Integer = NewNetsuiteProfile()
        Dim sTaxCode As String = "GST-" & iID
        ' The tax code is added to NetSuite before the form opens so the form's tax code list can
        ' offer it by this exact itemId.
        Assert.True(NetsuiteCustomerStockStepTests.ConnectNetsuite().RunAdd(New SalesTaxItem With {.itemId = sTaxCode, .rate = "10%"}).status.isSuccess)
        NetsuiteCustomerStockStepTests.AddSavedSearches(<savedSearch internalId=<%= iID %> searchType="customer" name=<%= "Customers " & iID %>/>)

        ' The action runs while the form is open, and the returned list holds the text of each
        ' message box the timer closed meanwhile.
        Dim lstMessages = ShowOptions(Sub(f)
                                          Assert.Contains("Customers " & iID, CType(f.Controls.Find("customer_saved_search_id", True)(0), ComboBox).Items.Cast(Of Object).Select(Function(i) i.ToString))
                                          Dim cmbTax As ComboBox = f.Controls.Find("tax_code_id", True)(0)
                                          ' If the code were not listed, FindStringExact would
                                          ' give -1, the selection would be cleared, and the Text
                                          ' check in the second opening would fail.
                                          cmbTax.SelectedIndex = cmbTax.FindStringExact(sTaxCode)
                                          f.Controls.Find("specs_path", True)(0).Text = "/srv/specs"
                                          ' The OK click saves the choices that the second opening
                                          ' reads back.
                                          CType(f.Controls.Find("btnOK", True)(0), Button).PerformClick()
                                      End Sub)

        ' An empty list means no other form was open at any timer tick during the first opening.
        Assert.Empty(lstMessages)
        ' The next open fetches the lists again: a saved search added since then is listed.
        NetsuiteCustomerStockStepTests.AddSavedSearches(<savedSearch internalId=<%= iID + 1 %> searchType="customer" name=<%= "Customers " & iID + 1 %>/>)
        ' ShowOptions makes a new form, so these values come from what OK stored rather than from
        ' the first form.
        ShowOptions(Sub(f)
                        Assert.Contains("Customers " & iID + 1, CType(f.Controls.Find("customer_saved_search_id", True)(0), ComboBox).Items.Cast(Of Object).Select(Function(i) i.ToString))
                        Assert.Equal(sTaxCode, f.Controls.Find("tax_code_id", True)(0).Text)
                        Assert.Equal("/srv/specs", f.Controls.Find("specs_path", True)(0).Text)
                    End Sub)
    End Sub

    ''' <summary>
    ''' The messages are compared as a whole array, so a repeated or missing box fails the test.
    ''' </summary>
    <Fact>
    Public Sub WrongTokenSecretShowsTheLoadErrorsOnce()
        Dim iID As Integer = NewNetsuiteProfile()
        ' The account's token as NetSuite holds it; the profile has another secret.
        Dim sTokens As String = IO.Path.Combine(If(Environment.GetEnvironmentVariable("HOSTSTANDIN_DATA"), IO.Path.Combine(NetsuiteCustomerStockStepTests.RepoDir(), "stubs/HostStandIn/data")), "netsuite-tokens.xml")
        Dim xTokens As XElement = If(IO.File.Exists(sTokens), XElement.Load(sTokens), <tokens/>)
        xTokens.Add(<token account=<%= "TST" & iID %> consumerKey="TSTauth_consumer_key" consumerSecret="TSTauth_consumer_secret" tokenId="TSTauth_token_id" tokenSecret="TSTauth_token_secret"/>)
        xTokens.Save(sTokens)
        ' The profile's secret differs from the tokenSecret just stored for this account, which is
        ' how every fetch is made to fail.
        Valralia.clCommon.SetRegValue({Valralia.sProfile, "Accounting", "Netsuite", "Connection"}, "auth_token_secret", "not the secret")
        ' The options object is rebuilt after the registry write so that it is made with the
        ' changed secret.
        Valralia.VALRALIA_OPTIONS = New Valralia.clsValraliaOptions(iID)

        ' Every list fails; the tax code list says so, then the log box holds that fetch's error alone.
        Assert.Equal({"Unhandled Error loading Netsuite Items, Unable to Tax list", "Unhandled Error loading Netsuite Items, Unhandled Error"}, ShowOptions())
    End Sub

    <Fact>
    Public Sub NetsuiteChosenInTheChooserOpensItsOptionsWithNoBox()
        Dim iID As Integer = NewNetsuiteProfile()
        Assert.True(NetsuiteCustomerStockStepTests.ConnectNetsuite().RunAdd(New SalesTaxItem With {.itemId = "GST-" & iID, .rate = "10%"}).status.isSuccess)
        ' The profile was on Xero when the program started.
        Valralia.clCommon.SetRegValue({Valralia.sProfile, "Accounting"}, "accounting_product", CInt(RalleBex.Tables.GenericEntites.GEAccountingSystem.AccountingSystemType.Xero))
        Valralia.VALRALIA_OPTIONS = New Valralia.clsValraliaOptions(iID)
        Using f As New Valralia.frmSelectAccounting
            f.Show()
            ' OnClick is protected on Control, so it is invoked through reflection to act as a
            ' click on the NetSuite picture.
            GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f.Controls.Find("picAccountingNetsuite", True)(0), {EventArgs.Empty})
            CType(f.Controls.Find("btnOK", True)(0), Button).PerformClick()
        End Using

        ' The options must open with no message box and a non-empty auth_type list after the
        ' chooser switched the profile from Xero.
        Assert.Empty(ShowOptions(Sub(f) Assert.NotEqual(0, CType(f.Controls.Find("auth_type", True)(0), ComboBox).Items.Count)))
    End Sub

    ''' <summary>A NetSuite profile of its own account (on a VirtueMart shop, as the step tests make it).</summary>
    Private Shared Function NewNetsuiteProfile() As Integer
        Dim oSettings As Configuration.ApplicationSettingsBase = Type.GetType("RalleBex.My.MySettings, RalleBex").GetProperty("Default").GetValue(Nothing)
        ' HOSTSTANDIN_PORT overrides the port; without it 8085 is used.
        oSettings("RalleBex_com_netsuite_webservices_NetSuiteService") = "http://127.0.0.1:" & If(Environment.GetEnvironmentVariable("HOSTSTANDIN_PORT"), "8085") & "/netsuite.com/services/NetSuitePort_2023_2"
        ' Random.Next excludes its upper bound, so ids run from 3000000 to 3899999, apart from the
        ' step tests' 1000 to 999999.
        Dim iID As Integer = New Random().Next(3000000, 3900000)
        NetsuiteCustomerStockStepTests.NewProfileAndShop(iID, "valralia_ns_options_tests", New Object(,) {})
        ' The account id "TST" plus the id is the account the token test adds its token entry for.
        Valralia.clCommon.SetRegValue({Valralia.sProfile, "Accounting", "Netsuite", "Connection"}, "account_id", "TST" & iID)
        Valralia.VALRALIA_OPTIONS = New Valralia.clsValraliaOptions(iID)
        Return iID
    End Function

    ''' <summary>Opens the form with what frmValralia.AccountingOptionsClick hands it, runs act on it and gives back each message box's text.</summary>
    Private Shared Function ShowOptions(Optional act As Action(Of Form) = Nothing) As List(Of String)
        Dim lstMessages As New List(Of String)
        ' The form gets the same registry key, scaling of 1 and options object that the summary
        ' says the main window hands it.
        Using oForm As New RalleBex.Tables.GenericEntites.Netsuite.NetsuiteOptions With {.REGKEY_OPTIONS = Valralia.REGKEY_OPTIONS, .CURRENT_SCREEN_SCALING = 1,
                  .APPLICATION_OPTIONS = Valralia.VALRALIA_OPTIONS}, oTimer As New Timer With {.Interval = 200}
            ' Every 200 ms, each form other than the options form is treated as a message box: its
            ' private msgbox_text is read, giving Nothing if the field is absent, and the form is
            ' closed.
            AddHandler oTimer.Tick, Sub()
                                        ' ToList copies the open forms first, since closing one
                                        ' changes Application.OpenForms during the loop.
                                        For Each oOpen As Form In Application.OpenForms.Cast(Of Form).Where(Function(o) o IsNot oForm).ToList
                                            lstMessages.Add(CStr(oOpen.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)?.GetValue(oOpen)))
                                            oOpen.Close()
                                        Next
                                    End Sub
            oTimer.Start()
            ' Show does not block; ticks arrive only while a message loop runs, such as the one
            ' inside a modal box the form raises.
            oForm.Show()
            act?.Invoke(oForm)
        End Using
        ' The list is returned after the Using block has disposed the form and timer, so no later
        ' tick can add to it.
        Return lstMessages
    End Function

End Class
