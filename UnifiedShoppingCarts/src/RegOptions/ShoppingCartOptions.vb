' Builds a tree of option objects for one shopping-cart integration, where every node is a
' GenOptionsKey created from a path array and the same EncryptionProperties instance. The outer
' constructor reads cart_type once the base constructor has run and creates at most one cart
' object. That cart object passes its path through clCommon.AddToArray with its own name, then
' creates the section objects it needs (Connection, Departments, Customers, FTP, Items, Sales)
' under that path. Callers reach the active cart through Current, which returns the first cart
' field that is not Nothing in a fixed order. They then use the cart's typed Get accessors, or
' _getDB and _getCon, which turn the stored connection values into fresh parameter objects for a
' MySQL database, a web API or an MDB file.
Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports PrisaVel.Crypting
Imports RalleBex
Imports RalleBex.RegOptions
Imports UnifiedShoppingCarts.RegOptions.ShoppingCartOptions

Namespace RegOptions
''' <summary>
''' Root options object, and itself a GenOptionsKey. Its cart_type value decides which one of the
''' ten nested cart objects below is built, and the cart fields keep that object for the life of
''' this instance.
''' </summary>
Public Class ShoppingCartOptions
    Inherits GenOptionsKey

    ''' <summary>
    ''' The Select reads cart_type right after MyBase.New, so only a value the base constructor has
    ''' put there can pick a cart. A value matching none of the ten cases leaves every cart field
    ''' Nothing, and Current then returns Nothing. The chosen cart gets the same path array and
    ''' EncryptionProperties, and builds its own sub-paths from them.
    ''' </summary>
    Public Sub New(path As String(), REGKEY_OPTIONS As EncryptionProperties)
        MyBase.New(path, REGKEY_OPTIONS)
        ' Example: if cart_type holds the value of ShoppingCartTypes.Shopify, only the Shopify
        ' field is assigned, and Current later returns that object typed as
        ' ShoppingCartOptionsBase.
        Select Case _selected_cart_type
            Case clsGECartRegistryUpgrades.ShoppingCartTypes.Magento1
                Magento1 = New ShoppingCartOptionsMagento1(path, REGKEY_OPTIONS)
            Case clsGECartRegistryUpgrades.ShoppingCartTypes.Magento2
                Magento2 = New ShoppingCartOptionsMagento2(path, REGKEY_OPTIONS)
            Case clsGECartRegistryUpgrades.ShoppingCartTypes.Opencart
                Opencart = New ShoppingCartOptionsOpencart(path, REGKEY_OPTIONS)
            Case clsGECartRegistryUpgrades.ShoppingCartTypes.OsCommerce
                OsCommerce = New ShoppingCartOptionsOsCommerce(path, REGKEY_OPTIONS)
            Case clsGECartRegistryUpgrades.ShoppingCartTypes.Shopify
                Shopify = New ShoppingCartOptionsShopify(path, REGKEY_OPTIONS)
            Case clsGECartRegistryUpgrades.ShoppingCartTypes.Virtuemart
                Virtuemart = New ShoppingCartOptionsVirtuemart(path, REGKEY_OPTIONS)
            Case clsGECartRegistryUpgrades.ShoppingCartTypes.WooCommerce
                Woocommerce = New ShoppingCartOptionsWooCommerce(path, REGKEY_OPTIONS)
            Case clsGECartRegistryUpgrades.ShoppingCartTypes.Zencart
                Zencart = New ShoppingCartOptionsZencart(path, REGKEY_OPTIONS)
            Case clsGECartRegistryUpgrades.ShoppingCartTypes.Fairscan
                Fairscan = New ShoppingCartOptionsFairscan(path, REGKEY_OPTIONS)
            Case clsGECartRegistryUpgrades.ShoppingCartTypes.SPLynx
                SPLynx = New ShoppingCartOptionsSPLynx(path, REGKEY_OPTIONS)
        End Select
    End Sub

    ''' <summary>
    ''' Kept as a plain Integer; _selected_cart_type reads it as the ShoppingCartTypes enum so the
    ''' constructor can compare it against named members.
    ''' </summary>
    Public Property cart_type As Integer
    ''' <summary>
    ''' The Integer is converted with no range check. A number that is not one of the enum's members
    ''' still converts, and then no Case in the constructor matches.
    ''' </summary>
    Public ReadOnly Property _selected_cart_type As clsGECartRegistryUpgrades.ShoppingCartTypes
        Get
            Return cart_type
        End Get
    End Property

    'new cart options
    Public Fairscan As ShoppingCartOptionsFairscan
    ''' <summary>
    ''' These cart fields are public and writable. The constructor fills at most one, but if a
    ''' caller assigns another, the fixed order in Current decides which one is returned.
    ''' </summary>
    Public Magento1 As ShoppingCartOptionsMagento1
    Public Magento2 As ShoppingCartOptionsMagento2
    Public Opencart As ShoppingCartOptionsOpencart
    Public OsCommerce As ShoppingCartOptionsOsCommerce
    Public Shopify As ShoppingCartOptionsShopify
    Public SPLynx As ShoppingCartOptionsSPLynx
    Public Virtuemart As ShoppingCartOptionsVirtuemart
    Public Woocommerce As ShoppingCartOptionsWooCommerce
    Public Zencart As ShoppingCartOptionsZencart

    ''' <summary>
    ''' Select Case True returns the first cart field that is not Nothing, in the order Fairscan,
    ''' Magento1, Magento2, OsCommerce, Opencart, Shopify, SPLynx, Virtuemart, Woocommerce, Zencart.
    ''' This order only matters when more than one field is set. The result is typed as the base
    ''' class, so callers cast it back to the concrete cart to reach its _getCon or typed accessors.
    ''' </summary>
    Public ReadOnly Property Current As ShoppingCartOptionsBase
        Get
            Select Case True
                Case Not IsNothing(Fairscan)
                    Return Fairscan
                Case Not IsNothing(Magento1)
                    Return Magento1
                Case Not IsNothing(Magento2)
                    Return Magento2
                Case Not IsNothing(OsCommerce)
                    Return OsCommerce
                Case Not IsNothing(Opencart)
                    Return Opencart
                Case Not IsNothing(Shopify)
                    Return Shopify
                Case Not IsNothing(SPLynx)
                    Return SPLynx
                Case Not IsNothing(Virtuemart)
                    Return Virtuemart
                Case Not IsNothing(Woocommerce)
                    Return Woocommerce
                Case Not IsNothing(Zencart)
                    Return Zencart
                ' Reached when cart_type matched no case and no cart field was assigned
                ' afterwards; every caller of Current has to allow for Nothing.
                Case Else
                    Return Nothing
            End Select
        End Get
    End Property

    'cart classes
    Public MustInherit Class ShoppingCartOptionsBase
        Protected _ProfilePath As String                 'path to the profile

        ''' <summary>
        ''' Each cart constructor stores its own nested OptionsConnection subclass here. The typed
        ''' accessors in each cart hand this base-typed field back as that subclass through an
        ''' implicit conversion, which succeeds only because the constructor stored that exact type.
        ''' </summary>
        Public Connection As GenOptionsKey              'connection keys
        ''' <summary>
        ''' Only Magento1, Magento2, Virtuemart, WooCommerce, Zencart and OsCommerce build a
        ''' Departments section. On Opencart, Shopify, Fairscan and SPLynx this field stays Nothing
        ''' unless a caller assigns it.
        ''' </summary>
        Public Departments As GenOptionsKey             'department keys
        ''' <summary>
        ''' Built by Magento2, Shopify, Virtuemart, WooCommerce, Fairscan and SPLynx. Magento1,
        ''' Opencart, Zencart and OsCommerce leave it Nothing.
        ''' </summary>
        Public Customers As ShoppingCartOptionsCustomers                'customer keys
        ''' <summary>
        ''' Built by Opencart, Shopify, Virtuemart, WooCommerce, Zencart and OsCommerce, each time
        ''' as the shared ShoppingCartOptionsFTP with no subclass. Magento1, Magento2, Fairscan and
        ''' SPLynx leave it Nothing.
        ''' </summary>
        Public FTP As ShoppingCartOptionsFTP            'FTP keys
        ''' <summary>
        ''' Built by every cart except Fairscan and SPLynx, always as that cart's own OptionsItems
        ''' subclass of ShoppingCartOptionsItems.
        ''' </summary>
        Public Items As ShoppingCartOptionsItems        'item keys
        ''' <summary>
        ''' Every cart constructor in this file assigns Sales, so it is the one section that is
        ''' never left Nothing by construction.
        ''' </summary>
        Public Sales As ShoppingCartOptionsSales        'sales keys

        ''' <summary>
        ''' The four carts backed by MySQL (Opencart, Virtuemart, Zencart, OsCommerce) return a new
        ''' GEMysqlParams on each read. The API and MDB-file carts return Nothing, so a Nothing here
        ''' means the current cart has no MySQL connection defined in these options.
        ''' </summary>
        MustOverride ReadOnly Property _getDB As GEMysqlParams

    End Class

    'sub classes
    Public Class ShoppingCartOptionsCustomers
        Inherits GenOptionsKey

        ''' <summary>
        ''' Only forwards to GenOptionsKey. The path array it receives already ends with the
        ''' Customers section name added by the cart constructor.
        ''' </summary>
        Public Sub New(path As String(), REGKEY_OPTIONS As EncryptionProperties)
            MyBase.New(path, REGKEY_OPTIONS)

        End Sub

        ''' <summary>
        ''' Customer settings shared by every cart's customer section; the cart subclasses add their
        ''' own fields beside these two.
        ''' </summary>
        Public Property sync_all_customers As Integer
        Public Property reverse_transfer As Boolean

    End Class

    ''' <summary>
    ''' Used directly, never subclassed, by every cart that has an FTP section, so these six
    ''' properties are the complete FTP setting set. Note that ftp_port is held as a String.
    ''' </summary>
    Public Class ShoppingCartOptionsFTP
        Inherits GenOptionsKey

        ''' <summary>
        ''' Receives a path ending in the FTP section name; nothing beyond the base constructor
        ''' runs.
        ''' </summary>
        Public Sub New(path As String(), REGKEY_OPTIONS As EncryptionProperties)
            MyBase.New(path, REGKEY_OPTIONS)

        End Sub

        Public Property ftp_host As String
        Public Property ftp_password As String
        Public Property ftp_port As String
        Public Property ftp_remote_path As String
        Public Property ftp_username As String
        Public Property use_passive As Boolean
    End Class

    ''' <summary>
    ''' Base for every cart's Items section. The image and thumbnail sizes are plain Integers with
    ''' no range checks here, and set_alias uses the CartAliasOptions type defined outside this
    ''' file.
    ''' </summary>
    Public Class ShoppingCartOptionsItems
        Inherits GenOptionsKey

        ''' <summary>
        ''' Receives a path ending in the Items section name and forwards it unchanged.
        ''' </summary>
        Public Sub New(path As String(), REGKEY_OPTIONS As EncryptionProperties)
            MyBase.New(path, REGKEY_OPTIONS)

        End Sub

        Public Property always_in_stock As Boolean
        Public Property disable_inactive_products As Boolean
        Public Property image_height As Integer
        Public Property image_width As Integer
        Public Property pricing_by_store As Boolean
        Public Property resize_images As Boolean
        Public Property thumbnail_height As Integer
        Public Property thumbnail_width As Integer
        Public Property transfer_images As Boolean
        Public Property web_image_path As String
        Public Property update_categories_on_existing As Boolean
        Public Property qty_breaks_are_variations As Boolean
        Public Property set_alias As CartAliasOptions

    End Class

    ''' <summary>
    ''' Base for every cart's Sales section. Opencart creates it as is; every other cart creates a
    ''' subclass that may add surcharge or VAT fields.
    ''' </summary>
    Public Class ShoppingCartOptionsSales
        Inherits GenOptionsKey

        ''' <summary>
        ''' Receives a path ending in the Sales section name and forwards it unchanged.
        ''' </summary>
        Public Sub New(path As String(), REGKEY_OPTIONS As EncryptionProperties)
            MyBase.New(path, REGKEY_OPTIONS)

        End Sub

        ''' <summary>
        ''' The three status values are held as free-form strings; nothing here checks them against
        ''' a list of allowed statuses.
        ''' </summary>
        Public Property cancelled_status As String
        Public Property order_status As String
        Public Property transferred_status As String
        Public Property po_field As String
        Public Property freight_includes_tax As Boolean
        ''' <summary>
        ''' The purchase-order number behaviour uses the OrderPONumberOptions type defined outside
        ''' this file, alongside the plain po_field name above.
        ''' </summary>
        Public Property order_po_num As OrderPONumberOptions

    End Class

    ''' <summary>
    ''' Magento1 cart: builds Connection, Departments, Items and Sales, but not Customers or FTP.
    ''' _getDB returns Nothing, and the API parameters come from _getCon.
    ''' </summary>
    Public Class ShoppingCartOptionsMagento1
        Inherits ShoppingCartOptionsBase

        ''' <summary>
        ''' ShoppingCartOptionsBase has no constructor of its own that takes a path, so each section
        ''' object is created here. Each section path is formed by joining path with commas,
        ''' appending the section name and splitting again. For example, {"Opts","Magento1"} becomes
        ''' {"Opts","Magento1","Connection"}.
        ''' </summary>
        Public Sub New(path As String(), REGKEY_OPTIONS As EncryptionProperties)

            ' Runs before every String.Join below, so whatever this call does to path is seen by
            ' all four section paths.
            clCommon.AddToArray(path, "Magento1")

            'connection
            Dim ConnectOpt As String = String.Join(",", path) & ",Connection"
            ' Split(",") undoes the Join, so a path segment that itself contains a comma would
            ' come back as two segments. The object stored is the nested Magento1
            ' OptionsConnection, which GetConnectionOpt relies on.
            Connection = New OptionsConnection(ConnectOpt.Split(","), REGKEY_OPTIONS)

            'department
            Dim DeptOpt As String = String.Join(",", path) & ",Departments"
            ' Stored as the Magento1 OptionsDepartments, the type GetDeptOpt converts the field
            ' back to.
            Departments = New OptionsDepartments(DeptOpt.Split(","), REGKEY_OPTIONS)

            'item
            Dim ItemOpt As String = String.Join(",", path) & ",Items"
            ' Stored as the Magento1 OptionsItems, so the shared item settings and the Magento1
            ' item switches come from one object.
            Items = New OptionsItems(ItemOpt.Split(","), REGKEY_OPTIONS)

            'sales
            Dim SalesOpt As String = String.Join(",", path) & ",Sales"
            ' Stored as the Magento1 OptionsSales, which adds the surcharge and VAT fields to the
            ' shared sales settings.
            Sales = New OptionsSales(SalesOpt.Split(","), REGKEY_OPTIONS)

        End Sub

        ''' <summary>
        ''' Hands back the base-typed Connection field as the nested OptionsConnection through an
        ''' implicit conversion. _getCon reads every value through this accessor.
        ''' </summary>
        Public ReadOnly Property GetConnectionOpt As OptionsConnection
            Get
                Return Connection
            End Get
        End Property

        ''' <summary>
        ''' Converts the base Departments field back to the Magento1 departments type; valid because
        ''' the constructor stored that type.
        ''' </summary>
        Public ReadOnly Property GetDeptOpt As OptionsDepartments
            Get
                Return Departments
            End Get
        End Property

        ''' <summary>
        ''' Converts the base Items field back to the Magento1 items type so callers can reach the
        ''' Magento1-only switches.
        ''' </summary>
        Public ReadOnly Property GetItemOpt As OptionsItems
            Get
                Return Items
            End Get
        End Property

        ''' <summary>
        ''' Converts the base Sales field back to the Magento1 sales type so the surcharge and VAT
        ''' fields are reachable.
        ''' </summary>
        Public ReadOnly Property GetSaleOpt As OptionsSales
            Get
                Return Sales
            End Get
        End Property

        ''' <summary>
        ''' No MySQL parameters for this cart, because its connection section holds API settings
        ''' only.
        ''' </summary>
        Public Overrides ReadOnly Property _getDB As GEMysqlParams
            Get
                Return Nothing
            End Get
        End Property
        ''' <summary>
        ''' Builds a new GEMagento1Params on every read from the current connection values, so a
        ''' changed setting appears on the next read. magento_version, store_id and website_id are
        ''' not copied into it and must be read from the connection itself.
        ''' </summary>
        Public ReadOnly Property _getCon As GEMagento1Params
            Get
                Return New GEMagento1Params With {
                    .URL = GetConnectionOpt.api_url,
                    .Username = GetConnectionOpt.api_username,
                    .Password = GetConnectionOpt.api_password,
                    .http_username = GetConnectionOpt.http_username,
                    .http_password = GetConnectionOpt.http_password
                }
            End Get
        End Property

        ''' <summary>
        ''' Magento1 connection section: API and HTTP credentials plus store and website
        ''' identifiers. website_id can also be parsed into a dictionary by getMagentoWebsiteIDs.
        ''' </summary>
        Public Class OptionsConnection
            Inherits GenOptionsKey

            Public Sub New(path As String(), REGKEY_OPTIONS As EncryptionProperties)
                MyBase.New(path, REGKEY_OPTIONS)

            End Sub

            Public Property api_password As String
            Public Property api_url As String
            Public Property api_username As String
            Public Property http_password As String
            Public Property http_username As String
            Public Property magento_version As String
            Public Property store_id As String
            Public Property website_id As String

            ''' <summary>
            ''' Stays False until getMagentoWebsiteIDs has been read and met at least one entry
            ''' containing a colon. Reading this flag first always gives False.
            ''' </summary>
            Public ReadOnly Property is_dynamic_headers As Boolean
                Get
                    Return _is_dynamic_headers
                End Get
            End Property
            Private _is_dynamic_headers As Boolean = False

            ''' <summary>
            ''' Parses website_id, through its backing field _website_id, as a comma-separated list
            ''' of bare ids or id:value pairs, and caches the dictionary. After a successful parse,
            ''' later changes to website_id are not picked up. Example: "1:base,2" gives
            ''' {"1":"base","2":""} and sets is_dynamic_headers, while "1,2" gives {"1":"","2":""}
            ''' and leaves the flag False.
            ''' </summary>
            Public ReadOnly Property getMagentoWebsiteIDs As Dictionary(Of String, String)
                Get
                    Try
                        ' A cached dictionary is returned as is, so the parsing below runs at most
                        ' once per successful result.
                        If Not IsNothing(_MagentoWesiteIDs) Then Return _MagentoWesiteIDs
                        Dim dynamicheaders As String = ""
                        ' A Nothing website_id throws here, and the Catch turns that into a
                        ' Nothing result.
                        Dim array_csv As String() = _website_id.Split(",")
                        _MagentoWesiteIDs = New Dictionary(Of String, String)
                        For Each line As String In array_csv
                            If InStr(line, ":") > 0 Then
                                ' The flag is set before Add, so it stays True even if Add then
                                ' throws for this entry.
                                _is_dynamic_headers = True
                                ' Only the first two parts are used. For example, "1:a:b" maps "1"
                                ' to "a", and the rest is dropped.
                                Dim dynarray As String() = line.Split(":")
                                ' Add throws on an id that is already in the dictionary. The Catch
                                ' then discards the whole dictionary, not just the duplicate.
                                _MagentoWesiteIDs.Add(dynarray(0), dynarray(1))
                                If dynamicheaders = "" Then
                                    dynamicheaders = dynarray(0)
                                Else
                                    dynamicheaders &= "," & dynarray(0)
                                End If
                            Else
                                ' A bare id is stored with an empty value, which is how callers
                                ' can tell it apart from an id:value entry.
                                _MagentoWesiteIDs.Add(line, "")
                                If dynamicheaders = "" Then
                                    dynamicheaders = line
                                Else
                                    dynamicheaders &= "," & line
                                End If
                            End If
                        Next
                        Return _MagentoWesiteIDs
                    Catch ex As Exception
                        _MagentoWesiteIDs = Nothing
                        Return Nothing
                    End Try
                End Get
            End Property
            ''' <summary>
            ''' Starts as Nothing, which the getter takes to mean "not parsed yet".
            ''' </summary>
            Protected _MagentoWesiteIDs As Dictionary(Of String, String) = Nothing

        End Class

        ''' <summary>
        ''' Magento1 category settings; the two switches control syncing of existing product
        ''' categories and use of a category cache.
        ''' </summary>
        Public Class OptionsDepartments
            Inherits GenOptionsKey

            Public Sub New(path As String(), REGKEY_OPTIONS As EncryptionProperties)
                MyBase.New(path, REGKEY_OPTIONS)

            End Sub

            Public Property sync_existing_product_categories As Boolean
            Public Property use_category_cache As Boolean

        End Class

        ''' <summary>
        ''' Adds Magento1 item switches, such as tax-inclusive prices and group pricing, to the
        ''' shared item settings.
        ''' </summary>
        Public Class OptionsItems
            Inherits ShoppingCartOptionsItems

            Public Sub New(path() As String, REGKEY_OPTIONS As EncryptionProperties)
                MyBase.New(path, REGKEY_OPTIONS)

            End Sub

            Public Property mg_only_add_products As Boolean
            Public Property prices_include_tax As Boolean
            Public Property sync_existing As Boolean
            Public Property use_product_cache As Boolean
            Public Property use_group_pricing As Boolean

        End Class

        ''' <summary>
        ''' Adds surcharge, status-update and customer VAT settings to the shared sales settings;
        ''' use_cust_vat appears in the Magento1 and Fairscan sales sections but not in the Magento2
        ''' one.
        ''' </summary>
        Public Class OptionsSales
            Inherits ShoppingCartOptionsSales

            Public Sub New(path() As String, REGKEY_OPTIONS As EncryptionProperties)
                MyBase.New(path, REGKEY_OPTIONS)

            End Sub

            Public Property enable_surcharge As Boolean
            Public Property mg_surcharge_field As String
            Public Property surcharge_field As String
            Public Property update_status_on_success As Boolean
            Public Property use_cust_vat As Boolean

        End Class

    End Class

    ''' <summary>
    ''' Magento2 cart: the same sections as Magento1 plus Customers. Its API parameters also carry
    ''' an api_token.
    ''' </summary>
    Public Class ShoppingCartOptionsMagento2
        Inherits ShoppingCartOptionsBase

        ''' <summary>
        ''' Section order is Connection, Departments, Items, Customers, Sales. Each path is built
        ''' from path as left by clCommon.AddToArray, using the same join-and-split method as the
        ''' other carts.
        ''' </summary>
        Public Sub New(path As String(), REGKEY_OPTIONS As EncryptionProperties)

            ' Runs before the joins below, so every section path is built from path as it stands
            ' after this call.
            clCommon.AddToArray(path, "Magento2")

            'connection
            Dim ConnectOpt As String = String.Join(",", path) & ",Connection"
            Connection = New OptionsConnection(ConnectOpt.Split(","), REGKEY_OPTIONS)

            'department
            Dim DeptOpt As String = String.Join(",", path) & ",Departments"
            Departments = New OptionsDepartments(DeptOpt.Split(","), REGKEY_OPTIONS)

            'item
            Dim ItemOpt As String = String.Join(",", path) & ",Items"
            Items = New OptionsItems(ItemOpt.Split(","), REGKEY_OPTIONS)

            'customer
            Dim CustOpt As String = String.Join(",", path) & ",Customers"
            ' Creates the Magento2 OptionsCustomers, which adds nothing to the shared customer
            ' fields but gives the section its own path.
            Customers = New OptionsCustomers(CustOpt.Split(","), REGKEY_OPTIONS)

            'sales
            Dim SalesOpt As String = String.Join(",", path) & ",Sales"
            Sales = New OptionsSales(SalesOpt.Split(","), REGKEY_OPTIONS)

        End Sub

        ''' <summary>
        ''' Returns the same object as GetConnectionOpt; both convert the base Connection field to
        ''' the Magento2 connection type.
        ''' </summary>
        Public ReadOnly Property Magento2Connection As OptionsConnection
            Get
                Return Connection
            End Get
        End Property

        ''' <summary>
        ''' No MySQL parameters, because this cart connects through its API settings.
        ''' </summary>
        Public Overrides ReadOnly Property _getDB As GEMysqlParams
            Get
                Return Nothing
            End Get
        End Property
        ''' <summary>
        ''' Builds a new GEMagento2Params on every read. Both the token and the username and
        ''' password are copied, and this property does not choose between them. Store, website and
        ''' version values stay on the connection.
        ''' </summary>
        Public ReadOnly Property _getCon As GEMagento2Params
            Get
                Return New GEMagento2Params With {
                    .URL = GetConnectionOpt.api_url,
                    .token = GetConnectionOpt.api_token,
                    .Username = GetConnectionOpt.api_username,
                    .Password = GetConnectionOpt.api_password,
                    .HTTPUsername = GetConnectionOpt.http_username,
                    .HTTPPassword = GetConnectionOpt.http_password
                }
            End Get
        End Property

        ''' <summary>
        ''' Implicit conversion of the base Connection field, valid because the constructor stored a
        ''' Magento2 OptionsConnection there; _getCon depends on it.
        ''' </summary>
        Public ReadOnly Property GetConnectionOpt As OptionsConnection
            Get
                Return Connection
            End Get
        End Property

        Public ReadOnly Property GetItemOpt As OptionsItems
            Get
                Return Items
            End Get
        End Property

        ''' <summary>
        ''' Converts the base Customers field back to the Magento2 customer type built in the
        ''' constructor.
        ''' </summary>
        Public ReadOnly Property GetCustOpt As OptionsCustomers
            Get
                Return Customers
            End Get
        End Property

        Public ReadOnly Property GetSaleOpt As OptionsSales
            Get
                Return Sales
            End Get
        End Property

        ''' <summary>
        ''' Same role as GetDeptOpt on the other carts, with a lower-case first letter; it returns
        ''' the Departments field built in the constructor.
        ''' </summary>
        Public ReadOnly Property getDeptOpt As OptionsDepartments
            Get
                Return Departments
            End Get
        End Property

        'cart classes
        Public Class OptionsConnection
            Inherits GenOptionsKey

            ''' <summary>
            ''' Receives a path ending in Connection and forwards it to GenOptionsKey; the fields
            ''' below carry the Magento2 API settings.
            ''' </summary>
            Public Sub New(path() As String, REGKEY_OPTIONS As EncryptionProperties)
                MyBase.New(path, REGKEY_OPTIONS)

            End Sub

            Public Property api_password As String
            Public Property api_token As String
            Public Property api_url As String
            Public Property api_username As String
            Public Property http_password As String
            Public Property http_username As String
            Public Property magento_version As String
            Public Property store_id As String
            Public Property website_id As String
            ''' <summary>
            ''' Remains False until getMagentoWebsiteIDs has been read and found an entry with a
            ''' colon.
            ''' </summary>
            Public ReadOnly Property is_dynamic_headers As Boolean
                Get
                    Return _is_dynamic_headers
                End Get
            End Property
            Private _is_dynamic_headers As Boolean = False

            ''' <summary>
            ''' Same parsing and caching as the Magento1 connection. Example: "10:eu,20:us" gives
            ''' {"10":"eu","20":"us"} with is_dynamic_headers True, while "10,10" makes Add throw
            ''' and the result Nothing.
            ''' </summary>
            Public ReadOnly Property getMagentoWebsiteIDs As Dictionary(Of String, String)
                Get
                    Try
                        ' Once a parse has succeeded, the cached dictionary is returned as is,
                        ' even if website_id has changed since.
                        If Not IsNothing(_MagentoWesiteIDs) Then Return _MagentoWesiteIDs
                        Dim dynamicheaders As String = ""
                        ' A Nothing website_id fails here, and the Catch below turns that into
                        ' Nothing.
                        Dim array_csv As String() = _website_id.Split(",")
                        _MagentoWesiteIDs = New Dictionary(Of String, String)
                        For Each line As String In array_csv
                            If InStr(line, ":") > 0 Then
                                ' Set before Add, so a duplicate entry that throws still leaves
                                ' the flag True.
                                _is_dynamic_headers = True
                                ' Any parts after the second colon-separated part are ignored.
                                Dim dynarray As String() = line.Split(":")
                                _MagentoWesiteIDs.Add(dynarray(0), dynarray(1))
                                If dynamicheaders = "" Then
                                    dynamicheaders = dynarray(0)
                                Else
                                    dynamicheaders &= "," & dynarray(0)
                                End If
                            Else
                                ' Bare ids get an empty value, so a list with no colons yields
                                ' keys with empty values.
                                _MagentoWesiteIDs.Add(line, "")
                                If dynamicheaders = "" Then
                                    dynamicheaders = line
                                Else
                                    dynamicheaders &= "," & line
                                End If
                            End If
                        Next
                        Return _MagentoWesiteIDs
                    Catch ex As Exception
                        ' Clearing the cache means the next read parses website_id again instead
                        ' of keeping a failed result.
                        _MagentoWesiteIDs = Nothing
                        Return Nothing
                    End Try
                End Get
            End Property
            ''' <summary>
            ''' Nothing here means "not parsed yet" to the getter above.
            ''' </summary>
            Protected _MagentoWesiteIDs As Dictionary(Of String, String) = Nothing

        End Class

        Public Class OptionsDepartments
            Inherits GenOptionsKey

            Public Sub New(path() As String, REGKEY_OPTIONS As EncryptionProperties)
                MyBase.New(path, REGKEY_OPTIONS)

            End Sub

            Public Property sync_existing_product_categories As Boolean
            Public Property use_category_cache As Boolean

        End Class

        ''' <summary>
        ''' Magento2 item section: the shared item settings plus three Magento-specific switches. It
        ''' has no tax or group-pricing switches, unlike Magento1.
        ''' </summary>
        Public Class OptionsItems
            Inherits ShoppingCartOptionsItems

            Public Sub New(path() As String, REGKEY_OPTIONS As EncryptionProperties)
                MyBase.New(path, REGKEY_OPTIONS)

            End Sub

            Public Property mg_only_add_products As Boolean
            Public Property sync_existing As Boolean
            Public Property use_product_cache As Boolean

        End Class

        ''' <summary>
        ''' Adds no fields; it gives the Magento2 customer section its own type, which GetCustOpt
        ''' converts to.
        ''' </summary>
        Public Class OptionsCustomers
            Inherits ShoppingCartOptionsCustomers

            Public Sub New(path() As String, REGKEY_OPTIONS As EncryptionProperties)
                MyBase.New(path, REGKEY_OPTIONS)

            End Sub

        End Class

        ''' <summary>
        ''' Surcharge and status-update settings on top of the shared sales fields, without the
        ''' use_cust_vat switch that Magento1 has.
        ''' </summary>
        Public Class OptionsSales
            Inherits ShoppingCartOptionsSales

            Public Sub New(path() As String, REGKEY_OPTIONS As EncryptionProperties)
                MyBase.New(path, REGKEY_OPTIONS)

            End Sub

            Public Property enable_surcharge As Boolean
            Public Property mg_surcharge_field As String
            Public Property surcharge_field As String
            Public Property update_status_on_success As Boolean

        End Class

    End Class

    ''' <summary>
    ''' Opencart options. _getDB builds the MySQL parameters from the connection, as Zencart's does;
    ''' there is no _getCon.
    ''' </summary>
    Public Class ShoppingCartOptionsOpencart
        Inherits ShoppingCartOptionsBase

        ''' <summary>
        ''' Builds Connection, FTP, Items and Sales only; Departments and Customers stay Nothing.
        ''' Sales is the shared ShoppingCartOptionsSales with no subclass.
        ''' </summary>
        Public Sub New(path As String(), REGKEY_OPTIONS As EncryptionProperties)

            ' Runs before the joins, so the Opencart name reaches every section path only through
            ' whatever this call does to path.
            clCommon.AddToArray(path, "Opencart")

            'connection
            Dim ConnectOpt As String = String.Join(",", path) & ",Connection"
            Connection = New OptionsConnection(ConnectOpt.Split(","), REGKEY_OPTIONS)

            'ftp
            Dim ftpOpt As String = String.Join(",", path) & ",FTP"
            ' The FTP section uses the shared FTP class directly, with the section name FTP
            ' appended to the cart path.
            FTP = New ShoppingCartOptionsFTP(ftpOpt.Split(","), REGKEY_OPTIONS)

            'item
            Dim ItemOpt As String = String.Join(",", path) & ",Items"
            Items = New OptionsItems(ItemOpt.Split(","), REGKEY_OPTIONS)

            'sale
            Dim saleOpt As String = String.Join(",", path) & ",Sales"
            ' The only cart that stores the base sales type, so this cart has no sales fields
            ' beyond the shared ones.
            Sales = New ShoppingCartOptionsSales(saleOpt.Split(","), REGKEY_OPTIONS)

        End Sub

        ''' <summary>
        ''' Implicit conversion of the base Connection field to the Opencart connection type, which
        ''' _getDB reads from.
        ''' </summary>
        Public ReadOnly Property OpencartConnection As OptionsConnection
            Get
                Return Connection
            End Get
        End Property
        Public ReadOnly Property GetItemOpt As OptionsItems
            Get
                Return Items
            End Get
        End Property

        ''' <summary>
        ''' Returns a new GEMysqlParams on each read. table_prefix is not copied, so code that needs
        ''' it reads OpencartConnection.table_prefix.
        ''' </summary>
        Public Overrides ReadOnly Property _getDB As GEMysqlParams
            Get
                Return New GEMysqlParams With {
                    .Database = OpencartConnection.database,
                    .Driver = OpencartConnection.driver,
                    .Password = OpencartConnection.password,
                    .PFXCertificate = OpencartConnection.pfx_cert,
                    .Port = OpencartConnection.port,
                    .Server = OpencartConnection.server,
                    .SSLConnect = OpencartConnection.use_ssl,
                    .Username = OpencartConnection.username
                }
            End Get
        End Property

        ''' <summary>
        ''' MySQL connection settings. port is a String here, and use_ssl together with pfx_cert
        ''' feeds the SSL fields of GEMysqlParams.
        ''' </summary>
        Public Class OptionsConnection
            Inherits GenOptionsKey

            Public Sub New(path() As String, REGKEY_OPTIONS As EncryptionProperties)
                MyBase.New(path, REGKEY_OPTIONS)

            End Sub

            Public Property database As String
            Public Property driver As String
            Public Property password As String
            Public Property pfx_cert As String
            Public Property port As String
            Public Property server As String
            Public Property table_prefix As String
            Public Property use_ssl As Boolean
            Public Property username As String

        End Class

        ''' <summary>
        ''' Adds no fields; it gives the Opencart item section its own type for GetItemOpt.
        ''' </summary>
        Public Class OptionsItems
            Inherits ShoppingCartOptionsItems

            Public Sub New(path() As String, REGKEY_OPTIONS As EncryptionProperties)
                MyBase.New(path, REGKEY_OPTIONS)

            End Sub

        End Class

    End Class

    ''' <summary>
    ''' Shopify cart: builds Connection, Customers, FTP, Items and Sales, with API parameters from
    ''' _getCon and no MySQL parameters.
    ''' </summary>
    Public Class ShoppingCartOptionsShopify
        Inherits ShoppingCartOptionsBase

        ''' <summary>
        ''' OptionsCustomers and OptionsSales here resolve to the classes declared directly in
        ''' ShoppingCartOptions, because Shopify declares no nested classes of those names.
        ''' </summary>
        Public Sub New(path As String(), REGKEY_OPTIONS As EncryptionProperties)

            clCommon.AddToArray(path, "Shopify")

            'connection
            Dim ConnectOpt As String = String.Join(",", path) & ",Connection"
            ' Stores the nested Shopify OptionsConnection, the type GetConnectionOpt and _getCon
            ' rely on.
            Connection = New OptionsConnection(ConnectOpt.Split(","), REGKEY_OPTIONS)

            'customers
            Dim custOpt As String = String.Join(",", path) & ",Customers"
            Customers = New OptionsCustomers(custOpt.Split(","), REGKEY_OPTIONS)

            'ftp
            Dim ftpOpt As String = String.Join(",", path) & ",FTP"
            ' Shared FTP settings under the Shopify path, with the section name FTP.
            FTP = New ShoppingCartOptionsFTP(ftpOpt.Split(","), REGKEY_OPTIONS)

            'item
            Dim ItemOpt As String = String.Join(",", path) & ",Items"
            Items = New OptionsItems(ItemOpt.Split(","), REGKEY_OPTIONS)

            'sale
            Dim saleOpt As String = String.Join(",", path) & ",Sales"
            Sales = New OptionsSales(saleOpt.Split(","), REGKEY_OPTIONS)

        End Sub

        Public Overrides ReadOnly Property _getDB As GEMysqlParams
            Get
                Return Nothing
            End Get
        End Property
        ''' <summary>
        ''' Builds a new GEShopifyParams on each read, copying the URL, key, secret and token
        ''' straight from the connection section.
        ''' </summary>
        Public ReadOnly Property _getCon As GEShopifyParams
            Get
                Return New GEShopifyParams With {
                    .URL = GetConnectionOpt.api_url,
                    .api_key = GetConnectionOpt.api_key,
                    .api_secret = GetConnectionOpt.api_secret,
                    .token = GetConnectionOpt.token
                }
            End Get
        End Property

        ''' <summary>
        ''' Implicit conversion of the base Connection field, valid because the constructor stored
        ''' the Shopify connection type.
        ''' </summary>
        Public ReadOnly Property GetConnectionOpt As OptionsConnection
            Get
                Return Connection
            End Get
        End Property
        Public ReadOnly Property GetCustOpt As OptionsCustomers
            Get
                Return Customers
            End Get
        End Property
        Public ReadOnly Property GetSaleOpt As OptionsSales
            Get
                Return Sales
            End Get
        End Property
        Public ReadOnly Property GetItemOpt As OptionsItems
            Get
                Return Items
            End Get
        End Property

        ''' <summary>
        ''' Holds the API URL, key, secret and token, all as plain Strings passed unchanged to
        ''' _getCon.
        ''' </summary>
        Public Class OptionsConnection
            Inherits GenOptionsKey

            Public Sub New(path() As String, REGKEY_OPTIONS As EncryptionProperties)
                MyBase.New(path, REGKEY_OPTIONS)

            End Sub

            Public Property api_url As String
            Public Property api_key As String
            Public Property api_secret As String
            Public Property token As String

        End Class

        ''' <summary>
        ''' Adds no fields; it gives the Shopify item section its own type for GetItemOpt.
        ''' </summary>
        Public Class OptionsItems
            Inherits ShoppingCartOptionsItems

            Public Sub New(path() As String, REGKEY_OPTIONS As EncryptionProperties)
                MyBase.New(path, REGKEY_OPTIONS)

            End Sub

        End Class

    End Class

    ''' <summary>
    ''' Customer section used by the Shopify and SPLynx carts, which declare none of their own. It
    ''' adds no fields to the shared ones.
    ''' </summary>
    Public Class OptionsCustomers
        Inherits ShoppingCartOptionsCustomers

        Public Sub New(path() As String, REGKEY_OPTIONS As EncryptionProperties)
            MyBase.New(path, REGKEY_OPTIONS)

        End Sub

    End Class

    ''' <summary>
    ''' Sales section used by the Shopify and SPLynx carts. It has the same surcharge and
    ''' status-update fields as the Magento2 sales section.
    ''' </summary>
    Public Class OptionsSales
        Inherits ShoppingCartOptionsSales

        Public Sub New(path() As String, REGKEY_OPTIONS As EncryptionProperties)
            MyBase.New(path, REGKEY_OPTIONS)

        End Sub

        Public Property enable_surcharge As Boolean
        Public Property mg_surcharge_field As String
        Public Property surcharge_field As String
        Public Property update_status_on_success As Boolean

    End Class

    ''' <summary>
    ''' Virtuemart cart: builds all six sections and returns MySQL parameters from _getDB.
    ''' </summary>
    Public Class ShoppingCartOptionsVirtuemart
        Inherits ShoppingCartOptionsBase

        ''' <summary>
        ''' Order is Connection, Customers, Departments, FTP, Items, Sales, each path built with the
        ''' same join-and-split method.
        ''' </summary>
        Public Sub New(path As String(), REGKEY_OPTIONS As EncryptionProperties)

            clCommon.AddToArray(path, "Virtuemart")

            'connection stuff
            Dim ConnectOpt As String = String.Join(",", path) & ",Connection"
            ' Stored as the Virtuemart OptionsConnection, which _getDB reads through
            ' GetConnectionOpt.
            Connection = New OptionsConnection(ConnectOpt.Split(","), REGKEY_OPTIONS)

            'customers
            Dim custOpt As String = String.Join(",", path) & ",Customers"
            Customers = New OptionsCustomers(custOpt.Split(","), REGKEY_OPTIONS)

            'dept stuff 
            Dim DeptOpt As String = String.Join(",", path) & ",Departments"
            ' Stored as the Virtuemart OptionsDepartments, the type GetDeptOpt converts the field
            ' back to.
            Departments = New OptionsDepartments(DeptOpt.Split(","), REGKEY_OPTIONS)

            'ftp
            Dim ftpOpt As String = String.Join(",", path) & ",FTP"
            FTP = New ShoppingCartOptionsFTP(ftpOpt.Split(","), REGKEY_OPTIONS)

            'item stuff
            Dim ItemOpt As String = String.Join(",", path) & ",Items"
            Items = New OptionsItems(ItemOpt.Split(","), REGKEY_OPTIONS)

            'sale
            Dim saleOpt As String = String.Join(",", path) & ",Sales"
            Sales = New OptionsSales(saleOpt.Split(","), REGKEY_OPTIONS)

        End Sub

        Public ReadOnly Property GetConnectionOpt As OptionsConnection
            Get
                Return Connection
            End Get
        End Property
        Public ReadOnly Property GetItemOpt As OptionsItems
            Get
                Return Items
            End Get
        End Property
        Public ReadOnly Property GetDeptOpt As OptionsDepartments
            Get
                Return Departments
            End Get
        End Property
        ''' <summary>
        ''' Converts the base Customers field to the Virtuemart customer type, which carries the
        ''' industry and shopper-group ids.
        ''' </summary>
        Public ReadOnly Property GetCustomerOpt As OptionsCustomers
            Get
                Return Customers
            End Get
        End Property

        Public ReadOnly Property GetSaleOpt As OptionsSales
            Get
                Return Sales
            End Get
        End Property

        ''' <summary>
        ''' Returns a new GEMysqlParams on each read. virtuemart_version, web_image_page and
        ''' table_prefix stay only on the connection section.
        ''' </summary>
        Public Overrides ReadOnly Property _getDB As GEMysqlParams
            Get
                Return New GEMysqlParams With {
                    .Database = GetConnectionOpt.database,
                    .Driver = GetConnectionOpt.driver,
                    .Password = GetConnectionOpt.password,
                    .PFXCertificate = GetConnectionOpt.pfx_cert,
                    .Port = GetConnectionOpt.port,
                    .Server = GetConnectionOpt.server,
                    .SSLConnect = GetConnectionOpt.use_ssl,
                    .Username = GetConnectionOpt.username
                }
            End Get
        End Property

        ''' <summary>
        ''' MySQL connection settings plus a Virtuemart version number and a web image page value.
        ''' </summary>
        Public Class OptionsConnection
            Inherits GenOptionsKey

            Public Sub New(path() As String, REGKEY_OPTIONS As EncryptionProperties)
                MyBase.New(path, REGKEY_OPTIONS)

            End Sub

            Public Property database As String
            Public Property driver As String
            Public Property password As String
            Public Property pfx_cert As String
            Public Property port As String
            Public Property server As String
            Public Property table_prefix As String
            Public Property use_ssl As Boolean
            Public Property username As String
            Public Property virtuemart_version As Integer
            Public Property web_image_page As String

        End Class

        ''' <summary>
        ''' Category settings: whether to reorder categories and how many items per row, the latter
        ''' a plain Integer with no range check here.
        ''' </summary>
        Public Class OptionsDepartments
            Inherits GenOptionsKey

            Public Sub New(path() As String, REGKEY_OPTIONS As EncryptionProperties)
                MyBase.New(path, REGKEY_OPTIONS)

            End Sub

            Public Property reorder_categories As Boolean
            Public Property items_per_row As Integer

        End Class

        ''' <summary>
        ''' Adds Integer ids for industry and shopper groups to the shared customer settings.
        ''' </summary>
        Public Class OptionsCustomers
            Inherits ShoppingCartOptionsCustomers

            Public Sub New(path() As String, REGKEY_OPTIONS As EncryptionProperties)
                MyBase.New(path, REGKEY_OPTIONS)

            End Sub

            Public Property industry_id As Integer
            Public Property account_shoppergroup_id As Integer
            Public Property shopper_group_id As Integer

        End Class

        ''' <summary>
        ''' Adds slug, add-on, discount-group, description-template, new-customer group, featured
        ''' and warranty settings; the id fields are Integers.
        ''' </summary>
        Public Class OptionsItems
            Inherits ShoppingCartOptionsItems

            Public Sub New(path() As String, REGKEY_OPTIONS As EncryptionProperties)
                MyBase.New(path, REGKEY_OPTIONS)

            End Sub

            Public Property add_date_to_slug As Boolean
            Public Property addon_product_field As Integer
            Public Property discount_as_group As Boolean
            Public Property description_template_id As Integer
            Public Property new_cust_to_group As Boolean
            Public Property special_is_featured As Boolean
            Public Property warranty_field_id As Integer

        End Class

        ''' <summary>
        ''' Adds no fields; it gives the Virtuemart sales section its own type for GetSaleOpt.
        ''' </summary>
        Public Class OptionsSales
            Inherits ShoppingCartOptionsSales

            Public Sub New(path() As String, REGKEY_OPTIONS As EncryptionProperties)
                MyBase.New(path, REGKEY_OPTIONS)

            End Sub

        End Class

    End Class

    ''' <summary>
    ''' WooCommerce cart: builds all six sections and returns API parameters from _getCon.
    ''' </summary>
    Public Class ShoppingCartOptionsWooCommerce
        Inherits ShoppingCartOptionsBase

        ''' <summary>
        ''' Order is Connection, Customers, Departments, FTP, Items, Sales. This cart has no typed
        ''' departments accessor, so Departments is reached through the base field.
        ''' </summary>
        Public Sub New(path() As String, REGKEY_OPTIONS As EncryptionProperties)

            clCommon.AddToArray(path, "WooCommerce")

            'connection
            Dim ConnectOpt As String = String.Join(",", path) & ",Connection"
            ' Stores the WooCommerce OptionsConnection, which _getCon reads through
            ' GetConnectionOpt.
            Connection = New OptionsConnection(ConnectOpt.Split(","), REGKEY_OPTIONS)

            'customers
            Dim custOpt As String = String.Join(",", path) & ",Customers"
            Customers = New OptionsCustomers(custOpt.Split(","), REGKEY_OPTIONS)

            'department
            Dim DeptOpt As String = String.Join(",", path) & ",Departments"
            Departments = New OptionsDepartments(DeptOpt.Split(","), REGKEY_OPTIONS)

            'ftp
            Dim ftpOpt As String = String.Join(",", path) & ",FTP"
            FTP = New ShoppingCartOptionsFTP(ftpOpt.Split(","), REGKEY_OPTIONS)

            'item
            Dim ItemOpt As String = String.Join(",", path) & ",Items"
            Items = New OptionsItems(ItemOpt.Split(","), REGKEY_OPTIONS)

            'sale
            Dim saleOpt As String = String.Join(",", path) & ",Sales"
            Sales = New OptionsSales(saleOpt.Split(","), REGKEY_OPTIONS)

        End Sub

        Public ReadOnly Property GetConnectionOpt As OptionsConnection
            Get
                Return Connection
            End Get
        End Property
        Public ReadOnly Property GetItemOpt As OptionsItems
            Get
                Return Items
            End Get
        End Property
        Public ReadOnly Property GetCustomerOpt As OptionsCustomers
            Get
                Return Customers
            End Get
        End Property
        Public ReadOnly Property GetSaleOpt As OptionsSales
            Get
                Return Sales
            End Get
        End Property

        Public Overrides ReadOnly Property _getDB As GEMysqlParams
            Get
                Return Nothing
            End Get
        End Property
        ''' <summary>
        ''' Builds a new GEWoocommerceParams on each read. API_Secret is taken from the api_password
        ''' setting, and api_username is not passed on. The wp_ fields form a second set of
        ''' credentials copied unchanged.
        ''' </summary>
        Public ReadOnly Property _getCon As GEWoocommerceParams
            Get
                Return New GEWoocommerceParams With {
                    .API_URL = GetConnectionOpt.api_url,
                    .API_KEY = GetConnectionOpt.api_key,
                    .API_Secret = GetConnectionOpt.api_password,
                    .HTTPUsername = GetConnectionOpt.http_username,
                    .HTTPPassword = GetConnectionOpt.http_password,
                    .wp_api_url = GetConnectionOpt.wp_api_url,
                    .wp_client_key = GetConnectionOpt.wp_client_key,
                    .wp_client_secret = GetConnectionOpt.wp_client_secret,
                    .wp_oauth_token = GetConnectionOpt.wp_oauth_token,
                    .wp_oauth_secret = GetConnectionOpt.wp_oauth_secret
                }
            End Get
        End Property

        ''' <summary>
        ''' Holds the REST API credentials, the HTTP credentials and the wp_ client and OAuth
        ''' values, all as Strings.
        ''' </summary>
        Public Class OptionsConnection
            Inherits GenOptionsKey

            Public Sub New(path() As String, REGKEY_OPTIONS As EncryptionProperties)
                MyBase.New(path, REGKEY_OPTIONS)

            End Sub

            Public Property api_key As String
            Public Property api_password As String
            Public Property api_url As String
            Public Property api_username As String
            Public Property http_password As String
            Public Property http_username As String
            Public Property wp_api_url As String
            Public Property wp_client_key As String
            Public Property wp_client_secret As String
            Public Property wp_oauth_token As String
            Public Property wp_oauth_secret As String

        End Class

        ''' <summary>
        ''' Single switch for syncing existing product categories.
        ''' </summary>
        Public Class OptionsDepartments
            Inherits GenOptionsKey

            Public Sub New(path() As String, REGKEY_OPTIONS As EncryptionProperties)
                MyBase.New(path, REGKEY_OPTIONS)

            End Sub

            Public Property sync_existing_product_categories As Boolean

        End Class

        ''' <summary>
        ''' Adds no fields; it gives the WooCommerce item section its own type for GetItemOpt.
        ''' </summary>
        Public Class OptionsItems
            Inherits ShoppingCartOptionsItems

            Public Sub New(path() As String, REGKEY_OPTIONS As EncryptionProperties)
                MyBase.New(path, REGKEY_OPTIONS)

            End Sub

        End Class

        ''' <summary>
        ''' Adds no fields; it gives the WooCommerce customer section its own type for
        ''' GetCustomerOpt.
        ''' </summary>
        Public Class OptionsCustomers
            Inherits ShoppingCartOptionsCustomers

            Public Sub New(path() As String, REGKEY_OPTIONS As EncryptionProperties)
                MyBase.New(path, REGKEY_OPTIONS)

            End Sub

        End Class

        ''' <summary>
        ''' Adds no fields; it gives the WooCommerce sales section its own type for GetSaleOpt.
        ''' </summary>
        Public Class OptionsSales
            Inherits ShoppingCartOptionsSales

            Public Sub New(path() As String, REGKEY_OPTIONS As EncryptionProperties)
                MyBase.New(path, REGKEY_OPTIONS)

            End Sub

        End Class

    End Class

    ''' <summary>
    ''' Zencart cart: builds Connection, Departments, FTP, Items and Sales; Customers stays Nothing.
    ''' _getDB returns MySQL parameters.
    ''' </summary>
    Public Class ShoppingCartOptionsZencart
        Inherits ShoppingCartOptionsBase

        ''' <summary>
        ''' Each section path comes from the joined path plus the section name, split back into an
        ''' array.
        ''' </summary>
        Public Sub New(path As String(), REGKEY_OPTIONS As EncryptionProperties)

            clCommon.AddToArray(path, "Zencart")

            'connection
            Dim ConnectOpt As String = String.Join(",", path) & ",Connection"
            ' Stored as the Zencart OptionsConnection, which _getDB reads through
            ' GetConnectionOpt.
            Connection = New OptionsConnection(ConnectOpt.Split(","), REGKEY_OPTIONS)

            'department
            Dim DeptOpt As String = String.Join(",", path) & ",Departments"
            Departments = New OptionsDepartments(DeptOpt.Split(","), REGKEY_OPTIONS)

            'ftp
            Dim ftpOpt As String = String.Join(",", path) & ",FTP"
            FTP = New ShoppingCartOptionsFTP(ftpOpt.Split(","), REGKEY_OPTIONS)

            'item
            Dim ItemOpt As String = String.Join(",", path) & ",Items"
            Items = New OptionsItems(ItemOpt.Split(","), REGKEY_OPTIONS)

            'sale
            Dim saleOpt As String = String.Join(",", path) & ",Sales"
            Sales = New OptionsSales(saleOpt.Split(","), REGKEY_OPTIONS)

        End Sub

        Public ReadOnly Property GetConnectionOpt As OptionsConnection
            Get
                Return Connection
            End Get
        End Property
        Public ReadOnly Property GetItemOpt As OptionsItems
            Get
                Return Items
            End Get
        End Property
        Public ReadOnly Property GetSaleOpt As OptionsSales
            Get
                Return Sales
            End Get
        End Property

        ''' <summary>
        ''' Returns a new GEMysqlParams on each read. table_prefix, virtuemart_version and
        ''' freight_includes_tax are not copied into it.
        ''' </summary>
        Public Overrides ReadOnly Property _getDB As GEMysqlParams
            Get
                Return New GEMysqlParams With {
                    .Database = GetConnectionOpt.database,
                    .Driver = GetConnectionOpt.driver,
                    .Password = GetConnectionOpt.password,
                    .PFXCertificate = GetConnectionOpt.pfx_cert,
                    .Port = GetConnectionOpt.port,
                    .Server = GetConnectionOpt.server,
                    .SSLConnect = GetConnectionOpt.use_ssl,
                    .Username = GetConnectionOpt.username
                }
            End Get
        End Property

        ''' <summary>
        ''' MySQL connection settings for this cart, with the same field names as the Virtuemart and
        ''' OsCommerce connections.
        ''' </summary>
        Public Class OptionsConnection
            Inherits GenOptionsKey

            Public Sub New(path() As String, REGKEY_OPTIONS As EncryptionProperties)
                MyBase.New(path, REGKEY_OPTIONS)

            End Sub

            Public Property database As String
            Public Property driver As String
            Public Property password As String
            ''' <summary>
            ''' Separate from the freight_includes_tax on the shared Sales section; the two are held
            ''' in different sections and are not linked here.
            ''' </summary>
            Public Property freight_includes_tax As Boolean
            Public Property pfx_cert As String
            Public Property port As String
            Public Property server As String
            Public Property table_prefix As String
            Public Property use_ssl As Boolean
            Public Property username As String
            Public Property virtuemart_version As Integer

        End Class

        ''' <summary>
        ''' Single switch for reordering categories.
        ''' </summary>
        Public Class OptionsDepartments
            Inherits GenOptionsKey

            Public Sub New(path() As String, REGKEY_OPTIONS As EncryptionProperties)
                MyBase.New(path, REGKEY_OPTIONS)

            End Sub

            Public Property reorder_categories As Boolean

        End Class

        ''' <summary>
        ''' Adds slug, discount-group, new-customer group and featured switches to the shared item
        ''' settings.
        ''' </summary>
        Public Class OptionsItems
            Inherits ShoppingCartOptionsItems

            Public Sub New(path() As String, REGKEY_OPTIONS As EncryptionProperties)
                MyBase.New(path, REGKEY_OPTIONS)

            End Sub

            Public Property add_date_to_slug As Boolean
            Public Property discount_as_group As Boolean
            Public Property new_cust_to_group As Boolean
            Public Property special_is_featured As Boolean

        End Class

        ''' <summary>
        ''' Adds no fields; it gives the Zencart sales section its own type for GetSaleOpt.
        ''' </summary>
        Public Class OptionsSales
            Inherits ShoppingCartOptionsSales

            Public Sub New(path() As String, REGKEY_OPTIONS As EncryptionProperties)
                MyBase.New(path, REGKEY_OPTIONS)

            End Sub

        End Class

    End Class

    ''' <summary>
    ''' OsCommerce cart: the same section set as Zencart, and _getDB returns MySQL parameters.
    ''' </summary>
    Public Class ShoppingCartOptionsOsCommerce
        Inherits ShoppingCartOptionsBase

        ''' <summary>
        ''' Order is Connection, Departments, FTP, Items, Sales; Customers is not built and stays
        ''' Nothing.
        ''' </summary>
        Public Sub New(path() As String, REGKEY_OPTIONS As EncryptionProperties)

            ' Runs before every join below, so all section paths are built from path as left by
            ' this call.
            clCommon.AddToArray(path, "OsCommerce")

            'connection stuff
            Dim ConnectOpt As String = String.Join(",", path) & ",Connection"
            Connection = New OptionsConnection(ConnectOpt.Split(","), REGKEY_OPTIONS)

            'dept stuff 
            Dim DeptOpt As String = String.Join(",", path) & ",Departments"
            Departments = New OptionsDepartments(DeptOpt.Split(","), REGKEY_OPTIONS)

            'ftp name
            Dim ftpOpt As String = String.Join(",", path) & ",FTP"
            FTP = New ShoppingCartOptionsFTP(ftpOpt.Split(","), REGKEY_OPTIONS)

            'item stuff
            Dim ItemOpt As String = String.Join(",", path) & ",Items"
            Items = New OptionsItems(ItemOpt.Split(","), REGKEY_OPTIONS)

            'sale stuff
            Dim salesOpt As String = String.Join(",", path) & ",Sales"
            Sales = New OptionsSales(salesOpt.Split(","), REGKEY_OPTIONS)

        End Sub

        Public ReadOnly Property GetConnectionOpt As OptionsConnection
            Get
                Return Connection
            End Get
        End Property
        Public ReadOnly Property GetItemOpt As OptionsItems
            Get
                Return Items
            End Get
        End Property
        Public ReadOnly Property GetSaleOpt As OptionsSales
            Get
                Return Sales
            End Get
        End Property

        ''' <summary>
        ''' Returns a new GEMysqlParams on each read, mapping the connection fields one to one;
        ''' table_prefix and virtuemart_version stay on the connection.
        ''' </summary>
        Public Overrides ReadOnly Property _getDB As GEMysqlParams
            Get
                Return New GEMysqlParams With {
                    .Database = GetConnectionOpt.database,
                    .Driver = GetConnectionOpt.driver,
                    .Password = GetConnectionOpt.password,
                    .PFXCertificate = GetConnectionOpt.pfx_cert,
                    .Port = GetConnectionOpt.port,
                    .Server = GetConnectionOpt.server,
                    .SSLConnect = GetConnectionOpt.use_ssl,
                    .Username = GetConnectionOpt.username
                }
            End Get
        End Property

        ''' <summary>
        ''' MySQL connection settings with the same fields as the Zencart connection, apart from
        ''' freight_includes_tax.
        ''' </summary>
        Public Class OptionsConnection
            Inherits GenOptionsKey

            Public Sub New(path() As String, REGKEY_OPTIONS As EncryptionProperties)
                MyBase.New(path, REGKEY_OPTIONS)

            End Sub

            Public Property database As String
            Public Property driver As String
            Public Property password As String
            Public Property pfx_cert As String
            Public Property port As String
            Public Property server As String
            Public Property table_prefix As String
            Public Property use_ssl As Boolean
            Public Property username As String
            Public Property virtuemart_version As Integer

        End Class

        ''' <summary>
        ''' Single switch for reordering categories.
        ''' </summary>
        Public Class OptionsDepartments
            Inherits GenOptionsKey

            Public Sub New(path() As String, REGKEY_OPTIONS As EncryptionProperties)
                MyBase.New(path, REGKEY_OPTIONS)

            End Sub

            Public Property reorder_categories As Boolean

        End Class

        ''' <summary>
        ''' Same four item switches as the Zencart item section, on top of the shared item settings.
        ''' </summary>
        Public Class OptionsItems
            Inherits ShoppingCartOptionsItems

            Public Sub New(path() As String, REGKEY_OPTIONS As EncryptionProperties)
                MyBase.New(path, REGKEY_OPTIONS)

            End Sub

            Public Property add_date_to_slug As Boolean
            Public Property discount_as_group As Boolean
            Public Property new_cust_to_group As Boolean
            Public Property special_is_featured As Boolean

        End Class

        ''' <summary>
        ''' Adds no fields; it gives the OsCommerce sales section its own type for GetSaleOpt.
        ''' </summary>
        Public Class OptionsSales
            Inherits ShoppingCartOptionsSales

            Public Sub New(path() As String, REGKEY_OPTIONS As EncryptionProperties)
                MyBase.New(path, REGKEY_OPTIONS)

            End Sub

        End Class

    End Class

    ''' <summary>
    ''' Fairscan cart: builds Connection, Customers and Sales only. The connection points at an MDB
    ''' file through _getCon, and _getDB returns Nothing.
    ''' </summary>
    Public Class ShoppingCartOptionsFairscan
        Inherits ShoppingCartOptionsBase

        ''' <summary>
        ''' Departments, FTP and Items are not built here, so those base fields stay Nothing unless
        ''' a caller assigns them.
        ''' </summary>
        Public Sub New(path() As String, REGKEY_OPTIONS As EncryptionProperties)

            clCommon.AddToArray(path, "Fairscan")

            'connection stuff
            Dim ConnectOpt As String = String.Join(",", path) & ",Connection"
            ' Stored as the Fairscan OptionsConnection, which _getCon reads through
            ' GetConnectionOpt.
            Connection = New OptionsConnection(ConnectOpt.Split(","), REGKEY_OPTIONS)

            'customer options
            Dim CustomerOpt As String = String.Join(",", path) & ",Customers"
            Customers = New OptionsCustomers(CustomerOpt.Split(","), REGKEY_OPTIONS)

            'sales stuff
            Dim SalesOpt As String = String.Join(",", path) & ",Sales"
            Sales = New OptionsSales(SalesOpt.Split(","), REGKEY_OPTIONS)

        End Sub

        Public ReadOnly Property GetConnectionOpt As OptionsConnection
            Get
                Return Connection
            End Get
        End Property
        ''' <summary>
        ''' The constructor does not build Departments, so this returns Nothing unless a caller has
        ''' assigned the field.
        ''' </summary>
        Public ReadOnly Property GetDeptOpt As OptionsDepartments
            Get
                Return Departments
            End Get
        End Property
        ''' <summary>
        ''' Converts the base Customers field to the Fairscan customer type, which carries licensee.
        ''' </summary>
        Public ReadOnly Property GetCustomerOpt As OptionsCustomers
            Get
                Return Customers
            End Get
        End Property
        Public ReadOnly Property GetSaleOpt As OptionsSales
            Get
                Return Sales
            End Get
        End Property

        Public Overrides ReadOnly Property _getDB As GEMysqlParams
            Get
                Return Nothing
            End Get
        End Property
        ''' <summary>
        ''' Builds a new GEAccessConnectionParams on each read from the mdb_file path and the
        ''' username and password.
        ''' </summary>
        Public ReadOnly Property _getCon As GEAccessConnectionParams
            Get
                Return New GEAccessConnectionParams With {
                    .MDBFile = GetConnectionOpt.mdb_file,
                    .Username = GetConnectionOpt.username,
                    .Password = GetConnectionOpt.password
                }
            End Get
        End Property

        ''' <summary>
        ''' Holds the MDB file path and its credentials as Strings.
        ''' </summary>
        Public Class OptionsConnection
            Inherits GenOptionsKey

            Public Sub New(path() As String, REGKEY_OPTIONS As EncryptionProperties)
                MyBase.New(path, REGKEY_OPTIONS)

            End Sub

            Public Property password As String
            Public Property username As String
            Public Property mdb_file As String
            Public ReadOnly Property is_dynamic_headers As Boolean
                Get
                    Return _is_dynamic_headers
                End Get
            End Property
            Private _is_dynamic_headers As Boolean = False

        End Class

        ''' <summary>
        ''' Declares no settings of its own and is never constructed by this cart.
        ''' </summary>
        Public Class OptionsDepartments
            Inherits GenOptionsKey

            Public Sub New(path() As String, REGKEY_OPTIONS As EncryptionProperties)
                MyBase.New(path, REGKEY_OPTIONS)

            End Sub

        End Class

        ''' <summary>
        ''' Adds an Integer licensee value to the shared customer settings.
        ''' </summary>
        Public Class OptionsCustomers
            Inherits ShoppingCartOptionsCustomers

            Public Sub New(path() As String, REGKEY_OPTIONS As EncryptionProperties)
                MyBase.New(path, REGKEY_OPTIONS)

            End Sub

            Public Property licensee As Integer

        End Class

        ''' <summary>
        ''' Same surcharge, status-update and customer VAT fields as the Magento1 sales section.
        ''' </summary>
        Public Class OptionsSales
            Inherits ShoppingCartOptionsSales

            Public Sub New(path() As String, REGKEY_OPTIONS As EncryptionProperties)
                MyBase.New(path, REGKEY_OPTIONS)

            End Sub

            Public Property enable_surcharge As Boolean
            Public Property mg_surcharge_field As String
            Public Property surcharge_field As String
            Public Property update_status_on_success As Boolean
            Public Property use_cust_vat As Boolean

        End Class

    End Class

    ''' <summary>
    ''' SPLynx cart: builds Connection, Customers and Sales, and passes URL, login and token values
    ''' through _getCon.
    ''' </summary>
    Public Class ShoppingCartOptionsSPLynx
        Inherits ShoppingCartOptionsBase

        ''' <summary>
        ''' Customers and Sales use the classes declared directly in ShoppingCartOptions, because
        ''' this cart declares only its own connection class.
        ''' </summary>
        Public Sub New(path() As String, REGKEY_OPTIONS As EncryptionProperties)

            clCommon.AddToArray(path, "SPLynx")

            'connection stuff
            Dim ConnectOpt As String = String.Join(",", path) & ",Connection"
            ' Stored as the SPLynx OptionsConnection, which _getCon reads through
            ' GetConnectionOpt.
            Connection = New OptionsConnection(ConnectOpt.Split(","), REGKEY_OPTIONS)

            'customer options
            Dim custOpt As String = String.Join(",", path) & ",Customers"
            Customers = New OptionsCustomers(custOpt.Split(","), REGKEY_OPTIONS)

            'sale stuff
            Dim saleOpt As String = String.Join(",", path) & ",Sales"
            Sales = New OptionsSales(saleOpt.Split(","), REGKEY_OPTIONS)

        End Sub

        ''' <summary>
        ''' Builds a new GESPLynxParams on each read. Username comes from the login setting, and the
        ''' tokens and their expiration values are copied unchanged as Strings, with no refresh or
        ''' expiry check here.
        ''' </summary>
        Public ReadOnly Property _getCon As GESPLynxParams
            Get
                Return New GESPLynxParams() With {
                    .URL = GetConnectionOpt.url,
                    .Username = GetConnectionOpt.login,
                    .Password = GetConnectionOpt.password,
                    .access_token = GetConnectionOpt.access_token,
                    .access_token_expiration = GetConnectionOpt.access_token_expiration,
                    .refresh_token = GetConnectionOpt.refresh_token,
                    .refresh_token_expiration = GetConnectionOpt.refresh_token_expiration
                }
            End Get
        End Property

        Public ReadOnly Property GetConnectionOpt As OptionsConnection
            Get
                Return Connection
            End Get
        End Property
        Public ReadOnly Property GetCustOpt As OptionsCustomers
            Get
                Return Customers
            End Get
        End Property
        Public ReadOnly Property GetSaleOpt As OptionsSales
            Get
                Return Sales
            End Get
        End Property

        ''' <summary>
        ''' No MySQL parameters, because this cart connects through the URL and tokens in its
        ''' connection section.
        ''' </summary>
        Public Overrides ReadOnly Property _getDB As GEMysqlParams
            Get
                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' Holds the login, password, URL and the access and refresh tokens with their expirations,
        ''' all as Strings.
        ''' </summary>
        Public Class OptionsConnection
            Inherits GenOptionsKey

            Public Sub New(path() As String, REGKEY_OPTIONS As EncryptionProperties)
                MyBase.New(path, REGKEY_OPTIONS)

            End Sub

            Public Property password As String
            Public Property login As String
            Public Property url As String
            Public Property access_token As String
            Public Property access_token_expiration As String
            Public Property refresh_token As String
            Public Property refresh_token_expiration As String

        End Class

    End Class

End Class

End Namespace
