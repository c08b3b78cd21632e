' Maps general journal data to and from database tables through two linked table classes.
' GeneralJournalLine holds one line's fields and normalises amount text, and GeneralJournal is the
' header table it names as its parent. Each class passes its table name, key field and the shared
' "Myob.Import_General_Journals" name to its base constructor. GetRecords builds the SELECT that
' runs through GetMYOBRecordset. The header is built with a fresh line instance, and the line's
' getParent returns a fresh header, so the two are paired both ways.
Imports ADODB
Imports RalleBex.Common.DatabaseFunctions

Namespace Tables.MYOB
Public Class GeneralJournalLine
    Inherits MYOB_Table

    ''' <summary>
    ''' Backing fields keep amounts as text with "$" already stripped by the setters, and the
    ''' getters finish the cleanup.
    ''' </summary>
    Private _GSTReporting As String
    Private _AccountNumber As String
    Private _DebitExTaxAmount As String
    Private _DebitIncTaxAmount As String
    Private _CreditExTaxAmount As String
    Private _CreditIncTaxAmount As String
    Private _NonGSTLCTAmount As String
    Private _GSTAmount As String
    Private _LCTAmount As String
    Private _ImportDutyAmount As String

    Property JournalNumber As String
    Property JournalDate As String
    Property Memo As String
    Property GSTReporting As String
        Get
            ' An unset GSTReporting reads as "Y", so a line written without it still supplies a
            ' value.
            If IsNothing(_GSTReporting) Then
                Return "Y"
            Else
                Return _GSTReporting
            End If
        End Get
        Set(value As String)
            _GSTReporting = value
        End Set
    End Property
    Property Inclusive As String
    Property AccountNumber As String
        Get
            ' Hyphens are removed on read, not on write, so the raw form is kept: "1-1100" is
            ' stored and "11100" is returned.
            Return _AccountNumber.Replace("-", "")
        End Get
        Set(ByVal value As String)
            _AccountNumber = value
        End Set
    End Property
    Property DebitExTaxAmount As String
        Get
            Try
                ' Commas are removed before Val because Val stops at the first character it can't
                ' parse. "$1,234.50" is stored as "1,234.50", read as "1234.50", and Val yields
                ' 1234.5, returned as the text "1234.5"; with the comma left in, Val would yield
                ' 1. If the field was never set, Replace throws and this getter returns "".
                Return Val(_DebitExTaxAmount.Replace("$", "").Replace(",", ""))
            Catch ex As Exception
                Return ""
            End Try
        End Get
        Set(value As String)
            ' The setter strips only "$", so commas stay in the stored text until it is read.
            _DebitExTaxAmount = value.Replace("$", "")
        End Set
    End Property
    Property DebitIncTaxAmount As String
        Get
            Try
                Try
                    ' Parsing is the same as DebitExTaxAmount, but an unset field returns 0, which
                    ' reads back as "0" rather than "".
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
    Property CreditExTaxAmount As String
        Get
            Try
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
    Property CreditIncTaxAmount As String
        Get
            Try
                Return Val(_CreditIncTaxAmount.Replace("$", "").Replace(",", ""))
            Catch ex As Exception
                Return 0
            End Try
        End Get
        Set(value As String)
            _CreditIncTaxAmount = value.Replace("$", "")
        End Set
    End Property
    Property Job As String
    Property TaxCode As String
    Property NonGSTLCTAmount As String
        Get
            Try
                ' Unlike the debit and credit amounts, this text is returned as stored, with "$"
                ' removed but commas kept and no numeric parsing. An unset field gives "".
                Return _NonGSTLCTAmount.Replace("$", "")
            Catch ex As Exception
                Return ""
            End Try
        End Get
        Set(value As String)
            _NonGSTLCTAmount = value.Replace("$", "")
        End Set
    End Property
    Property GSTAmount As String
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
    Property LCTAmount As String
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
    Property ImportDutyAmount As String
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
    Property CurrencyCode As String
    Property ExchangeRate As String
    Property AllocationMemo As String
    Property Category As String

    Public Sub New()
        ' The first argument is the table and the second is the key field used by the default
        ' ordering.
        MyBase.New("MYOB.GeneralJournalLines", "GeneralJournalLineID", "Myob.Import_General_Journals")
    End Sub

    Public Overrides Function GetWriteFields() As String()
        ' The names match the properties above, and splitting the one string on "|" gives 20
        ' entries.
        Return ("JournalNumber|JournalDate|Memo|GSTReporting|Inclusive|AccountNumber|DebitExTaxAmount|DebitIncTaxAmount|CreditExTaxAmount|CreditIncTaxAmount|Job|TaxCode|NonGSTLCTAmount|GSTAmount|LCTAmount|ImportDutyAmount|CurrencyCode|ExchangeRate|AllocationMemo|Category").Split("|")
    End Function
    Public Overrides Function GetRecords(Optional ByVal strCriteria As String = "", Optional Ordering As String = "", Optional ByVal MakeSafe As Boolean = True) As Recordset
        ' The default ordering wraps the key field in the base class's header delimiters, so it
        ' sorts on GeneralJournalLineID.
        If Ordering = "" Then Ordering = "ORDER BY " & _FIELD_HEADER_START & _INDEX_FIELD & _FIELD_HEADER_END
        ' Each line row is joined to its journal header by GeneralJournalID and to its account by
        ' AccountID, so the header fields and AccountNumber come back with the line. strCriteria
        ' is placed after the joins and before Ordering, so it must be a clause valid there, such
        ' as a WHERE.
        Return GetMYOBRecordset("SELECT GJL.*, GJ.*, A.AccountNumber FROM " & _INPUT_TABLE & " AS GJL " &
                                "JOIN MYOB.GeneralJournals AS GJ ON GJL.GeneralJournalID = GJ.GeneralJournalID " &
                                " JOIN MYOB.Accounts AS A ON GJL.AccountID = A.AccountID " & strCriteria & " " & Ordering & ";", 0)
    End Function

    Public Overrides Function getParent() As ML_MYOB_Table
        ' Returns a new, empty header object rather than the header of any particular line.
        Return New GeneralJournal()
    End Function
End Class
Public Class GeneralJournal
    Inherits ML_MYOB_Table

    Public Sub New()
        ' The header is keyed on GeneralJournalNumber and given a line instance as its child
        ' table.
        MyBase.New("MYOB.GeneralJournals", "GeneralJournalNumber", "Myob.Import_General_Journals", New GeneralJournalLine)
    End Sub

    Public Overrides Function GetRecords(Optional ByVal strCriteria As String = "", Optional Ordering As String = "", Optional ByVal MakeSafe As Boolean = True) As Recordset
        If Ordering = "" Then Ordering = "ORDER BY " & _FIELD_HEADER_START & _INDEX_FIELD & _FIELD_HEADER_END
        ' Unlike the line query, this reads the header table alone, with no joins.
        Return GetMYOBRecordset("SELECT * FROM MYOB.GeneralJournals " & strCriteria & " " & Ordering & ";", 0)
    End Function

End Class
End Namespace
