''' <summary>
''' Copies a cart's settings from old registry values into a "ShoppingCart\&lt;CartName&gt;\" tree;
''' each subclass gives the cart name, the cart type and seven dictionaries that map an old key to a
''' new property name. UpgradeRegistryEntries sets the shared OldPath and NewPath, records the cart
''' type, and has getMapping turn each dictionary into UpgradeMapping rows under that dictionary's
''' group folder. TransferRegKey then copies each row, and one failure marks the whole run failed
''' without stopping the rest.
''' </summary>
Public MustInherit Class clsGECartRegistryUpgrades

    ''' <summary>
    ''' Aliases share their main member's number, so turning a value back into text may give any of
    ''' its names.
    ''' </summary>
    Public Enum ShoppingCartTypes
        Unknown = 0
        Magento1 = 1
        Magento2 = 2
        Opencart = 3
        OsCommerce = 4
        Virtuemart = 5
        WooCommerce = 6
        Zencart = 7
        Fairscan = 8
        Shopify = 9
        SPLynx = 10
        ' The other names the parts use for the same carts.
        NoCart = Unknown
        cMagento_1 = Magento1
        cMagento_2 = Magento2
        Magento2XE = Magento2
        SHOPPING_CART_MAGENTO2 = Magento2
        cOpenCart = Opencart
        cOsCommerce = OsCommerce
        cVirtuemart_3 = Virtuemart
        cWoocommerce = WooCommerce
        cZenCart = Zencart
        cart_zencart = Zencart
        cFairscan = Fairscan
        cShopify = Shopify
        cSPLynx = SPLynx
    End Enum

    Public MustOverride ReadOnly Property CartName As String
    Public MustOverride ReadOnly Property CartType As ShoppingCartTypes
    ''' <summary>
    ''' A key may hold a subfolder, as "Sub\Host", which is read beneath OldPath; each value is the
    ''' property name written under NewPath plus the group folder.
    ''' </summary>
    Public MustOverride ReadOnly Property ConnectionUpgrades As Generic.Dictionary(Of String, String)
    Public MustOverride ReadOnly Property FTPUpgrades As Generic.Dictionary(Of String, String)
    Public MustOverride ReadOnly Property DepartmentUpgrades As Generic.Dictionary(Of String, String)
    Public MustOverride ReadOnly Property GeneralUpgrades As Generic.Dictionary(Of String, String)
    Public MustOverride ReadOnly Property CustomerUpgrades As Generic.Dictionary(Of String, String)
    Public MustOverride ReadOnly Property ItemUpgrades As Generic.Dictionary(Of String, String)
    Public MustOverride ReadOnly Property SalesUpgrades As Generic.Dictionary(Of String, String)

    Protected Class UpgradeMapping
        Public OldPath As String
        Public OldProperty As String
        Public NewPath As String
        Public NewProperty As String
    End Class

    ''' <summary>
    ''' getMapping reads these through their backing fields, so UpgradeRegistryEntries must set them
    ''' before any mapping is built.
    ''' </summary>
    Public Property OldPath As String
    Public Property NewPath As String

    Public Overridable Function UpgradeRegistryEntries(sProfile As String) As Boolean

        Try

            Dim colConversion As New Generic.List(Of UpgradeMapping)

            OldPath = sProfile & ""
            ' sProfile is joined without a separator, so it should end in a backslash: "Soft\App\"
            ' and "Shopify" give "Soft\App\ShoppingCart\Shopify\".
            NewPath = sProfile & "ShoppingCart\" & CartName & "\"

            ' This is written before any copy, so the cart type stays recorded even if later
            ' transfers fail.
            clCommon.SaveReg(sKey:=sProfile & "ShoppingCart", sProperty:="cart_type", sValue:=CartType)

            colConversion.AddRange(getMapping(ConnectionUpgrades, "Connection"))
            colConversion.AddRange(getMapping(GeneralUpgrades, "General"))
            colConversion.AddRange(getMapping(FTPUpgrades, "FTP"))
            colConversion.AddRange(getMapping(DepartmentUpgrades, "Departments"))
            colConversion.AddRange(getMapping(CustomerUpgrades, "Customers"))
            colConversion.AddRange(getMapping(ItemUpgrades, "Items"))
            colConversion.AddRange(getMapping(SalesUpgrades, "Sales"))

            Dim bSuccess As Boolean = True

            ' Every mapping is tried even after a failure, and any single False makes the result
            ' False.
            For Each clMap As UpgradeMapping In colConversion
                If TransferRegKey(clMap.OldPath, clMap.OldProperty, clMap.NewPath, clMap.NewProperty) = False Then
                    bSuccess = False
                End If
            Next

            Return bSuccess

        Catch ex As Exception
            Return False
        End Try

    End Function

    Protected Overridable Function getMapping(sMap As Generic.Dictionary(Of String, String), sKey As String) As Generic.List(Of UpgradeMapping)

        Dim colMappings As New Generic.List(Of UpgradeMapping)

        For Each sRegSet In sMap

            Dim sOldPath As String = _OldPath
            Dim sSubPath As String = ""

            ' For the key "Sub\Opt\Host" the subfolder is "Sub\Opt", and the old path becomes
            ' OldPath & "Sub\Opt\".
            If InStr(sRegSet.Key, "\") > 0 Then
                sSubPath = sRegSet.Key.Substring(0, sRegSet.Key.LastIndexOf("\"))
                sOldPath &= sSubPath & "\"
            End If

            ' Dropping the subfolder's length leaves "\Host", and removing the backslashes gives
            ' "Host"; a key without a backslash is used whole.
            Dim sOldKey As String = Right(sRegSet.Key, Len(sRegSet.Key) - Len(sSubPath)).Replace("\", "")

            ' The group name is appended with no trailing backslash, as in
            ' "...\Shopify\Connection".
            colMappings.Add(New UpgradeMapping With {.OldPath = sOldPath, .OldProperty = sOldKey, .NewPath = _NewPath & sKey, .NewProperty = sRegSet.Value})

        Next

        Return colMappings

    End Function

    Protected Overridable Function TransferRegKey(sOldPath As String, sOldProperty As String, sNewPath As String, sNewProperty As String) As Boolean
        Try
            ' The value is copied, not moved, and any exception while reading or writing becomes
            ' False.
            clCommon.SaveReg(sNewPath, sNewProperty, clCommon.GetReg(sOldPath, sOldProperty))
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function


End Class
