' Lets the user pick one shopping-cart integration from a grid of picture boxes, save that choice,
' and create the matching cart object. On load, the stored cart type is read from the registry
' path built from sProfile and "ShoppingCart", then highlighted. Each picture-box click goes
' through UpdateShoppingCart, which recolours the panels and records SelectedShoppingCart. Only OK
' writes that value back and instantiates a cart, so Cancel leaves both the registry and
' ConnectedShoppingCart untouched. Picture boxes and labels carry the cart type's integer in their
' Tag, which the handlers convert back to the enum.
Imports UnifiedShoppingCarts
Imports Valralia.GenericTransfers.Fairscan
Imports Valralia.GenericTransfers.Magento.V1
Imports Valralia.GenericTransfers.Magento.V2
Imports Valralia.GenericTransfers.Opencart
Imports Valralia.GenericTransfers.OsCommerce
Imports Valralia.GenericTransfers.Virtuemart
Imports Valralia.GenericTransfers.Woocommerce
Imports Valralia.GenericTransfers.Zencart
Imports Valralia.GenericTransfers.Shopify
Public Class frmSelectCart

    ''' <summary>
    ''' Current selection; it is set on load and by every click, but saved only by OK.
    ''' </summary>
    Public SelectedShoppingCart As clsGECartRegistryUpgrades.ShoppingCartTypes
    ''' <summary>
    ''' Maps each cart type to a web page that the label handler opens; a Tag with no matching key
    ''' makes the lookup throw KeyNotFoundException.
    ''' </summary>
    Protected AccountingWebsites As New Dictionary(Of clsGECartRegistryUpgrades.ShoppingCartTypes, String) From {
        {clsGECartRegistryUpgrades.ShoppingCartTypes.NoCart, "https://www.cartvendor.example"},
        {clsGECartRegistryUpgrades.ShoppingCartTypes.Magento1, "https://magento.com/"},
        {clsGECartRegistryUpgrades.ShoppingCartTypes.Magento2, "https://magento.com/"},
        {clsGECartRegistryUpgrades.ShoppingCartTypes.OpenCart, "https://www.opencart.com/"},
        {clsGECartRegistryUpgrades.ShoppingCartTypes.OsCommerce, "https://www.oscommerce.com"},
        {clsGECartRegistryUpgrades.ShoppingCartTypes.Virtuemart, "https://www.virtuemart.net/"},
        {clsGECartRegistryUpgrades.ShoppingCartTypes.WooCommerce, "https://woocommerce.com/"},
        {clsGECartRegistryUpgrades.ShoppingCartTypes.ZenCart, "https://www.zen-cart.com/"},
        {clsGECartRegistryUpgrades.ShoppingCartTypes.FairScan, "https://www.fairscan.com.au/"},
        {clsGECartRegistryUpgrades.ShoppingCartTypes.Shopify, "https://www.shopify.com/"}
    }
    ''' <summary>
    ''' Registry path segments passed to clCommon both when reading and when writing "cart_type".
    ''' </summary>
    Protected sRegKey() As String = {sProfile, "ShoppingCart"}
    ''' <summary>
    ''' Number of highlight panels cleared on each update; Panel1 through Panel10 must all exist,
    ''' otherwise Controls.Find returns an empty array and indexing it throws.
    ''' </summary>
    Protected Const _TOTAL_CART_PANELS As Integer = 10

    Private Sub lblWebsiteAccounting_Click(sender As Object, e As EventArgs) Handles lblWebsiteFairscan.Click, lblWebsiteOsCommerce.Click, lblWebsiteOpenCart.Click, lblWebsiteMagento1.Click, lblWebsiteMagento2.Click
        ' The label's Tag must hold the enum's integer value; Process.Start given a URL opens it
        ' with the system's default handler.
        System.Diagnostics.Process.Start(AccountingWebsites(CInt(DirectCast(sender, Label).Tag)))
    End Sub

    Private Sub picAccounting_Click(sender As Object, e As EventArgs) Handles _
            picAccountingNone.Click,
            picCartMagento1.Click,
            picCartMagento2.Click,
            picCartOpenCart.Click,
            picCartOsCommerce.Click,
            picCartZencart.Click,
            picCartFairscan.Click,
            picCartVirtuemart.Click,
            picCartWooCommerce.Click

        ' The Tag is converted to Integer and then implicitly converted back to the enum
        ' parameter.
        UpdateShoppingCart(CInt(DirectCast(sender, PictureBox).Tag))
    End Sub


    Private Sub picAccounting_MouseEnter(sender As Object, e As EventArgs) Handles picAccountingNone.MouseEnter, picCartMagento1.MouseEnter, picCartMagento2.MouseEnter, picCartOpenCart.MouseEnter, picCartOsCommerce.MouseEnter, picCartZencart.MouseEnter, picCartFairscan.MouseEnter, picCartVirtuemart.MouseEnter, picCartWooCommerce.MouseEnter
        picButtonMouseOver(DirectCast(sender, PictureBox))
    End Sub

    Private Sub picAccounting_MouseLeave(sender As Object, e As EventArgs) Handles picAccountingNone.MouseLeave, picCartMagento1.MouseLeave, picCartMagento2.MouseLeave, picCartOpenCart.MouseLeave, picCartOsCommerce.MouseLeave, picCartZencart.MouseLeave, picCartFairscan.MouseLeave, picCartVirtuemart.MouseLeave, picCartWooCommerce.MouseLeave
        picButtonMouseLeave(DirectCast(sender, PictureBox))
    End Sub
    ''' <summary>
    ''' Clears every panel first so only one stays highlighted, then colours the panel whose number
    ''' is the enum value plus one; for example, a cart type with value 3 lights Panel4. The search
    ''' is recursive (True), so panels nested inside other containers are still found.
    ''' </summary>
    Protected Sub UpdateShoppingCart(iNewCart As clsGECartRegistryUpgrades.ShoppingCartTypes)
        For iPanel As Integer = 1 To _TOTAL_CART_PANELS
            DirectCast(Controls.Find("Panel" & iPanel, True)(0), Panel).BackColor = Color.Transparent
        Next
        DirectCast(Controls.Find("Panel" & CInt(iNewCart) + 1, True)(0), Panel).BackColor = Color.LightSkyBlue
        SelectedShoppingCart = iNewCart
    End Sub

    ''' <summary>
    ''' Closing here discards the in-memory selection, because nothing is written to the registry.
    ''' </summary>
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' Saves before creating the object, so the stored choice matches what LoadForm restores
        ' next time.
        clCommon.SetRegValue(sRegKey, "cart_type", CInt(SelectedShoppingCart))
        ' Each case builds a new cart object and NoCart clears the connection; a value matching no
        ' case leaves ConnectedShoppingCart as it was.
        Select Case SelectedShoppingCart
            Case clsGECartRegistryUpgrades.ShoppingCartTypes.NoCart
                ConnectedShoppingCart = Nothing
            Case clsGECartRegistryUpgrades.ShoppingCartTypes.FairScan
                ConnectedShoppingCart = New GCFairscan()
            Case clsGECartRegistryUpgrades.ShoppingCartTypes.Magento1
                ConnectedShoppingCart = New GCMagentoV1()
            Case clsGECartRegistryUpgrades.ShoppingCartTypes.Magento2
                ConnectedShoppingCart = New GCMagentoV2()
            Case clsGECartRegistryUpgrades.ShoppingCartTypes.OpenCart
                ConnectedShoppingCart = New GCOpenCart()
            Case clsGECartRegistryUpgrades.ShoppingCartTypes.OsCommerce
                ConnectedShoppingCart = New OSCommerceCart()
            Case clsGECartRegistryUpgrades.ShoppingCartTypes.Virtuemart
                ConnectedShoppingCart = New GCVirtuemart()
            Case clsGECartRegistryUpgrades.ShoppingCartTypes.WooCommerce
                ConnectedShoppingCart = New GCWooCommerce()
            Case clsGECartRegistryUpgrades.ShoppingCartTypes.ZenCart
                ConnectedShoppingCart = New ZCZenCart()
            Case clsGECartRegistryUpgrades.ShoppingCartTypes.Shopify
                ConnectedShoppingCart = New GCShopify()
        End Select
        Me.Close()
    End Sub

    Private Sub frmSelectAccounting_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LoadForm()
    End Sub

    Protected Sub LoadForm()
        ' Falls back to NoCart when nothing is stored; a stored number outside the enum still
        ' passes through, and UpdateShoppingCart then searches for a panel that may not exist.
        SelectedShoppingCart = CInt(clCommon.GetRegValue(sRegKey, "cart_type", clsGECartRegistryUpgrades.ShoppingCartTypes.NoCart))
        UpdateShoppingCart(SelectedShoppingCart)
    End Sub


    ''' <summary>
    ''' This picture box has its own handlers, but they do the same work as the shared click, enter
    ''' and leave handlers above.
    ''' </summary>
    Private Sub picCartShopify_Click(sender As Object, e As EventArgs) Handles picCartShopify.Click
        UpdateShoppingCart(CInt(DirectCast(sender, PictureBox).Tag))
    End Sub

    Private Sub picCartShopify_MouseEnter(sender As Object, e As EventArgs) Handles picCartShopify.MouseEnter
        picButtonMouseOver(DirectCast(sender, PictureBox))
    End Sub

    Private Sub picCartShopify_MouseLeave(sender As Object, e As EventArgs) Handles picCartShopify.MouseLeave
        picButtonMouseLeave(DirectCast(sender, PictureBox))
    End Sub
End Class
