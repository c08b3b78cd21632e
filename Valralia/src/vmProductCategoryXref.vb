''' <summary>
''' Maps rows of the prefixed vm_product_category_xref table, each of which links one product to one
''' category. Store avoids duplicate links: when the object's ToString equals that of a newly
''' constructed instance, it looks for an existing row with the same category_id and product_id. It
''' inserts a row only if none is found; otherwise it loads the match into this object.
''' RemoveProductEntries clears every category link for a product.
''' </summary>
Public Class vmProductCategoryXref
    Inherits RalleBex.Tables.vmTable

#Region "Field Declarations..."

	''' <summary>
	''' The ids are held as text and placed into SQL without quotes, so they must be numeric
	''' strings.
	''' </summary>
	Protected _id As String
    Protected _category_id As String
    Protected _product_id As String
    Protected _product_list As String

#End Region


    Public Overridable Property id As String
        Get
            Return _id
        End Get
        Set(ByVal Value As String)
            _id = Value
        End Set
    End Property


    Public Overridable Property category_id As String
        Get
            Return _category_id
        End Get
        Set(ByVal Value As String)
            _category_id = Value
        End Set
    End Property


    Public Overridable Property product_id As String
        Get
            Return _product_id
        End Get
        Set(ByVal Value As String)
            _product_id = Value
        End Set
    End Property


    Public Overridable Property product_list As String
        Get
            Return _product_list
        End Get
        Set(ByVal Value As String)
            _product_list = Value
        End Set
    End Property

    Public Sub New()
        MyBase.New(VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "vm_product_category_xref", "id",
                   VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "vm_product_category_xref", Nothing)

        Me._INDEX_FIELD = "id"
        Me._IN_MYOB_FIELD_NAME = ""
        Me._JOOMLA_HEADER = VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix

    End Sub

    Public Overloads Sub Load(Optional ByVal RecordID As Double = 0, Optional ByVal UserID As String = "")


        ' UserID is not used; the base Load gets Nothing in its place.
        MyBase.Load(RecordID, Nothing)


    End Sub

    ''' <summary>
    ''' strCriteria must include its WHERE keyword and Ordering the ORDER BY keyword. An empty
    ''' Ordering orders by the index field. With MakeSafe False the raw table name is used.
    ''' </summary>
    Public Overrides Function GetRecords(Optional ByVal strCriteria As String = "", Optional ByVal Ordering As String = "", Optional ByVal MakeSafe As Boolean = True) As ADODB.Recordset

        Dim SQL As String
        Dim strTableName As String

        ' An empty Ordering falls back to ordering by the index field.
        If Ordering = "" Then
            Ordering = "ORDER BY " & SafeName(Me._INDEX_FIELD)
        End If

        strTableName = _INPUT_TABLE
        If MakeSafe = True Then
            strTableName = SafeName(_INPUT_TABLE)
        End If


        ' strCriteria "WHERE product_id = 7" with an empty Ordering gives SELECT * FROM <table>
        ' WHERE product_id = 7 ORDER BY <id>;
        SQL = (("SELECT * FROM " & strTableName & " ") + strCriteria + " " + Ordering) & ";"

        Return GetRecordset(SQL, "")

    End Function


    ''' <summary>
    ''' This overload takes only bolUpdateDuplicates and calls the three-argument base Store with an
    ''' empty key value and SaveParent False.
    ''' </summary>
    Public Overridable Function Store(Optional bolUpdateDuplicates As Boolean = False) As Boolean

        Dim blankItem As vmProductCategoryXref
        blankItem = New vmProductCategoryXref

        Dim SQL As String

        If Me.ToString() = blankItem.ToString Then
            ' There is no Try in this method, so an empty or non-numeric id makes the query fail
            ' and the exception reaches the caller.
            SQL = "SELECT * FROM " & SafeName(_INPUT_TABLE) & " WHERE category_id = " _
                & _category_id & " AND product_id = " & _product_id & " ORDER BY " & SafeName(_INDEX_FIELD) & ";"
            Dim rsCheck As ADODB.Recordset = GetRecordset(SQL, "")

            ' If several rows match, only the first row in index order is loaded.
            If rsCheck.EOF = True Then
                'No Match... Create New Link
                Return MyBase.Store(bolUpdateDuplicates, "", False)
            Else
                'Record matches, load it.
                MyBase.Load(CStr(rsCheck.Fields(_INDEX_FIELD).Value), Nothing)
                Return True
            End If

        Else
            ' In this branch bolUpdateDuplicates is ignored and False is passed.
            Return MyBase.Store(False, "", False)
        End If


    End Function

    ''' <summary>
    ''' Deletes every category link for the product from the output table; the result of ExecuteSQL
    ''' is discarded.
    ''' </summary>
    Public Overridable Sub RemoveProductEntries(ByVal ProductID As Integer)
        Dim SQL As String
        SQL = "DELETE FROM " & SafeName(Me._OUTPUT_TABLE) & " WHERE product_id = " & ProductID & ";"
        ExecuteSQL(SQL, False)
    End Sub


End Class
