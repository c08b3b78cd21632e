' Maps a row of the node revisions table, keyed by vid, onto string properties, and chooses the
' table name at construction from UBERCART_VERSION. Load and GetRecords then read whichever name
' the constructor settled on.
Imports RalleBex.Tables
Public Class uc_node_revisions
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
    Private _uid As String
    Public Property uid() As String
        Get
            Return _uid
        End Get
        Set(Value As String)
            _uid = Value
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
    Private _log As String
    Public Property log() As String
        Get
            Return _log
        End Get
        Set(Value As String)
            _log = Value
        End Set
    End Property
    Private _timestamp As String
    Public Property timestamp() As String
        Get
            Return _timestamp
        End Get
        Set(Value As String)
            _timestamp = Value
        End Set
    End Property
#End Region
    Public Sub New()
        MyBase.New("node_revisions", "vid", "node_revisions")
        ' From version 7 upward, the singular name node_revision is used for both reading and
        ' writing. These assignments come after MyBase.New so they replace the names given to it,
        ' and GetRecords then queries node_revision.
        If UBERCART_VERSION >= 7 Then
            _INPUT_TABLE = "node_revision"
            _OUTPUT_TABLE = "node_revision"
        End If
    End Sub
    ''' <summary>
    ''' UserID is ignored; only RecordID is forwarded to the base Load.
    ''' </summary>
    Public Overloads Sub Load(Optional ByVal RecordID As Double = 0, Optional ByVal UserID As String = "")
        MyBase.Load(RecordID)
    End Sub
    ''' <summary>
    ''' Lists all revision rows ordered by vid, taking the table name from the constructor.
    ''' </summary>
    Public Overloads Function GetRecords() As ADODB.Recordset
        Dim strSQL As String = "SELECT * FROM " & _INPUT_TABLE & " ORDER BY " & _INDEX_FIELD & ";"

        Return GetRecordset(strSQL)
    End Function
End Class
