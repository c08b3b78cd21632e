' Models one custom list entry and reads entries filtered by list number and list type. The
' constructor reads MYOB.CustomLists keyed on CustomListID but names a different output table,
' MYOB.Import_Custom_List, and GetRecords builds its own WHERE clause and sorts by the list text.
Imports RalleBex.Common

Namespace Tables.CYMELIA
Public Class CustomList
    Inherits MYOB_Table

#Region "Properties Initialisation"
    Private _CustomListID As String
    Private _CustomListType As String
    Private _CustomListText As String
    Private _CustomListNumber As String
    Private _CustomListName As String
    Private _ChangeControl As String

#End Region

#Region "Public Table Fields"
    Public Property CustomListID() As String
        Get
            Return _CustomListID
        End Get
        Set(ByVal Value As String)
            _CustomListID = Value
        End Set
    End Property

    Public Property CustomListType() As String
        Get
            Return _CustomListType
        End Get
        Set(ByVal Value As String)
            _CustomListType = Value
        End Set
    End Property

    Public Property CustomListText() As String
        Get
            Return _CustomListText
        End Get
        Set(ByVal Value As String)
            _CustomListText = Value
        End Set
    End Property

    Public Property CustomListNumber() As String
        Get
            Return _CustomListNumber
        End Get
        Set(ByVal Value As String)
            _CustomListNumber = Value
        End Set
    End Property

    Public Property CustomListName() As String
        Get
            Return _CustomListName
        End Get
        Set(ByVal Value As String)
            _CustomListName = Value
        End Set
    End Property

    Public Property ChangeControl() As String
        Get
            Return _ChangeControl
        End Get
        Set(ByVal Value As String)
            _ChangeControl = Value
        End Set
    End Property
#End Region

    Public Sub New()
        MyBase.New("MYOB.CustomLists", "CustomListID", "MYOB.Import_Custom_List")
    End Sub

    Public Overloads Sub Load(Optional ByVal RecordID As Double = 0, Optional ByVal UserID As String = "")
        ' UserID is not forwarded: the base Load is given RecordID and Nothing.
        MyBase.Load(RecordID, Nothing)
    End Sub

    ''' <summary>
    ''' Declared without Overloads, this shadows the base GetRecords by name. A CustomList variable
    ''' therefore sees only this signature, while a call through an MYOB_Table reference still runs
    ''' the base version.
    ''' </summary>
    Public Function GetRecords(Optional ByVal ListType As ListTypes = ListTypes.All, _
                                Optional ByVal ListNumber As String = "1", _
                                    Optional ByVal strCriteria As String = "", _
                                    Optional ByVal MakeSafe As Boolean = True) As ADODB.Recordset
        ' A matched list type replaces any strCriteria the caller passed. ListTypes.All and any
        ' unlisted value leave the caller's text in place, so that text must begin with AND or OR
        ' to follow the IN test.
        Select Case ListType
            Case ListTypes.Customer
                strCriteria = " AND CustomListType = 'Customer' "
            Case ListTypes.Item
                strCriteria = " AND CustomListType = 'Item' "
            Case ListTypes.Suppliers
                strCriteria = " AND CustomListType = 'Supplier' "
            Case ListTypes.Employees
                strCriteria = " AND CustomListType = 'Employee' "
            Case ListTypes.Personal
                strCriteria = " AND CustomListType = 'Personal' "
        End Select
        ' ListNumber goes into IN (...) unchanged, so "1,3" selects lists 1 and 3. For ListType
        ' Item and ListNumber "2" the WHERE reads CustomListNumber IN (2) AND CustomListType =
        ' 'Item', and rows come back sorted by CustomListText.
        Return DatabaseFunctions.GetMYOBRecordset("SELECT * " & _
                                                            "FROM " & _INPUT_TABLE & " " & _
                                                            "WHERE " & _
                                                                "CustomListNumber IN (" & ListNumber & ") " & strCriteria & " " & _
                                                            "ORDER BY CustomListText;", 0)

    End Function

End Class
End Namespace
