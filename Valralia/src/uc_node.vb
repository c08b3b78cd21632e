' Maps one row of the node table onto string properties and reuses the MYSQL_Table base for
' loading, listing and saving. Every column is kept as a String, so callers convert values such as
' nid, status or created themselves. The constructor hands the table and key names to the base,
' and the other methods read them back through _INPUT_TABLE and _INDEX_FIELD. Load and Store only
' forward to the base implementations.
Imports RalleBex.Tables
Public Class uc_node
    Inherits MYSQL_Table
#Region "Field Declarations"
    Private _nid As String
    Public Property nid() As String
        Get
            Return _nid
        End Get
        Set(Value As String)
            _nid = Value
        End Set
    End Property
    Private _vid As String
    Public Property vid() As String
        Get
            Return _vid
        End Get
        Set(Value As String)
            _vid = Value
        End Set
    End Property
    Private _type As String
    Public Property type() As String
        Get
            Return _type
        End Get
        Set(Value As String)
            _type = Value
        End Set
    End Property
    Private _language As String
    Public Property language() As String
        Get
            Return _language
        End Get
        Set(Value As String)
            _language = Value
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
    Private _uid As String
    Public Property uid() As String
        Get
            Return _uid
        End Get
        Set(Value As String)
            _uid = Value
        End Set
    End Property
    Private _status As String
    Public Property status() As String
        Get
            Return _status
        End Get
        Set(Value As String)
            _status = Value
        End Set
    End Property
    Private _created As String
    Public Property created() As String
        Get
            Return _created
        End Get
        Set(Value As String)
            _created = Value
        End Set
    End Property
    Private _changed As String
    Public Property changed() As String
        Get
            Return _changed
        End Get
        Set(Value As String)
            _changed = Value
        End Set
    End Property
    Private _comment As String
    Public Property comment() As String
        Get
            Return _comment
        End Get
        Set(Value As String)
            _comment = Value
        End Set
    End Property
    Private _promote As String
    Public Property promote() As String
        Get
            Return _promote
        End Get
        Set(Value As String)
            _promote = Value
        End Set
    End Property
    Private _sticky As String
    Public Property sticky() As String
        Get
            Return _sticky
        End Get
        Set(Value As String)
            _sticky = Value
        End Set
    End Property
    Private _tnid As String
    Public Property tnid() As String
        Get
            Return _tnid
        End Get
        Set(Value As String)
            _tnid = Value
        End Set
    End Property
    Private _translate As String
    Public Property translate() As String
        Get
            Return _translate
        End Get
        Set(Value As String)
            _translate = Value
        End Set
    End Property
#End Region
    ''' <summary>
    ''' Passes "node" twice with "nid" as the key column, so GetRecords orders by nid.
    ''' </summary>
    Public Sub New()
        MyBase.New("node", "nid", "node")
    End Sub
    ''' <summary>
    ''' UserID is accepted to match the shared signature but is not used. Only RecordID reaches the
    ''' base Load, so the row is chosen by its numeric key.
    ''' </summary>
    Public Overloads Sub Load(Optional ByVal RecordID As Double = 0, Optional ByVal UserID As String = "")
        MyBase.Load(RecordID)
    End Sub
    ''' <summary>
    ''' Returns every node row ordered by the key column, as in SELECT * FROM node ORDER BY nid;. No
    ''' filter is applied, and the table name is inserted unquoted.
    ''' </summary>
    Public Overloads Function GetRecords() As ADODB.Recordset
        Dim strSQL As String = "SELECT * FROM " & _INPUT_TABLE & " ORDER BY " & _INDEX_FIELD & ";"

        Return GetRecordset(strSQL)
    End Function
    ''' <summary>
    ''' Only bolUpdateDuplicates is passed to the base Store. strSpecifiedKeyValue and SaveParent
    ''' are accepted but have no effect here.
    ''' </summary>
    Public Overrides Function Store(Optional ByVal bolUpdateDuplicates As Boolean = False, Optional ByVal strSpecifiedKeyValue As String = "", Optional ByVal SaveParent As Boolean = False) As Boolean
        ' When the base Store fails, the function reaches End Function with no Return, so Visual
        ' Basic returns the Boolean default False.
        If MyBase.Store(bolUpdateDuplicates) Then
            Return True
        End If

    End Function
End Class
