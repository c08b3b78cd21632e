' Maps a row of uc_order_products, keyed by order_product_id, onto string properties and builds
' filtered listings of order lines. GetRecords turns a bare order number into a WHERE clause, so a
' caller gets all lines of one order by passing its id, or passes its own clause for other
' queries.
Imports RalleBex.Tables
Public Class uc_order_products
    Inherits MYSQL_Table
#Region "Field Declarations"
    Private _order_product_id As String
    Public Property order_product_id() As String
        Get
            Return _order_product_id
        End Get
        Set(Value As String)
            _order_product_id = Value
        End Set
    End Property
    Private _order_id As String
    Public Property order_id() As String
        Get
            Return _order_id
        End Get
        Set(Value As String)
            _order_id = Value
        End Set
    End Property
    Private _nid As String
    Public Property nid() As String
        Get
            Return _nid
        End Get
        Set(Value As String)
            _nid = Value
        End Set
    End Property
    Private _title As String
    Public Property title() As String
        Get
            Return _title
        End Get
        Set(Value As String)
            _title = Value
        End Set
    End Property
    Private _manufacturer As String
    Public Property manufacturer() As String
        Get
            Return _manufacturer
        End Get
        Set(Value As String)
            _manufacturer = Value
        End Set
    End Property
    Private _model As String
    Public Property model() As String
        Get
            Return _model
        End Get
        Set(Value As String)
            _model = Value
        End Set
    End Property
    Private _qty As String
    Public Property qty() As String
        Get
            Return _qty
        End Get
        Set(Value As String)
            _qty = Value
        End Set
    End Property
    Private _cost As String
    Public Property cost() As String
        Get
            Return _cost
        End Get
        Set(Value As String)
            _cost = Value
        End Set
    End Property
    Private _price As String
    Public Property price() As String
        Get
            Return _price
        End Get
        Set(Value As String)
            _price = Value
        End Set
    End Property
    Private _weight As String
    Public Property weight() As String
        Get
            Return _weight
        End Get
        Set(Value As String)
            _weight = Value
        End Set
    End Property
    Private _data As String
    Public Property data() As String
        Get
            Return _data
        End Get
        Set(Value As String)
            _data = Value
        End Set
    End Property
#End Region
    Public Sub New()
        MyBase.New("uc_order_products", "order_product_id", "uc_order_products")
    End Sub
    ''' <summary>
    ''' Forwards only RecordID to the base Load; UserID is not used.
    ''' </summary>
    Public Overloads Sub Load(Optional ByVal RecordID As Double = 0, Optional ByVal UserID As String = "")
        MyBase.Load(RecordID)
    End Sub
    ''' <summary>
    ''' Builds SELECT * FROM table criteria ordering;. With no arguments it returns every row
    ''' ordered by order_product_id, because an empty strCriteria fails IsNumeric and no WHERE is
    ''' added.
    ''' </summary>
    Public Overrides Function GetRecords(Optional strCriteria As String = "", Optional ByVal Ordering As String = "", Optional ByVal MakeSafe As Boolean = True) As ADODB.Recordset
        ' A caller-supplied Ordering is used verbatim, so it must carry its own ORDER BY keyword.
        If Ordering = "" Then
            Ordering = "ORDER BY " & SafeName(_INDEX_FIELD)
        End If
        ' Only a numeric criterion is treated as an order id, so "57" becomes " WHERE order_id =
        ' 57 ". Any other text is inserted unchanged and must already start with WHERE.
        If IsNumeric(strCriteria) Then
            strCriteria = " WHERE order_id = " & strCriteria & " "
        End If
        Dim strSQL As String
        Dim strInputTable As String = _INPUT_TABLE
        ' MakeSafe affects only the table name through SafeName. The criteria and ordering strings
        ' never pass through it.
        If MakeSafe Then strInputTable = SafeName(_INPUT_TABLE)
        strSQL = "SELECT * FROM " & strInputTable & " " & strCriteria & " " & Ordering & ";"
        Return GetRecordset(strSQL)
    End Function
End Class
