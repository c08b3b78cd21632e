' Holds one spend-money line as fields behind read/write properties. It names MoneySpent as its
' parent through getParent, and it gives no fields to write through GetWriteFields.
Namespace Tables.CYMELIA

    Public Class MoneySpentLine
        Inherits MYOB_Table

        ''' <summary>
        ''' The ID fields are Integers, so any left unset read as 0 rather than Nothing.
        ''' </summary>
        Protected _MoneySpentLineID As Integer
        Protected _MoneySpentID As Integer
        Protected _LineNumber As String
        Protected _AccountID As Integer
        ''' <summary>
        ''' Both amounts are kept as String, so no number check or rounding happens here; the text
        ''' passes through as given.
        ''' </summary>
        Protected _TaxExclusiveAmount As String
        Protected _TaxInclusiveAmount As String
        Protected _JobID As Integer
        Protected _TaxCodeID As Integer
        Protected _IsMultipleJob As String
        Protected _LineMemo As String

        Public Property MoneySpentLineID() As Integer
            Get
                Return _MoneySpentLineID
            End Get
            Set(ByVal Value As Integer)
                _MoneySpentLineID = Value
            End Set
        End Property

        Public Property MoneySpentID() As Integer
            Get
                Return _MoneySpentID
            End Get
            Set(ByVal Value As Integer)
                _MoneySpentID = Value
            End Set
        End Property

        Public Property LineNumber() As String
            Get
                Return _LineNumber
            End Get
            Set(ByVal Value As String)
                _LineNumber = Value
            End Set
        End Property

        Public Property AccountID() As Integer
            Get
                Return _AccountID
            End Get
            Set(ByVal Value As Integer)
                _AccountID = Value
            End Set
        End Property

        Public Property TaxExclusiveAmount() As String
            Get
                Return _TaxExclusiveAmount
            End Get
            Set(ByVal Value As String)
                _TaxExclusiveAmount = Value
            End Set
        End Property

        Public Property TaxInclusiveAmount() As String
            Get
                Return _TaxInclusiveAmount
            End Get
            Set(ByVal Value As String)
                _TaxInclusiveAmount = Value
            End Set
        End Property

        Public Property JobID() As Integer
            Get
                Return _JobID
            End Get
            Set(ByVal Value As Integer)
                _JobID = Value
            End Set
        End Property

        Public Property TaxCodeID() As Integer
            Get
                Return _TaxCodeID
            End Get
            Set(ByVal Value As Integer)
                _TaxCodeID = Value
            End Set
        End Property

        Public Property IsMultipleJob() As String
            Get
                Return _IsMultipleJob
            End Get
            Set(ByVal Value As String)
                _IsMultipleJob = Value
            End Set
        End Property

        Public Property LineMemo() As String
            Get
                Return _LineMemo
            End Get
            Set(ByVal Value As String)
                _LineMemo = Value
            End Set
        End Property

        ''' <summary>
        ''' The record ID field given to the base is MoneySpentID, the header's key, not
        ''' MoneySpentLineID, so rows of this table are keyed by the header they belong to. The
        ''' output table is the same one MoneySpent writes to.
        ''' </summary>
        Sub New()
            MyBase.New("MYOB.MoneySpentLines", "MoneySpentID", "Myob.Import_Spend_Money")
        End Sub

        Public Overrides Function GetWriteFields() As String()
            ' Splitting an empty string gives an array with one element, an empty string, not an
            ' empty array, so callers that loop over it still see one blank field name.
            Return "".Split("|")
        End Function

        Public Overrides Function getParent() As ML_MYOB_Table
            ' Each call builds a new MoneySpent, so no parent state is shared between calls or
            ' kept on this line.
            Return New MoneySpent
        End Function
    End Class

End Namespace
