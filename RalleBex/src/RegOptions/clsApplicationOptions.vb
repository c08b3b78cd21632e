Imports RalleBex.Tables.GenericEntites
Imports PrisaVel.Crypting

Namespace RegOptions
''' <summary>
''' Options for one profile. The constructor reads the accounting product and the profile version,
''' upgrades older profiles step by step, and then builds the option sections for the configured
''' product only.
''' </summary>
Public Class clsApplicationOptions
  ''' <summary>
  ''' The profile number that _ProfilePath is built from. Every registry read in the constructor
  ''' goes through that path, so this field has to be set before any of them runs.
  ''' </summary>
  Protected _ProfileID As Integer
  ''' <summary>
  ''' The product value read from the profile's Accounting key, with 0 when the value is missing. It
  ''' decides which single set of sections the constructor builds into Accounting, and it is not
  ''' read again after that.
  ''' </summary>
  Protected _Accounting_Product As GEAccountingSystem.AccountingSystemType
  ''' <summary>
  ''' Held as Object so that whatever type the registry returns can be compared against the decimal
  ''' latest version through late binding.
  ''' </summary>
  Protected _current_profile_version As Object = 0
  ''' <summary>
  ''' Created together with the instance, so Accounting itself is never Nothing. Its four product
  ''' fields stay Nothing until the constructor fills at most one of them, which is the one the
  ''' profile's product names.
  ''' </summary>
  Public Accounting As New AccountingOptions
  Public Transfers As OptionsTransfers
  ''' <summary>
  ''' Changing ProfileID after construction changes the paths used by later reads of _ProfilePath.
  ''' Sections that are already built keep the path they were given.
  ''' </summary>
  Public Property ProfileID() As Integer
    Get
      Return _ProfileID
    End Get
    Set(ByVal value As Integer)
      _ProfileID = value
    End Set
  End Property
  ''' <summary>
  ''' Setting this does not rebuild Accounting. The sections are created only in the constructor,
  ''' from the value read from the registry.
  ''' </summary>
  Public Property accounting_product() As GEAccountingSystem.AccountingSystemType
    Get
      Return _Accounting_Product
    End Get
    Set(ByVal value As GEAccountingSystem.AccountingSystemType)
      _Accounting_Product = value
    End Set
  End Property
  ''' <summary>
  ''' The profile's registry path, ending in a backslash. For example, ProfileID 3 gives
  ''' "Profiles\Profile3\". It is recomputed on every read.
  ''' </summary>
  Protected ReadOnly Property _ProfilePath() As String
    Get
      ' Assigning to the property's own name inside its getter sets the return value. The string
      ' is therefore rebuilt on each read from whatever _ProfileID holds at that moment, so
      ' ProfileID 12 gives "Profiles\Profile12\".
      _ProfilePath = "Profiles\Profile" & _ProfileID & "\"
    End Get
  End Property
  ''' <summary>
  ''' Holds one field per supported accounting system. Only the field for the profile's product is
  ''' filled.
  ''' </summary>
  Public Class AccountingOptions
    ''' <summary>
    ''' Every section is a GenOptionsKey rooted at {profile path, "Accounting", product, section}.
    ''' Not every product fills every section. Manufacturers is set only for Netsuite, and the Xero
    ''' constructor does not set Departments, so callers must allow for Nothing.
    ''' </summary>
    Public MustInherit Class AccountingOptionsBase
      ''' <summary>
      ''' Copied from the constructor argument before any section is built. It then becomes the
      ''' first element of every section path the product constructor passes on.
      ''' </summary>
      Protected _ProfilePath As String
      ''' <summary>
      ''' These fields are typed as the shared base sections. Each product constructor stores its
      ''' own subclass in them, and the typed getters of that product read that subclass back.
      ''' </summary>
      Public Customers As AccountingOptionsCustomerOptions
      Public Departments As AccountingOptionsDepartmentOptions
      Public General As AccountingOptionsGeneralOptions
      Public Items As AccountingOptionsItemOptions
      Public Sales As AccountingOptionsSaleOptions
      ''' <summary>
      ''' Only the Netsuite constructor assigns this field. For every other product it stays
      ''' Nothing.
      ''' </summary>
      Public Manufacturers As AccountingOptionsManufacturerOptions
      ''' <summary>
      ''' Every product constructor assigns this first and passes it the encryption settings
      ''' directly, so values whose names contain "password" are decrypted with the settings that
      ''' constructor received.
      ''' </summary>
      Public Connection As AccountingOptionsConnection
    End Class
    ''' <summary>
    ''' Filled only when the profile's product is AccountrightClassic. Its sections are read from
    ''' the MYOB19 subkey under the profile's Accounting key.
    ''' </summary>
    Public MYOB19 As AccountingOptionsClassic
    ''' <summary>
    ''' Filled only when the profile's product is AccountrightBrivodex. Its sections are read from
    ''' the MYOBBrivodex subkey.
    ''' </summary>
    Public MYOBBrivodex As AccountingOptionsBrivodex
    ''' <summary>
    ''' Filled only for the Netsuite product. It is the one product set with Dashboard and
    ''' Manufacturers sections.
    ''' </summary>
    Public Netsuite As AccountingOptionsNetsuite
    ''' <summary>
    ''' Filled only for the Xero product. Some of its sections are read from Netsuite subkeys, as
    ''' its constructor shows.
    ''' </summary>
    Public Xero As AccountingOptionsXero
    ''' <summary>
    ''' Returns the first field that is not Nothing, checked in a fixed order. Because the outer
    ''' constructor fills at most one field, this is the configured product. It returns Nothing when
    ''' no product was built, either because the upgrade failed or because the product matched no
    ''' case.
    ''' </summary>
    ReadOnly Property Current As AccountingOptionsBase
      Get
        ' Select Case True takes the first case whose test is True. If a caller assigned more than
        ' one of these public fields, the result would follow this order: MYOB19, then
        ' MYOBBrivodex, then Netsuite, then Xero.
        Select Case True
          Case Not IsNothing(MYOB19)
            Return MYOB19
          Case Not IsNothing(MYOBBrivodex)
            Return MYOBBrivodex
          Case Not IsNothing(Netsuite)
            Return Netsuite
          Case Not IsNothing(Xero)
            Return Xero
          Case Else
            Return Nothing
        End Select
      End Get
    End Property
    ''' <summary>
    ''' Builds six sections for the classic product: connection, customers, departments, general,
    ''' items and sales. Manufacturers and Dashboard are left Nothing.
    ''' </summary>
    Public Class AccountingOptionsClassic
      Inherits AccountingOptionsBase
      ''' <summary>
      ''' Returns the base Connection typed as the product's connection class. This relies on an
      ''' implicit narrowing conversion, which succeeds because the constructor always stores that
      ''' class. Assigning a different connection type to Connection would make this getter throw
      ''' InvalidCastException.
      ''' </summary>
      Public ReadOnly Property MYOB19Connection As AccountingOptionsClassicConnection
        Get
          Return Connection
        End Get
      End Property
      Public Sub New(ByVal sProfilePath As String, ByVal clRegkeyOptions As EncryptionProperties)
        _ProfilePath = sProfilePath
        ' Assigned before any section is created, because the section constructors below pass
        ' REGKEY_OPTIONS, not a parameter, to GenOptionsKey.
        REGKEY_OPTIONS = clRegkeyOptions
        ' The connection receives clRegkeyOptions directly. Its password-named values are
        ' therefore decrypted with the settings handed to this constructor.
        Connection = New AccountingOptionsClassicConnection(
            New String() {_ProfilePath, "Accounting", "MYOB19", "Connection"}, clRegkeyOptions)
        ' Customers, Departments, General, Items and Sales use the base section types here. Only
        ' the options shared by all products are read for this product.
        Customers = New AccountingOptionsCustomerOptions(
            New String() {_ProfilePath, "Accounting", "MYOB19", "Customers"})
        Departments = New AccountingOptionsDepartmentOptions(
            New String() {_ProfilePath, "Accounting", "MYOB19", "Departments"})
        General = New AccountingOptionsGeneralOptions(
            New String() {_ProfilePath, "Accounting", "MYOB19", "General"})
        Items = New AccountingOptionsItemOptions(
            New String() {_ProfilePath, "Accounting", "MYOB19", "Items"})
        Sales = New AccountingOptionsSaleOptions(
            New String() {_ProfilePath, "Accounting", "MYOB19", "Sales"})
      End Sub
    End Class
    ''' <summary>
    ''' Same layout as the classic product, rooted at the MYOBBrivodex subkey. Its connection class
    ''' adds the server, the data location and a second user name and password pair.
    ''' </summary>
    Public Class AccountingOptionsBrivodex
      Inherits AccountingOptionsBase
      Public ReadOnly Property MYOBBrivodexConnection As AccountingOptionsBrivodexConnection
        Get
          ' This relies on an implicit narrowing from the base Connection field. That field holds
          ' the AccountingOptionsBrivodexConnection the constructor below stores, so the
          ' conversion succeeds while nothing else is assigned to Connection.
          Return Connection
        End Get
      End Property
      Public Sub New(ByVal sProfilePath As String, ByVal clRegkeyOptions As EncryptionProperties)
        _ProfilePath = sProfilePath
        ' This must come before the sections below. Apart from Connection, they take their
        ' encryption settings from this shared value and not from the parameter.
        REGKEY_OPTIONS = clRegkeyOptions
        Connection = New AccountingOptionsBrivodexConnection(
           New String() {_ProfilePath, "Accounting", "MYOBBrivodex", "Connection"}, clRegkeyOptions)
        Customers = New AccountingOptionsCustomerOptions(
            New String() {_ProfilePath, "Accounting", "MYOBBrivodex", "Customers"})
        Departments = New AccountingOptionsDepartmentOptions(
            New String() {_ProfilePath, "Accounting", "MYOBBrivodex", "Departments"})
        General = New AccountingOptionsGeneralOptions(
            New String() {_ProfilePath, "Accounting", "MYOBBrivodex", "General"})
        Items = New AccountingOptionsItemOptions(
            New String() {_ProfilePath, "Accounting", "MYOBBrivodex", "Items"})
        Sales = New AccountingOptionsSaleOptions(
            New String() {_ProfilePath, "Accounting", "MYOBBrivodex", "Sales"})
      End Sub
    End Class
    ''' <summary>
    ''' The only product that fills Dashboard and Manufacturers. It also stores a Netsuite subclass
    ''' in every shared section, which is what its typed getters below depend on.
    ''' </summary>
    Public Class AccountingOptionsNetsuite
      Inherits AccountingOptionsBase
      ''' <summary>
      ''' A Netsuite-only section under the Dashboard subkey. It is not part of the shared base, so
      ''' it is reached through this field and not through Accounting.Current.
      ''' </summary>
      Public Dashboard As AccountingOptionsNetsuiteDashboardOptions
      ''' <summary>
      ''' Like the getters below, this returns a base section cast to its Netsuite subclass. It
      ''' works only while the constructor stores those subclasses.
      ''' </summary>
      Public ReadOnly Property NetsuiteConnection As AccountingOptionsNetsuiteConnection
        Get
          Return Connection
        End Get
      End Property
      ''' <summary>
      ''' Returns Customers narrowed to the Netsuite customer class. The conversion succeeds because
      ''' the constructor stores that class; any other object assigned to Customers would make this
      ''' getter throw.
      ''' </summary>
      Public ReadOnly Property getCustomerOpts As AccountingOptionsNetsuiteCustomerOptions
        Get
          Return Customers
        End Get
      End Property
      Public ReadOnly Property GetDeptOpts As AccountingOptionsNetsuiteDepartmentOptions
        Get
          Return Departments
        End Get
      End Property
      Public ReadOnly Property GetGeneralOpts As AccountingOptionsNetsuiteGeneralOptions
        Get
          Return General
        End Get
      End Property
      Public ReadOnly Property GetItemOpts As AccountingOptionsNetsuiteItemOptions
        Get
          Return Items
        End Get
      End Property
      ''' <summary>
      ''' Returns Manufacturers narrowed to the Netsuite manufacturer class. This is the only
      ''' product whose constructor fills that field.
      ''' </summary>
      Public ReadOnly Property GetManufacturerOpts As AccountingOptionsNetsuiteManufacturerOptions
        Get
          Return Manufacturers
        End Get
      End Property
      Public ReadOnly Property GetSalesOpts As AccountingOptionsNetsuiteSaleOptions
        Get
          Return Sales
        End Get
      End Property
      Public Sub New(ByVal sProfilePath As String, ByVal clRegkeyOptions As EncryptionProperties)
        _ProfilePath = sProfilePath
        ' As in the other products, this assignment has to come before the section constructors
        ' below, because they read the shared REGKEY_OPTIONS while loading their values.
        REGKEY_OPTIONS = clRegkeyOptions
        Connection = New AccountingOptionsNetsuiteConnection(
           New String() {_ProfilePath, "Accounting", "Netsuite", "Connection"}, clRegkeyOptions)
        ' Each section reads its own registry key as it is constructed. No section here uses
        ' another section's values, so the order of these constructor calls does not change what
        ' is loaded.
        Customers = New AccountingOptionsNetsuiteCustomerOptions(
           New String() {_ProfilePath, "Accounting", "Netsuite", "Customers"})
        Dashboard = New AccountingOptionsNetsuiteDashboardOptions(
            New String() {_ProfilePath, "Accounting", "Netsuite", "Dashboard"})
        Departments = New AccountingOptionsNetsuiteDepartmentOptions(
            New String() {_ProfilePath, "Accounting", "Netsuite", "Departments"})
        General = New AccountingOptionsNetsuiteGeneralOptions(
            New String() {_ProfilePath, "Accounting", "Netsuite", "General"})
        Items = New AccountingOptionsNetsuiteItemOptions(
            New String() {_ProfilePath, "Accounting", "Netsuite", "Items"})
        Manufacturers = New AccountingOptionsNetsuiteManufacturerOptions(
            New String() {_ProfilePath, "Accounting", "Netsuite", "Manufacturers"})
        Sales = New AccountingOptionsNetsuiteSaleOptions(
            New String() {_ProfilePath, "Accounting", "Netsuite", "Sales"})
      End Sub
    End Class
    ''' <summary>
    ''' Fills Connection, Customers, General, Items and Sales. Departments, Manufacturers and
    ''' Dashboard stay Nothing, so callers reaching them through this product must allow for
    ''' Nothing.
    ''' </summary>
    Public Class AccountingOptionsXero
      Inherits AccountingOptionsBase
      ''' <summary>
      ''' Typed as the Netsuite dashboard section. The constructor below never assigns it, so it
      ''' holds Nothing unless a caller sets it.
      ''' </summary>
      Public Dashboard As AccountingOptionsNetsuiteDashboardOptions
      ''' <summary>
      ''' Narrows Connection to AccountingOptionsXeroConnection, the class the constructor stores
      ''' there. This getter throws InvalidCastException if Connection is given any other type.
      ''' </summary>
      Public ReadOnly Property XeroConnection As AccountingOptionsXeroConnection
        Get
          Return Connection
        End Get
      End Property
      ''' <summary>
      ''' Returns General narrowed to the Xero general class, which adds ns_class and ns_department
      ''' to the shared id_header.
      ''' </summary>
      Public ReadOnly Property GetGeneralOpts As AccountingOptionsXeroGeneralOptions
        Get
          Return General
        End Get
      End Property
      Public ReadOnly Property GetSalesOpts As AccountingOptionsXeroSaleOptions
        Get
          Return Sales
        End Get
      End Property
      Public Sub New(ByVal sProfilePath As String, ByVal clRegkeyOptions As EncryptionProperties)
        _ProfilePath = sProfilePath
        REGKEY_OPTIONS = clRegkeyOptions
        Connection = New AccountingOptionsXeroConnection(
           New String() {_ProfilePath, "Accounting", "Xero", "Connection"}, clRegkeyOptions)
        ' The customer and item sections of this product are read from the Netsuite subkeys of the
        ' profile, not from Xero subkeys. They hold whatever values are stored there for Netsuite
        ' on the same profile.
        Customers = New AccountingOptionsXeroCustomerOptions(
          New String() {_ProfilePath, "Accounting", "Netsuite", "Customers"})
        ' General and Sales use the Xero subkey, so within this product the sections are spread
        ' across two product subkeys.
        General = New AccountingOptionsXeroGeneralOptions(
            New String() {_ProfilePath, "Accounting", "Xero", "General"})
        Items = New AccountingOptionsXeroItemOptions(
            New String() {_ProfilePath, "Accounting", "Netsuite", "Items"})
        Sales = New AccountingOptionsXeroSaleOptions(
            New String() {_ProfilePath, "Accounting", "Xero", "Sales"})
      End Sub
    End Class

    ''' <summary>
    ''' Base class for the per-product connection sections. Unlike the other sections, a connection
    ''' takes the encryption settings as a constructor argument.
    ''' </summary>
    Public Class AccountingOptionsConnection
      Inherits GenOptionsKey
      ''' <summary>
      ''' These are the backing fields for the values LoadValues writes. LoadValues reflects over
      ''' public properties only, so a field with no public settable property is never loaded.
      ''' </summary>
      Dim _data_file As String
      Dim _password As String
      Dim _username As String
      ''' <summary>
      ''' data_file is read as plain text. A missing value leaves it Nothing.
      ''' </summary>
      Public Property data_file() As String
        Get
          Return _data_file
        End Get
        Set(ByVal value As String)
          _data_file = value
        End Set
      End Property
      ''' <summary>
      ''' Because its name contains "password", LoadValues decrypts the stored text with
      ''' decrypt_string and the section's encryption settings before setting it, so this holds the
      ''' decrypted value. When no encryption settings were given, it holds the text exactly as
      ''' stored.
      ''' </summary>
      Public Property password() As String
        Get
          Return _password
        End Get
        Set(ByVal value As String)
          _password = value
        End Set
      End Property
      ''' <summary>
      ''' The name does not contain "password", so the stored text is set unchanged, with no
      ''' decryption.
      ''' </summary>
      Public Property username() As String
        Get
          Return _username
        End Get
        Set(ByVal value As String)
          _username = value
        End Set
      End Property
      ''' <summary>
      ''' The parameter shares the name REGKEY_OPTIONS, so inside this constructor the name refers
      ''' to the argument, not to the outer value.
      ''' </summary>
      Public Sub New(ByVal path As String(), ByVal REGKEY_OPTIONS As EncryptionProperties)
        ' The base constructor loads every public settable property of the runtime type. A derived
        ' connection's own properties are therefore already filled by the time its constructor
        ' body runs.
        MyBase.New(path, REGKEY_OPTIONS)
      End Sub
    End Class
    ''' <summary>
    ''' Adds the driver name and the executable path that the classic product stores with its
    ''' connection.
    ''' </summary>
    Public Class AccountingOptionsClassicConnection
      Inherits AccountingOptionsConnection
      Dim _driver As String
      Dim _exe_file As String
      Public Property driver() As String
        Get
          Return _driver
        End Get
        Set(ByVal value As String)
          _driver = value
        End Set
      End Property
      Public Property exe_file() As String
        Get
          Return _exe_file
        End Get
        Set(ByVal value As String)
          _exe_file = value
        End Set
      End Property
      Public Sub New(ByVal path As String(), ByVal clRegkeyOptions As EncryptionProperties)
        ' This passes the shared REGKEY_OPTIONS rather than clRegkeyOptions.
        ' AccountingOptionsClassic assigns the shared value from its own argument just before
        ' creating this connection, so the two hold the same settings on that path.
        MyBase.New(path, REGKEY_OPTIONS)
      End Sub
    End Class
    ''' <summary>
    ''' Adds the data location, the server and a separate user name and password pair, all under the
    ''' MYOBBrivodex Connection key.
    ''' </summary>
    Public Class AccountingOptionsBrivodexConnection
      Inherits AccountingOptionsConnection
      Dim _data_location As String
      Dim _server As String
      Dim _mymyob_username As String
      Dim _mymyob_password As String
      Public Property data_location() As String
        Get
          Return _data_location
        End Get
        Set(ByVal value As String)
          _data_location = value
        End Set
      End Property
      ''' <summary>
      ''' Read as plain text. Nothing here validates it or fills in a default.
      ''' </summary>
      Public Property server() As String
        Get
          Return _server
        End Get
        Set(ByVal value As String)
          _server = value
        End Set
      End Property
      ''' <summary>
      ''' mymyob_username contains no "password", so it is read as stored.
      ''' </summary>
      Public Property mymyob_username() As String
        Get
          Return _mymyob_username
        End Get
        Set(ByVal value As String)
          _mymyob_username = value
        End Set
      End Property
      ''' <summary>
      ''' The name contains "password", so this value is decrypted on load just like the base
      ''' password property. Both are decrypted with the same encryption settings.
      ''' </summary>
      Public Property mymyob_password() As String
        Get
          Return _mymyob_password
        End Get
        Set(ByVal value As String)
          _mymyob_password = value
        End Set
      End Property
      Public Sub New(ByVal path As String(), ByVal clRegkeyOptions As EncryptionProperties)
        ' Passes its own parameter to the base class. The decryption of password and
        ' mymyob_password therefore uses the settings the Brivodex product constructor received.
        MyBase.New(path, clRegkeyOptions)
      End Sub
    End Class
    ''' <summary>
    ''' Holds the account, application, token and e-mail values for the Netsuite connection, plus
    ''' the sandbox switch.
    ''' </summary>
    Public Class AccountingOptionsNetsuiteConnection
      Inherits AccountingOptionsConnection
      Dim _account_id As String
      Dim _application_id As String
      Dim _auth_consumer_key As String
      Dim _auth_consumer_secret As String
      Dim _auth_token_id As String
      Dim _auth_token_secret As String
      Dim _auth_type As String
      Dim _email As String
      Dim _sandbox_mode As Boolean
      Public Property account_id() As String
        Get
          Return _account_id
        End Get
        Set(ByVal value As String)
          _account_id = value
        End Set
      End Property
      Public Property application_id() As String
        Get
          Return _application_id
        End Get
        Set(ByVal value As String)
          _application_id = value
        End Set
      End Property
      Public Property auth_consumer_key() As String
        Get
          Return _auth_consumer_key
        End Get
        Set(ByVal value As String)
          _auth_consumer_key = value
        End Set
      End Property
      ''' <summary>
      ''' Neither consumer_key, consumer_secret, token_id nor token_secret contains "password".
      ''' LoadValues therefore reads them as stored, with no decryption.
      ''' </summary>
      Public Property auth_consumer_secret() As String
        Get
          Return _auth_consumer_secret
        End Get
        Set(ByVal value As String)
          _auth_consumer_secret = value
        End Set
      End Property
      Public Property auth_token_id() As String
        Get
          Return _auth_token_id
        End Get
        Set(ByVal value As String)
          _auth_token_id = value
        End Set
      End Property
      Public Property auth_token_secret() As String
        Get
          Return _auth_token_secret
        End Get
        Set(ByVal value As String)
          _auth_token_secret = value
        End Set
      End Property
      ''' <summary>
      ''' auth_type is kept as free text. Nothing in this class checks it against a list of allowed
      ''' values.
      ''' </summary>
      Public Property auth_type() As String
        Get
          Return _auth_type
        End Get
        Set(ByVal value As String)
          _auth_type = value
        End Set
      End Property
      Public Property email() As String
        Get
          Return _email
        End Get
        Set(ByVal value As String)
          _email = value
        End Set
      End Property
      ''' <summary>
      ''' Converted with CBool. A stored 1 or "True" gives True, and 0 or "False" gives False. Text
      ''' that is neither fails inside LoadValues, and the property stays False.
      ''' </summary>
      Public Property sandbox_mode() As Boolean
        Get
          Return _sandbox_mode
        End Get
        Set(ByVal value As Boolean)
          _sandbox_mode = value
        End Set
      End Property
      Public Sub New(ByVal path As String(), ByVal clRegkeyOptions As EncryptionProperties)
        MyBase.New(path, clRegkeyOptions)
      End Sub
    End Class
    Public Class AccountingOptionsXeroConnection
      Inherits AccountingOptionsConnection
      Dim _client_id As String
      Dim _client_secret As String
      Public Property client_id() As String
        Get
          Return _client_id
        End Get
        Set(ByVal value As String)
          _client_id = value
        End Set
      End Property
      Public Property client_secret() As String
        Get
          Return _client_secret
        End Get
        Set(ByVal value As String)
          _client_secret = value
        End Set
      End Property
      Public Sub New(ByVal path As String(), ByVal clRegkeyOptions As EncryptionProperties)
        MyBase.New(path, clRegkeyOptions)
      End Sub
    End Class
    ''' <summary>
    ''' Each of the two search id lists is kept as a single string. Nothing here splits or checks
    ''' it.
    ''' </summary>
    Public Class AccountingOptionsNetsuiteDashboardOptions
      Inherits GenOptionsKey
      Dim _dashboard_item_search_ids As String
      Dim _dashboard_transaction_search_ids As String
      Public Property dashboard_item_search_ids() As String
        Get
          Return _dashboard_item_search_ids
        End Get
        Set(ByVal value As String)
          _dashboard_item_search_ids = value
        End Set
      End Property
      Public Property dashboard_transaction_search_ids() As String
        Get
          Return _dashboard_transaction_search_ids
        End Get
        Set(ByVal value As String)
          _dashboard_transaction_search_ids = value
        End Set
      End Property
      ''' <summary>
      ''' Only a path is taken. The encryption settings come from the shared REGKEY_OPTIONS, which
      ''' the Netsuite product constructor has already set.
      ''' </summary>
      Public Sub New(ByVal path As String())
        MyBase.New(path, REGKEY_OPTIONS)
      End Sub
    End Class
    ''' <summary>
    ''' The customer settings shared by every product. Product subclasses add their own properties,
    ''' and those are loaded in the same pass because LoadValues reflects over the runtime type.
    ''' </summary>
    Public Class AccountingOptionsCustomerOptions
      Inherits GenOptionsKey
      Dim _card_contact As Integer
      Dim _card_id_header As String
      Dim _cust_custom_list As String
      Dim _cust_custom_list_value As String
      Dim _cust_custom_text As Integer
      Dim _cust_custom_Text_value As String
      Dim _cust_freight_taxcode As String
      Dim _cust_taxcode As String
      Dim _customer_due_days As Integer
      Dim _customer_invoice_delivery As String
      Dim _customer_payment_terms As Integer
      Dim _identifiers As String
      Dim _match_email As Boolean
      Dim _new_cards_only As Boolean
      Dim _update_cardid As Boolean
      Dim _update_email As Boolean
      Dim _update_name As Boolean
      ''' <summary>
      ''' An Integer option. A stored "True" becomes -1 and "False" becomes 0, following the yes/no
      ''' rule in LoadValues; a stored "2" becomes 2.
      ''' </summary>
      Public Property card_contact() As Integer
        Get
          Return _card_contact
        End Get
        Set(ByVal value As Integer)
          _card_contact = value
        End Set
      End Property
      Public Property card_id_header() As String
        Get
          Return _card_id_header
        End Get
        Set(ByVal value As String)
          _card_id_header = value
        End Set
      End Property
      Public Property cust_custom_list() As String
        Get
          Return _cust_custom_list
        End Get
        Set(ByVal value As String)
          _cust_custom_list = value
        End Set
      End Property
      Public Property cust_custom_list_value() As String
        Get
          Return _cust_custom_list_value
        End Get
        Set(ByVal value As String)
          _cust_custom_list_value = value
        End Set
      End Property
      Public Property cust_custom_text() As Integer
        Get
          Return _cust_custom_text
        End Get
        Set(ByVal value As Integer)
          _cust_custom_text = value
        End Set
      End Property
      Public Property cust_custom_Text_value() As String
        Get
          Return _cust_custom_Text_value
        End Get
        Set(ByVal value As String)
          _cust_custom_Text_value = value
        End Set
      End Property
      Public Property cust_freight_taxcode() As String
        Get
          Return _cust_freight_taxcode
        End Get
        Set(ByVal value As String)
          _cust_freight_taxcode = value
        End Set
      End Property
      Public Property cust_taxcode() As String
        Get
          Return _cust_taxcode
        End Get
        Set(ByVal value As String)
          _cust_taxcode = value
        End Set
      End Property
      ''' <summary>
      ''' Text such as "30" is converted with the invariant culture to 30. Text that is not a whole
      ''' number, such as "30.5", fails the conversion and leaves the value at 0.
      ''' </summary>
      Public Property customer_due_days() As Integer
        Get
          Return _customer_due_days
        End Get
        Set(ByVal value As Integer)
          _customer_due_days = value
        End Set
      End Property
      Public Property customer_invoice_delivery() As String
        Get
          Return _customer_invoice_delivery
        End Get
        Set(ByVal value As String)
          _customer_invoice_delivery = value
        End Set
      End Property
      Public Property customer_payment_terms() As Integer
        Get
          Return _customer_payment_terms
        End Get
        Set(ByVal value As Integer)
          _customer_payment_terms = value
        End Set
      End Property
      Public Property identifiers() As String
        Get
          Return _identifiers
        End Get
        Set(ByVal value As String)
          _identifiers = value
        End Set
      End Property
      ''' <summary>
      ''' Converted with CBool, so a stored DWORD 1 and the text "True" both read as True.
      ''' </summary>
      Public Property match_email() As Boolean
        Get
          Return _match_email
        End Get
        Set(ByVal value As Boolean)
          _match_email = value
        End Set
      End Property
      Public Property new_cards_only() As Boolean
        Get
          Return _new_cards_only
        End Get
        Set(ByVal value As Boolean)
          _new_cards_only = value
        End Set
      End Property
      Public Property update_cardid() As Boolean
        Get
          Return _update_cardid
        End Get
        Set(ByVal value As Boolean)
          _update_cardid = value
        End Set
      End Property
      Public Property update_email() As Boolean
        Get
          Return _update_email
        End Get
        Set(ByVal value As Boolean)
          _update_email = value
        End Set
      End Property
      Public Property update_name() As Boolean
        Get
          Return _update_name
        End Get
        Set(ByVal value As Boolean)
          _update_name = value
        End Set
      End Property
      ''' <summary>
      ''' No customer property in this class or its subclasses has "password" in its name. The
      ''' encryption settings passed on here therefore do not affect what is read.
      ''' </summary>
      Public Sub New(ByVal path As String())
        MyBase.New(path, REGKEY_OPTIONS)
      End Sub
    End Class
    ''' <summary>
    ''' Adds the Netsuite-specific customer values. Most of them are nullable ids, so an id that is
    ''' not configured stays Nothing and is not confused with 0.
    ''' </summary>
    Public Class AccountingOptionsNetsuiteCustomerOptions
      Inherits AccountingOptionsCustomerOptions
      Dim _communication As String
      ''' <summary>
      ''' Nullable, so a missing value leaves Nothing, which is distinct from a stored False.
      ''' </summary>
      Dim _create_contact As Nullable(Of Boolean)
      Dim _customer_saved_search_id As Nullable(Of Integer)
      ''' <summary>
      ''' A list is not one of the types LoadValues accepts. This property is never read from the
      ''' registry and stays Nothing until code assigns it.
      ''' </summary>
      Dim _on_account_terms_id As List(Of Integer)
      Dim _cust_salesperson_id As Nullable(Of Integer)
      Dim _tax_code_id As Nullable(Of Integer)
      Public Property communication() As String
        Get
          Return _communication
        End Get
        Set(ByVal value As String)
          _communication = value
        End Set
      End Property
      Public Property create_contact() As Nullable(Of Boolean)
        Get
          Return _create_contact
        End Get
        Set(ByVal value As Nullable(Of Boolean))
          _create_contact = value
        End Set
      End Property
      ''' <summary>
      ''' A stored empty string fails the conversion to Integer, so the id stays Nothing instead of
      ''' becoming 0.
      ''' </summary>
      Public Property customer_saved_search_id() As Nullable(Of Integer)
        Get
          Return _customer_saved_search_id
        End Get
        Set(ByVal value As Nullable(Of Integer))
          _customer_saved_search_id = value
        End Set
      End Property
      Public Property on_account_terms_id() As List(Of Integer)
        Get
          Return _on_account_terms_id
        End Get
        Set(ByVal value As List(Of Integer))
          _on_account_terms_id = value
        End Set
      End Property
      Public Property cust_salesperson_id() As Nullable(Of Integer)
        Get
          Return _cust_salesperson_id
        End Get
        Set(ByVal value As Nullable(Of Integer))
          _cust_salesperson_id = value
        End Set
      End Property
      Public Property tax_code_id() As Nullable(Of Integer)
        Get
          Return _tax_code_id
        End Get
        Set(ByVal value As Nullable(Of Integer))
          _tax_code_id = value
        End Set
      End Property
      Public Sub New(ByVal path As String())
        ' Passes only the path. The base customer constructor supplies REGKEY_OPTIONS, and its
        ' first load already fills these Netsuite properties.
        MyBase.New(path)
      End Sub
    End Class
    ''' <summary>
    ''' Declares no properties of its own. It reads the same values as the base customer section
    ''' from whatever path the Xero constructor gives it.
    ''' </summary>
    Public Class AccountingOptionsXeroCustomerOptions
      Inherits AccountingOptionsCustomerOptions
      Public Sub New(ByVal path As String())
        MyBase.New(path)
      End Sub
    End Class
    Public Class AccountingOptionsDepartmentOptions
      Inherits GenOptionsKey
      Dim _existing_departments As Integer
      ''' <summary>
      ''' Loaded as an Integer. A stored "True" reads as -1 under the yes/no rule in LoadValues.
      ''' </summary>
      Public Property existing_departments() As Integer
        Get
          Return _existing_departments
        End Get
        Set(ByVal value As Integer)
          _existing_departments = value
        End Set
      End Property
      Public Sub New(ByVal path As String())
        MyBase.New(path, REGKEY_OPTIONS)
      End Sub
    End Class
    ''' <summary>
    ''' Adds the record id for departments and the switch for sending categories to Netsuite.
    ''' </summary>
    Public Class AccountingOptionsNetsuiteDepartmentOptions
      Inherits AccountingOptionsDepartmentOptions
      Dim _dept_custom_record_id As String
      Dim _categories_to_netsuite As Boolean
      Public Property dept_custom_record_id() As String
        Get
          Return _dept_custom_record_id
        End Get
        Set(ByVal value As String)
          _dept_custom_record_id = value
        End Set
      End Property
      ''' <summary>
      ''' A Boolean read with CBool. A missing value leaves it False.
      ''' </summary>
      Public Property categories_to_netsuite() As Boolean
        Get
          Return _categories_to_netsuite
        End Get
        Set(ByVal value As Boolean)
          _categories_to_netsuite = value
        End Set
      End Property
      Public Sub New(ByVal path As String())
        MyBase.New(path)
      End Sub
    End Class
    Public Class AccountingOptionsGeneralOptions
      Inherits GenOptionsKey
      Dim _id_header As String
      ''' <summary>
      ''' Kept as text. This is the only option in the shared general section.
      ''' </summary>
      Public Property id_header() As String
        Get
          Return _id_header
        End Get
        Set(ByVal value As String)
          _id_header = value
        End Set
      End Property
      Public Sub New(ByVal path As String())
        MyBase.New(path, REGKEY_OPTIONS)
      End Sub
    End Class
    Public Class AccountingOptionsNetsuiteGeneralOptions
      Inherits AccountingOptionsGeneralOptions
      ''' <summary>
      ''' Nullable, so an empty or missing value leaves Nothing rather than 0.
      ''' </summary>
      Dim _ns_class As Nullable(Of Integer)
      Dim _ns_department As Nullable(Of Integer)
      Public Property ns_class() As Nullable(Of Integer)
        Get
          Return _ns_class
        End Get
        Set(ByVal value As Nullable(Of Integer))
          _ns_class = value
        End Set
      End Property
      Public Property ns_department() As Nullable(Of Integer)
        Get
          Return _ns_department
        End Get
        Set(ByVal value As Nullable(Of Integer))
          _ns_department = value
        End Set
      End Property
      Public Sub New(ByVal path As String())
        MyBase.New(path)
      End Sub
    End Class
    ''' <summary>
    ''' Declares the same ns_class and ns_department names as the Netsuite class. For Xero, those
    ''' values are read from the Xero General subkey.
    ''' </summary>
    Public Class AccountingOptionsXeroGeneralOptions
      Inherits AccountingOptionsGeneralOptions
      Dim _ns_class As Nullable(Of Integer)
      Dim _ns_department As Nullable(Of Integer)
      Public Property ns_class() As Nullable(Of Integer)
        Get
          Return _ns_class
        End Get
        Set(ByVal value As Nullable(Of Integer))
          _ns_class = value
        End Set
      End Property
      Public Property ns_department() As Nullable(Of Integer)
        Get
          Return _ns_department
        End Get
        Set(ByVal value As Nullable(Of Integer))
          _ns_department = value
        End Set
      End Property
      Public Sub New(ByVal path As String())
        MyBase.New(path)
      End Sub
    End Class
    ''' <summary>
    ''' The item settings shared by every product. The Netsuite subclass adds its many search ids on
    ''' top of these.
    ''' </summary>
    Public Class AccountingOptionsItemOptions
      Inherits GenOptionsKey
      Dim _custom_field_1 As String
      Dim _custom_field_2 As String
      Dim _custom_field_3 As String
      Dim _custom_list_1 As String
      Dim _custom_list_2 As String
      Dim _custom_list_3 As String
      ''' <summary>
      ''' The price levels are kept as text. Nothing here parses or checks them.
      ''' </summary>
      Dim _default_price_level As String
      ''' <summary>
      ''' The 4.1 upgrade rewrites the old letter codes for this setting as the numbers 0 to 3.
      ''' </summary>
      Dim _qty_stock_on_hand As QuantityStockOnHandOptions
      Dim _special_price_level As String
      Dim _update_descriptions As Boolean
      Dim _update_names As Boolean
      Public Property custom_field_1() As String
        Get
          Return _custom_field_1
        End Get
        Set(ByVal value As String)
          _custom_field_1 = value
        End Set
      End Property
      Public Property custom_field_2() As String
        Get
          Return _custom_field_2
        End Get
        Set(ByVal value As String)
          _custom_field_2 = value
        End Set
      End Property
      Public Property custom_field_3() As String
        Get
          Return _custom_field_3
        End Get
        Set(ByVal value As String)
          _custom_field_3 = value
        End Set
      End Property
      Public Property custom_list_1() As String
        Get
          Return _custom_list_1
        End Get
        Set(ByVal value As String)
          _custom_list_1 = value
        End Set
      End Property
      Public Property custom_list_2() As String
        Get
          Return _custom_list_2
        End Get
        Set(ByVal value As String)
          _custom_list_2 = value
        End Set
      End Property
      Public Property custom_list_3() As String
        Get
          Return _custom_list_3
        End Get
        Set(ByVal value As String)
          _custom_list_3 = value
        End Set
      End Property
      Public Property default_price_level() As String
        Get
          Return _default_price_level
        End Get
        Set(ByVal value As String)
          _default_price_level = value
        End Set
      End Property
      Public Property qty_stock_on_hand() As QuantityStockOnHandOptions
        Get
          Return _qty_stock_on_hand
        End Get
        Set(ByVal value As QuantityStockOnHandOptions)
          _qty_stock_on_hand = value
        End Set
      End Property
      Public Property special_price_level() As String
        Get
          Return _special_price_level
        End Get
        Set(ByVal value As String)
          _special_price_level = value
        End Set
      End Property
      ''' <summary>
      ''' update_descriptions and update_names are Booleans read with CBool. A missing value leaves
      ''' each of them False.
      ''' </summary>
      Public Property update_descriptions() As Boolean
        Get
          Return _update_descriptions
        End Get
        Set(ByVal value As Boolean)
          _update_descriptions = value
        End Set
      End Property
      Public Property update_names() As Boolean
        Get
          Return _update_names
        End Get
        Set(ByVal value As Boolean)
          _update_names = value
        End Set
      End Property
      Public Sub New(ByVal path As String())
        MyBase.New(path, REGKEY_OPTIONS)
      End Sub
    End Class
    ''' <summary>
    ''' Adds the Netsuite saved-search and record ids for items, plus a few text settings such as
    ''' the specs path and the warranty values.
    ''' </summary>
    Public Class AccountingOptionsNetsuiteItemOptions
      Inherits AccountingOptionsItemOptions
      ''' <summary>
      ''' Nullable so that a search id that is not configured can be told apart from 0.
      ''' </summary>
      Dim _addon_saved_search_id As Nullable(Of Integer)
      Dim _inventory_saved_search_id As Nullable(Of Integer)
      Dim _non_inventory_saved_search_id As Nullable(Of Integer)
      Dim _inventory_transfer_search_id As Nullable(Of Integer)
      Dim _item_saved_search_id As Nullable(Of Integer)
      Dim _kit_saved_search_id As Nullable(Of Integer)
      Dim _noserial_inventory_transfer_search_id As Nullable(Of Integer)
      Dim _promo_custom_record_id As Nullable(Of Integer)
      Dim _receipt_saved_search As Nullable(Of Integer)
      Dim _serial_location_search_id As Nullable(Of Integer)
      Dim _serial_search_id As Nullable(Of Integer)
      ''' <summary>
      ''' Kept as text. Nothing in this class splits or parses the schedule.
      ''' </summary>
      Dim _special_qty_schedule As String
      Dim _specs_path As String
      Dim _stock_eta As String
      Dim _stock_inbound_shipment_eta_search_id As Nullable(Of Integer)
      ''' <summary>
      ''' Nullable, so a missing value stays Nothing and is not read as False.
      ''' </summary>
      Dim _transfer_receipt As Nullable(Of Boolean)
      ''' <summary>
      ''' warranty_threshold and warranty_rounding are stored as text. No numeric conversion is done
      ''' on them here.
      ''' </summary>
      Dim _warranty_threshold As String
      Dim _warranty_rounding As String
      Dim _website_description_field_id As Nullable(Of Integer)
      Public Property addon_saved_search_id() As Nullable(Of Integer)
        Get
          Return _addon_saved_search_id
        End Get
        Set(ByVal value As Nullable(Of Integer))
          _addon_saved_search_id = value
        End Set
      End Property
      Public Property inventory_saved_search_id() As Nullable(Of Integer)
        Get
          Return _inventory_saved_search_id
        End Get
        Set(ByVal value As Nullable(Of Integer))
          _inventory_saved_search_id = value
        End Set
      End Property
      Public Property non_inventory_saved_search_id() As Nullable(Of Integer)
        Get
          Return _non_inventory_saved_search_id
        End Get
        Set(ByVal value As Nullable(Of Integer))
          _non_inventory_saved_search_id = value
        End Set
      End Property
      Public Property inventory_transfer_search_id() As Nullable(Of Integer)
        Get
          Return _inventory_transfer_search_id
        End Get
        Set(ByVal value As Nullable(Of Integer))
          _inventory_transfer_search_id = value
        End Set
      End Property
      Public Property item_saved_search_id() As Nullable(Of Integer)
        Get
          Return _item_saved_search_id
        End Get
        Set(ByVal value As Nullable(Of Integer))
          _item_saved_search_id = value
        End Set
      End Property
      Public Property kit_saved_search_id() As Nullable(Of Integer)
        Get
          Return _kit_saved_search_id
        End Get
        Set(ByVal value As Nullable(Of Integer))
          _kit_saved_search_id = value
        End Set
      End Property
      Public Property noserial_inventory_transfer_search_id() As Nullable(Of Integer)
        Get
          Return _noserial_inventory_transfer_search_id
        End Get
        Set(ByVal value As Nullable(Of Integer))
          _noserial_inventory_transfer_search_id = value
        End Set
      End Property
      Public Property promo_custom_record_id() As Nullable(Of Integer)
        Get
          Return _promo_custom_record_id
        End Get
        Set(ByVal value As Nullable(Of Integer))
          _promo_custom_record_id = value
        End Set
      End Property
      Public Property receipt_saved_search() As Nullable(Of Integer)
        Get
          Return _receipt_saved_search
        End Get
        Set(ByVal value As Nullable(Of Integer))
          _receipt_saved_search = value
        End Set
      End Property
      Public Property serial_location_search_id() As Nullable(Of Integer)
        Get
          Return _serial_location_search_id
        End Get
        Set(ByVal value As Nullable(Of Integer))
          _serial_location_search_id = value
        End Set
      End Property
      Public Property serial_search_id() As Nullable(Of Integer)
        Get
          Return _serial_search_id
        End Get
        Set(ByVal value As Nullable(Of Integer))
          _serial_search_id = value
        End Set
      End Property
      Public Property special_qty_schedule() As String
        Get
          Return _special_qty_schedule
        End Get
        Set(ByVal value As String)
          _special_qty_schedule = value
        End Set
      End Property
      Public Property specs_path() As String
        Get
          Return _specs_path
        End Get
        Set(ByVal value As String)
          _specs_path = value
        End Set
      End Property
      Public Property stock_eta() As String
        Get
          Return _stock_eta
        End Get
        Set(ByVal value As String)
          _stock_eta = value
        End Set
      End Property
      Public Property stock_inbound_shipment_eta_search_id() As Nullable(Of Integer)
        Get
          Return _stock_inbound_shipment_eta_search_id
        End Get
        Set(ByVal value As Nullable(Of Integer))
          _stock_inbound_shipment_eta_search_id = value
        End Set
      End Property
      Public Property transfer_receipt() As Nullable(Of Boolean)
        Get
          Return _transfer_receipt
        End Get
        Set(ByVal value As Nullable(Of Boolean))
          _transfer_receipt = value
        End Set
      End Property
      Public Property warranty_threshold() As String
        Get
          Return _warranty_threshold
        End Get
        Set(ByVal value As String)
          _warranty_threshold = value
        End Set
      End Property
      Public Property warranty_rounding() As String
        Get
          Return _warranty_rounding
        End Get
        Set(ByVal value As String)
          _warranty_rounding = value
        End Set
      End Property
      Public Property website_description_field_id() As Nullable(Of Integer)
        Get
          Return _website_description_field_id
        End Get
        Set(ByVal value As Nullable(Of Integer))
          _website_description_field_id = value
        End Set
      End Property
      Public Sub New(ByVal path As String())
        MyBase.New(path)
      End Sub
    End Class
    ''' <summary>
    ''' Declares no properties of its own. It reads only the shared item options, from the path the
    ''' Xero constructor passes in.
    ''' </summary>
    Public Class AccountingOptionsXeroItemOptions
      Inherits AccountingOptionsItemOptions
      Public Sub New(ByVal path As String())
        MyBase.New(path)
      End Sub
    End Class
    ''' <summary>
    ''' Declares no properties. OptionName is declared in GenOptionsKey, which LoadValues skips, so
    ''' building this base type on its own reads nothing.
    ''' </summary>
    Public Class AccountingOptionsManufacturerOptions
      Inherits GenOptionsKey
      Public Sub New(ByVal path As String())
        MyBase.New(path, REGKEY_OPTIONS)
      End Sub
    End Class
    ''' <summary>
    ''' Adds the manufacturer record id, the two sub-brand ids and the switch for sending
    ''' manufacturers to Netsuite.
    ''' </summary>
    Public Class AccountingOptionsNetsuiteManufacturerOptions
      Inherits AccountingOptionsManufacturerOptions
      Dim _mf_custom_record_id As String
      Dim _mf_subbrand_internal_id As String
      Dim _mf_subbrand_external_id As String
      Dim _manufacturers_to_netsuite As Boolean
      ''' <summary>
      ''' Held as text, unlike the nullable numeric ids of the other Netsuite sections. Nothing here
      ''' converts it to a number.
      ''' </summary>
      Public Property mf_custom_record_id() As String
        Get
          Return _mf_custom_record_id
        End Get
        Set(ByVal value As String)
          _mf_custom_record_id = value
        End Set
      End Property
      Public Property mf_subbrand_internal_id() As String
        Get
          Return _mf_subbrand_internal_id
        End Get
        Set(ByVal value As String)
          _mf_subbrand_internal_id = value
        End Set
      End Property
      Public Property mf_subbrand_external_id() As String
        Get
          Return _mf_subbrand_external_id
        End Get
        Set(ByVal value As String)
          _mf_subbrand_external_id = value
        End Set
      End Property

      Public Property manufacturers_to_netsuite() As Boolean
        Get
          Return _manufacturers_to_netsuite
        End Get
        Set(ByVal value As Boolean)
          _manufacturers_to_netsuite = value
        End Set
      End Property
      Public Sub New(ByVal path As String())
        MyBase.New(path)
      End Sub
    End Class
    ''' <summary>
    ''' The sales settings shared by every product. This is the one section whose constructor loads
    ''' the values a second time.
    ''' </summary>
    Public Class AccountingOptionsSaleOptions
      Inherits GenOptionsKey
      ''' <summary>
      ''' Protected, not private like the other fields declared here, so the Netsuite override of
      ''' coupon_item can assign it.
      ''' </summary>
      Protected _coupon_item As String
      Dim _freight_as_item As Boolean
      Dim _fee_item As String
      Dim _invoice_gst_inclusive As Boolean
      Dim _invoice_numbers As String
      Dim _category_text As String
      ''' <summary>
      ''' The only field initializer in the sales sections. Visual Basic runs it after the base
      ''' constructor has loaded the values, which would reset a stored cash_customer_id to "", and
      ''' that is why the constructor below loads the values again.
      ''' </summary>
      Dim _cash_customer_id As String = ""
      Dim _cash_customer As Integer
      Dim _customer_po_number As String
      Dim _default_location As String
      Dim _income_account As String
      Dim _base_item_price As Integer
      ''' <summary>
      ''' An enum field, so LoadValues builds the value with Enum.ToObject from a stored number.
      ''' </summary>
      Dim _safety_timeframe As DateInterval
      Dim _item_description As Integer
      Dim _invoice_late_charge As Double
      Dim _invoice_discount As Double
      Dim _invoice_discount_date As Integer
      Dim _salesperson As String
      Dim _freight_item As String
      Dim _job_id As String
      Dim _ship_via As String
      Dim _payment_methods As String
      Dim _import_payments As Integer
      Dim _sale_status As String
      Dim _reorder_invoice_lines As Integer
      Dim _invoice_due_date As Integer
      Dim _invoice_payment_terms As String
      Dim _invoice_invoice_delivery As String
      Public Property freight_as_item() As Boolean
        Get
          Return _freight_as_item
        End Get
        Set(ByVal value As Boolean)
          _freight_as_item = value
        End Set
      End Property
      Public Property fee_item() As String
        Get
          Return _fee_item
        End Get
        Set(ByVal value As String)
          _fee_item = value
        End Set
      End Property
      Public Property invoice_gst_inclusive() As Boolean
        Get
          Return _invoice_gst_inclusive
        End Get
        Set(ByVal value As Boolean)
          _invoice_gst_inclusive = value
        End Set
      End Property
      Public Property invoice_numbers() As String
        Get
          Return _invoice_numbers
        End Get
        Set(ByVal value As String)
          _invoice_numbers = value
        End Set
      End Property
      ''' <summary>
      ''' Read-only, so LoadValues skips it because CanWrite is False. It is worked out again from
      ''' invoice_numbers on every read and never stored.
      ''' </summary>
      Public ReadOnly Property InvoiceNumberSource() As InvoiceNumberSources
        Get
          ' Only "C", in any case and with surrounding spaces trimmed, selects the cart. For
          ' example, " c " gives Cart, while "A" or "" gives Accounting. invoice_numbers must not
          ' be Nothing, because Trim is called on it directly.
          If invoice_numbers.Trim.ToUpper = "C" Then
            Return InvoiceNumberSources.Cart
          Else
            Return InvoiceNumberSources.Accounting
          End If
        End Get
      End Property
      Public Property category_text() As String
        Get
          Return _category_text
        End Get
        Set(ByVal value As String)
          _category_text = value
        End Set
      End Property
      Public Property cash_customer_id() As String
        Get
          Return _cash_customer_id
        End Get
        Set(ByVal value As String)
          _cash_customer_id = value
        End Set
      End Property
      Public Property cash_customer() As Integer
        Get
          Return _cash_customer
        End Get
        Set(ByVal value As Integer)
          _cash_customer = value
        End Set
      End Property
      Public Property customer_po_number() As String
        Get
          Return _customer_po_number
        End Get
        Set(ByVal value As String)
          _customer_po_number = value
        End Set
      End Property
      Public Property default_location() As String
        Get
          Return _default_location
        End Get
        Set(ByVal value As String)
          _default_location = value
        End Set
      End Property
      Public Property income_account() As String
        Get
          Return _income_account
        End Get
        Set(ByVal value As String)
          _income_account = value
        End Set
      End Property
      ''' <summary>
      ''' Overridable so the Netsuite class can supply the coupon item from its numeric
      ''' coupon_item_id.
      ''' </summary>
      Public Overridable Property coupon_item() As String
        Get
          Return _coupon_item
        End Get
        Set(ByVal value As String)
          _coupon_item = value
        End Set
      End Property
      Public Property base_item_price() As Integer
        Get
          Return _base_item_price
        End Get
        Set(ByVal value As Integer)
          _base_item_price = value
        End Set
      End Property
      ''' <summary>
      ''' The stored value must be a number, which LoadValues converts with CLng and then
      ''' Enum.ToObject. A stored name such as "Day" fails CLng, and the property keeps the enum's
      ''' zero value.
      ''' </summary>
      Public Property safety_timeframe() As DateInterval
        Get
          Return _safety_timeframe
        End Get
        Set(ByVal value As DateInterval)
          _safety_timeframe = value
        End Set
      End Property
      Public Property item_description() As Integer
        Get
          Return _item_description
        End Get
        Set(ByVal value As Integer)
          _item_description = value
        End Set
      End Property
      ''' <summary>
      ''' Converted with the invariant culture, so "1.5" reads as 1.5 whatever the machine's culture
      ''' is. The same rule applies to invoice_discount.
      ''' </summary>
      Public Property invoice_late_charge() As Double
        Get
          Return _invoice_late_charge
        End Get
        Set(ByVal value As Double)
          _invoice_late_charge = value
        End Set
      End Property
      Public Property invoice_discount() As Double
        Get
          Return _invoice_discount
        End Get
        Set(ByVal value As Double)
          _invoice_discount = value
        End Set
      End Property
      Public Property invoice_discount_date() As Integer
        Get
          Return _invoice_discount_date
        End Get
        Set(ByVal value As Integer)
          _invoice_discount_date = value
        End Set
      End Property
      Public Property salesperson() As String
        Get
          Return _salesperson
        End Get
        Set(ByVal value As String)
          _salesperson = value
        End Set
      End Property
      ''' <summary>
      ''' Overridable so that the Netsuite options can keep the freight item as a numeric id.
      ''' </summary>
      Public Overridable Property freight_item() As String
        Get
          Return _freight_item
        End Get
        Set(ByVal value As String)
          _freight_item = value
        End Set
      End Property
      Public Property job_id() As String
        Get
          Return _job_id
        End Get
        Set(ByVal value As String)
          _job_id = value
        End Set
      End Property
      Public Property ship_via() As String
        Get
          Return _ship_via
        End Get
        Set(ByVal value As String)
          _ship_via = value
        End Set
      End Property
      Public Property payment_methods() As String
        Get
          Return _payment_methods
        End Get
        Set(ByVal value As String)
          _payment_methods = value
        End Set
      End Property
      ''' <summary>
      ''' An Integer. Under the yes/no rule in LoadValues, a stored "True" gives -1 and "False"
      ''' gives 0.
      ''' </summary>
      Public Property import_payments() As Integer
        Get
          Return _import_payments
        End Get
        Set(ByVal value As Integer)
          _import_payments = value
        End Set
      End Property
      Public Property sale_status() As String
        Get
          Return _sale_status
        End Get
        Set(ByVal value As String)
          _sale_status = value
        End Set
      End Property
      Public Property reorder_invoice_lines() As Integer
        Get
          Return _reorder_invoice_lines
        End Get
        Set(ByVal value As Integer)
          _reorder_invoice_lines = value
        End Set
      End Property
      Public Property invoice_due_date() As Integer
        Get
          Return _invoice_due_date
        End Get
        Set(ByVal value As Integer)
          _invoice_due_date = value
        End Set
      End Property
      Public Property invoice_payment_terms() As String
        Get
          Return _invoice_payment_terms
        End Get
        Set(ByVal value As String)
          _invoice_payment_terms = value
        End Set
      End Property
      Public Property invoice_invoice_delivery() As String
        Get
          Return _invoice_invoice_delivery
        End Get
        Set(ByVal value As String)
          _invoice_invoice_delivery = value
        End Set
      End Property
      ''' <summary>
      ''' Runs the base constructor, which performs the first load, then this class's field
      ''' initializers, then the second load on the next line. A Netsuite subclass has no
      ''' initializers of its own, so nothing resets its values after that.
      ''' </summary>
      Public Sub New(ByVal path As String())
        MyBase.New(path, REGKEY_OPTIONS)
        LoadValues() 'again, over the field initializers
      End Sub
    End Class
    ''' <summary>
    ''' Adds the Netsuite sale search ids and field names. It also replaces freight_item and
    ''' coupon_item with views over numeric ids.
    ''' </summary>
    Public Class AccountingOptionsNetsuiteSaleOptions
      Inherits AccountingOptionsSaleOptions
      Dim _atl_field As String
      Dim _cancelled_orders_saved_search_id As Nullable(Of Integer)
      ''' <summary>
      ''' Long rather than Integer, so coupon item ids above the Integer range can be held.
      ''' </summary>
      Dim _coupon_item_id As Nullable(Of Long)
      Dim _credits_to_email_saved_search_id As Nullable(Of Integer)
      Dim _delivery_instructions_field As String
      Dim _dispatch_saved_search_id As Nullable(Of Integer)
      Dim _incoming_saved_search_id As Nullable(Of Integer)
      Dim _inv_delivery As String
      Dim _invoices_to_email_saved_search_id As Nullable(Of Integer)
      Dim _kit_item_fullfillment_saved_search_id As Nullable(Of Integer)
      Dim _other_item_saved_search_id As Nullable(Of Integer)
      Dim _outgoing_saved_search_id As Nullable(Of Integer)
      Dim _paid_invoice_search_id As Nullable(Of Integer)
      Dim _partially_paid_invoice_search_id As Nullable(Of Integer)
      Dim _payment_terms As String
      Dim _sale_comment_field As String
      Dim _salestype As String
      Dim _shipped_orders_saved_search_id As Nullable(Of Integer)
      Dim _shipvia As String
      Dim _transfer_dispatch As Nullable(Of Boolean)
      Dim _transfer_payments As Nullable(Of Boolean)
      ''' <summary>
      ''' The numeric id that the freight_item override below both reads from and writes to.
      ''' </summary>
      Dim _freight_item_id As Nullable(Of Integer)
      Public Property atl_field() As String
        Get
          Return _atl_field
        End Get
        Set(ByVal value As String)
          _atl_field = value
        End Set
      End Property
      Public Property cancelled_orders_saved_search_id() As Nullable(Of Integer)
        Get
          Return _cancelled_orders_saved_search_id
        End Get
        Set(ByVal value As Nullable(Of Integer))
          _cancelled_orders_saved_search_id = value
        End Set
      End Property
      Public Property coupon_item_id() As Nullable(Of Long)
        Get
          Return _coupon_item_id
        End Get
        Set(ByVal value As Nullable(Of Long))
          _coupon_item_id = value
        End Set
      End Property
      Public Property credits_to_email_saved_search_id() As Nullable(Of Integer)
        Get
          Return _credits_to_email_saved_search_id
        End Get
        Set(ByVal value As Nullable(Of Integer))
          _credits_to_email_saved_search_id = value
        End Set
      End Property
      Public Property delivery_instructions_field() As String
        Get
          Return _delivery_instructions_field
        End Get
        Set(ByVal value As String)
          _delivery_instructions_field = value
        End Set
      End Property
      Public Property dispatch_saved_search_id() As Nullable(Of Integer)
        Get
          Return _dispatch_saved_search_id
        End Get
        Set(ByVal value As Nullable(Of Integer))
          _dispatch_saved_search_id = value
        End Set
      End Property
      Public Property incoming_saved_search_id() As Nullable(Of Integer)
        Get
          Return _incoming_saved_search_id
        End Get
        Set(ByVal value As Nullable(Of Integer))
          _incoming_saved_search_id = value
        End Set
      End Property
      Public Property inv_delivery() As String
        Get
          Return _inv_delivery
        End Get
        Set(ByVal value As String)
          _inv_delivery = value
        End Set
      End Property
      Public Property invoices_to_email_saved_search_id() As Nullable(Of Integer)
        Get
          Return _invoices_to_email_saved_search_id
        End Get
        Set(ByVal value As Nullable(Of Integer))
          _invoices_to_email_saved_search_id = value
        End Set
      End Property
      Public Property kit_item_fullfillment_saved_search_id() As Nullable(Of Integer)
        Get
          Return _kit_item_fullfillment_saved_search_id
        End Get
        Set(ByVal value As Nullable(Of Integer))
          _kit_item_fullfillment_saved_search_id = value
        End Set
      End Property
      Public Property other_item_saved_search_id() As Nullable(Of Integer)
        Get
          Return _other_item_saved_search_id
        End Get
        Set(ByVal value As Nullable(Of Integer))
          _other_item_saved_search_id = value
        End Set
      End Property
      Public Property outgoing_saved_search_id() As Nullable(Of Integer)
        Get
          Return _outgoing_saved_search_id
        End Get
        Set(ByVal value As Nullable(Of Integer))
          _outgoing_saved_search_id = value
        End Set
      End Property
      Public Property paid_invoice_search_id() As Nullable(Of Integer)
        Get
          Return _paid_invoice_search_id
        End Get
        Set(ByVal value As Nullable(Of Integer))
          _paid_invoice_search_id = value
        End Set
      End Property
      Public Property partially_paid_invoice_search_id() As Nullable(Of Integer)
        Get
          Return _partially_paid_invoice_search_id
        End Get
        Set(ByVal value As Nullable(Of Integer))
          _partially_paid_invoice_search_id = value
        End Set
      End Property
      Public Property payment_terms() As String
        Get
          Return _payment_terms
        End Get
        Set(ByVal value As String)
          _payment_terms = value
        End Set
      End Property
      Public Property sale_comment_field() As String
        Get
          Return _sale_comment_field
        End Get
        Set(ByVal value As String)
          _sale_comment_field = value
        End Set
      End Property
      Public Property salestype() As String
        Get
          Return _salestype
        End Get
        Set(ByVal value As String)
          _salestype = value
        End Set
      End Property
      Public Property shipped_orders_saved_search_id() As Nullable(Of Integer)
        Get
          Return _shipped_orders_saved_search_id
        End Get
        Set(ByVal value As Nullable(Of Integer))
          _shipped_orders_saved_search_id = value
        End Set
      End Property
      Public Property shipvia() As String
        Get
          Return _shipvia
        End Get
        Set(ByVal value As String)
          _shipvia = value
        End Set
      End Property
      Public Property transfer_dispatch() As Nullable(Of Boolean)
        Get
          Return _transfer_dispatch
        End Get
        Set(ByVal value As Nullable(Of Boolean))
          _transfer_dispatch = value
        End Set
      End Property
      Public Property transfer_payments() As Nullable(Of Boolean)
        Get
          Return _transfer_payments
        End Get
        Set(ByVal value As Nullable(Of Boolean))
          _transfer_payments = value
        End Set
      End Property
      Public Property freight_item_id() As Nullable(Of Integer)
        Get
          Return _freight_item_id
        End Get
        Set(ByVal value As Nullable(Of Integer))
          _freight_item_id = value
        End Set
      End Property
      ''' <summary>
      ''' Netsuite keeps the freight item as a numeric id, and the base _freight_item field is not
      ''' used. The setter parses with Val, which stops at the first character that is not part of a
      ''' number, and CInt then rounds. For example, "12abc" becomes 12, "" becomes 0, and "12.6"
      ''' becomes 13. A number beyond the Integer range raises OverflowException. The getter needs
      ''' freight_item_id to hold a value, because Nullable.Value throws InvalidOperationException
      ''' when it is empty.
      ''' </summary>
      Public Overrides Property freight_item As String
        Get
          ' The Integer is converted to a String implicitly, so an id of 12 comes back as "12".
          Return _freight_item_id.Value
        End Get
        Set(value As String)
          ' LoadValues also writes a stored freight_item value through this setter. That stored
          ' value therefore ends up in freight_item_id.
          _freight_item_id = CInt(Val(value))
        End Set
      End Property
      Public Overrides Property coupon_item() As String
        Get
          ' Returns coupon_item_id as text, so 5001 comes back as "5001". It needs coupon_item_id
          ' to hold a value, because Nullable.Value throws InvalidOperationException when it is
          ' empty.
          Return _coupon_item_id.Value
        End Get
        Set(ByVal value As String)
          _coupon_item = value
        End Set
      End Property
      Public Sub New(ByVal path As String())
        ' The first load inside the base constructors already fills every property declared here,
        ' because LoadValues uses the runtime type.
        MyBase.New(path)
      End Sub
    End Class
    ''' <summary>
    ''' Declares nothing of its own, so it loads the shared sales options from the Xero Sales
    ''' subkey.
    ''' </summary>
    Public Class AccountingOptionsXeroSaleOptions
      Inherits AccountingOptionsSaleOptions
      Public Sub New(ByVal path As String())
        MyBase.New(path)
      End Sub
    End Class
  End Class
  ''' <summary>
  ''' General transfer options stored under {profile path, "Transfers"}. The clsApplicationOptions
  ''' constructor does not create this, so Transfers stays Nothing until it is assigned.
  ''' </summary>
  Public Class OptionsTransfers
    Inherits GenOptionsKey
    ''' <summary>
    ''' Assigned only after the base constructor has read the values, so it plays no part in
    ''' loading. The values come from the path passed to MyBase.New.
    ''' </summary>
    Protected _ProfilePath As String
    ''' <summary>
    ''' Nullable, so a profile with no stored value keeps Nothing, which is distinct from an
    ''' explicit False.
    ''' </summary>
    Dim _adjust_timezone As Nullable(Of Boolean)
    Dim _check_version As String
    Dim _company_attn_line As String
    ''' <summary>
    ''' An Integer. Stored text that is not a whole number leaves it at 0.
    ''' </summary>
    Dim _continuous_delay As Integer
    Dim _country_on_invoice As String
    Dim _currency_code As String
    Dim _enable_customers As Boolean
    Dim _enable_departments As Boolean
    Dim _enable_items As Boolean
    Dim _enable_light As Boolean
    Dim _enable_manufacturers As Boolean
    Dim _enable_pricing As Boolean
    Dim _enable_pricing_levels As Boolean
    Dim _enable_sales As Boolean
    Dim _enable_stock As Boolean
    Dim _enable_tax As Boolean
    Dim _export_gst_code As String
    ''' <summary>
    ''' A stored text date is converted with CDate. A missing value leaves Nothing, which is
    ''' distinct from any real date.
    ''' </summary>
    Dim _last_successful_item_sync As Nullable(Of Date)
    Dim _postcode_location As clPostcodeLocation
    Dim _multiuser_warning As Boolean
    Dim _temp_path As String
    Dim _vendor_country As String
    Public Property adjust_timezone() As Nullable(Of Boolean)
      Get
        Return _adjust_timezone
      End Get
      Set(ByVal value As Nullable(Of Boolean))
        _adjust_timezone = value
      End Set
    End Property
    Public Property check_version() As String
      Get
        Return _check_version
      End Get
      Set(ByVal value As String)
        _check_version = value
      End Set
    End Property
    Public Property company_attn_line() As String
      Get
        Return _company_attn_line
      End Get
      Set(ByVal value As String)
        _company_attn_line = value
      End Set
    End Property
    Public Property continuous_delay() As Integer
      Get
        Return _continuous_delay
      End Get
      Set(ByVal value As Integer)
        _continuous_delay = value
      End Set
    End Property
    Public Property country_on_invoice() As String
      Get
        Return _country_on_invoice
      End Get
      Set(ByVal value As String)
        _country_on_invoice = value
      End Set
    End Property
    Public Property currency_code() As String
      Get
        Return _currency_code
      End Get
      Set(ByVal value As String)
        _currency_code = value
      End Set
    End Property
    Public Property enable_customers() As Boolean
      Get
        Return _enable_customers
      End Get
      Set(ByVal value As Boolean)
        _enable_customers = value
      End Set
    End Property
    Public Property enable_departments() As Boolean
      Get
        Return _enable_departments
      End Get
      Set(ByVal value As Boolean)
        _enable_departments = value
      End Set
    End Property
    Public Property enable_items() As Boolean
      Get
        Return _enable_items
      End Get
      Set(ByVal value As Boolean)
        _enable_items = value
      End Set
    End Property
    Public Property enable_light() As Boolean
      Get
        Return _enable_light
      End Get
      Set(ByVal value As Boolean)
        _enable_light = value
      End Set
    End Property
    Public Property enable_manufacturers() As Boolean
      Get
        Return _enable_manufacturers
      End Get
      Set(ByVal value As Boolean)
        _enable_manufacturers = value
      End Set
    End Property
    Public Property enable_pricing() As Boolean
      Get
        Return _enable_pricing
      End Get
      Set(ByVal value As Boolean)
        _enable_pricing = value
      End Set
    End Property
    Public Property enable_pricing_levels() As Boolean
      Get
        Return _enable_pricing_levels
      End Get
      Set(ByVal value As Boolean)
        _enable_pricing_levels = value
      End Set
    End Property
    Public Property enable_sales() As Boolean
      Get
        Return _enable_sales
      End Get
      Set(ByVal value As Boolean)
        _enable_sales = value
      End Set
    End Property
    Public Property enable_stock() As Boolean
      Get
        Return _enable_stock
      End Get
      Set(ByVal value As Boolean)
        _enable_stock = value
      End Set
    End Property
    Public Property enable_tax() As Boolean
      Get
        Return _enable_tax
      End Get
      Set(ByVal value As Boolean)
        _enable_tax = value
      End Set
    End Property
    Public Property export_gst_code() As String
      Get
        Return _export_gst_code
      End Get
      Set(ByVal value As String)
        _export_gst_code = value
      End Set
    End Property
    Public Property last_successful_item_sync() As Nullable(Of Date)
      Get
        Return _last_successful_item_sync
      End Get
      Set(ByVal value As Nullable(Of Date))
        _last_successful_item_sync = value
      End Set
    End Property
    Public Property postcode_location() As clPostcodeLocation
      Get
        Return _postcode_location
      End Get
      Set(ByVal value As clPostcodeLocation)
        _postcode_location = value
      End Set
    End Property
    Public Property multiuser_warning() As Boolean
      Get
        Return _multiuser_warning
      End Get
      Set(ByVal value As Boolean)
        _multiuser_warning = value
      End Set
    End Property
    Public Property temp_path() As String
      Get
        Return _temp_path
      End Get
      Set(ByVal value As String)
        _temp_path = value
      End Set
    End Property
    Public Property vendor_country() As String
      Get
        Return _vendor_country
      End Get
      Set(ByVal value As String)
        _vendor_country = value
      End Set
    End Property
    ''' <summary>
    ''' The encryption settings are taken from REGKEY_OPTIONS, not from a parameter.
    ''' </summary>
    Public Sub New(ByVal sProfilePath As String)
      ' Reads the Transfers key directly under the profile path. Its encryption settings come from
      ' the shared REGKEY_OPTIONS, whatever that holds when this runs.
      MyBase.New(New String() {sProfilePath, "Transfers"}, REGKEY_OPTIONS)
      _ProfilePath = sProfilePath
    End Sub
  End Class


  ''' <summary>
  ''' The constructor keeps upgrading until the stored version reaches this value.
  ''' </summary>
  Protected Const _Latest_Profile_Version As Decimal = 4.1D
  ''' <summary>
  ''' A stored version above the latest, such as 5, fails the loop test at once, so no upgrade runs
  ''' and the sections are built as normal. The encryption settings are passed on to the product
  ''' constructors.
  ''' </summary>
  Public Sub New(ByVal iProfileID As Integer, ByVal clRegkeyOptions As EncryptionProperties)
    ' This must come before the two reads below, because _ProfilePath is built from _ProfileID on
    ' every read.
    _ProfileID = iProfileID
    ' A missing value defaults to 0.
    _Accounting_Product = clCommon.GetRegValue(New String() {_ProfilePath, "Accounting"},
                    "accounting_product", 0)
    ' A profile with no version value is treated as version 4, so it goes through the 4.1 upgrade.
    _current_profile_version = clCommon.GetRegValue(New String() {_ProfilePath}, "version", 4)
    ' Each pass runs one upgrade step and then reads the version back from the registry. The loop
    ' ends only when the stored value reaches _Latest_Profile_Version, so every upgrade step must
    ' write the new version itself, or the same step runs again.
    Do While _current_profile_version < _Latest_Profile_Version
      ' On failure, the constructor returns before any accounting section is built. Every field of
      ' Accounting stays Nothing, Accounting.Current returns Nothing, and REGKEY_OPTIONS is not
      ' assigned by this constructor.
      If Not RunVersionUpgrades() Then
        MsgBox("Sorry, this profile couldn't be upgraded.  Please contact Northwind Software support")
        Exit Sub
      Else
        ' The version is re-read from the registry instead of being taken from the step, so the
        ' loop only moves on once the step has saved its new version.
        _current_profile_version = clCommon.GetRegValue(New String() {_ProfilePath}, "version", 4)
      End If
    Loop
    ' Only the options for the configured product are created, and Accounting.Current depends on
    ' the other fields staying Nothing. A product value that matches none of these cases leaves
    ' every field Nothing.
    Select Case _Accounting_Product
      ' Each product constructor also assigns the shared REGKEY_OPTIONS before building its
      ' sections.
      Case GEAccountingSystem.AccountingSystemType.AccountrightClassic
        Accounting.MYOB19 = New AccountingOptions.AccountingOptionsClassic(_ProfilePath, clRegkeyOptions)
      Case GEAccountingSystem.AccountingSystemType.AccountrightBrivodex
        Accounting.MYOBBrivodex = New AccountingOptions.AccountingOptionsBrivodex(_ProfilePath, clRegkeyOptions)
      Case GEAccountingSystem.AccountingSystemType.Netsuite
        Accounting.Netsuite = New AccountingOptions.AccountingOptionsNetsuite(_ProfilePath, clRegkeyOptions)
      Case GEAccountingSystem.AccountingSystemType.Xero
        Accounting.Xero = New AccountingOptions.AccountingOptionsXero(_ProfilePath, clRegkeyOptions)
    End Select
    ' For a product that matched no case, this is the only place REGKEY_OPTIONS is assigned. When
    ' a product did match, it repeats the assignment its constructor already made.
    REGKEY_OPTIONS = clRegkeyOptions
  End Sub
  ''' <summary>
  ''' Returns True when the current version needs no further work or when its step succeeded.
  ''' Returns False for a version with no step, or when that step fails.
  ''' </summary>
  Protected Function RunVersionUpgrades() As Boolean
    Try
      ' The version is compared as stored. A value below 4, or any value other than 4 and 4.1,
      ' falls to Case Else and fails, so the constructor reports that the profile could not be
      ' upgraded. A profile that is already at the latest version returns True without making
      ' changes.
      Select Case _current_profile_version
        ' The stored version is held as Object and compared by late binding. A missing version
        ' reads as 4 and therefore takes this case.
        Case 4
          ' Passes on UpgradeTo4_1's result. On True, the constructor re-reads the version that
          ' the step has just written.
          If UpgradeTo4_1() Then Return True Else Return False
        ' Never reached from the constructor's loop, whose test already excludes the latest
        ' version. A direct call on an up-to-date profile returns True here.
        Case _Latest_Profile_Version
          Return True
        Case Else
          Return False
      End Select
    Catch ex As Exception
      ' After this message the constructor shows its own failure message as well, so the user sees
      ' two boxes.
      MsgBox(ex.Message)
      ' UpgradeTo4_1 catches its own exceptions, so this Catch only sees errors raised by the
      ' Select itself.
      Return False
    End Try
  End Function
  ''' <summary>
  ''' Upgrades a profile from version 4 to 4.1. It converts letter codes for the MYOB stock-on-hand
  ''' setting to numbers, removes the listed legacy subkeys, and then records version 4.1. Returns
  ''' False on any failure or exception, and in that case does not write the version.
  ''' </summary>
  Public Function UpgradeTo4_1() As Boolean
    ' Every registry path in this method is built from the shared PROFILE, not from _ProfilePath.
    ' The upgrade therefore acts on whichever profile PROFILE names when it runs.
    Try
      ' Starts True and is cleared only by a failed key delete. An exception anywhere in the
      ' method goes to the Catch and returns False instead.
      Dim bSuccess = True
      ' The product is read as a string with a default of "0" and compared against the enum
      ' values. Only the two MYOB products have item settings to convert; every other product goes
      ' straight to the key removal below.
      Select Case clCommon.GetRegValue(New String() {PROFILE, "Accounting"},
                    "accounting_product", "0")
        Case GEAccountingSystem.AccountingSystemType.AccountrightClassic
          Const PROFILEACCOUNTINGPRODUCT = "MYOB19"
          ' A missing value defaults to 0, which counts as numeric and is left unchanged.
          Dim sReg As String = clCommon.GetRegValue(New String() {PROFILE, "Accounting", PROFILEACCOUNTINGPRODUCT, "Items"},
                                           "qty_stock_on_hand", 0)
          ' Only letter codes are converted. A value that is already numeric, or missing (it
          ' defaults to 0), is left alone, so running this upgrade again after a partial failure
          ' does not change values that were already converted. The codes map as A to 0, H to 1, O
          ' to 2 and U to 3. Any other letter is kept unchanged.
          If Not IsNumeric(sReg) Then
            ' Trimmed and compared in upper case, so a stored " a " is rewritten as 0. A numeric
            ' string such as "2" never reaches this Select.
            Select Case sReg.ToUpper.Trim
              Case "A"
                ' The write takes the path as one joined string, while the read above takes the
                ' path as an array of segments.
                clCommon.SaveReg(PROFILE & "\Accounting\" & PROFILEACCOUNTINGPRODUCT & "\Items",
                        "qty_stock_on_hand", 0)
              Case "H"
                clCommon.SaveReg(PROFILE & "\Accounting\" & PROFILEACCOUNTINGPRODUCT & "\Items",
                        "qty_stock_on_hand", 1)
              Case "O"
                clCommon.SaveReg(PROFILE & "\Accounting\" & PROFILEACCOUNTINGPRODUCT & "\Items",
                        "qty_stock_on_hand", 2)
              Case "U"
                clCommon.SaveReg(PROFILE & "\Accounting\" & PROFILEACCOUNTINGPRODUCT & "\Items",
                        "qty_stock_on_hand", 3)
            End Select
          End If
        ' The same conversion as the classic branch, applied under the MYOBBrivodex Items subkey
        ' with the same letter-to-number mapping.
        Case GEAccountingSystem.AccountingSystemType.AccountrightBrivodex
          Const PROFILEACCOUNTINGPRODUCT = "MYOBBrivodex"
          Dim sReg As String = clCommon.GetRegValue(New String() {PROFILE, "Accounting", PROFILEACCOUNTINGPRODUCT, "Items"},
                                           "qty_stock_on_hand", 0)
          If Not IsNumeric(sReg) Then
            Select Case sReg.ToUpper.Trim
              Case "A"
                clCommon.SaveReg(PROFILE & "\Accounting\" & PROFILEACCOUNTINGPRODUCT & "\Items",
                        "qty_stock_on_hand", 0)
              Case "H"
                clCommon.SaveReg(PROFILE & "\Accounting\" & PROFILEACCOUNTINGPRODUCT & "\Items",
                        "qty_stock_on_hand", 1)
              Case "O"
                clCommon.SaveReg(PROFILE & "\Accounting\" & PROFILEACCOUNTINGPRODUCT & "\Items",
                        "qty_stock_on_hand", 2)
              Case "U"
                clCommon.SaveReg(PROFILE & "\Accounting\" & PROFILEACCOUNTINGPRODUCT & "\Items",
                        "qty_stock_on_hand", 3)
            End Select
          End If
      End Select
      ' These subkeys are removed from HKEY_CURRENT_USER under the profile key. A key that does
      ' not exist is skipped and does not count as a failure.
      For Each sKey In Split("FTP;MySQL;MYOB;Cart;Log;Gowifi;Pricing;CRM", ";")
        ' Only keys that exist are deleted, so running the upgrade again after some keys were
        ' removed skips those keys.
        If clCommon.RegKeyExists(Microsoft.Win32.Registry.CurrentUser,
                        PROFILE & "\" & sKey) Then
          ' A failed delete marks the whole upgrade as failed, but the remaining keys are still
          ' tried.
          If Not clCommon.deleteRegKey(Microsoft.Win32.Registry.CurrentUser,
                              PROFILE & "\" & sKey) Then _
             bSuccess = False
        End If
      Next
      ' The version is written only after every step has succeeded. If any delete failed, the
      ' profile stays at 4, and the next load retries the whole upgrade; the item conversion above
      ' is skipped for values it already rewrote. The value is stored as the string "4.1", which
      ' the constructor compares against the decimal latest version.
      If bSuccess Then clCommon.SaveReg(PROFILE & "\", "version", "4.1")
      ' False here means at least one key delete failed. The version was then left unwritten, and
      ' the constructor shows its failure message.
      Return bSuccess
    Catch ex As Exception
      ' The exception message is not shown here. After this the user sees only the constructor's
      ' failure message, and the stored version stays unchanged.
      Return False
    End Try
  End Function
  Public Function LoadOptions() As Boolean

  End Function
  Public Function SaveOptions() As Boolean

  End Function
End Class
End Namespace
