' Maps a row of uc_product_stock, keyed by sku, onto string properties. UpdateStock in uc_products
' empties this table, fills this class row by row with AddToBatch, and then saves with StoreBatch.
Imports RalleBex.Tables
Public Class uc_product_stock
    Inherits MYSQL_Table
#Region "Field Declarations"
    Private _sku As String
    Public Property sku() As String
        Get
            Return _sku
        End Get
        Set(Value As String)
            _sku = Value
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
    Private _active As String
    Public Property active() As String
        Get
            Return _active
        End Get
        Set(Value As String)
            _active = Value
        End Set
    End Property
    Private _stock As String
    Public Property stock() As String
        Get
            Return _stock
        End Get
        Set(Value As String)
            _stock = Value
        End Set
    End Property
    Private _threshold As String
    Public Property threshold() As String
        Get
            Return _threshold
        End Get
        Set(Value As String)
            _threshold = Value
        End Set
    End Property
#End Region
    ''' <summary>
    ''' Uses sku as the key column, so rows are identified by the item number copied in from the
    ''' stock list.
    ''' </summary>
    Public Sub New()
        MyBase.New("uc_product_stock", "sku", "uc_product_stock")
    End Sub
    ''' <summary>
    ''' UserID is ignored; only RecordID reaches the base Load.
    ''' </summary>
    Public Overloads Sub Load(Optional ByVal RecordID As Double = 0, Optional ByVal UserID As String = "")
        MyBase.Load(RecordID)
    End Sub
    ''' <summary>
    ''' Lists every stock row ordered by sku, with the table name inserted unquoted.
    ''' </summary>
    Public Overloads Function GetRecords() As ADODB.Recordset
        Dim strSQL As String = "SELECT * FROM " & _INPUT_TABLE & " ORDER BY " & _INDEX_FIELD & ";"

        Return GetRecordset(strSQL)
    End Function
End Class
