''' <summary>
''' Moves the old Magento 2 settings (the Cart\mg_* keys) to the Magento2 form's sections: those of
''' Magento 1 but for the API token in place of the API user and password.
''' </summary>
Public Class GEMagento2RegistryUpgrades
    Inherits GEMagento1RegistryUpgrades

    Public Overrides ReadOnly Property CartName As String
        Get
            Return "Magento2"
        End Get
    End Property

    Public Overrides ReadOnly Property CartType As clsGECartRegistryUpgrades.ShoppingCartTypes
        Get
            Return clsGECartRegistryUpgrades.ShoppingCartTypes.Magento2
        End Get
    End Property

    Public Overrides ReadOnly Property ConnectionUpgrades As Dictionary(Of String, String)
        Get
            Return New Dictionary(Of String, String) From {
                {"Cart\mg_api_url", "api_url"},
                {"Cart\mg_api_token", "api_token"},
                {"Cart\mg_store_id", "store_id"},
                {"Cart\mg_website_id", "website_id"},
                {"Cart\magento_version", "magento_version"}
            }
        End Get
    End Property

    Public Overrides ReadOnly Property ItemUpgrades As Dictionary(Of String, String)
        Get
            Dim dicItems As Dictionary(Of String, String) = MyBase.ItemUpgrades
            dicItems.Remove("Cart\mg_prices_include_tax")
            Return dicItems
        End Get
    End Property

End Class
