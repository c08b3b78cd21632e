''' <summary>
''' Maps a product-to-category link row in the prefixed virtuemart_product_categories table, keyed
''' by id. Store first looks for an existing row with the same category and product. When none
''' exists it defers to the base Store; otherwise it loads that row by its id and returns True.
''' RemoveProductEntries deletes every link row of one product, and getID returns the id of one
''' product-category pair or 0. The String overrides product_id and category_id read and write the
''' same Integer fields as the virtuemart_ properties, so both sets of properties are two views of
''' one state.
''' </summary>
Public Class VM2_ProductCategoryXref
    Inherits vmProductCategoryXref

    Protected _ordering As Integer
    Protected _virtuemart_product_id As Integer
    Protected _virtuemart_category_id As Integer


    Public Property virtuemart_product_id As Integer
        Get
            Return _virtuemart_product_id
        End Get
        Set(value As Integer)
            _virtuemart_product_id = value
        End Set
    End Property

    Public Property virtuemart_category_id As Integer
        Get
            Return _virtuemart_category_id
        End Get
        Set(value As Integer)
            _virtuemart_category_id = value
        End Set
    End Property

    Public Property ordering As Integer
        Get
            Return _ordering
        End Get
        Set(value As Integer)
            _ordering = value
        End Set
    End Property

    ''' <summary>
    ''' Converts implicitly between String and Integer through virtuemart_product_id, so "42" stores
    ''' 42 and a non-numeric string throws InvalidCastException in the setter.
    ''' </summary>
    Public Overrides Property product_id As String
        Get
            Return virtuemart_product_id
        End Get
        Set(value As String)
            virtuemart_product_id = value
        End Set
    End Property

    Public Overrides Property category_id As String
        Get
            Return _virtuemart_category_id
        End Get
        Set(value As String)
            _virtuemart_category_id = value
        End Set
    End Property

    Sub New()
        MyBase.new()
        _JOOMLA_HEADER = modTransfer.VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix
        _TABLE_HEADER = "virtuemart_"
        ''' Table Name
        _TABLE_NAME = "product_categories"
        ''' Import Data
        _INPUT_TABLE = _JOOMLA_HEADER & _TABLE_HEADER & _TABLE_NAME

        ''' Export Data
        _OUTPUT_TABLE = _INPUT_TABLE

        ''' Index field.
        _INDEX_FIELD = "id"

        ''' Translation Table field name.
        _TRANSLATION_FIELDS = ""

        ''' Dest TableField Source TableField(s) - ordered by priority
        _SRC_MAPPING_FIELDS = New ArrayList
        _SRC_MAPPING_FIELDS.Add("")
        _DEST_MAPPING_FIELDS = New ArrayList
        _DEST_MAPPING_FIELDS.Add("")

        ''' MYOB Table Load vars
        _IN_MYOB_FIELD_NAME = ""

        _JOOMLA_HEADER = modTransfer.VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix 'the table
    End Sub

    ''' <summary>
    ''' Both ids are quoted as strings in the WHERE clause. A Nothing table gives False. When a
    ''' matching row exists, Load fills this object from it and nothing is written, yet the caller
    ''' still gets True.
    ''' </summary>
    Public Overrides Function Store(Optional ByVal bolUpdateDuplicates As Boolean = False) As Boolean
        Dim sSQL As String
        Dim dt As DataTable

        sSQL = "SELECT * FROM " & SafeName(_INPUT_TABLE) & " WHERE virtuemart_category_id = '" & category_id & "' AND virtuemart_product_id = '" & product_id & "' ORDER BY " & SafeName(_INDEX_FIELD) & ";"
        dt = GetDataTable(sSQL)

        If IsNothing(dt) Then Return False

        If dt.Rows.Count = 0 Then
            'we can add it in as normal.
            Return MyBase.Store(bolUpdateDuplicates)

        Else
            'the entry was already added, so we need to switch this to an update, by filling our ID field
            Load(dt.Rows(0).Item(_INDEX_FIELD))
        End If

        Return True
    End Function

    Public Overrides Sub RemoveProductEntries(ByVal iProductID As Integer)
        Dim sSQL As String

        sSQL = "DELETE FROM " & SafeName(_OUTPUT_TABLE) & " WHERE virtuemart_product_id = " & iProductID & ";"

        ExecuteSQL(sSQL, False)

    End Sub

    ''' <summary>
    ''' A Nothing table ends the function without a Return, so Integer's default 0 comes back; any
    ''' exception also gives 0, which makes 0 mean either no match or a failure.
    ''' </summary>
    Public Function getID(ByVal iProductID As Integer, ByVal iCategoryID As Integer) As Integer
        Try
            ''get id from product_id
            Dim sSQL As String
            Dim dt As DataTable

            sSQL = "SELECT id FROM " & SafeName(_INPUT_TABLE) & " WHERE virtuemart_product_id = " & iProductID & " AND virtuemart_category_id = " & iCategoryID & ";"
            dt = GetDataTable(sSQL)

            If Not IsNothing(dt) Then
                If dt.Rows.Count > 0 Then
                    Return dt.Rows(0).Item("id")
                Else
                    Return 0
                End If
            End If
        Catch ex As Exception
            Return 0
        End Try
    End Function

End Class
