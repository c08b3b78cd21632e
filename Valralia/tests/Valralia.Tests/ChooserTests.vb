Imports RalleBex.Tables.GenericEntites
Imports UnifiedShoppingCarts

''' <summary>
''' The accounting and cart choosers of the main window's options page, each on a profile of its
''' own so runs do not meet.
''' </summary>
Public Class ChooserTests

    Private Class AccountingChooser
        Inherits Valralia.frmSelectAccounting
        Public Sub New(sProfilePath As String)
            sRegKey = {sProfilePath, "Accounting"}
        End Sub
        Public Sub Pick(iSystem As GEAccountingSystem.AccountingSystemType)
            UpdateAccountingSystem(iSystem)
        End Sub
    End Class

    Private Class CartChooser
        Inherits Valralia.frmSelectCart
        Public Sub New(sProfilePath As String)
            sRegKey = {sProfilePath, "ShoppingCart"}
        End Sub
        Public Sub Pick(iCart As clsGECartRegistryUpgrades.ShoppingCartTypes)
            UpdateShoppingCart(iCart)
        End Sub
    End Class

    ' A profile of its own, made the current one as the main window does when a profile is picked, so OK reloads
    ' the options of the profile it saved to (the options' upgrade steps write to the current profile).
    Private Shared Function NewProfilePath() As String
        Valralia.PROFILE_ID = New Random().Next(1000, 1000000)
        Valralia.sProfile = "Profiles\Profile" & Valralia.PROFILE_ID & "\"
        RalleBex.ModTransfer.PROFILE = Valralia.sProfile
        Return Valralia.sProfile
    End Function

    Private Shared Sub Click(fForm As Form, sButton As String)
        DirectCast(fForm.Controls.Find(sButton, True)(0), Button).PerformClick()
    End Sub

    <Fact>
    Public Sub AccountingChooserSavesTheChoiceToTheProfile()
        Dim sProfile As String = NewProfilePath()
        Using f As New AccountingChooser(sProfile)
            f.Show()
            Assert.Equal(GEAccountingSystem.AccountingSystemType.Unknown, f.SelectedAccountingSystem)
            f.Pick(GEAccountingSystem.AccountingSystemType.Xero)
            Click(f, "btnOK")
        End Using

        Using g As New AccountingChooser(sProfile)
            g.Show()
            Assert.Equal(GEAccountingSystem.AccountingSystemType.Xero, g.SelectedAccountingSystem)
        End Using
    End Sub

    <Fact>
    Public Sub AccountingChooserCancelKeepsTheSavedChoice()
        Dim sProfile As String = NewProfilePath()
        Using f As New AccountingChooser(sProfile)
            f.Show()
            f.Pick(GEAccountingSystem.AccountingSystemType.Netsuite)
            Click(f, "btnOK")
        End Using
        Using f As New AccountingChooser(sProfile)
            f.Show()
            f.Pick(GEAccountingSystem.AccountingSystemType.AccountrightClassic)
            Click(f, "btnCancel")
        End Using

        Using g As New AccountingChooser(sProfile)
            g.Show()
            Assert.Equal(GEAccountingSystem.AccountingSystemType.Netsuite, g.SelectedAccountingSystem)
        End Using
    End Sub

    <Fact>
    Public Sub CartChooserSavesTheChoiceToTheProfile()
        Dim sProfile As String = NewProfilePath()
        Using f As New CartChooser(sProfile)
            f.Show()
            Assert.Equal(clsGECartRegistryUpgrades.ShoppingCartTypes.NoCart, f.SelectedShoppingCart)
            f.Pick(clsGECartRegistryUpgrades.ShoppingCartTypes.OpenCart)
            Click(f, "btnOK")
        End Using

        Using g As New CartChooser(sProfile)
            g.Show()
            Assert.Equal(clsGECartRegistryUpgrades.ShoppingCartTypes.OpenCart, g.SelectedShoppingCart)
        End Using
    End Sub

End Class
