''' <summary>
''' Moves the old Magento 1 settings (the Cart\mg_* keys) to the Magento1 form's sections.
''' </summary>
Public Class GEMagento1RegistryUpgrades
    Inherits clsGECartRegistryUpgrades

    Public Overrides ReadOnly Property CartName As String
        Get
            ' CartName and CartType tell which cart these mappings belong to.
            Return "Magento1"
        End Get
    End Property

    Public Overrides ReadOnly Property CartType As clsGECartRegistryUpgrades.ShoppingCartTypes
        Get
            Return clsGECartRegistryUpgrades.ShoppingCartTypes.Magento1
        End Get
    End Property

    Public Overrides ReadOnly Property ConnectionUpgrades As Dictionary(Of String, String)
        Get
            ' Each key is an old registry path under Cart\, and each value is the new setting name
            ' in that section. Every get builds a new dictionary, so GEMagento2RegistryUpgrades
            ' can change the one it gets without changing this class's lists.
            Return New Dictionary(Of String, String) From {
                {"Cart\mg_api_url", "api_url"},
                {"Cart\mg_api_username", "api_username"},
                {"Cart\mg_api_password", "api_password"},
                {"Cart\mg_store_id", "store_id"},
                {"Cart\mg_website_id", "website_id"},
                {"Cart\magento_version", "magento_version"}
            }
        End Get
    End Property

    Public Overrides ReadOnly Property FTPUpgrades As Dictionary(Of String, String)
        Get
            ' No FTP, general or customer settings move for Magento 1; these properties return an
            ' empty dictionary, not Nothing.
            Return New Dictionary(Of String, String)
        End Get
    End Property

    Public Overrides ReadOnly Property GeneralUpgrades As Dictionary(Of String, String)
        Get
            Return New Dictionary(Of String, String)
        End Get
    End Property

    Public Overrides ReadOnly Property DepartmentUpgrades As Dictionary(Of String, String)
        Get
            ' Only the two category settings move to the department section.
            Return New Dictionary(Of String, String) From {
                {"Cart\mg_use_category_cache", "use_category_cache"},
                {"Cart\mg_sync_existing_product_categories", "sync_existing_product_categories"}
            }
        End Get
    End Property

    Public Overrides ReadOnly Property CustomerUpgrades As Dictionary(Of String, String)
        Get
            Return New Dictionary(Of String, String)
        End Get
    End Property

    Public Overrides ReadOnly Property ItemUpgrades As Dictionary(Of String, String)
        Get
            ' mg_only_add_products keeps its mg_ prefix in the new name, unlike the others.
            ' GEMagento2RegistryUpgrades starts from this list and removes mg_prices_include_tax.
            Return New Dictionary(Of String, String) From {
                {"Cart\mg_use_product_cache", "use_product_cache"},
                {"Cart\mg_only_add_products", "mg_only_add_products"},
                {"Cart\mg_always_in_stock", "always_in_stock"},
                {"Cart\mg_disable_inactive_products", "disable_inactive_products"},
                {"Cart\mg_prices_include_tax", "prices_include_tax"}
            }
        End Get
    End Property

    Public Overrides ReadOnly Property SalesUpgrades As Dictionary(Of String, String)
        Get
            ' The order status settings, the PO number and the surcharge field move to the sales
            ' section.
            Return New Dictionary(Of String, String) From {
                {"Cart\mg_order_status", "order_status"},
                {"Cart\mg_transferred_status", "transferred_status"},
                {"Cart\mg_order_po_num", "order_po_num"},
                {"Cart\mg_update_status_on_success", "update_status_on_success"},
                {"Cart\mg_surcharge_field", "surcharge_field"}
            }
        End Get
    End Property

End Class
