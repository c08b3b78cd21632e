' Holds one row of MYOB.Activities as text properties, giving MYOB_Table ActivityID as the index
' and MYOB.Import_Activities as the output table. The properties fall into two sets: those
' matching the table's columns, and export-named ones listed by GetWriteFields. Description and
' UseDescriptionOnSale share backing fields with ActivityDescription and UseDescription. The other
' export-named properties keep their own fields, apart from their column counterparts.
Namespace Tables.MYOB
Public Class Activities
    Inherits MYOB_Table

    'Activities Fields

    Protected _ActivityID As String
    Protected _IsInactive As String
    Protected _ActivityName As String
    Protected _ActivityNumber As String
    Protected _IncomeAccountID As String
    Protected _IsHourly As String
    Protected _IsChargeable As String
    Protected _BillingRateUsedID As String
    Protected _ActivityDescription As String
    Protected _UseDescription As String
    Protected _ActivityRate As String
    Protected _TaxCodeID As String
    Protected _SellUnitMeasure As String
    Protected _ChangeControl As String

    ''' <summary>
    ''' Each column property only reads and writes its backing field as a String, with no conversion
    ''' or check, flags and rate included.
    ''' </summary>
    Public Property ActivityID() As String
        Get
            Return _ActivityID
        End Get
        Set(ByVal Value As String)
            _ActivityID = Value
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

    Public Property ActivityName() As String
        Get
            Return _ActivityName
        End Get
        Set(ByVal Value As String)
            _ActivityName = Value
        End Set
    End Property

    Public Property ActivityNumber() As String
        Get
            Return _ActivityNumber
        End Get
        Set(ByVal Value As String)
            _ActivityNumber = Value
        End Set
    End Property

    Public Property IncomeAccountID() As String
        Get
            Return _IncomeAccountID
        End Get
        Set(ByVal Value As String)
            _IncomeAccountID = Value
        End Set
    End Property

    Public Property IsHourly() As String
        Get
            Return _IsHourly
        End Get
        Set(ByVal Value As String)
            _IsHourly = Value
        End Set
    End Property

    Public Property IsChargeable() As String
        Get
            Return _IsChargeable
        End Get
        Set(ByVal Value As String)
            _IsChargeable = Value
        End Set
    End Property

    Public Property BillingRateUsedID() As String
        Get
            Return _BillingRateUsedID
        End Get
        Set(ByVal Value As String)
            _BillingRateUsedID = Value
        End Set
    End Property

    Public Property ActivityDescription() As String
        Get
            Return _ActivityDescription
        End Get
        Set(ByVal Value As String)
            _ActivityDescription = Value
        End Set
    End Property

    Public Property UseDescription() As String
        Get
            Return _UseDescription
        End Get
        Set(ByVal Value As String)
            _UseDescription = Value
        End Set
    End Property

    Public Property ActivityRate() As String
        Get
            Return _ActivityRate
        End Get
        Set(ByVal Value As String)
            _ActivityRate = Value
        End Set
    End Property

    Public Property TaxCodeID() As String
        Get
            Return _TaxCodeID
        End Get
        Set(ByVal Value As String)
            _TaxCodeID = Value
        End Set
    End Property

    Public Property SellUnitMeasure() As String
        Get
            Return _SellUnitMeasure
        End Get
        Set(ByVal Value As String)
            _SellUnitMeasure = Value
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

    'END #Activities Fields#


    'Writable Fields

    Public Property Description() As String
        Get
            ' Alias for ActivityDescription: both read and write _ActivityDescription, so setting
            ' either changes the other.
            Return _ActivityDescription
        End Get
        Set(ByVal Value As String)
            _ActivityDescription = Value
        End Set
    End Property

    Public Property UseDescriptionOnSale() As String
        Get
            ' Alias for UseDescription over the shared _UseDescription field.
            Return _UseDescription
        End Get
        Set(ByVal Value As String)
            _UseDescription = Value
        End Set
    End Property

    ''' <summary>
    ''' Kept apart from _IsHourly, so setting NonHourly leaves IsHourly unchanged, and the reverse
    ''' also holds.
    ''' </summary>
    Private _NonHourly As String

    Public Property NonHourly() As String
        Get
            Return _NonHourly
        End Get
        Set(ByVal Value As String)
            _NonHourly = Value
        End Set
    End Property

    ''' <summary>
    ''' Likewise independent of _IsChargeable.
    ''' </summary>
    Private _NonChargeable As String

    Public Property NonChargeable() As String
        Get
            Return _NonChargeable
        End Get
        Set(ByVal Value As String)
            _NonChargeable = Value
        End Set
    End Property

    ''' <summary>
    ''' UseRate has no column counterpart among the fields above; ActivityRate holds the rate and is
    ''' listed for writing unchanged.
    ''' </summary>
    Private _UseRate As String

    Public Property UseRate As String
        Get
            Return _UseRate
        End Get
        Set(ByVal value As String)
            _UseRate = value
        End Set
    End Property


    ''' <summary>
    ''' Separate from _IncomeAccountID; this class does not link the two.
    ''' </summary>
    Private _IncomeAccount As String

    Public Property IncomeAccount() As String
        Get
            Return _IncomeAccount
        End Get
        Set(ByVal Value As String)
            _IncomeAccount = Value
        End Set
    End Property

    ''' <summary>
    ''' Separate from _TaxCodeID.
    ''' </summary>
    Private _TaxCodeWhenSold As String

    Public Property TaxCodeWhenSold() As String
        Get
            Return _TaxCodeWhenSold
        End Get
        Set(ByVal Value As String)
            _TaxCodeWhenSold = Value
        End Set
    End Property

    ''' <summary>
    ''' Separate from _SellUnitMeasure.
    ''' </summary>
    Private _UnitOfMeasure As String

    Public Property UnitOfMeasure() As String
        Get
            Return _UnitOfMeasure
        End Get
        Set(ByVal Value As String)
            _UnitOfMeasure = Value
        End Set
    End Property

    ''' <summary>
    ''' Separate from _IsInactive.
    ''' </summary>
    Private _InactiveActivity As String

    Public Property InactiveActivity() As String
        Get
            Return _InactiveActivity
        End Get
        Set(ByVal Value As String)
            _InactiveActivity = Value
        End Set
    End Property

    Public Sub New()

        ' Table names given to the base: input MYOB.Activities, index field ActivityID, output
        ' MYOB.Import_Activities.
        MyBase.New("MYOB.Activities", "ActivityID", "MYOB.Import_Activities")

    End Sub

    ''' <summary>
    ''' Each of the 12 names returned matches a property of this class, in the order written.
    ''' ActivityID, ActivityName and ActivityRate are column properties reused for output, and the
    ''' rest are the export-named ones.
    ''' </summary>
    Public Overrides Function GetWriteFields() As String()
        Try
            Return "ActivityID|ActivityName|Description|UseDescriptionOnSale|NonHourly|NonChargeable|UseRate|ActivityRate|IncomeAccount|TaxCodeWhenSold|UnitOfMeasure|InactiveActivity".Split("|")
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' UserID is ignored; only RecordID is passed to the base Load.
    ''' </summary>
    Public Sub Load(Optional ByVal RecordID As Double = 0, Optional ByVal UserID As String = "")
        MyBase.Load(RecordID)
    End Sub

    Public Function GetRecords() As ADODB.Recordset
        Dim SQL As String

        ' Reads every input-table row ordered by the index field, with both names passed through
        ' SafeName.
        SQL = "SELECT * FROM " & SafeName(_INPUT_TABLE) & " ORDER BY " & SafeName(_INDEX_FIELD) & ";"

        Return GetRecordset(SQL)
    End Function


End Class'Activities
End Namespace
