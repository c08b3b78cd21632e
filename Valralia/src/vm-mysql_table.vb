' Maps shop tables whose names start with the configured table_prefix onto vmTable subclasses:
' product attributes, categories, and the cross-reference between parent and child categories.
' Each constructor puts VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix in
' front of its input and output table names and also stores that prefix in _JOOMLA_HEADER.
' vmProductAttribute.Store avoids duplicate attribute rows by first looking one up by name and
' product. GetAttributeName records a product's attribute name the first time it is asked for.
' VMCategory pairs the cdate column with its c_date property through the base class's translation
' and mapping lists.
Imports RalleBex.Misc
Imports RalleBex.Tables

Public Class vmProductAttribute
    Inherits vmTable

    Private _attribute_id As String
    Public Property attribute_id() As String
        Get
            Return _attribute_id
        End Get
        Set(ByVal Value As String)
            _attribute_id = Value
        End Set
    End Property

    Private _product_id As String
    Public Property product_id() As String
        Get
            Return _product_id
        End Get
        Set(ByVal Value As String)
            _product_id = Value
        End Set
    End Property

    Private _attribute_name As String
    Public Property attribute_name() As String
        Get
            Return _attribute_name
        End Get
        Set(ByVal Value As String)
            _attribute_name = Value
        End Set
    End Property

    Private _attribute_value As String
    Public Property attribute_value() As String
        Get
            Return _attribute_value
        End Get
        Set(ByVal Value As String)
            _attribute_value = Value
        End Set
    End Property


    Public Sub New()
        ' Input and output table are the same prefixed name, e.g. a prefix of x_ gives
        ' x_vm_product_attribute.
        MyBase.New(VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "vm_product_attribute", "attribute_id", VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "vm_product_attribute", Nothing)

        MyBase._INDEX_FIELD = "attribute_id"
        MyBase._IN_MYOB_FIELD_NAME = ""
        MyBase._JOOMLA_HEADER = VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix

    End Sub

    ''' <summary>
    ''' Returns the attribute name stored for the product in the prefixed vm_product_attribute_sku
    ''' table. If a row exists, the first row's attribute_name wins and product_attribute is
    ''' ignored. Otherwise a row is inserted with product_attribute and that value is returned, so
    ''' the first name given for a product is the one later calls return. The insert's result is not
    ''' checked, so the argument is returned even if it was not written. product_id is an Integer
    ''' and goes into the SQL unquoted.
    ''' </summary>
    Public Overridable Function GetAttributeName(ByVal product_id As Integer, ByVal product_attribute As String) As String
        Dim sql As String = "SELECT attribute_name FROM " & VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "vm_product_attribute_sku WHERE product_id = " & product_id & ";"

        Dim rs As ADODB.Recordset = GetRecordset(sql, "")
        If Not rs.EOF Then
            Return rs.Fields("attribute_name").Value.ToString
        Else
            sql = "INSERT INTO " & VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "vm_product_attribute_sku (product_id, attribute_name) VALUES (" & product_id & ", '" & clCommon.MYSQLText(product_attribute) & "')"
            ExecuteSQL(sql, False)

            Return product_attribute
        End If


    End Function

    ''' <summary>
    ''' Stores only when no row with the same attribute_name and product_id exists. If one does,
    ''' that row's index value is loaded through the base Load and True is returned without writing.
    ''' For example, storing product 5 with Size twice leaves one row, and the second call loads the
    ''' first. The check uses the current field values, so they must be set before calling.
    ''' </summary>
    Public Overridable Function Store(Optional ByVal bolUpdateDuplicates As Boolean = False) As Boolean

        Dim strSql As String

        strSql = "SELECT * FROM " & SafeName(_INPUT_TABLE) & " WHERE attribute_name = '" & clCommon.MYSQLText(_attribute_name) & "'" & " AND product_id = '" & clCommon.MYSQLText(_product_id) & "' ORDER BY " & SafeName(_INDEX_FIELD) & ";"
        Dim mypsRecordset As ADODB.Recordset = GetRecordset(strSql, "")

        If mypsRecordset.EOF Then
            'manually insert a record
            Return MyBase.Store(bolUpdateDuplicates, "", False)
        Else
            ' The index value is read from the recordset field named by _INDEX_FIELD, which is
            ' attribute_id.
            MyBase.Load(mypsRecordset.Fields(_INDEX_FIELD).Value, Nothing)
            Return True
        End If

    End Function

End Class

''' <summary>
''' Category rows whose properties are Overridable and whose backing fields are Protected.
''' Subclasses can also pass their own table and index names to the constructor.
''' </summary>
Public Class VMCategory
    Inherits vmTable

    Protected _category_id As String
    Public Overridable Property category_id() As String
        Get
            Return _category_id
        End Get
        Set(ByVal Value As String)
            _category_id = Value
        End Set
    End Property

    Protected _vendor_id As String
    Public Overridable Property vendor_id() As String
        Get
            Return _vendor_id
        End Get
        Set(ByVal Value As String)
            _vendor_id = Value
        End Set
    End Property

    Protected _category_name As String
    Public Overridable Property category_name() As String
        Get
            Return _category_name
        End Get
        Set(ByVal Value As String)
            _category_name = Value
        End Set
    End Property

    Protected _category_description As String
    Public Overridable Property category_description() As String
        Get
            Return _category_description
        End Get
        Set(ByVal Value As String)
            _category_description = Value
        End Set
    End Property

    Protected _category_thumb_image As String
    Public Overridable Property category_thumb_image() As String
        Get
            Return _category_thumb_image
        End Get
        Set(ByVal Value As String)
            _category_thumb_image = Value
        End Set
    End Property

    Protected _category_full_image As String
    Public Overridable Property category_full_image() As String
        Get
            Return _category_full_image
        End Get
        Set(ByVal Value As String)
            _category_full_image = Value
        End Set
    End Property

    Protected _category_publish As String
    Public Overridable Property category_publish() As String
        Get
            Return _category_publish
        End Get
        Set(ByVal Value As String)
            _category_publish = Value
        End Set
    End Property

    Protected _cdate As String
    Public Overridable Property c_date() As String
        Get
            Return _cdate
        End Get
        Set(ByVal Value As String)
            _cdate = Value
        End Set
    End Property

    Protected _mdate As String
    Public Overridable Property mdate() As String
        Get
            Return _mdate
        End Get
        Set(ByVal Value As String)
            _mdate = Value
        End Set
    End Property

    Protected _category_browsepage As String
    Public Overridable Property category_browsepage() As String
        Get
            Return _category_browsepage
        End Get
        Set(ByVal Value As String)
            _category_browsepage = Value
        End Set
    End Property

    Protected _products_per_row As String
    Public Overridable Property products_per_row() As String
        Get
            Return _products_per_row
        End Get
        Set(ByVal Value As String)
            _products_per_row = Value
        End Set
    End Property

    Protected _category_flypage As String
    Public Overridable Property category_flypage() As String
        Get
            Return _category_flypage
        End Get
        Set(ByVal Value As String)
            _category_flypage = Value
        End Set
    End Property

    Protected _list_order As String
    Public Overridable Property list_order() As String
        Get
            Return _list_order
        End Get
        Set(ByVal Value As String)
            _list_order = Value
        End Set
    End Property

    Protected _customlistid As String
    ''' <summary>
    ''' external_id is backed by _customlistid. GetRecordID looks categories up in the external_id
    ''' column.
    ''' </summary>
    Public Overridable Property external_id() As String
        Get
            Return _customlistid
        End Get
        Set(ByVal Value As String)
            _customlistid = Value
        End Set
    End Property


    ''' <summary>
    ''' Table names default to vm_category, and the configured prefix is always put in front of
    ''' whatever names are passed.
    ''' </summary>
    Public Sub New(Optional ByVal sInputTable As String = "vm_category", _
    Optional ByVal sIndexField As String = "category_id", _
    Optional ByVal sOutputTable As String = "vm_category")
        ' initialize the base class with the appropriate values
        MyBase.New(VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & sInputTable, sIndexField, VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & sOutputTable, Nothing)


        'Introduce a new destination name
        MyBase._TRANSLATION_FIELDS = ", cdate As c_date"
        ' The column is cdate but the property is c_date. The translation text therefore aliases
        ' cdate as c_date, and the source and destination lists pair cdate with c_date by
        ' position.
        MyBase._SRC_MAPPING_FIELDS = New ArrayList
        MyBase._SRC_MAPPING_FIELDS.Add("cdate")
        MyBase._DEST_MAPPING_FIELDS = New ArrayList
        MyBase._DEST_MAPPING_FIELDS.Add("c_date")
        MyBase._INDEX_FIELD = "category_id"
        MyBase._NAME_FIELD = "category_name"
        MyBase._JOOMLA_HEADER = VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix
        MyBase._IN_MYOB_FIELD_NAME = ""

    End Sub

    Public Sub Load(Optional ByVal RecordID As Double = 0, Optional ByVal UserID As String = "")

        MyBase.Load(RecordID, Nothing)

    End Sub


    ''' <summary>
    ''' Returns 0 when no category has that external_id. With several matches, the first row
    ''' returned wins. The result is an Integer boxed as Object.
    ''' </summary>
    Public Overridable Function GetRecordID(ByVal customlistid As Integer) As Object
        Dim sql As String = "SELECT " & SafeName(_INDEX_FIELD) & " AS id from " & SafeName(_INPUT_TABLE) & " WHERE external_id = " & customlistid & ";"

        Dim returnvalue As Object
        Dim rs As ADODB.Recordset

        rs = GetRecordset(sql, "")
        If Not rs.EOF Then
            returnvalue = Integer.Parse(rs.Fields("id").Value)
        Else
            returnvalue = 0
        End If

        Return returnvalue
    End Function

    Public Overrides Function Store(Optional ByVal bolUpdateDuplicates As Boolean = False, Optional ByVal SpecifiedKeyValue As String = "", Optional ByVal SaveParent As Boolean = False) As Boolean
        ' Empties the destination mapping list before every store, while the source list still
        ' holds cdate. Nothing here refills it, so the c_date entry stays gone for the rest of the
        ' instance's life.
        _DEST_MAPPING_FIELDS.Clear()

        Return MyBase.Store(bolUpdateDuplicates, SpecifiedKeyValue, SaveParent)
    End Function

    ''' <summary>
    ''' Always returns True without doing anything; because it is Overridable, subclasses can
    ''' replace it.
    ''' </summary>
    Public Overridable Function CorrectOrdering() As Boolean
        Return True
    End Function


End Class

''' <summary>
''' Rows linking a parent category to a child category, indexed by category_list.
''' </summary>
Public Class VMCategoryXref
    Inherits vmTable

    Protected _category_parent_id As String
    Public Overridable Property category_parent_id() As String
        Get
            Return _category_parent_id
        End Get
        Set(ByVal Value As String)
            _category_parent_id = Value
        End Set
    End Property

    Protected _category_child_id As String
    Public Overridable Property category_child_id() As String
        Get
            Return _category_child_id
        End Get
        Set(ByVal Value As String)
            _category_child_id = Value
        End Set
    End Property

    Protected _category_list As String
    Public Overridable Property category_list() As String
        Get
            Return _category_list
        End Get
        Set(ByVal Value As String)
            _category_list = Value
        End Set
    End Property

    Public Sub New()
        MyBase.New(VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "vm_category_xref", "category_list", VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "vm_category_xref", Nothing)

        MyBase._JOOMLA_HEADER = VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix
        MyBase._INDEX_FIELD = "category_list"
        MyBase._IN_MYOB_FIELD_NAME = ""

    End Sub

    Public Overridable Sub Load(Optional ByVal RecordID As Double = 0, Optional ByVal UserID As String = "")

        MyBase.Load(RecordID, Nothing)

    End Sub

    ''' <summary>
    ''' True when any row names this category as its child, i.e. the category already has a parent
    ''' link.
    ''' </summary>
    Public Overridable Function CheckID(ByVal child_id As Integer) As Boolean
        Dim strSql As String = "SELECT * FROM " & SafeName(_INPUT_TABLE) & " WHERE category_child_id = " & child_id & ";"

        Return Not Me.GetRecordset(strSql, "").EOF
    End Function


    ''' <summary>
    ''' Returns the id column of the first row whose child is child_id. Returns 0 when there is no
    ''' such row or the query throws. The Object read from the row is converted to Integer on
    ''' return.
    ''' </summary>
    Public Overridable Function getID(ByVal child_id As Integer) As Integer
        Try
            Dim strSQL As String = "SELECT id FROM " & SafeName(_INPUT_TABLE) & " WHERE category_child_id = " & child_id & ";"
            Dim tblParent As DataTable = GetDataTable(strSQL)

            If tblParent.Rows.Count > 0 Then
                Return tblParent.Rows(0).Item("id")
            Else
                Return 0
            End If
        Catch ex As Exception
            Return 0
        End Try
    End Function
End Class
