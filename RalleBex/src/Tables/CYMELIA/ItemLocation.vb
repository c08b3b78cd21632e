' Gives per-location stock rows for items, with the location's quantities and the item's number.
' GetRecords joins each location row to its item so a caller gets both the location figures and
' the item-wide totals in one recordset. Load forwards only the record ID to the base, and the
' constructor uses the same table for input and output.
Imports RalleBex.Common

Namespace Tables.CYMELIA

    Public Class ItemLocation
        Inherits MYOB_Table

        Private _ItemLocationID As String
        Private _ItemID As String
        Private _LocationID As String
        Private _QuantityOnHand As Double
        ''' <summary>
        ''' SellOnOrder and PurchaseOnOrder are stored as Double but exposed as String, so each get
        ''' turns the number into text and each set parses text back into a number; a non-numeric
        ''' string fails at that conversion.
        ''' </summary>
        Private _SellOnOrder As Double
        Private _PurchaseOnOrder As Double
        Private _ItemNumber As String

        Public Property ItemLocationID() As String
            Get
                Return _ItemLocationID
            End Get
            Set(ByVal Value As String)
                _ItemLocationID = Value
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
        Public Property LocationID() As String
            Get
                Return _LocationID
            End Get
            Set(ByVal Value As String)
                _LocationID = Value
            End Set
        End Property
        Public Property QuantityOnHand() As Double
            Get
                Return _QuantityOnHand
            End Get
            Set(ByVal Value As Double)
                _QuantityOnHand = Value
            End Set
        End Property
        Public Property SellOnOrder() As String
            Get
                Return _SellOnOrder
            End Get
            Set(ByVal value As String)
                _SellOnOrder = value
            End Set
        End Property
        Public Property PurchaseOnOrder() As String
            Get
                Return _PurchaseOnOrder
            End Get
            Set(ByVal value As String)
                _PurchaseOnOrder = value
            End Set
        End Property
        Public Property ItemNumber() As String
            Get
                Return _ItemNumber
            End Get
            Set(ByVal Value As String)
                _ItemNumber = Value
            End Set
        End Property


        Sub New()
            MyBase.New("MYOB.ItemLocations", "ItemLocationID", "MYOB.ItemLocations")
        End Sub

        ''' <summary>
        ''' UserID is accepted but not passed on; only RecordID reaches the base Load.
        ''' </summary>
        Public Overloads Sub Load(Optional ByVal RecordID As Double = 0, Optional ByVal UserID As String = "")
            MyBase.Load(RecordID)
        End Sub

        Public Function GetRecords(Optional ByVal Criteria As String = "") As ADODB.Recordset

            Dim strSQL As String

            ' The LEFT JOIN keeps locations whose ItemID has no match in MYOB.Items, and those
            ' rows get nulls in the item columns. The item's totals are aliased so they don't
            ' clash with the location's own QuantityOnHand from Loc.*. Criteria goes in after the
            ' join and must start with WHERE.
            strSQL = "SELECT Loc.*, Items.ItemNumber, Items.ValueOnHand AS TotalValueOnHand, Items.QuantityOnHand AS TotalQuantityOnHand " & _
                     "FROM " & _INPUT_TABLE & " AS Loc " & _
                     "LEFT JOIN MYOB.Items AS Items ON Loc.ItemID = Items.ItemID " & _
                     Criteria & _
                     " ORDER BY " & _INDEX_FIELD & ";"

            GetRecords = DatabaseFunctions.GetMYOBRecordset(strSQL, 0)

        End Function


    End Class

End Namespace
