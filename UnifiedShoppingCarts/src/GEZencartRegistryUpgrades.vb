''' <summary>
''' Supplies the upgrade tables for the Zencart cart to the shared registry upgrade base class, with
''' one read-only property per settings group. Each table maps an old setting path, written as a
''' section and a name joined by a backslash, to the new setting name it becomes. Every getter
''' builds a fresh dictionary on each read, so a caller that edits the returned dictionary leaves
''' later reads unchanged. Groups with nothing to move return an empty dictionary rather than
''' Nothing.
''' </summary>
Public Class GEZencartRegistryUpgrades
    Inherits clsGECartRegistryUpgrades


    'Specify which Cart this Registry Upgrade Class is Responsible for
    Public Overrides ReadOnly Property CartName As String
        Get
            ' The name here and the enum value in CartType both identify this cart, so they must
            ' stay matched if either changes.
            Return "Zencart"
        End Get
    End Property

    'Specify the Shopping Cart Type
    Public Overrides ReadOnly Property CartType As clsGECartRegistryUpgrades.ShoppingCartTypes
        Get
            Return clsGECartRegistryUpgrades.ShoppingCartTypes.Zencart
        End Get
    End Property

    'Specify The Database Connection Upgrades
    Public Overrides ReadOnly Property ConnectionUpgrades As Dictionary(Of String, String)
        Get
            ' Database settings come from the MYSQL section, except the table prefix, which is
            ' read from the Cart section key zc_zencart_header.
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

    'Specify Which FTP Upgrades
    Public Overrides ReadOnly Property FTPUpgrades As Dictionary(Of String, String)
        Get
            ' All six FTP settings come from the FTP section and gain an ftp_ prefix, apart from
            ' Passive, which becomes use_passive.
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

    'Specify Which General Upgrades
    Public Overrides ReadOnly Property GeneralUpgrades As Dictionary(Of String, String)
        Get
            ' Empty, so no general settings are carried over for this cart; the department and
            ' customer groups below follow the same pattern.
            Return New Dictionary(Of String, String)
        End Get
    End Property

    'Specify Which Departments Upgrades
    Public Overrides ReadOnly Property DepartmentUpgrades As Dictionary(Of String, String)
        Get
            Return New Dictionary(Of String, String)
        End Get
    End Property

    'Specify Which Customers Upgrades
    Public Overrides ReadOnly Property CustomerUpgrades As Dictionary(Of String, String)
        Get
            Return New Dictionary(Of String, String)
        End Get
    End Property

    'Specify Which Item Upgrades
    Public Overrides ReadOnly Property ItemUpgrades As Dictionary(Of String, String)
        Get
            ' The old image_width and image_height become the thumbnail sizes, while the old
            ' image_full_ pair takes the image_width and image_height names, so the same name
            ' refers to a different value before and after.
            Return New Dictionary(Of String, String) From {
                    {"General\transfer_pics", "transfer_images"},
                    {"General\image_width", "thumbnail_width"},
                    {"General\image_height", "thumbnail_height"},
                    {"General\image_full_width", "image_width"},
                    {"General\image_full_height", "image_height"}
                }
        End Get
    End Property

    'Specify Which Sales Upgrades
    Public Overrides ReadOnly Property SalesUpgrades As Dictionary(Of String, String)
        Get
            ' Sales settings all come from the Cart section; the new names drop the os_ or oc_
            ' prefix, and transfer_status becomes transferred_status.
            Return New Dictionary(Of String, String) From {
                    {"Cart\os_order_status", "order_status"},
                    {"Cart\oc_transfer_status", "transferred_status"},
                    {"Cart\os_order_po_num", "order_po_num"}
                }
        End Get
    End Property

End Class
