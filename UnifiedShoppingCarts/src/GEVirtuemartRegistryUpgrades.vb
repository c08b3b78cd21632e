''' <summary>
''' Supplies the Virtuemart cart's name and type, plus one settings-migration table for each area:
''' connection, FTP, general, department, customer, item and sales. Each table pairs a
''' backslash-separated source key, written as section and name, with the setting name it becomes.
''' Every getter builds a new dictionary on each read, so a caller that edits the result changes
''' nothing for later reads. The general table has no entries.
''' </summary>
Public Class GEVirtuemartRegistryUpgrades
    Inherits clsGECartRegistryUpgrades

    Overrides ReadOnly Property CartName As String
        Get
            Return "Virtuemart"
        End Get
    End Property

    Public Overrides ReadOnly Property CartType As clsGECartRegistryUpgrades.ShoppingCartTypes
        Get
            Return ShoppingCartTypes.Virtuemart
        End Get
    End Property

    ''' <summary>
    ''' Keys must be unique within one collection initializer, because a repeated key makes Add
    ''' throw ArgumentException each time the getter runs. The MYSQL section supplies the connection
    ''' details, and the two Cart entries carry the table prefix and the Virtuemart version.
    ''' </summary>
    Public Overrides ReadOnly Property ConnectionUpgrades() As Dictionary(Of String, String)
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
                    {"Cart\vc_joomla_header", "table_prefix"},
                    {"Cart\vm_version", "virtuemart_version"}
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
            ' Returns an empty dictionary rather than Nothing, so it enumerates with no entries.
            Return New Dictionary(Of String, String)

        End Get
    End Property

    Public Overrides ReadOnly Property DepartmentUpgrades As Dictionary(Of String, String)
        Get
            Return New Dictionary(Of String, String) From {
                    {"Cart\vm_reorder_cats", "reorder_categories"}
            }
        End Get
    End Property

    Public Overrides ReadOnly Property CustomerUpgrades As Dictionary(Of String, String)
        Get
            ' The dictionary is built into a local and then returned, which gives the same fresh
            ' dictionary as the inline form the other getters use.
            Dim newDict As Dictionary(Of String, String) = (New Dictionary(Of String, String) From {
                    {"NETSUITE\ns_cust_account_shoppergroup", "account_shoppergroup_id"},
                    {"NETSUITE\ns_cust_website_usergroup", "shopper_group_id"},
                    {"NETSUITE\ns_cust_industry", "industry_id"}
                    })

            Return newDict

        End Get
    End Property


    Public Overrides ReadOnly Property ItemUpgrades() As Dictionary(Of String, String)
        Get
            ' Items draw on three sections, and the names shift: General\image_width and
            ' image_height become the thumbnail sizes, while image_full_width and
            ' image_full_height take the plain image_width and image_height names.
            Return New Dictionary(Of String, String) From {
                    {"Cart\vm_special_is_featured", "special_is_featured"},
                    {"Cart\vm_new_cust_to_group", "new_cust_to_group"},
                    {"Cart\vm_add_date_to_slug", "add_date_to_slug"},
                    {"Cart\vm_discount_as_group", "discount_as_group"},
                    {"General\transfer_pics", "transfer_images"},
                    {"General\image_width", "thumbnail_width"},
                    {"General\image_height", "thumbnail_height"},
                    {"General\image_full_width", "image_width"},
                    {"General\image_full_height", "image_height"},
                    {"General\webimagepage", "web_image_path"},
                    {"General\resize_images", "resize_images"},
                    {"NETSUITE\ns_item_description_template", "description_template_id"},
                    {"NETSUITE\ns_warranty_field", "warranty_field_id"},
                    {"NETSUITE\ns_addon_product_field", "addon_product_field"}
            }
        End Get
    End Property

    Public Overrides ReadOnly Property SalesUpgrades() As Dictionary(Of String, String)
        Get
            Return New Dictionary(Of String, String) From {
                    {"Cart\vm_order_status", "order_status"},
                    {"Cart\vm_transfer_status", "transferred_status"}
            }
        End Get
    End Property
End Class
