Imports ADODB

Namespace Tables.CYMELIA
    Public Class Activities

        Inherits MYOB_Table

        ''' <summary>
        ''' Every field holds its value as a String, including the flags (IsInactive, IsHourly,
        ''' IsChargeable) and the rate (ActivityRate), so any conversion to numbers or booleans
        ''' happens outside this class. The fields are Protected, so a subclass can read or change
        ''' them without going through the properties.
        ''' </summary>
        Protected _ActivityID As String
        Protected _IsInactive As String
        Protected _ActivityName As String
        Protected _ActivityNumber As String
        Protected _IncomeAccountID As String
        Protected _IsHourly As String
        Protected _IsChargeable As String
        Protected _BillingRateUsedID As String
        ''' <summary>
        ''' GetWriteFields lists Description rather than ActivityDescription, but both properties
        ''' read this one field, so the same text is reached under either name.
        ''' </summary>
        Protected _ActivityDescription As String
        ''' <summary>
        ''' GetWriteFields lists UseDescriptionOnSale, which reads this field, so a value set
        ''' through UseDescription is also what that name returns.
        ''' </summary>
        Protected _UseDescription As String
        Protected _ActivityRate As String
        Protected _TaxCodeID As String
        Protected _SellUnitMeasure As String
        Protected _ChangeControl As String

        ''' <summary>
        ''' ActivityID matches the index field passed to the base constructor. It is also the first
        ''' name in the write list, so the same property serves as the key on both read and write.
        ''' </summary>
        Public Property ActivityID As String
            Get
                Return _ActivityID
            End Get
            Set(value As String)
                _ActivityID = value
            End Set
        End Property

        Public Property IsInactive As String
            Get
                Return _IsInactive
            End Get
            Set(value As String)
                _IsInactive = value
            End Set
        End Property

        Public Property ActivityName As String
            Get
                Return _ActivityName
            End Get
            Set(value As String)
                _ActivityName = value
            End Set
        End Property

        Public Property ActivityNumber As String
            Get
                Return _ActivityNumber
            End Get
            Set(value As String)
                _ActivityNumber = value
            End Set
        End Property

        ''' <summary>
        ''' IncomeAccountID is not in the write list. The write list uses IncomeAccount, which has
        ''' its own field, so a value set only here does not appear under any name in that list.
        ''' </summary>
        Public Property IncomeAccountID As String
            Get
                Return _IncomeAccountID
            End Get
            Set(value As String)
                _IncomeAccountID = value
            End Set
        End Property

        Public Property IsHourly As String
            Get
                Return _IsHourly
            End Get
            Set(value As String)
                _IsHourly = value
            End Set
        End Property

        Public Property IsChargeable As String
            Get
                Return _IsChargeable
            End Get
            Set(value As String)
                _IsChargeable = value
            End Set
        End Property

        Public Property BillingRateUsedID As String
            Get
                Return _BillingRateUsedID
            End Get
            Set(value As String)
                _BillingRateUsedID = value
            End Set
        End Property

        Public Property ActivityDescription As String
            Get
                Return _ActivityDescription
            End Get
            Set(value As String)
                _ActivityDescription = value
            End Set
        End Property

        Public Property UseDescription As String
            Get
                Return _UseDescription
            End Get
            Set(value As String)
                _UseDescription = value
            End Set
        End Property

        Public Property ActivityRate As String
            Get
                Return _ActivityRate
            End Get
            Set(value As String)
                _ActivityRate = value
            End Set
        End Property

        ''' <summary>
        ''' TaxCodeID is not in the write list either. The write list carries TaxCodeWhenSold, which
        ''' is stored separately, so copy the value across if it needs to be written.
        ''' </summary>
        Public Property TaxCodeID As String
            Get
                Return _TaxCodeID
            End Get
            Set(value As String)
                _TaxCodeID = value
            End Set
        End Property

        Public Property SellUnitMeasure As String
            Get
                Return _SellUnitMeasure
            End Get
            Set(value As String)
                _SellUnitMeasure = value
            End Set
        End Property

        ''' <summary>
        ''' ChangeControl is not among the names that GetWriteFields returns.
        ''' </summary>
        Public Property ChangeControl As String
            Get
                Return _ChangeControl
            End Get
            Set(value As String)
                _ChangeControl = value
            End Set
        End Property

        ''' <summary>
        ''' Description and ActivityDescription share one backing field, so setting either changes
        ''' both.
        ''' </summary>
        Public Property Description As String
            Get
                Return _ActivityDescription
            End Get
            Set(value As String)
                _ActivityDescription = value
            End Set
        End Property

        ''' <summary>
        ''' UseDescriptionOnSale and UseDescription share one backing field.
        ''' </summary>
        Public Property UseDescriptionOnSale As String
            Get
                Return _UseDescription
            End Get
            Set(value As String)
                _UseDescription = value
            End Set
        End Property

        ''' <summary>
        ''' Unlike the Protected fields above, these backing fields are Private, so a subclass can
        ''' reach them only through their properties.
        ''' </summary>
        Private _NonHourly As String
        ''' <summary>
        ''' NonHourly, NonChargeable and the properties below have their own backing fields. They
        ''' are not kept in step with IsHourly, IsChargeable, IncomeAccountID, TaxCodeID,
        ''' SellUnitMeasure or IsInactive.
        ''' </summary>
        Public Property NonHourly As String
            Get
                Return _NonHourly
            End Get
            Set(value As String)
                _NonHourly = value
            End Set
        End Property

        Private _NonChargeable As String
        Public Property NonChargeable As String
            Get
                Return _NonChargeable
            End Get
            Set(value As String)
                _NonChargeable = value
            End Set
        End Property

        Private _UseRate As String
        Public Property UseRate As String
            Get
                Return _UseRate
            End Get
            Set(value As String)
                _UseRate = value
            End Set
        End Property

        Private _IncomeAccount As String
        Public Property IncomeAccount As String
            Get
                Return _IncomeAccount
            End Get
            Set(value As String)
                _IncomeAccount = value
            End Set
        End Property

        Private _TaxCodeWhenSold As String
        Public Property TaxCodeWhenSold As String
            Get
                Return _TaxCodeWhenSold
            End Get
            Set(value As String)
                _TaxCodeWhenSold = value
            End Set
        End Property

        Private _UnitOfMeasure As String
        Public Property UnitOfMeasure As String
            Get
                Return _UnitOfMeasure
            End Get
            Set(value As String)
                _UnitOfMeasure = value
            End Set
        End Property

        Private _InactiveActivity As String
        Public Property InactiveActivity As String
            Get
                Return _InactiveActivity
            End Get
            Set(value As String)
                _InactiveActivity = value
            End Set
        End Property


        Public Sub New()
            ' Records are read from MYOB.Activities keyed on ActivityID and written to
            ' MYOB.Import_Activities.
            MyBase.New("MYOB.Activities", "ActivityID", "MYOB.Import_Activities")
        End Sub

        ''' <summary>
        ''' The pipe-separated string holds twelve names, so Split gives an array of twelve. For
        ''' example, element 0 is "ActivityID" and element 11 is "InactiveActivity". Keeping a name
        ''' here requires a property of that exact name, and both ActivityDescription and
        ''' UseDescription are reached through their alias names.
        ''' </summary>
        Public Overrides Function GetWriteFields() As String()
            Try
                'The Activities_Import table has a long list of compulsory fields in the instant
                'The system cannot be sure they all exist, so we only write back the key fields.
                Return "ActivityID|ActivityName|Description|UseDescriptionOnSale|NonHourly|NonChargeable|UseRate|ActivityRate|IncomeAccount|TaxCodeWhenSold|UnitOfMeasure|InactiveActivity".Split("|")
            Catch ex As Exception
                ' Any exception raised while building the list is caught here, and Nothing is
                ' returned in place of the array. A caller therefore gets no field list rather
                ' than an error, and must check for Nothing before looping over the result.
                Return Nothing
            End Try
        End Function

        ''' <summary>
        ''' UserID is accepted but not passed to the base Load.
        ''' </summary>
        Public Overloads Sub Load(Optional ByVal RecordID As Double = 0, Optional ByVal UserID As String = "")
            ' Only RecordID reaches the base Load, and it is passed unchanged as a Double. A call
            ' to Load() with no arguments passes 0.
            MyBase.Load(RecordID)
        End Sub

        ''' <summary>
        ''' The query selects every column of every row with no WHERE clause. The table name and the
        ''' order field both come from the base class and are wrapped by SafeName before being
        ''' joined into the SQL text.
        ''' </summary>
        Public Function GetRecords() As Recordset
            ' Rows are returned ordered by the index field given to the constructor.
            Dim SQL As String = "SELECT * FROM " & SafeName(_INPUT_TABLE) & " ORDER BY " & SafeName(_INDEX_FIELD) & ";"
            ' GetRecordset from the base class runs the SQL text and hands back an ADODB
            ' Recordset. Any empty table or error handling is done there, not here.
            Return GetRecordset(SQL)
        End Function

    End Class
End Namespace
