''' <summary>
''' Maps one row of the prefixed us_inventory_trans table, holding a transaction's type, external
''' id, transaction number and optional date, with loading and saving done through the MYSQL_Table
''' base.
''' </summary>
Public Class clsInventoryTrans
    Inherits RalleBex.Tables.MYSQL_Table

    Protected _id As Integer

    Protected _type As String
    Protected _external_id As String

    Protected _tranid As String
    Protected _trans_date As Nullable(Of Date)

    Public Property id As Integer
        Get
            Return _id
        End Get
        Set(ByVal Value As Integer)
            _id = Value
        End Set
    End Property

    Public Property type As String
        Get
            Return _type
        End Get
        Set(ByVal Value As String)
            _type = Value
        End Set
    End Property

    Public Property external_id As String
        Get
            Return _external_id
        End Get
        Set(ByVal Value As String)
            _external_id = Value
        End Set
    End Property

    Public Property tranid As String
        Get
            Return _tranid
        End Get
        Set(ByVal Value As String)
            _tranid = Value
        End Set
    End Property

    Public Property trans_date As Nullable(Of Date)
        Get
            Return _trans_date
        End Get
        Set(ByVal Value As Nullable(Of Date))
            _trans_date = Value
        End Set
    End Property

    Public Sub New()

        ' The base is built with the unprefixed name, and the next two lines replace both input
        ' and output with the prefixed one, so reads and writes use the same prefixed table.
        MyBase.New("us_inventory_trans", "id", "us_inventory_trans", Nothing)
        _INPUT_TABLE = VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "us_inventory_trans"
        _OUTPUT_TABLE = _INPUT_TABLE

        Me._INDEX_FIELD = "id"
        ' tranid is the name field, and id is the numeric key.
        Me._NAME_FIELD = "tranid"
        Me._IN_MYOB_FIELD_NAME = ""

    End Sub



End Class
