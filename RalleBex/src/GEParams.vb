' Holds the settings objects passed between the sync steps and the data back ends. GEParams
' carries search criteria as a list of raw filter fragments and renders them as a SQL WHERE
' clause, an OData filter body or a full MYOB query string. Every other class here except
' geVersionParams extends it, so each can carry criteria too. geConnectionParams adds URL and
' login fields, and GEDBConnectionParams adds a ConnectionString that each database subclass
' overrides by joining its own fields with the inherited Username and Password. The per-entity
' classes add the options for one kind of record, while geVersionParams describes one versioned
' schema step on its own.
Imports RalleBex.Tables.GenericEntites
''' <summary>
''' Base of every parameter class: the search criteria, with the forms the back ends want them in
''' (SQL, MYOB OData and JSON filters), and the settings that the sync steps hand to the tables.
''' </summary>
Public Class GEParams
    ''' <summary>
    ''' Lets a purchase choose which number becomes the invoice number; GEPurchaseParams reaches it
    ''' through inheritance.
    ''' </summary>
    Public Enum enumInvoiceNumberSource
        InvoiceNumber
        SupplierInvoiceNumber
    End Enum

    ''' <summary>
    ''' Each entry is a finished condition in the target back end's own syntax, joined verbatim with
    ''' nothing quoted or escaped here. The list starts empty rather than Nothing, though the
    ''' methods below still guard against Nothing.
    ''' </summary>
    Public Criteria As New List(Of String)
    Public Ordering As String
    Public MakeSafe As Boolean = True
    Public Header As String
    Public DynamicHeaders As Boolean
    ''' <summary>
    ''' Nullable settings such as this one use Nothing to mean unset, which a plain Integer or
    ''' Boolean could not tell apart from zero or False.
    ''' </summary>
    Public SearchID As Integer?
    Public MaximumRecords As Integer?
    Public SaleStatus As String
    Public Profile As String
    Public ProgramDataPath As String
    Public TempPath As String
    Public WebImagePath As String
    Public ItemCategory As String
    Public CategoryListID As Integer?
    Public CategoryIDField As Integer?
    Public ManufacturerListID As Integer?
    Public ItemManufacturer As String
    Public CompanyAttnLine As String
    Public CountryOnInvoice As String
    Public VendorCountry As String
    Public PostcodeLocation As clPostcodeLocation
    Public DefaultPriceLevelName As String
    Public StoreBatchRecord As Boolean = True

    ''' <summary>
    ''' The criteria joined with AND behind a WHERE, or "" when there are none.
    ''' </summary>
    Public Function getSQLCriteria() As String
        ' Example: Criteria {"a = 1", "b = 2"} gives "WHERE a = 1 AND b = 2", and a single entry
        ' gets no AND. The result already starts with WHERE, so it stands as a whole clause, not
        ' as an addition to an existing WHERE.
        If IsNothing(Criteria) OrElse Criteria.Count = 0 Then Return ""
        Return "WHERE " & String.Join(" AND ", Criteria)
    End Function

    ''' <summary>
    ''' The criteria joined with "and", as the body of an OData $filter.
    ''' </summary>
    Public Function GetJsonCriteria() As String
        If IsNothing(Criteria) OrElse Criteria.Count = 0 Then Return ""
        ' Joins the same entries as getSQLCriteria but with a lower-case and, the OData operator
        ' spelling: {"A eq 1", "B eq 2"} gives "A eq 1 and B eq 2".
        Return String.Join(" and ", Criteria)
    End Function

    ''' <summary>
    ''' The criteria as the query string of a MYOB request ("?$filter=..."), or "" when there are none.
    ''' </summary>
    Public Function GetBrivodexCriteria() As String
        Dim sFilter As String = GetJsonCriteria()
        ' Empty criteria yield no query string at all, so nothing is left to add to the request
        ' URL.
        If sFilter = "" Then Return ""
        Return "?$filter=" & sFilter
    End Function
End Class

''' <summary>
''' Base of the connection parameters: the login (from geConnectionParams) and the connection string built from the rest.
''' </summary>
Public Class GEDBConnectionParams
    Inherits geConnectionParams

    ''' <summary>
    ''' Returns "" here. Subclasses without an override, such as the MYOB AccountRight Live,
    ''' NetSuite, Xero and WooCommerce classes below, therefore report an empty connection string.
    ''' </summary>
    Public Overridable ReadOnly Property ConnectionString As String
        Get
            Return ""
        End Get
    End Property
End Class

''' <summary>
''' A MySQL server, reached through MySql.Data.
''' </summary>
Public Class GEMysqlParams
    Inherits GEDBConnectionParams
    Public Server As String
    Public Port As String
    Public Database As String
    Public Driver As String
    Public SSLConnect As String
    Public PFXCertificate As String

    Public Overrides ReadOnly Property ConnectionString As String
        Get
            ' Username and Password come from geConnectionParams and are concatenated as they are,
            ' so values containing ";" would split into extra keys. Allow Zero Datetime lets
            ' MySql.Data read zero dates instead of failing on them.
            Dim sConnection As String = "Server=" & Server & ";Database=" & Database & ";Uid=" & Username & ";Pwd=" & Password & ";Allow Zero Datetime=True;"
            ' The & "" turns a Nothing field into "", so a missing or blank port is simply left
            ' out and the driver's default applies.
            If Trim(Port & "") <> "" Then sConnection &= "Port=" & Port & ";"
            ' SSL is on only for "true" in any letter case or for "1", each after trimming; values
            ' like "yes" fall to SslMode=None. The certificate is added only when SSL is on.
            ' Example: Port "3307" and SSLConnect " TRUE " end the string with
            ' "Port=3307;SslMode=Required;".
            If LCase(Trim(SSLConnect & "")) = "true" Or Trim(SSLConnect & "") = "1" Then
                sConnection &= "SslMode=Required;"
                If Trim(PFXCertificate & "") <> "" Then sConnection &= "CertificateFile=" & PFXCertificate & ";"
            Else
                sConnection &= "SslMode=None;"
            End If
            Return sConnection
        End Get
    End Property
End Class

''' <summary>
''' An Access database file.
''' </summary>
Public Class GEAccessConnectionParams
    Inherits GEDBConnectionParams
    Public MDBFile As String

    Public Overrides ReadOnly Property ConnectionString As String
        Get
            ' Builds the Access ODBC driver string for the .mdb file named in MDBFile, using the
            ' inherited login.
            Return "Driver={Microsoft Access Driver (*.mdb)};Dbq=" & MDBFile & ";Uid=" & Username & ";Pwd=" & Password & ";"
        End Get
    End Property
End Class

''' <summary>
''' A MYOB AccountRight 19 company file, reached through its ODBC driver.
''' </summary>
Public Class GEMYOB19Params
    Inherits GEDBConnectionParams
    ''' <summary>
    ''' Location fills the Database key and EXELocation fills HOST_EXE_PATH. Driver is the ODBC
    ''' driver name, which the connection string wraps in braces.
    ''' </summary>
    Public Location As String
    Public EXELocation As String
    Public Driver As String

    Public Overrides ReadOnly Property ConnectionString As String
        Get
            ' Apart from the three fields and the login, every option is fixed here: read-write
            ' access, records identified by record ID, driver completion set to prompt, a
            ' 30-second login timeout and TCP/IP.
            Return "Driver={" & Driver & "}" _
                & ";Database=" & Location _
                & ";TYPE=MYOB" _
                & ";UID=" & Username _
                & ";PWD=" & Password _
                & ";KEY=YOUR_MYOB_ODBC_KEY" _
                & ";ACCESS_TYPE=READ_WRITE" _
                & ";HOST_EXE_PATH=" & EXELocation _
                & ";IDENTIFY_BY=RECORD_ID" _
                & ";DRIVER_COMPLETION=DRIVER_PROMPT" _
                & ";SQL_LOGIN_TIMEOUT=30" _
                & ";SUPPRESS_WARNINGS=TRUE" _
                & ";NETWORK_PROTOCOL=TCPIP;"
        End Get
    End Property
End Class

''' <summary>
''' A MYOB AccountRight Live company file: the server (localhost or the cloud), the file, the
''' company file login and the my.MYOB login for the OAuth tokens.
''' </summary>
Public Class GEMYOBBrivodexParams
    Inherits GEDBConnectionParams
    Public Server As String
    Public DataLocations As String
    Public brivodex_data_file As String
    Public mymyob_username As String
    Public mymyob_password As String
    Public AuthorizationCode As String
End Class

''' <summary>
''' A Microsoft SQL Server database.
''' </summary>
Public Class GEMSSQLConnectionParams
    Inherits GEDBConnectionParams
    Public Server As String
    Public Database As String

    Public Overrides ReadOnly Property ConnectionString As String
        Get
            ' Builds an OLE DB string for the SQLOLEDB provider that logs in with the inherited
            ' Username and Password rather than Windows authentication.
            Return "Provider=SQLOLEDB;Data Source=" & Server & ";Initial Catalog=" & Database & ";User ID=" & Username & ";Password=" & Password & ";"
        End Get
    End Property
End Class

''' <summary>
''' A folder of CSV files, read as a text database.
''' </summary>
Public Class GECSVConnectionParams
    Inherits GEDBConnectionParams
    Public Folder As String

    Public Overrides ReadOnly Property ConnectionString As String
        Get
            ' Folder becomes the Dbq directory; the text driver exposes files in it with the
            ' listed extensions as tables.
            Return "Driver={Microsoft Text Driver (*.txt; *.csv)};Dbq=" & Folder & ";Extensions=asc,csv,tab,txt;"
        End Get
    End Property
End Class

Public Class GENetsuiteParams
    Inherits GEDBConnectionParams
    Public Property AccountID As String
    Public Property Email As String
    Public Property auth_type As String
    Public Property auth_consumer_key As String
    Public Property auth_consumer_secret As String
    Public Property auth_token_id As String
    Public Property auth_token_secret As String
    ''' <summary>
    ''' Defaults to False, the Boolean default, when not set.
    ''' </summary>
    Public Property SandboxMode As Boolean
End Class

Public Class GEXeroParams
    Inherits GEDBConnectionParams
    Public Property client_id As String
    Public Property client_secret As String
    Public Property AuthenticationForm As System.Windows.Forms.Form
End Class

Public Class GEWoocommerceParams
    Inherits GEDBConnectionParams
    Public Property API_URL As String
    Public Property API_KEY As String
    Public Property API_Secret As String
    Public Property wp_api_url As String
    Public Property wp_client_key As String
    Public Property wp_client_secret As String
    Public Property wp_oauth_token As String
    Public Property wp_oauth_secret As String
End Class

''' <summary>
''' The Magento, Shopify and SP Lynx classes inherit geConnectionParams directly, so they have URL
''' and login fields but no ConnectionString property at all.
''' </summary>
Public Class GEMagento1Params
    Inherits geConnectionParams
    Public Property http_username As String
    Public Property http_password As String
End Class

Public Class GEMagento2Params
    Inherits geConnectionParams
    Public Property token As String
End Class

Public Class GEShopifyParams
    Inherits geConnectionParams
    Public Property token As String
    Public Property api_url As String
    Public Property api_key As String
    Public Property api_secret As String
    Public Property redirect_url As String
End Class

Public Class GESPLynxParams
    Inherits geConnectionParams
    Public Property access_token As String
    Public Property access_token_expiration As String
    Public Property refresh_token As String
    Public Property refresh_token_expiration As String
    Public Property api_url As String
    Public Property auth_type As String
    Public Property login As String
End Class
''' <summary>
''' Inherits nothing from GEParams. It pairs a version number with one task, naming the
''' AvailableFunctions member to run and its field, table or query inputs.
''' </summary>
Public Class geVersionParams
    Public Enum AvailableFunctions
        AddField
        RemoveField
        InsertRecord
        RemoveRecord
        RunQuery
        'The other spellings the version controls use
        ADD_COLUMN = AddField
        AddFieldIfNew = AddField
        DeleteField = RemoveField
        RunSQL = RunQuery
        RUN_SQL = RunQuery
        RunNonQuery = RunQuery
        DROP_PRIMARY_KEY = RunQuery
        RemovePrimaryKey = RunQuery
    End Enum

    ''' <summary>
    ''' Major and Minor are Double while Build and Revision are Integer; all four feed BuildString
    ''' and FullVersion.
    ''' </summary>
    Public Major As Double
    Public Minor As Double
    Public Build As Integer
    Public Revision As Integer

    Public FieldName As String
    Public FieldType As String
    Public TableName As String

    Public FunctionToRun As AvailableFunctions
    Public FullQuery As String
    Readonly Property BuildString As Double
        Get
            Return (((Major * 1000 * 1000 * 1000) + (Minor * 1000 * 1000) + (Build * 1000)) + Revision)
        End Get
    End Property

    ReadOnly Property FullVersion As String
        Get
            Return Major & "." & Minor & "." & Build & "." & Revision
        End Get
    End Property

    ''' <summary>
    ''' Always returns True, so the result never signals a failure.
    ''' </summary>
    Public Function SetVersion(dMajor As Double, dMinor As Double, iBuild As Integer, iRevision As Integer) As Boolean
        Major = dMajor
        Minor = dMinor
        Build = iBuild
        Revision = iRevision
        Return True
    End Function
    ''' <summary>
    ''' Overwrites all five task fields on every call, so an omitted optional argument resets that
    ''' field to "" rather than keeping the earlier value. Always returns True.
    ''' </summary>
    Public Function SetTasks(oFunctionToRun As AvailableFunctions, Optional ByVal sFieldName As String = "", Optional ByVal sFieldType As String = "", Optional ByVal sTableName As String = "", Optional ByVal sQuery As String = "") As Boolean
        FunctionToRun = oFunctionToRun
        TableName = sTableName
        FieldName = sFieldName
        FieldType = sFieldType
        FullQuery = sQuery
        Return True
    End Function

End Class

''' <summary>
''' Adds the endpoint and two pairs of logins. Only Username and Password appear in the connection
''' strings in this file; HTTPUsername and HTTPPassword are separate fields.
''' </summary>
Public Class geConnectionParams
    Inherits RalleBex.GEParams
    Public URL As String
    Public Username As String
    Public Password As String
    Public HTTPUsername As String
    Public HTTPPassword As String

End Class

Public Class GECustomerParams
    Inherits GEParams
    Public SyncAllCustomers As Integer
    Public GetIDsOnly As Boolean = False
End Class

Public Class GEEmployeeParams
    Inherits GEParams
    Public GetIDsOnly As Boolean = False
End Class

Public Class GESupplierParams
    Inherits GEParams
    Public SyncAllSuppliers As Integer
    Public GetIDsOnly As Boolean = False
End Class

Public Class GEDepartmentParams
    Inherits GEParams
    ''' <summary>
    ''' Being nullable, this can be left unset, unlike ExistingCategories on GEItemParams, which is
    ''' a String.
    ''' </summary>
    Public ExistingCategories As ExistingCategoryOptions?
End Class

Public Class GEItemParams
    Inherits GEParams
    Public AttributeSetID As Integer?
    Public Categories As List(Of GEDepartment)
    Public Manufacturers As List(Of GEManufacturer)
    Public DefaultLevel As String
    Public DimensionsField As Integer?
    Public ExistingCategories As String
    Public FullImageHeight As Integer?
    Public FullImageWidth As Integer?
    Public GroupPricing As Boolean = True
    Public IncTax As Boolean?
    Public ParentSkuField As Integer?
    ''' <summary>
    ''' Declared without an As clause, so it is Object and can hold a value of any type.
    ''' </summary>
    Public PriceLevel
    Public PricingByStore As Boolean = False
    Public MarginListID As Integer?
    Public MYOFile As String
    Public NewRecord As Boolean?
    Public RemotePath As String
    Public RemoteBasePath As String
    Public ResizeImage As Boolean = False
    Public SpecialLevel As String
    Public TaxRate As Double?
    Public ThumbnailImageHeight As Integer?
    Public ThumbnailImageWidth As Integer?
    Public TransferImages As Boolean?
    Public UpdateCategoriesOnExisting As Boolean?
    Public UpdateDescriptionOnExisting As Boolean?
    Public UpdateDisabled As Boolean?
    Public UpdateNamesOnExisting As Boolean?
    Public UploadThumbnail As Boolean?
    Public WebsiteIDs As String
    Public WeightField As Integer?
    Public PricingMatrix As Tables.CYMELIA_Brivodex.ItemPrice
    Public LastSuccessfulSync As Date?
    Public IncludePricing As Boolean = True
    Public qty_breaks_are_variations As Boolean = False
    Public qty_stock_on_hand As QuantityStockOnHandOptions?
    Public FtpControl As clsFTP
    Public DefaultPriceLevel As String
    Public AlwaysUploadImages As Boolean = False

End Class

Public Class GEJobParams
    Inherits GEParams
    'Not needed for now, placeholder
End Class

Public Class GEManufacturerParams
    Inherits GEParams
    Public ExistingManufacturers As ExistingCategoryOptions?
End Class

Public Class GEPaymentParams
    Inherits GEParams
    Public GetIDsOnly As Boolean = False
    ''' <summary>
    ''' Both dates are nullable, so either one can be left unset.
    ''' </summary>
    Public EndDate As Date?
    Public StartDate As Date?
End Class

Public Class GESaleParams
    Inherits GEParams
    Public AdjustTimezone As Boolean?
    Public BaseItemPrices As BaseItemPriceOptions
    Public CouponItem As String
    Public OrderID As String
    Public CashCustomer As GEAccountingSystem.CashCustomerOption
    Public CashCustomerID As String
    Public CurrencyCode As String
    Public CustomerPONumber As String
    Public CustomerTaxCode As String
    Public CustEmailValues As Dictionary(Of String, String)
    Public CustIDValues As Dictionary(Of String, String)
    Public DefaultTaxCode As String
    Public DefaultLocation As String
    Public ExportTaxCode As String
    Public ForceRefresh As Boolean?
    Public FeeItem As String
    Public FilterSaleTypes As FilterSaleTypes
    Public FreightAsItem As Boolean?
    Public FreightItem As String
    Public FreightIncludesTax As Boolean?
    Public ImportPayments As ImportPaymentOptions
    Public ImportTaxInclusive As Boolean?
    ''' <summary>
    ''' Uses InvoiceNumberSources, a different type from the enumInvoiceNumberSource used by
    ''' GEPurchaseParams.
    ''' </summary>
    Public InvoiceNumberSource As InvoiceNumberSources
    Public JobID As String
    Public LocationList As Dictionary(Of String, Tables.CYMELIA.Location)
    Public LoadFullRecord As Boolean?
    Public OrderPONum As OrderPONumberOptions
    Public MatchEmail As Boolean?
    Public PaymentMethods As ArrayList
    Public ReorderInvoiceLines As InvoiceLineOrder
    Public ReferralSource As String
    Public SalesPerson As GEAccountingSystem.SalesPerson
    Public SaleType As String
    Public ShipVia As String
    Public SkuList As Dictionary(Of String, String)
    Public Surcharge As Boolean?
    Public SurchargeItems As Dictionary(Of String, GEItem)
    Public SaleItemDescription As Integer?
    Public UseVAT As Boolean?
    Public UseVariations As Boolean?
    Public WebsiteIDs As Dictionary(Of String, String)
End Class

Public Class GEPurchaseParams
    Inherits GEParams
    Public AdjustTimezone As Boolean?
    Public BaseItemPrices As BaseItemPriceOptions
    Public CouponItem As String
    Public OrderID As String
    Public CashSupplier As GEAccountingSystem.CashCustomerOption
    Public CashSupplierID As String
    Public SupplierInvNumber As String
    Public SupplierTaxCode As String
    Public SupplierEmailValues As Dictionary(Of String, String)
    Public SupplierIDValues As Dictionary(Of String, String)
    Public DefaultTaxCode As String
    Public DefaultLocation As String
    Public ImportTaxCode As String
    Public ForceRefresh As Boolean?
    Public FeeItem As String
    Public FilterPurchaseTypes As FilterPurchaseTypes
    Public FreightAsItem As Boolean?
    Public FreightItem As String
    Public FreightIncludesTax As Boolean?
    Public ImportPayments As ImportPaymentOptions
    Public ImportTaxInclusive As Boolean?
    ''' <summary>
    ''' Chooses between InvoiceNumber and SupplierInvoiceNumber from the enum nested in GEParams.
    ''' Unset, it is InvoiceNumber, the first member with value 0.
    ''' </summary>
    Public InvoiceNumberSource As enumInvoiceNumberSource
    Public JobID As String
    Public OrderPONum As OrderPONumberOptions
    Public MatchEmail As Boolean?
    Public PaymentMethods As ArrayList
    Public ReorderInvoiceLines As PurchaseLineOrder
    Public SalesPerson As GEAccountingSystem.SalesPerson
    Public PurchaseType As String
    Public ShipVia As String
    Public SkuList As Dictionary(Of String, String)
    Public Surcharge As Boolean?
    Public SurchargeItems As Dictionary(Of String, GEItem)
    Public UseVAT As Boolean?
    Public WebsiteIDs As Dictionary(Of String, String)
End Class

Public Class GETaxParams
    Inherits GEParams
    'Not needed for now, placeholder
End Class
