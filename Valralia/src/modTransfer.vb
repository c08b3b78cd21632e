' Holds the program-wide shared state that transfer code reads and writes. This includes the
' accounting-system and shopping-cart connection objects, the active registry profile and the
' encryption key locations derived from it, and code tables for custom lists and fields. It also
' keeps caches of existing products, customers, tax rates and price levels, plus sync timestamps
' and cancel or mode flags. There are no methods; all state lives in module fields. These fields
' are initialised in declaration order on first access to the module, so any field that is built
' from another must be declared after it.
Imports System.Data.OleDb
Imports IxraVel.clsUSTransfer
Imports IxraVel.clsUSTransfer.TransferException
Imports RalleBex
Imports RalleBex.Tables.clsMYOB_Db.MYOBFunctions
Imports System.Collections.Specialized
Imports RalleBex.Tables.GenericEntites
Imports ADODB
Imports UnifiedShoppingCarts.Magento


Partial Module modTransfer

#Region "Variables"

    ''' <summary>
    ''' These connection objects are created when the module first loads and are shared by every
    ''' caller, so they persist between transfers.
    ''' </summary>
    Private NetsuiteDB As New RalleBex.Tables.clsNetSuite
    Private XeroDB As New RalleBex.Tables.clsXero
    Private MYSQLDB As New RalleBex.Tables.clsMYSQL_NET

    Private MYOB_Database As RalleBex.Tables.clsMYOBClassic
    Private ACCESS_Database As RalleBex.Tables.clsAccessDatabase
    ''' <summary>
    ''' Starts as Nothing and is not assigned anywhere in this module.
    ''' </summary>
    Private clDBMySQLLog As RalleBex.Tables.clsMYSQL_NET = Nothing
    Private varRegionList As ArrayList

    Public UNIFIED_LICENCING As New clsLicencing
    Public UNIFIED_USER As Valralia.Unified.users
    Public VALRALIA_OPTIONS As clsValraliaOptions
    Public ConnectedAccountingSystem As RalleBex.Tables.GenericEntites.GEAccountingSystem
    Private MagnetoConn As New UnifiedShoppingCarts.Magento.V1.mg_connection
    Public ConnectedShoppingCart As GenericTransfers.GenericCart = Nothing
    Public WooCommerceConnection As New RalleBex.Tables.clsWooCommerceConnection
    Public ShopifyConnection As New UnifiedShoppingCarts.Shopify.Connection
    Public SPLynxConnection As New UnifiedShoppingCarts.Splynx.Connection
    Public Magento2Conn As New UnifiedShoppingCarts.Magento.V2.Connection

    Public clCommon As New PrisaVel.clsPrisaVel(True)
    Public clEncryption As New PrisaVel.Crypting

#Region "REG VALUES"

    ''' <summary>
    ''' Reads "default_profile" from the "Profiles" registry key, defaulting to -1, strips the word
    ''' "Profile" and parses the leading number with Val, so a stored "Profile3" gives 3.
    ''' </summary>
    Public PROFILE_ID As Integer = Val(clCommon.GetRegValue({"Profiles"}, "default_profile", -1).replace("Profile", ""))
    ''' <summary>
    ''' Math.Abs maps the -1 default to profile 1, giving "Profiles\Profile1\"; a stored "Profile3"
    ''' gives "Profiles\Profile3\". This line must follow PROFILE_ID because of initialisation
    ''' order.
    ''' </summary>
    Public sProfile As String = "Profiles\Profile" & Math.Abs(PROFILE_ID) & "\"
    ''' <summary>
    ''' The options encryption key is placed under the active profile, for example
    ''' "Profiles\Profile3\General" with subkey "enc". Login encoding, on the next line, is shared
    ''' by all profiles.
    ''' </summary>
    Public REGKEY_OPTIONS As New PrisaVel.Crypting.EncryptionProperties With {.RegKey = sProfile & "General", .RegSubKey = "enc"}
    Public REGKEY_LOGIN As New PrisaVel.Crypting.EncryptionProperties With {.RegKey = "Encoding", .RegSubKey = "Login"}

#End Region


#Region "Custom Fields"

    ''' <summary>
    ''' Each entry has the form index|label|value, and entries are separated by commas; callers must
    ''' split on both separators.
    ''' </summary>
    Public Const sCustomLists = "0|Not Available|0," &
                                "1|Item Category|1," &
                                "2|Item Manufacturer|2," &
                                "3|Item Attribute 1|3," &
                                "4|Item Attribute 2|4"

    Public Const sCustomFields = "0|Not Available|0," &
                                 "1|Extra Categories|1," &
                                 "2|Item Weight|2," &
                                 "3|Parent SKU|3," &
                                 "4|Default Quantity|4," &
                                 "5|Stock Level|5," &
                                 "6|Item Dimensions (L: D: H: W:)|6," &
                                 "7|Barcode|7," &
                                 "8|Custom Field ID|8," &
                                 "9|Website ID|9," &
                                 " 10|Minimum Price|10"

    Public Const UNIFIED_TABLE_CONST = "sh0ao_"

    ''' <summary>
    ''' These are private, so only code in this module can use these status numbers.
    ''' </summary>
    Private Const _PROCESSING_IMAGE = 1
    Private Const _PASSED_IMAGE = 2
    Private Const _SKIPPED_IMAGE = 3
    Private Const _FAILED_IMAGE = 5

#End Region


    ''' <summary>
    ''' Positions of the fields inside a cached product entry.
    ''' </summary>
    Public Const CACHE_PRODUCT_MAGENTO_ID = 0
    Public Const CACHE_PRODUCT_MYOB_SKU = 1
    Public Const CACHE_PRODUCT_MODIFIED_DATE = 2

    Public varCategoryIDList As ArrayList
    Public CachedExistingProductList As List(Of GEItem)
    Public varCacheProductIDList As New ArrayList
    Public myTransferobject As IxraVel.clsUSTransfer
    Private TransferItems As New List(Of IxraVel.clsUSTransfer)
    Public TaxCodeList() As clsTaxRates
    Public nvcExistingMYOBCustomers As NameValueCollection
    Public nvcExistingMYOBCustomerTerms As NameValueCollection
    Public nvcExistingMYOBCustomerShipping As NameValueCollection
    Public nvcExistingMYOBCustomerSalesperson As NameValueCollection
    Public nvcShippingMethods As NameValueCollection
    Public nvcPricingLevels As NameValueCollection
    Public varShopperGroups As ArrayList


    ''' <summary>
    ''' Reads "uc_version" from the active profile's "Cart" key, defaulting to 1. It depends on
    ''' sProfile already being set above.
    ''' </summary>
    Public UBERCART_VERSION As String = clCommon.GetRegValue({sProfile, "Cart"}, "uc_version", 1)
    Public UBERCART_VID As Integer = 0
    Public DOCUMENTS_PATH As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)
    ''' <summary>
    ''' Built from the all-users application data folder, so every Windows user on the machine
    ''' shares the same temp folder.
    ''' </summary>
    Public VALRALIA_TEMP_PATH As String = DOCUMENTS_PATH & "\Valralia"
    Public IsCurrent As Boolean = True
    Public RESOLUTION_COMPENSATION As Integer = 0
    Public strSpecialLevel As String = "" 'If the old special field is used, this will contain the results

    Public bVolumeDiscountTransferred As Boolean = False 'If any volume discounts have been transferred
    Public sVolumeDiscountLevels() As String = Nothing 'Array containing all the volume levels, if the system is using them

    ''' <summary>
    ''' DateTime.MinValue is the starting value until a sync time is stored.
    ''' </summary>
    Public dLastSync As DateTime = DateTime.MinValue
    Public dCurrentSync As DateTime = DateTime.MinValue
    Public iMinutes As Integer = 0
    Public iUpdateMinutes As Integer = 0
    Public clNSErrorHandler As New RalleBex.clsNSErrorHandler

    Public dicSearchTypes As New Dictionary(Of String, Object)

#Region "Options"
    ''' <summary>
    ''' Option text values, which are compared as exact strings, including the space in "FULL NAME"
    ''' and the hyphen in "NON-LOCAL".
    ''' </summary>
    Public Const COMPANY_ATTN_LINE_NONE = "NONE"
    Public Const COMPANY_ATTN_LINE_FIRSTNAME = "FIRSTNAME"
    Public Const COMPANY_ATTN_LINE_FULL = "FULL NAME"

    Public Const COUNTRY_ON_INVOICE_NEVER = "NONE"
    Public Const COUNTRY_ON_INVOICE_ALWAYS = "ALWAYS"
    Public Const COUNTRY_ON_INVOICE_NON_LOCAL = "NON-LOCAL"

#End Region

#Region "Const"

#Region "MYOB Versions"
    Public Const MYOB_VERSION_19 = "19"
    Public Const MYOB_VERSION_2011 = "2011"
    Public Const MYOB_VERSION_2013 = "2013"
    Public Const MYOB_VERSION_2014 = "2014"
    Public Const MYOB_VERSION_2015 = "2015"
#End Region

    Public Const REORDER_NONE = 0
    Public Const REORDER_SKU = 1
    Public Const REORDER_AMOUNT_DESC = 2
    Public Const REORDER_AMOUNT_ASC = 3
    Public Const REORDER_DISC = 4

#End Region

    ''' <summary>
    ''' This cancel flag is module-wide and is not reset here; once set, it stays set until other
    ''' code clears it.
    ''' </summary>
    Public bolGlobalCancel As Boolean = False
    Public sCancelledMessage As String = ""
    Public bolAutomatic As Boolean = False
    Public bolQuick As Boolean = False


#End Region


End Module
