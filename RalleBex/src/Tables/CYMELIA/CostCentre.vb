' Wraps one cost centre row as string properties and reads rows through the MYOB_Table base. The
' constructor passes the table and key names to the base class, Load defers to the base loader,
' and GetRecords builds its SELECT from the stored input table and index field.
Imports RalleBex.Common

Namespace Tables.CYMELIA
Public Class CostCentre
    Inherits MYOB_Table

#Region "Data Variables"
    ''' <summary>
    ''' All five values are held as strings, IsInactive included, and are Protected so subclasses
    ''' can set them directly.
    ''' </summary>
    Protected _CostCentreID As String
    Protected _CostCentresName As String
    Protected _CostCentresIdentification As String
    Protected _CostCentresDescription As String
    Protected _IsInactive As String

#End Region

    Public Property CostCentreID() As String
        Get
            Return _CostCentreID
        End Get
        Set(ByVal Value As String)
            _CostCentreID = Value
        End Set
    End Property
    Public Property CostCentresName() As String
        Get
            Return _CostCentresName
        End Get
        Set(ByVal Value As String)
            _CostCentresName = Value
        End Set
    End Property

    Public Property CostCentresIdentification() As String
        Get
            Return _CostCentresIdentification
        End Get
        Set(ByVal Value As String)
            _CostCentresIdentification = Value
        End Set
    End Property

    Public Property CostCentresDescription() As String
        Get
            Return _CostCentresDescription
        End Get
        Set(ByVal Value As String)
            _CostCentresDescription = Value
        End Set
    End Property

    Public Property IsInactive() As String
        Get
            Return _IsInactive
        End Get
        Set(ByVal Value As String)
            _IsInactive = Value
        End Set
    End Property


    ''' <summary>
    ''' By default the same table is both read and written, keyed on CostCentreID, and other names
    ''' can be passed for a different source or target.
    ''' </summary>
    Public Sub New(Optional ByVal sInputTable As String = "MYOB.CostCentres", _
                     Optional ByVal sRecordID As String = "CostCentreID", _
                    Optional ByVal sOutputTable As String = "MYOB.CostCentres")
        MyBase.New(sInputTable, sRecordID, sOutputTable)
    End Sub

    Public Overloads Sub Load(Optional ByVal RecordID As Double = 0, Optional ByVal UserID As String = "")
        ' The base Load always receives Nothing as its second argument, whatever UserID holds.
        MyBase.Load(RecordID, Nothing)
    End Sub

    Public Overrides Function GetRecords(Optional ByVal strCriteria As String = "", Optional ByVal Ordering As String = "", Optional ByVal MakeSafe As Boolean = True) As ADODB.Recordset

        Dim strSQL As String
        Dim strTables As String

        strTables = _INPUT_TABLE
        ' This query returns the rows of the input table that meet the criteria, ordered as
        ' requested or else by the index field passed through SafeName. As in the base class,
        ' strCriteria carries its own WHERE and Ordering its own ORDER BY.
        If Ordering = "" Then Ordering = "ORDER BY " & SafeName(_INDEX_FIELD)
        ' With strCriteria "WHERE IsInactive = 'N'" and no ordering, the text is SELECT * FROM,
        ' then the input table, then that WHERE clause, then ORDER BY and the SafeName form of the
        ' index field, then a semicolon. MakeSafe plays no part in it.
        strSQL = "SELECT * FROM " & _INPUT_TABLE & " " & strCriteria & " " & Ordering & ";"
        Return GetRecordset(strSQL, "")

    End Function

End Class
End Namespace
