' Models one item price row and reads prices joined to their item numbers. GetRecords and
' GetPricingLevels both wrap the price table in a UNION that tags rows at the default level with
' IsNotDefault '0' and all others with '1'. Ordering by ItemID then IsNotDefault therefore puts
' each item's default-level price first. GetRecords fixes the default at 'PLF', GetPricingLevels
' takes it as an argument, and GetPricingLevelNames lists the levels themselves.
Imports RalleBex.Common


Namespace Tables.CYMELIA
Public Class ItemPrice
    Inherits MYOB_Table

#Region "Properties Initialisation"
    ''' <summary>
    ''' Prices, quantities and flags are all kept as strings, with no conversion or formatting in
    ''' this class.
    ''' </summary>
    Private _ItemPriceID As String
    Private _ItemID As String
    Private _QuantityBreak As String
    Private _QuantityBreakAmount As String
    Private _PriceLevel As String
    Private _PriceLevelNameID As String
    Private _SellingPrice As String
    Private _PriceIsInclusive As String
    Private _ChangeControl As String

#End Region

#Region "Public Table Fields"
    Public Property ItemPriceID() As String
        Get
            Return _ItemPriceID
        End Get
        Set(ByVal Value As String)
            _ItemPriceID = Value
        End Set
    End Property

    Public Property ItemID() As String
        Get
            Return _ItemID
        End Get
        Set(ByVal Value As String)
            _ItemID = Value
        End Set
    End Property

    Public Property QuantityBreak() As String
        Get
            Return _QuantityBreak
        End Get
        Set(ByVal Value As String)
            _QuantityBreak = Value
        End Set
    End Property

    Public Property QuantityBreakAmount() As String
        Get
            Return _QuantityBreakAmount
        End Get
        Set(ByVal Value As String)
            _QuantityBreakAmount = Value
        End Set
    End Property

    Public Property PriceLevel() As String
        Get
            Return _PriceLevel
        End Get
        Set(ByVal Value As String)
            _PriceLevel = Value
        End Set
    End Property

    Public Property PriceLevelNameID() As String
        Get
            Return _PriceLevelNameID
        End Get
        Set(ByVal Value As String)
            _PriceLevelNameID = Value
        End Set
    End Property

    Public Property SellingPrice() As String
        Get
            Return _SellingPrice
        End Get
        Set(ByVal Value As String)
            _SellingPrice = Value
        End Set
    End Property

    Public Property PriceIsInclusive() As String
        Get
            Return _PriceIsInclusive
        End Get
        Set(ByVal Value As String)
            _PriceIsInclusive = Value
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
        ' Reads MYOB.ItemPrices keyed on ItemPriceID but names MYOB.IMPORT_Items as the output
        ' table.
        MyBase.New("MYOB.ItemPrices", "ItemPriceID", "MYOB.IMPORT_Items")
    End Sub

    Public Overloads Sub Load(Optional ByVal RecordID As Double = 0, Optional ByVal UserID As String = "")
        MyBase.Load(RecordID, Nothing)
    End Sub

    Public Overrides Function GetRecords(Optional ByVal strCriteria As String = "", Optional ByVal Ordering As String = "", Optional ByVal MakeSafe As Boolean = True) As ADODB.Recordset
        ' The default ordering carries its own leading space and closing semicolon. A
        ' caller-supplied Ordering must therefore bring both the ORDER BY and any terminator.
        If Ordering = "" Then Ordering = " ORDER BY ItemID, IsNotDefault, " & _INDEX_FIELD & ";"
        ' The LEFT JOIN keeps prices whose ItemID has no match in MYOB.Items, and leaves
        ' ItemNumber null for them.
        Dim strSubSelect As String = "(SELECT Pricing.*, Items.ItemNumber, '0' AS IsNotDefault " & _
                "FROM " & _INPUT_TABLE & " AS Pricing LEFT JOIN MYOB.Items AS Items ON Pricing.ItemID = Items.ItemID " & _
                "WHERE PriceLevelNameID = 'PLF' " & _
                "UNION " & _
                "SELECT Pricing.*, Items.ItemNumber, '1' AS IsNotDefault " & _
                "FROM " & _INPUT_TABLE & " AS Pricing LEFT JOIN MYOB.Items AS Items ON Pricing.ItemID = Items.ItemID " & _
                "WHERE PriceLevelNameID <> 'PLF') "
        ' strCriteria sits between the derived table alias and the ordering, so it must be a full
        ' WHERE clause naming columns of the derived table, IsNotDefault included.
        Return RalleBex.Common.DatabaseFunctions.GetMYOBRecordset("SELECT Pricing.*, ItemNumber " & _
                    "FROM " & strSubSelect & " AS Pricing " & _
                    strCriteria & " " & Ordering, 0)
    End Function

    Public Overridable Function GetPricingLevels(ByVal sDefaultPricingLevel As String, _
                                                    ByVal strCriteria As String, _
                                                    Optional ByVal Ordering As String = "") As ADODB.Recordset
        Try
            If Ordering = "" Then Ordering = " ORDER BY ItemID, IsNotDefault, " & _INDEX_FIELD & ";"
            Dim strSubSelect As String
            Dim strSQL As String
            ' For example, "PLB" marks PLB rows '0' and every other level '1'. With "PLA" the
            ' union is skipped and every row gets '0', so the order falls back to ItemID and then
            ' the index field.
            If sDefaultPricingLevel <> "PLA" Then 'Default Pricing Level
                strSubSelect = "(SELECT Pricing.*, Items.ItemNumber, '0' AS IsNotDefault " & _
                        "FROM " & _INPUT_TABLE & " AS Pricing LEFT JOIN MYOB.Items AS Items ON Pricing.ItemID = Items.ItemID " & _
                        "WHERE PriceLevelNameID = '" & Replace(sDefaultPricingLevel, "'", "''") & "' " & _
                        "UNION " & _
                        "SELECT Pricing.*, Items.ItemNumber, '1' AS IsNotDefault " & _
                        "FROM " & _INPUT_TABLE & " AS Pricing LEFT JOIN MYOB.Items AS Items ON Pricing.ItemID = Items.ItemID " & _
                        "WHERE PriceLevelNameID <> '" & Replace(sDefaultPricingLevel, "'", "''") & "') "
                strSQL = "SELECT Pricing.*, ItemNumber " & _
                                "FROM " & strSubSelect & " AS Pricing " & _
                                strCriteria & " " & Ordering
            Else
                ' Here strCriteria applies to the joined tables directly, so its column references
                ' use the Pricing and Items aliases rather than the derived table.
                strSQL = "SELECT Pricing.*, Items.ItemNumber, '0' AS IsNotDefault " & _
                         "FROM " & _INPUT_TABLE & " AS Pricing LEFT JOIN MYOB.Items AS Items ON Pricing.ItemID = Items.ItemID " & _
                         strCriteria & " " & Ordering
            End If

            Dim rsPricing As ADODB.Recordset = RalleBex.Common.DatabaseFunctions.GetMYOBRecordset(strSQL, 0)
            ' A Nothing recordset is logged together with the SQL text and still returned, so
            ' callers must test for Nothing either way.
            If rsPricing Is Nothing Then
                __LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Pricing Error, can't get list (" & strSQL & ")")
            End If

            Return rsPricing

        Catch ex As Exception
            ' Any exception is logged as a minor error and turned into a Nothing result rather
            ' than rethrown.
            __LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Unhandled Error")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Reads every row of MYOB.PriceLevels ordered by PriceLevelID, whatever tables this instance
    ''' was built with.
    ''' </summary>
    Public Overridable Function GetPricingLevelNames() As ADODB.Recordset
        Return RalleBex.Common.DatabaseFunctions.GetMYOBRecordset("SELECT * " & _
                    "FROM MYOB.PriceLevels ORDER BY PriceLevelID;", 0)
    End Function

End Class
End Namespace
