' Represents one line of a shop order held in the cart's order-items table, exposing its columns
' as typed properties. The base order-line class works with string properties for the order, user,
' vendor and product ids and for the creation and modification times. These are overridden here to
' convert to and from the typed backing fields, so base code can work in text while this class
' stores integers and dates. The constructor fixes the table and key names that getQuery,
' ResetLines and the inherited loading code build their SQL from. GetVendorCountry reads a country
' code through a join.
Imports RalleBex.Tables
Public Class VM2_OrderLine
    Inherits VMOrderLine

    ''' <summary>
    ''' Backing fields for the properties below: ids are integers, prices and tax amounts are kept
    ''' as text, and audit times are nullable dates.
    ''' </summary>
    Protected _virtuemart_userinfo_id As String
    Protected _delivery_date As DateTime
    Protected _product_discountedPriceWithoutTax As String
    Protected _product_priceWithoutTax As String
    Protected _virtuemart_order_item_id As Integer
    Protected _virtuemart_order_id As Integer
    Protected _virtuemart_vendor_id As Nullable(Of Integer)
    Protected _virtuemart_product_id As Integer
    Protected _product_tax As String
    Protected _product_basePriceWithTax As String
    Protected _product_subtotal_discount As String
    Protected _product_subtotal_with_tax As String
    Protected _created_on As Nullable(Of DateTime)
    Protected _created_by As Integer
    Protected _modified_on As Nullable(Of DateTime)
    Protected _modified_by As Integer
    Protected _locked_on As Nullable(Of DateTime)
    Protected _locked_by As Integer


    ''' <summary>
    ''' The backing field is a plain DateTime, so the getter never returns Nothing, and before any
    ''' set it yields DateTime.MinValue.
    ''' </summary>
    Public Property delivery_date() As Nullable(Of DateTime)
        Get
            Return _delivery_date
        End Get
        Set(ByVal value As Nullable(Of DateTime))
            _delivery_date = value.Value
        End Set
    End Property
    Public Property product_discountedPriceWithoutTax() As String
        Get
            Return _product_discountedPriceWithoutTax
        End Get
        Set(ByVal value As String)
            _product_discountedPriceWithoutTax = value
        End Set
    End Property
    Public Property product_priceWithoutTax() As String
        Get
            Return _product_priceWithoutTax
        End Get
        Set(ByVal value As String)
            _product_priceWithoutTax = value
        End Set
    End Property
    Public Property virtuemart_order_item_id() As Integer
        Get
            Return _virtuemart_order_item_id
        End Get
        Set(ByVal value As Integer)
            _virtuemart_order_item_id = value
        End Set
    End Property
    Public Property virtuemart_order_id() As Integer
        Get
            Return _virtuemart_order_id
        End Get
        Set(ByVal value As Integer)
            _virtuemart_order_id = value
        End Set
    End Property
    Public Property virtuemart_vendor_id() As Nullable(Of Integer)
        Get
            Return _virtuemart_vendor_id
        End Get
        Set(ByVal value As Nullable(Of Integer))
            _virtuemart_vendor_id = value
        End Set
    End Property
    Public Property virtuemart_product_id() As Integer
        Get
            Return _virtuemart_product_id
        End Get
        Set(ByVal value As Integer)
            _virtuemart_product_id = value
        End Set
    End Property
    Public Property product_tax() As String
        Get
            Return _product_tax
        End Get
        Set(ByVal value As String)
            _product_tax = value
        End Set
    End Property
    Public Property product_basePriceWithTax() As String
        Get
            Return _product_basePriceWithTax
        End Get
        Set(ByVal value As String)
            _product_basePriceWithTax = value
        End Set
    End Property

    Public Property product_subtotal_discount() As String
        Get
            Return _product_subtotal_discount
        End Get
        Set(ByVal value As String)
            _product_subtotal_discount = value
        End Set
    End Property
    Public Property product_subtotal_with_tax() As String
        Get
            Return _product_subtotal_with_tax
        End Get
        Set(ByVal value As String)
            _product_subtotal_with_tax = value
        End Set
    End Property

    ''' <summary>
    ''' Bridges the base class's text id to the integer field, so "42" is stored as 42 and read back
    ''' as "42". CInt throws on non-numeric text and rounds fractions, so "12.5" becomes 12.
    ''' </summary>
    Public Overrides Property order_id As String
        Get
            Return CStr(_virtuemart_order_id)
        End Get
        Set(ByVal value As String)
            _virtuemart_order_id = CInt(value)
        End Set
    End Property

    Public Property virtuemart_userinfo_id() As String
        Get
            Return _virtuemart_userinfo_id
        End Get
        Set(ByVal value As String)
            _virtuemart_userinfo_id = value
        End Set
    End Property
    ''' <summary>
    ''' Delegates to virtuemart_userinfo_id, so both names read and write one field.
    ''' </summary>
    Public Overrides Property user_info_id As String
        Get
            Return virtuemart_userinfo_id
        End Get
        Set(ByVal value As String)
            virtuemart_userinfo_id = value
        End Set
    End Property

    ''' <summary>
    ''' Converts between text and the nullable vendor id, so "3" stores 3 and reads back as "3".
    ''' </summary>
    Public Overrides Property vendor_id As String
        Get
            Return CStr(_virtuemart_vendor_id.Value)
        End Get
        Set(ByVal value As String)
            _virtuemart_vendor_id = CInt(value)
        End Set
    End Property

    ''' <summary>
    ''' Goes through the virtuemart_product_id property, sharing its field and converting with CStr
    ''' and CInt.
    ''' </summary>
    Public Overrides Property product_id As String
        Get
            Return CStr(virtuemart_product_id)
        End Get
        Set(ByVal value As String)
            virtuemart_product_id = CInt(value)
        End Set
    End Property

    Public Property created_on() As Nullable(Of DateTime)
        Get
            Try
                Return _created_on
            Catch ex As Exception
            End Try
        End Get
        Set(ByVal value As Nullable(Of DateTime))
            _created_on = value
        End Set
    End Property
    Public Property created_by() As Integer
        Get
            Return _created_by
        End Get
        Set(ByVal value As Integer)
            _created_by = value
        End Set
    End Property
    Public Property modified_on() As Nullable(Of DateTime)
        Get
            Return _modified_on
        End Get
        Set(ByVal value As Nullable(Of DateTime))
            _modified_on = value
        End Set
    End Property
    Public Property modified_by() As Integer
        Get
            Return _modified_by
        End Get
        Set(ByVal value As Integer)
            _modified_by = value
        End Set
    End Property
    Public Property locked_on() As Nullable(Of DateTime)
        Get
            Return _locked_on
        End Get
        Set(ByVal value As Nullable(Of DateTime))
            _locked_on = value
        End Set
    End Property
    Public Property locked_by() As Integer
        Get
            Return _locked_by
        End Get
        Set(ByVal value As Integer)
            _locked_by = value
        End Set
    End Property

    ''' <summary>
    ''' Exposes the creation time as Unix time text through clCommon.ToUnixTime. The setter parses
    ''' the text with CLng and converts back with FromUnixTime, so non-numeric text throws.
    ''' </summary>
    Public Overrides Property c_date As String
        Get
            Return CStr(modTransfer.clCommon.ToUnixTime(_created_on.Value))
        End Get
        Set(ByVal value As String)
            _created_on = modTransfer.clCommon.FromUnixTime(CLng(value))
        End Set
    End Property
    ''' <summary>
    ''' Applies the same Unix time conversion as c_date, but to the modification time.
    ''' </summary>
    Public Overrides Property mdate As String
        Get
            Return CStr(modTransfer.clCommon.ToUnixTime(_modified_on.Value))
        End Get
        Set(ByVal value As String)
            _modified_on = modTransfer.clCommon.FromUnixTime(CLng(value))
        End Set
    End Property

    ''' <summary>
    ''' No base constructor arguments are passed here; the table settings are assigned directly
    ''' below.
    ''' </summary>
    Public Sub New()
        _JOOMLA_HEADER = modTransfer.VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix
        _TABLE_HEADER = "virtuemart_"
        _TABLE_NAME = "order_items"
        ' The table name is the prefix, then "virtuemart_", then "order_items", and output goes to
        ' the same table.
        _INPUT_TABLE = _JOOMLA_HEADER & _TABLE_HEADER & _TABLE_NAME

        _OUTPUT_TABLE = _INPUT_TABLE
        _INDEX_FIELD = "virtuemart_order_item_id"
        ' getQuery appends this after SELECT *, adding an order_id alias that matches the name of
        ' the overridden order_id property.
        _TRANSLATION_FIELDS = ", virtuemart_order_id AS order_id "

        ' Each mapping list holds a single empty entry.
        _SRC_MAPPING_FIELDS = New ArrayList
        _SRC_MAPPING_FIELDS.Add("")
        _DEST_MAPPING_FIELDS = New ArrayList
        _DEST_MAPPING_FIELDS.Add("")
        _IN_MYOB_FIELD_NAME = ""
    End Sub

    Public Overrides Function getQuery(Optional ByVal strCriteria As String = "", Optional ByVal Ordering As String = "", Optional ByVal MakeSafe As Boolean = True) As String

        Dim tble As String = _INPUT_TABLE
        ' With MakeSafe False the table name is used as stored, without SafeName.
        If MakeSafe Then
            tble = SafeName(_INPUT_TABLE)
        End If

        Dim SQL As String
        ' Numeric criteria are taken as an order id, so "17" yields SELECT * , virtuemart_order_id
        ' AS order_id FROM the table WHERE virtuemart_order_id = 17, followed by Ordering. Any
        ' other text is inserted as given after the table name, so it must carry its own WHERE
        ' keyword, and Ordering must carry its own ORDER BY.
        If IsNumeric(strCriteria) Then
            SQL = "SELECT * " & _TRANSLATION_FIELDS & " FROM " & tble & " WHERE virtuemart_order_id = " & strCriteria & " " & Ordering & ";"
        Else
            SQL = "SELECT * " & _TRANSLATION_FIELDS & " FROM " & tble & " " & strCriteria & " " & Ordering & ";"
        End If

        Return SQL
    End Function

    Public Overrides Function GetVendorCountry(Optional ByVal VendorID As Integer = 0) As String
        Dim strWHERE As String = ""
        ' A positive VendorID filters on that userinfo id. Zero or less leaves no filter, so the
        ' row with the lowest userinfo id is used.
        If VendorID > 0 Then
            strWHERE = " WHERE virtuemart_userinfo_id = " & CStr(VendorID)
        End If
        ' Joins countries to userinfos on their shared virtuemart_country_id column, and LIMIT 0,
        ' 1 returns at most one row.
        Dim SQL As String = "SELECT country_3_code FROM " & modTransfer.VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & _TABLE_HEADER & "countries " &
                    " JOIN " & modTransfer.VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & _TABLE_HEADER & "userinfos USING (virtuemart_country_id) " & strWHERE &
                    " ORDER BY virtuemart_userinfo_id LIMIT 0, 1;"


        Dim dt As DataTable = Me.GetDataTable(SQL)

        ' Returns the first row's code in upper case, or an empty string when the join finds
        ' nothing.
        For Each r As DataRow In dt.Rows
            Return r("country_3_code").ToString.ToUpper
        Next
        Return ""
    End Function

    Public Overloads Function ResetLines(ByVal iOrderID As Integer) As Boolean
        Dim SQL As String
        Try
            ' Removes every stored line of the given order and returns ExecuteSQL's result, or
            ' False if building or running the statement throws.
            SQL = "DELETE FROM " & _OUTPUT_TABLE & " WHERE virtuemart_order_id = " & CStr(iOrderID) & ";"
            ResetLines = ExecuteSQL(SQL, False)
        Catch ex As Exception
            Return False
        End Try


    End Function
End Class
