' Defines the journal-line record used to read general journal lines from the MYOB source tables.
' GeneralJournal is an abstract base that binds the input table, record ID field and output table
' to ML_MYOB_Table, and gives it a GeneralJournalLine object. Subclasses supply getJournals, which
' turns GEParams into a list of lines. GeneralJournalLine stores each field as text and cleans
' money values when they are read. Its getQuery builds a SELECT that joins each line to its
' journal header and its account, and GetRecords runs that query.
Namespace Tables.CYMELIA

Public MustInherit Class GeneralJournal : Inherits ML_MYOB_Table
    Public Sub New(Optional sInputTable As String = "MYOB.GeneralJournalLines", Optional sRecordID As String = "GeneralJournalLineID", Optional sOutputTable As String = "Myob.Import_General_Journals")
        ' The line object passed to the base is always built with the default table and ID names,
        ' whatever arguments the caller gives this constructor.
        MyBase.New(sInputTable, sRecordID, sOutputTable, New GeneralJournalLine("MYOB.GeneralJournalLines", "GeneralJournalLineID", "Myob.Import_General_Journals"))
    End Sub

#Region "Abstract Methods"

    ''' <summary>
    ''' Each subclass decides how GEParams selects and fills the lines.
    ''' </summary>
    Public MustOverride Function getJournals(oParams As GEParams) As List(Of GeneralJournalLine)

#End Region
End Class

Public Class GeneralJournalLine : Inherits MYOB_Table
    Private _JournalNumber As String
    Private _JournalDate As String
    Private _Memo As String
    Private _GSTReporting As String
    Private _Inclusive As String
    Private _AccountNumber As String
    Private _DebitExTaxAmount As String
    Private _DebitIncTaxAmount As String
    Private _CreditExTaxAmount As String
    Private _CreditIncTaxAmount As String
    Private _Job As String
    Private _TaxCode As String
    Private _NonGSTLCTAmount As String
    Private _GSTAmount As String
    Private _LCTAmount As String
    Private _ImportDutyAmount As String
    Private _CurrencyCode As String
    Private _ExchangeRate As String
    Private _AllocationMemo As String
    Private _Category As String

    Public Property JournalNumber As String
        Get
            Return _JournalNumber
        End Get
        Set(value As String)
            _JournalNumber = value
        End Set
    End Property
    Public Property JournalDate As String
        Get
            Return _JournalDate
        End Get
        Set(value As String)
            _JournalDate = value
        End Set
    End Property
    Public Property Memo As String
        Get
            Return _Memo
        End Get
        Set(value As String)
            _Memo = value
        End Set
    End Property
    Public Property GSTReporting As String
        Get
            ' An unset value reads as "Y", while an explicit empty string is returned unchanged.
            If IsNothing(_GSTReporting) Then Return "Y"
            Return _GSTReporting
        End Get
        Set(value As String)
            _GSTReporting = value
        End Set
    End Property
    Public Property Inclusive As String
        Get
            Return _Inclusive
        End Get
        Set(value As String)
            _Inclusive = value
        End Set
    End Property
    Public Property AccountNumber As String
        Get
            ' Hyphens are removed on every read, so a stored "1-1100" comes back as "11100".
            ' Reading while the field is unset throws.
            Return _AccountNumber.Replace("-", "")
        End Get
        Set(value As String)
            _AccountNumber = value
        End Set
    End Property
    Public Property DebitExTaxAmount As String
        Get
            Try
                ' Val reads only the leading numeric part, which is why commas must be removed
                ' first. For example, "$1,234.50" becomes "1234.50", Val turns it into 1234.5, and
                ' that is returned as text. Without the comma removal, Val would stop at the comma
                ' and give 1. If the field is unset, Replace throws and the getter returns "".
                Return Val(_DebitExTaxAmount.Replace("$", "").Replace(",", ""))
            Catch ex As Exception
                Return ""
            End Try
        End Get
        Set(value As String)
            ' The setter strips only "$". Commas stay stored until the value is read.
            _DebitExTaxAmount = value.Replace("$", "")
        End Set
    End Property
    Public Property DebitIncTaxAmount As String
        Get
            Try
                ' If the field is unset, Replace throws and the inner handler returns 0, unlike
                ' DebitExTaxAmount, which returns "".
                Try
                    Return Val(_DebitIncTaxAmount.Replace("$", "").Replace(",", ""))
                Catch ex As Exception
                    Return 0
                End Try
            Catch ex As Exception
                Return ""
            End Try
        End Get
        Set(value As String)
            _DebitIncTaxAmount = value.Replace("$", "")
        End Set
    End Property
    Public Property CreditExTaxAmount As String
        Get

            Try
                ' Same parsing as DebitIncTaxAmount: a failure returns 0.
                Try
                    Return Val(_CreditExTaxAmount.Replace("$", "").Replace(",", ""))
                Catch ex As Exception
                    Return 0
                End Try
            Catch ex As Exception
                Return ""
            End Try
        End Get
        Set(value As String)
            _CreditExTaxAmount = value.Replace("$", "")
        End Set
    End Property
    Public Property CreditIncTaxAmount As String
        Get
            Try
                ' If the field is unset, the getter returns 0.
                Return Val(_CreditIncTaxAmount.Replace("$", "").Replace(",", ""))
            Catch ex As Exception
                Return 0
            End Try
        End Get
        Set(value As String)
            _CreditIncTaxAmount = value.Replace("$", "")
        End Set
    End Property
    Public Property Job As String
        Get
            Return _Job
        End Get
        Set(value As String)
            _Job = value
        End Set
    End Property
    Public Property TaxCode As String
        Get
            Return _TaxCode
        End Get
        Set(value As String)
            _TaxCode = value
        End Set
    End Property
    Public Property NonGSTLCTAmount As String
        Get

            Try
                ' The tax amounts below are not passed through Val. Only "$" is removed, so commas
                ' and any other text pass through, and an unset field reads as "".
                Return _NonGSTLCTAmount.Replace("$", "")
            Catch ex As Exception
                Return ""
            End Try
        End Get
        Set(value As String)
            _NonGSTLCTAmount = value.Replace("$", "")
        End Set
    End Property
    Public Property GSTAmount As String
        Get

            Try
                Return _GSTAmount.Replace("$", "")
            Catch ex As Exception
                Return ""
            End Try
        End Get
        Set(value As String)
            _GSTAmount = value.Replace("$", "")
        End Set
    End Property
    Public Property LCTAmount As String
        Get
            Try
                Return _LCTAmount.Replace("$", "")
            Catch ex As Exception
                Return ""
            End Try
        End Get
        Set(value As String)
            _LCTAmount = value.Replace("$", "")
        End Set
    End Property
    Public Property ImportDutyAmount As String
        Get

            Try
                Return _ImportDutyAmount.Replace("$", "")
            Catch ex As Exception
                Return ""
            End Try
        End Get
        Set(value As String)
            _ImportDutyAmount = value.Replace("$", "")
        End Set
    End Property
    Public Property CurrencyCode As String
        Get

            Return _CurrencyCode
        End Get
        Set(value As String)
            _CurrencyCode = value
        End Set
    End Property
    Public Property ExchangeRate As String
        Get
            Return _ExchangeRate
        End Get
        Set(value As String)
            _ExchangeRate = value
        End Set
    End Property
    Public Property AllocationMemo As String
        Get
            Return _AllocationMemo
        End Get
        Set(value As String)
            _AllocationMemo = value
        End Set
    End Property
    Public Property Category As String
        Get
            Return _Category
        End Get
        Set(value As String)
            _Category = value
        End Set
    End Property


    ''' <summary>
    ''' Passes Nothing as the fourth base argument, where GeneralJournal passes a line object.
    ''' </summary>
    Public Sub New(Optional sInputTable As String = "MYOB.GeneralJournalLines", Optional sRecordID As String = "GeneralJournalLineID", Optional sOutputTable As String = "Myob.Import_General_Journals")
        MyBase.New(sInputTable, sRecordID, sOutputTable, Nothing)
    End Sub
    Public Overrides Function GetWriteFields() As String()
        ' Each of the 20 names matches a property of this class, in the order the properties are
        ' declared.
        Return "JournalNumber|JournalDate|Memo|GSTReporting|Inclusive|AccountNumber|DebitExTaxAmount|DebitIncTaxAmount|CreditExTaxAmount|CreditIncTaxAmount|Job|TaxCode|NonGSTLCTAmount|GSTAmount|LCTAmount|ImportDutyAmount|CurrencyCode|ExchangeRate|AllocationMemo|Category".Split("|"c)
    End Function

    Public Overrides Function GetRecords(Optional ByVal strCriteria As String = "", Optional Ordering As String = "", Optional MakeSafe As Boolean = True) As ADODB.Recordset
        ' The arguments are passed on to getQuery. Empty values run the default query: no criteria,
        ' ordered by the record ID.
        Return Common.DatabaseFunctions.GetMYOBRecordset(getQuery(strCriteria, Ordering, MakeSafe), 0)
    End Function
    Public Overrides Function getQuery(Optional strCriteria As String = "", Optional Ordering As String = "", Optional MakeSafe As Boolean = True) As String
        Try

            If Ordering = "" Then Ordering = "ORDER BY " & SafeName(_INDEX_FIELD)
            ' strCriteria is inserted as-is after the joins, so it must be empty or a full clause
            ' starting with WHERE. Ordering likewise needs its own ORDER BY keyword. With both
            ' empty, the query ends in "ORDER BY" plus the safe form of the index field. The
            ' account number comes from MYOB.Accounts through AccountID.
            getQuery = "SELECT GJL.*, GJ.*, A.AccountNumber FROM " & _INPUT_TABLE & " AS GJL JOIN MYOB.GeneralJournals AS GJ ON GJL.GeneralJournalID = GJ.GeneralJournalID  JOIN MYOB.Accounts AS A ON GJL.AccountID = A.AccountID " & strCriteria & " " & Ordering & ";"
        Catch ex As Exception
            ' Any failure while building the string yields an empty query instead of an exception.
            Return ""
        End Try
    End Function
End Class
End Namespace
