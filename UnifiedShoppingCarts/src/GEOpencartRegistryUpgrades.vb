''' <summary>
''' Supplies the Opencart-specific lookup tables that the inherited upgrade logic works from,
''' together with the cart's name and type. Each table maps an old setting path, written as a
''' section and a value name joined by a backslash, to a new setting name. The settings are grouped
''' into connection, FTP, general, department, customer, item and sales. Every getter builds a new
''' dictionary on each read, so a caller that changes one does not change the next. The general,
''' department and customer groups are empty, so this cart has no settings of those kinds to carry
''' over.
''' </summary>
Public Class GEOpencartRegistryUpgrades
    Inherits clsGECartRegistryUpgrades

    Public Sub New()
        MyBase.New()
    End Sub

    Public Overrides ReadOnly Property CartName As String
        Get
            Return "Opencart"
        End Get
    End Property

    Public Overrides ReadOnly Property CartType As clsGECartRegistryUpgrades.ShoppingCartTypes
        Get
            Return clsGECartRegistryUpgrades.ShoppingCartTypes.Opencart
        End Get
    End Property

    ''' <summary>
    ''' The table prefix is read from the Cart section but is still grouped here with the MySQL
    ''' connection values.
    ''' </summary>
    Public Overrides ReadOnly Property ConnectionUpgrades As Dictionary(Of String, String)
        Get
            Return New Dictionary(Of String, String) From {
                {"MYSQL\MYSQLServer", "server"},
                {"MYSQL\MYSQLDatabase", "database"},
                {"MYSQL\MYSQLDriver", "driver"},
                {"MYSQL\MYSQLUsername", "username"},
                {"MYSQL\MYSQLPassword", "password"},
                {"MYSQL\MYSQLPort", "port"},
                {"MYSQL\PFXCert", "pfx_cert"},
                {"MYSQL\SSLConnection", "use_ssl"},
                {"Cart\oc_opencart_header", "table_prefix"}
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
            ' An empty dictionary leaves nothing to map, rather than returning Nothing for callers
            ' to check.
            Return New Dictionary(Of String, String)
        End Get
    End Property

    Public Overrides ReadOnly Property DepartmentUpgrades As Dictionary(Of String, String)
        Get
            Return New Dictionary(Of String, String)
        End Get
    End Property

    Public Overrides ReadOnly Property CustomerUpgrades As Dictionary(Of String, String)
        Get
            Return New Dictionary(Of String, String)
        End Get
    End Property

    ''' <summary>
    ''' The names shift meaning: the old image_width and image_height become the thumbnail sizes,
    ''' while the old image_full_width and image_full_height take the new image_width and
    ''' image_height names.
    ''' </summary>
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
            ' Keys must match the stored paths exactly, including the os_ prefix on the
            ' purchase-order field, for a setting to be found.
            Return New Dictionary(Of String, String) From {
                {"Cart\oc_order_status", "order_status"},
                {"Cart\oc_transfer_status", "transferred_status"},
                {"Cart\os_order_po_num", "po_field"}
            }
        End Get
    End Property

End Class
