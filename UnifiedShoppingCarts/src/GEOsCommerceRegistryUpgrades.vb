''' <summary>
''' Defines how OsCommerce settings are renamed by overriding the base class's properties with a
''' fixed cart name and cart type, plus one key map per settings category. Each map pairs a source
''' key written as section\name with a target setting name. Every getter builds a new dictionary on
''' each read, so a caller that edits a returned map does not change what later reads return.
''' </summary>
Public Class GEOsCommerceRegistryUpgrades
    Inherits clsGECartRegistryUpgrades

#Region "Interface Implementation"

    ''' <summary>
    ''' Cart name.
    ''' </summary>
    Public Overrides ReadOnly Property CartName As String
        Get
            ' Returned as a fixed literal; CartType below is set separately, so changing one does
            ' not change the other.
            Return "OsCommerce"
        End Get
    End Property

    ''' <summary>
    ''' List of registry upgrades from the cart.
    ''' </summary>
    Public Overrides ReadOnly Property ConnectionUpgrades As Dictionary(Of String, String)
        Get
            ' Nine pairs: the MySQL connection keys, including the certificate and SSL flag, plus
            ' one Cart key whose target is table_prefix. Source keys must stay unique, because a
            ' duplicate in a collection initializer makes Dictionary.Add throw when this getter
            ' runs.
            Return New Dictionary(Of String, String) From {
                {"MYSQL\MYSQLServer", "server"},
                {"MYSQL\MYSQLDatabase", "database"},
                {"MYSQL\MYSQLDriver", "driver"},
                {"MYSQL\MYSQLUsername", "username"},
                {"MYSQL\MYSQLPassword", "password"},
                {"MYSQL\MYSQLPort", "port"},
                {"MYSQL\PFXCert", "pfx_cert"},
                {"MYSQL\SSLConnection", "use_ssl"},
                {"Cart\zc_zencart_header", "table_prefix"}
            }


        End Get
    End Property

    ''' <summary>
    ''' Cart Type.
    ''' </summary>
    Public Overrides ReadOnly Property CartType As clsGECartRegistryUpgrades.ShoppingCartTypes
        Get
            Return ShoppingCartTypes.OsCommerce
        End Get
    End Property

    ''' <summary>
    ''' Empty map, so this category adds no pairs, but callers still receive a non-null dictionary.
    ''' </summary>
    Public Overrides ReadOnly Property CustomerUpgrades As Dictionary(Of String, String)
        Get
            Return New Dictionary(Of String, String)
        End Get
    End Property

    Public Overrides ReadOnly Property DepartmentUpgrades As Dictionary(Of String, String)
        Get
            Return New Dictionary(Of String, String)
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
            ' The width and height targets cross over: General\image_width goes to
            ' thumbnail_width, while General\image_full_width goes to image_width, so image_width
            ' takes the full-size value.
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
            Return New Dictionary(Of String, String) From {
                {"Cart\os_order_status", "order_status"},
                {"Cart\oc_transfer_status", "transferred_status"},
                {"Cart\os_order_po_num", "order_po_num"}
                }
        End Get
    End Property

#End Region


End Class
