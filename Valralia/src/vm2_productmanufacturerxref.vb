' Wraps the Virtuemart table that links products to manufacturers, extending
' vmProductManufacturerXref. Integer fields hold both ids, and the inherited string properties
' product_id and manufacturer_id are overridden to read and write them. Store checks for an
' existing row with the same product and manufacturer before delegating to the base store, so a
' pair is not inserted twice. RemoveProductEntries deletes every manufacturer link of one product.
Imports ADODB
Imports MYOB.AccountRight.SDK.Services.Contact

Public Class VM2_ProductManufacturerXref
    Inherits vmProductManufacturerXref

#Region "Fields"

#End Region

#Region "Properties"


    Protected _ordering As Integer
    ' /////////////////////////////////////////////////////////////////////
    'our fields which maps to our database fields
    ' /////////////////////////////////////////////////////////////////////
    Protected _virtuemart_product_id As Integer
    Protected _virtuemart_manufacturer_id As Integer

    Public Property virtuemart_product_id() As Integer
        Get
            Return _virtuemart_product_id
        End Get
        Set(ByVal Value As Integer)
            ' /////////////////////////////////////////////////////////////////////
            _virtuemart_product_id = Value
        End Set
    End Property
    Public Property virtuemart_manufacturer_id() As Integer
        Get
            Return _virtuemart_manufacturer_id
        End Get
        Set(ByVal Value As Integer)
            ' /////////////////////////////////////////////////////////////////////
            _virtuemart_manufacturer_id = Value
        End Set
    End Property


    Public Property ordering() As Integer
        Get
            Return (_ordering)
        End Get
        Set(ByVal Value As Integer)
            ' /////////////////////////////////////////////////////////////////////
            _ordering = Value
        End Set
    End Property

    ''' <summary>
    ''' Reads and writes the Integer product id as text; setting "42" stores 42, and a non-numeric
    ''' string throws.
    ''' </summary>
    Public Overrides Property product_id As String
        Get
            Return CStr(virtuemart_product_id)
        End Get
        Set(ByVal Value As String)
            ' /////////////////////////////////////////////////////////////////////
            virtuemart_product_id = Value
        End Set
    End Property

    ''' <summary>
    ''' Works like product_id but over the manufacturer field, so Store sees the same value either
    ''' way.
    ''' </summary>
    Public Overrides Property manufacturer_id As String
        Get
            Return CStr(_virtuemart_manufacturer_id)
        End Get
        Set(ByVal Value As String)
            ' /////////////////////////////////////////////////////////////////////
            _virtuemart_manufacturer_id = Value
        End Set
    End Property

#End Region

#Region "Private Methods"

    Public Sub New()

        ' /////////////////////////////////////////////////////////////////////////////
        MyBase.New()
        ' /////////////////////////////////////////////////////////////////////////////
        ' set  master table 
        _JOOMLA_HEADER = modTransfer.VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix
        _TABLE_HEADER = "virtuemart_"
        _TABLE_NAME = "product_manufacturers"
        _INPUT_TABLE = _JOOMLA_HEADER & _TABLE_HEADER & _TABLE_NAME
        _OUTPUT_TABLE = _INPUT_TABLE
        'set table options
        _INDEX_FIELD = "id" 'db key field (normally id)
        _TRANSLATION_FIELDS = ""
        _SRC_MAPPING_FIELDS = New ArrayList
        _SRC_MAPPING_FIELDS.Add("")
        _DEST_MAPPING_FIELDS = New ArrayList
        _DEST_MAPPING_FIELDS.Add("")
        _IN_MYOB_FIELD_NAME = ""
        ' The prefix is read again after the table names are built, to the same value set above.
        _JOOMLA_HEADER = modTransfer.VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix
    End Sub

    ''' <summary>
    ''' A pair already present is loaded instead of written, and True is returned without calling
    ''' the base Store, so changes to other fields such as ordering are not saved in that case.
    ''' </summary>
    Overrides Function Store(Optional bolUpdateDuplicates As Boolean = False) As Boolean

        Dim sSafeName As String = SafeName(_INPUT_TABLE)

        ' The query sorts by the index field, so when duplicate rows exist the one with the lowest
        ' index comes first and is the one loaded.
        Dim sSQL As String = "SELECT * FROM " & sSafeName & " WHERE virtuemart_manufacturer_id = '" & CStr(_virtuemart_manufacturer_id) & "' AND virtuemart_product_id = '" & product_id & "' ORDER BY " & SafeName(_INDEX_FIELD) & ";"
        Dim rs As Recordset = GetRecordset(sSQL, "")

        ' No matching row means the pair is new, and the base Store decides how to write it.
        If rs.EOF Then
            Return (MyBase.Store(bolUpdateDuplicates))
        Else

            ' /////////////////////////////////////////////////////////////////////
            Load(rs.Fields(_INDEX_FIELD).Value)
            ' /////////////////////////////////////////////////////////////////////
            Return (True)
        End If

    End Function

    Overrides Sub RemoveProductEntries(ByVal ProductID As Integer)

        ' The product id is embedded as a plain number, and every row for that product is removed
        ' whatever its manufacturer.
        Dim sSQL As String = "DELETE FROM " & SafeName(_OUTPUT_TABLE) & " WHERE virtuemart_product_id = " & ProductID & ";"

        ExecuteSQL(sSQL, False)

    End Sub

#End Region

End Class
