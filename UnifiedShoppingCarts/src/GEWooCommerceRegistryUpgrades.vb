''' <summary>
''' Applies the same key-map scheme to WooCommerce: a fixed cart name and cart type, then one
''' dictionary per settings category that pairs a section\name source key with a target setting
''' name. The connection keys cover the store's API endpoint and credentials, plus a separate HTTP
''' username and password. The FTP and item maps hold the same pairs as the OsCommerce class, and
''' each getter builds a new dictionary on every read.
''' </summary>
Public Class GEWooCommerceRegistryUpgrades
    Inherits clsGECartRegistryUpgrades

#Region "Interface Implementation"

    ''' <summary>
    ''' Cart name.
    ''' </summary>
    Public Overrides ReadOnly Property CartName As String
        Get
            Return "WooCommerce"
        End Get
    End Property

    ''' <summary>
    ''' List of registry upgrades from the cart.
    ''' </summary>
    Public Overrides ReadOnly Property ConnectionUpgrades As Dictionary(Of String, String)
        Get
            ' The prefix placement differs between these pairs: the three API keys carry wc_ on
            ' the source side, while the two HTTP keys gain wc_ only on the target side. For
            ' example, Cart\http_username becomes wc_http_username.
            Return New Dictionary(Of String, String) From {
                {"Cart\wc_api_url", "api_url"},
                {"Cart\wc_api_key", "api_key"},
                {"Cart\wc_api_password", "api_password"},
                {"Cart\http_username", "wc_http_username"},
                {"Cart\http_password", "wc_http_password"}
            }


        End Get
    End Property

    ''' <summary>
    ''' Cart Type.
    ''' </summary>
    Public Overrides ReadOnly Property CartType As clsGECartRegistryUpgrades.ShoppingCartTypes
        Get
            Return ShoppingCartTypes.WooCommerce
        End Get
    End Property

    ''' <summary>
    ''' Empty category: it adds no pairs, but callers still get a non-null dictionary.
    ''' </summary>
    Public Overrides ReadOnly Property CustomerUpgrades As Dictionary(Of String, String)
        Get
            Return New Dictionary(Of String, String)
        End Get
    End Property

    Public Overrides ReadOnly Property DepartmentUpgrades As Dictionary(Of String, String)
        Get
            ' Unlike the OsCommerce class, this category has one pair, which carries over the
            ' product-category sync setting.
            Return New Dictionary(Of String, String) From {
                {"Cart\wc_sync_existing_product_categories", "sync_existing_product_categories"}
            }
        End Get
    End Property

    Public Overrides ReadOnly Property FTPUpgrades As Dictionary(Of String, String)
        Get
            Return New Dictionary(Of String, String) From {
                {"FTP\Host", "ftp_host"},
                {"FTP\Passive", "use_passive"},
                {"FTP\Password", "ftp_password"},
                {"FTP\Port", "ftp_port"},
                {"FTP\Remote", "ftp_remote_path"},
                {"FTP\Username", "ftp_username"}
            }
        End Get
    End Property

    Public Overrides ReadOnly Property GeneralUpgrades As Dictionary(Of String, String)
        Get
            Return New Dictionary(Of String, String)

        End Get
    End Property

    Public Overrides ReadOnly Property ItemUpgrades As Dictionary(Of String, String)
        Get
            Return New Dictionary(Of String, String) From {
                {"General\transfer_pics", "transfer_images"},
                {"General\image_width", "thumbnail_width"},
                {"General\image_height", "thumbnail_height"},
                {"General\image_full_width", "image_width"},
                {"General\image_full_height", "image_height"}
            }
        End Get

    End Property

    Public Overrides ReadOnly Property SalesUpgrades As Dictionary(Of String, String)
        Get
            ' Only two pairs here; unlike the OsCommerce sales map, there is no purchase-order
            ' number entry.
            Return New Dictionary(Of String, String) From {
                {"Cart\wc_order_status", "order_status"},
                {"Cart\wc_transferred_status", "transferred_status"}
                }
        End Get
    End Property

#End Region


End Class
