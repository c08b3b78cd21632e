''' <summary>
''' A custom extension (tests/StampExtension) set up through Options → Custom Options, and a sync run of a VirtueMart
''' sale into MYOB Classic (SqlShopSalesRunTests) with the extension's steps and the profile's cash customer.
''' An automatic run of the extension's steps alone.
''' </summary>
Public Class CustomExtensionRunTests

    ' Options → Custom Options as the main window opens it, on the options it holds (read again after each window): what
    ' the user does in the window, then OK.
    Private Shared Sub CustomOptions(UserDoes As Action(Of Valralia.frmCustomOptions))
        Valralia.VALRALIA_OPTIONS = New Valralia.clsValraliaOptions(Valralia.PROFILE_ID)
        Using f As New Valralia.frmCustomOptions
            f.Show()
            UserDoes(f)
            f.btnOK.PerformClick()
        End Using
    End Sub

    ' The custom path with StampExtension.dll and no log yet: one folder for the class, as the DLL stays loaded from the
    ' folder it was first loaded from.
    Private Shared ReadOnly sExtensionPath As String = IO.Path.Combine(IO.Path.GetTempPath, "valralia-extensions-" & Guid.NewGuid.ToString("N"))
    Private Shared Function ExtensionPath() As String
        IO.Directory.CreateDirectory(sExtensionPath)
        If Not IO.File.Exists(IO.Path.Combine(sExtensionPath, "StampExtension.dll")) Then IO.File.Copy(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "StampExtension.dll"), IO.Path.Combine(sExtensionPath, "StampExtension.dll"))
        IO.File.Delete(IO.Path.Combine(sExtensionPath, "StampExtension.log"))
        Return sExtensionPath
    End Function

    <Fact>
    Public Sub ExtensionStepsRunAroundASaleOnTheCashCustomersCard()
        Const SHOP_DATABASE As String = "valralia_custom_extension_tests"
        Const iUser As Integer = 7390001, iCash As Integer = 7390002
        SqlShopSalesRunTests.NewShop(SHOP_DATABASE, "virtuemart.sql", iUser, "VMS-1")
        SqlShopSalesRunTests.ShopCommand("MYOB", "DELETE FROM Customers WHERE CardRecordID = @p0; INSERT INTO Customers (CardRecordID, CardIdentification, Name, LastName, SalespersonID, ShippingMethodID, InvoiceDeliveryID) VALUES (@p0, @p1, 'Cash Sales', 'Cash Sales', 0, 0, 'P')",
                                         iCash, "CASH" & iCash).ExecuteNonQuery()
        Dim sOrderNumber = SqlShopSalesRunTests.NewVirtuemartOrder(SHOP_DATABASE, iUser)
        Dim sPath = ExtensionPath()

        Dim sWarnings = SqlShopSalesRunTests.RunSales(UnifiedShoppingCarts.clsGECartRegistryUpgrades.ShoppingCartTypes.Virtuemart, "Virtuemart",
            SqlShopSalesRunTests.ShopConnection(SHOP_DATABASE, "jos_"), "C", "S", BeforeRun:=
            Sub(SetReg)
                ' As the MYOB options window saves it: every sale on the cash customer's card.
                SetReg("Accounting\MYOB19\Sales", "cash_customer", CInt(RalleBex.Tables.GenericEntites.GEAccountingSystem.CashCustomerOption.CASH_CUST_OPT_ALWAYS))
                SetReg("Accounting\MYOB19\Sales", "cash_customer_id", "CASH" & iCash)
                ' The path and the switch; on reopening the DLL is listed and ticked; then its panel shows and is filled in.
                CustomOptions(Sub(f)
                                  f.custom_path.Text = sPath
                                  f.enable_custom.Checked = True
                              End Sub)
                CustomOptions(Sub(f) f.enabled_extensions.SetItemChecked(0, True))
                CustomOptions(Sub(f) f.Controls.Find("stamp_text", True).Single.Text = "kept")
                CustomOptions(Sub(f) Assert.Equal("kept", f.Controls.Find("stamp_text", True).Single.Text))
            End Sub)

        ' The extension's step before the sales step and its RunAfter step after it.
        Assert.Equal("clsStampBefore 1" & vbLf & "clsStampAfter 3" & vbLf, IO.File.ReadAllText(IO.Path.Combine(sPath, "StampExtension.log")))
        Dim oRow = SqlShopSalesRunTests.ImportedSale(sOrderNumber)
        Assert.True(oRow IsNot Nothing, sWarnings)
        Assert.Equal(CStr(iCash), CStr(oRow("CardRecordId")))
        Assert.Equal("", sWarnings)
    End Sub

    <Fact>
    Public Sub AnAutomaticRunMarksEachExtensionStepAutomatic()
        Dim sPath = ExtensionPath()
        ' The light run: the extension's steps alone.
        Dim SetReg = SqlShopSalesRunTests.NewMYOBClassicProfile(UnifiedShoppingCarts.clsGECartRegistryUpgrades.ShoppingCartTypes.Virtuemart, "Virtuemart", New Dictionary(Of String, String))
        SetReg("Transfers", "enable_light", True)
        CustomOptions(Sub(f)
                          f.custom_path.Text = sPath
                          f.enable_custom.Checked = True
                      End Sub)
        CustomOptions(Sub(f) f.enabled_extensions.SetItemChecked(0, True))

        ' As the main window's AUTO switch sets it.
        Valralia.bolAutomatic = True
        Try
            SqlShopSalesRunTests.RunTransferClosingDialogs()
        Finally
            Valralia.bolAutomatic = False
        End Try

        Assert.Equal("clsStampBefore 1 auto" & vbLf & "clsStampAfter 2 auto" & vbLf, IO.File.ReadAllText(IO.Path.Combine(sPath, "StampExtension.log")))
    End Sub

End Class
