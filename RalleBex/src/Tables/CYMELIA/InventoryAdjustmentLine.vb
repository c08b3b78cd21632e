' Holds one inventory adjustment line as plain fields behind read/write properties, with no logic
' of its own. The constructor hands the base the table and key names it reads from and writes to,
' so loading and saving are left to MYOB_Table.
Namespace Tables.CYMELIA

''' <summary>
''' The fields are Protected rather than Private, so subclasses can set them directly without going
''' through the properties.
''' </summary>
Public Class InventoryAdjustmentLine
    Inherits MYOB_Table

    Protected _JournalNumber As String
    ''' <summary>
    ''' Date is a value type, so an adjustment date that was never set reads as the minimum Date,
    ''' not as Nothing.
    ''' </summary>
    Protected _AdjustmentDate As Date
    Protected _Memo As String
    Protected _ItemNumber As String
    Protected _Location As String
    ''' <summary>
    ''' Quantity, UnitCost and Amount are separate Doubles that start at 0; nothing here derives
    ''' Amount from the other two, so each must be set on its own.
    ''' </summary>
    Protected _Quantity As Double
    Protected _UnitCost As Double
    Protected _Amount As Double
    Protected _Account As String
    Protected _Job As String
    Protected _AllocationMemo As String
    Protected _Category As String

    Public Property JournalNumber() As String
        Get
            Return _JournalNumber
        End Get
        Set(ByVal Value As String)
            _JournalNumber = Value
        End Set
    End Property
    Public Property AdjustmentDate() As Date
        Get
            Return _AdjustmentDate
        End Get
        Set(ByVal Value As Date)
            _AdjustmentDate = Value
        End Set
    End Property

    Public Property Memo() As String
        Get
            Return _Memo
        End Get
        Set(ByVal Value As String)
            _Memo = Value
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
    Public Property Location() As String
        Get
            Return _Location
        End Get
        Set(ByVal Value As String)
            _Location = Value
        End Set
    End Property
    Public Property Quantity() As Double
        Get
            Return _Quantity
        End Get
        Set(ByVal Value As Double)
            _Quantity = Value
        End Set
    End Property
    Public Property UnitCost() As Double
        Get
            Return _UnitCost
        End Get
        Set(ByVal Value As Double)
            _UnitCost = Value
        End Set
    End Property
    Public Property Amount() As Double
        Get
            Return _Amount
        End Get
        Set(ByVal Value As Double)
            _Amount = Value
        End Set
    End Property
    Public Property Account() As String
        Get
            Return _Account
        End Get
        Set(ByVal Value As String)
            _Account = Value
        End Set
    End Property
    Public Property Job() As String
        Get
            Return _Job
        End Get
        Set(ByVal Value As String)
            _Job = Value
        End Set
    End Property
    Public Property AllocationMemo() As String
        Get
            Return _AllocationMemo
        End Get
        Set(ByVal Value As String)
            _AllocationMemo = Value
        End Set
    End Property
    Public Property Category() As String
        Get
            Return _Category
        End Get
        Set(ByVal Value As String)
            _Category = Value
        End Set
    End Property

    ''' <summary>
    ''' The defaults use the same input table and key as InventoryAdjustment, so header and line
    ''' read the same rows. Unlike the header, it passes no line object to the base.
    ''' </summary>
    Sub New(Optional sInputTable As String = "MYOB.InventoryAdjustments",
            Optional sRecordID As String = "InventoryAdjustmentID",
            Optional sOutputTable As String = "Myob.Import_Inventory_Adjustments")
        MyBase.New(sInputTable, sRecordID, sOutputTable)
    End Sub

End Class

End Namespace
