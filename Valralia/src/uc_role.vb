' Maps a row of the role table, keyed by rid, onto string properties. Load forwards only RecordID
' to the base, and GetRecords lists every role ordered by rid.
Imports RalleBex.Tables
Public Class uc_role
    Inherits MYSQL_Table
#Region "Field Declarations"
    Private _rid As String
    Public Property rid() As String
        Get
            Return _rid
        End Get
        Set(Value As String)
            _rid = Value
        End Set
    End Property
    Private _name As String
    Public Property name() As String
        Get
            Return _name
        End Get
        Set(Value As String)
            _name = Value
        End Set
    End Property
#End Region
    ''' <summary>
    ''' Passes "role" twice with "rid" as the key column that GetRecords orders by.
    ''' </summary>
    Public Sub New()
        MyBase.New("role", "rid", "role")
    End Sub
    Public Overloads Sub Load(Optional ByVal RecordID As Double = 0, Optional ByVal UserID As String = "")
        MyBase.Load(RecordID)
    End Sub
    Public Overloads Function GetRecords() As ADODB.Recordset
        Dim strSQL As String = "SELECT * FROM " & _INPUT_TABLE & " ORDER BY " & _INDEX_FIELD & ";"

        Return GetRecordset(strSQL)
    End Function
End Class
