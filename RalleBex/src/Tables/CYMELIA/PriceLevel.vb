' Models one price level row, with the constructor naming MYOB.PriceLevels as both input and
' output, keyed on PriceLevelID. GetRecords reads rows from the input table in index order.
Imports RalleBex.Common


Namespace Tables.CYMELIA
Public Class PriceLevel
    Inherits MYOB_Table

#Region "Properties Initialisation"
    Private _PriceLevelID As String
    Private _Description As String
    Private _ImportedPriceLevel As String
    Private _ImportSalesTaxCalcMethod As String

#End Region

#Region "Public Table Fields"
    Public Property PriceLevelID() As String
        Get
            Return _PriceLevelID
        End Get
        Set(ByVal value As String)
            _PriceLevelID = value
        End Set
    End Property
    Public Property Description() As String
        Get
            Return _Description
        End Get
        Set(ByVal value As String)
            _Description = value
        End Set
    End Property

    Public Property IsInactive() As String
        Get
            Return _ImportedPriceLevel
        End Get
        Set(ByVal value As String)
            _ImportedPriceLevel = value
        End Set
    End Property
    Public Property ImportSalesTaxCalcMethod() As String
        Get
            Return _ImportSalesTaxCalcMethod
        End Get
        Set(ByVal value As String)
            _ImportSalesTaxCalcMethod = value
        End Set
    End Property
#End Region

    Public Sub New()
        MyBase.New("MYOB.PriceLevels", "PriceLevelID", "MYOB.PriceLevels")
    End Sub

    Public Overrides Function GetRecords(Optional ByVal strCriteria As String = "", Optional ByVal Ordering As String = "", Optional ByVal MakeSafe As Boolean = True) As ADODB.Recordset
        ' The index field is placed between the base class's _FIELD_HEADER_START and
        ' _FIELD_HEADER_END strings, unlike CostCentre, which uses SafeName. A caller's Ordering
        ' must contain its own ORDER BY.
        If Ordering = "" Then Ordering = "ORDER BY " & _FIELD_HEADER_START & _INDEX_FIELD & _FIELD_HEADER_END
        ' strCriteria must carry its own WHERE. With both arguments empty, the statement selects
        ' every row of the input table in index order.
        Return RalleBex.Common.DatabaseFunctions.GetMYOBRecordset("SELECT * FROM " & _INPUT_TABLE & " " & _
                    strCriteria & " " & Ordering & ";", 0)
    End Function

End Class
End Namespace
