' Describes one general journal line. The constructor names the lines table, its
' GeneralJournalLineID index and the import target; private String fields hold the line's values;
' GetWriteFields gives the column names in a fixed order. getQuery joins each line to its journal
' header and to MYOB.Accounts, so one row carries the line, its header and the account number.
' GetRecords runs that query forward-only, and getParent returns the header class.
Imports System.Windows.Forms
Imports RalleBex.Common.DatabaseFunctions

Namespace Tables.CYMELIA_19 

Public Class GeneralJournalLine
    Inherits CYMELIA.GeneralJournalLine

    Sub New()
        MyBase.New("MYOB.GeneralJournalLines", "GeneralJournalLineID", "Myob.Import_General_Journals")

    End Sub


#Region "Fields"

    ''' <summary>
    ''' Every value is held as a String, including the dates, amounts and exchange rate.
    ''' </summary>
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

#End Region


    Public Overrides Function GetWriteFields() As String()
        ' These twenty names match the private fields without their underscore, in declaration
        ' order. Splitting on the single pipe character returns them in exactly this order, so a
        ' new column must be added in its place here.
        Dim sRet As String = "JournalNumber|JournalDate|Memo|GSTReporting|Inclusive|AccountNumber|DebitExTaxAmount|DebitIncTaxAmount|CreditExTaxAmount|CreditIncTaxAmount|Job|TaxCode|NonGSTLCTAmount|GSTAmount|LCTAmount|ImportDutyAmount|CurrencyCode|ExchangeRate|AllocationMemo|Category"
        Return sRet.Split(CType("|", Char))
    End Function
    Public Overrides Function GetRecords(Optional ByVal strCriteria As String = "", Optional ByVal Ordering As String = "", Optional ByVal MakeSafe As Boolean = True) As ADODB.Recordset

        ' The criteria and ordering are passed on to getQuery; an empty ordering reads in index order.
        Return GetMYOBRecordset(getQuery(strCriteria, Ordering, MakeSafe), Common._CONST.TYPE.ForwardOnly)
    End Function

    Public Overrides Function getQuery(Optional ByVal strCriteria As String = "", Optional ByVal Ordering As String = "", Optional ByVal MakeSafe As Boolean = True) As String
        Try
            If Ordering = "" Then Ordering = "ORDER BY " & SafeName(_INDEX_FIELD)
            ' The criteria come after the second JOIN, so they must begin with WHERE. Both GJL.*
            ' and GJ.* are selected and both tables carry GeneralJournalID, so criteria on shared
            ' names should use the GJL, GJ or A alias. A.AccountNumber is added so each line
            ' carries its account number without a separate lookup.
            getQuery = "SELECT GJL.*, GJ.*, A.AccountNumber FROM " & _INPUT_TABLE & " AS GJL JOIN MYOB.GeneralJournals AS GJ ON GJL.GeneralJournalID = GJ.GeneralJournalID " & _
                       " JOIN MYOB.Accounts AS A ON GJL.AccountID = A.AccountID " & _
                       strCriteria & " " & Ordering & ";"
        Catch ex As Exception
            ' Any exception while building the string returns an empty query.
            getQuery = ""
        End Try
    End Function

    ''' <summary>
    ''' Links the line class back to its header table by returning a fresh GeneralJournal.
    ''' </summary>
    Public Overrides Function getParent() As CYMELIA.ML_MYOB_Table
        Return New GeneralJournal
    End Function

End Class

End Namespace
