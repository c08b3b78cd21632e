' Reads general journal headers from MYOB.GeneralJournals and builds journal line objects through
' the companion GeneralJournalLine query. GetRecords gets its SQL from getQuery, so both use the
' same default ordering by the index field. getJournals does not query this table. It runs the
' line class's query, which joins each line to its header and account, and binds every returned
' row into a new line object.
Imports System.Windows.Forms
Imports RalleBex.Common.DatabaseFunctions

Namespace Tables.CYMELIA_19 

Public Class GeneralJournal
    Inherits CYMELIA.GeneralJournal

    Sub New()
        MyBase.New("MYOB.GeneralJournals", "GeneralJournalNumber", "Myob.Import_General_Journals")

    End Sub

    Public Overrides Function GetRecords(Optional ByVal strCriteria As String = "", Optional ByVal Ordering As String = "", Optional ByVal MakeSafe As Boolean = True) As ADODB.Recordset
        ' The criteria and ordering are passed on to getQuery; an empty ordering reads in
        ' GeneralJournalNumber order.
        Return GetMYOBRecordset(getQuery(strCriteria, Ordering, MakeSafe), Common._CONST.TYPE.ForwardOnly)

    End Function

    Public Overrides Function getQuery(Optional ByVal strCriteria As String = "", Optional ByVal Ordering As String = "", Optional ByVal MakeSafe As Boolean = True) As String
        Try
            ' The criteria string is placed raw between the table name and the ordering, so it
            ' must be empty or start with its own WHERE clause. For example, with criteria "WHERE
            ' GeneralJournalNumber = 'X'" and no ordering, the query is the SELECT, then that
            ' clause, then ORDER BY and the SafeName form of the index field.
            If Ordering = "" Then Ordering = "ORDER BY " & SafeName(_INDEX_FIELD)
            getQuery = "SELECT * FROM MYOB.GeneralJournals " & strCriteria & " " & Ordering & ";"
        Catch ex As Exception
            ' On any exception the query becomes an empty string, and GetRecords passes that on
            ' unchanged.
            getQuery = ""
        End Try
    End Function

    ''' <summary>
    ''' The journal lines matching the criteria, each bound from its row.
    ''' </summary>
    Public Overrides Function getJournals(oParams As GEParams) As List(Of CYMELIA.GeneralJournalLine)
        Try
            Dim oLines As New List(Of CYMELIA.GeneralJournalLine)
            ' The parameters' criteria and ordering go into the line query. An empty ordering
            ' there falls back to the line index, GeneralJournalLineID.
            Dim rs As ADODB.Recordset = GetMYOBRecordset(New GeneralJournalLine().getQuery(oParams.getSQLCriteria, oParams.Ordering), Common._CONST.TYPE.ForwardOnly)
            Do While Not rs.EOF
                Dim oLine As New GeneralJournalLine
                oLine.Bind(rs)
                oLines.Add(oLine)
                ' Without MoveNext the forward-only loop would never reach EOF.
                rs.MoveNext()
            Loop
            Return oLines
        Catch ex As Exception
            ' Any failure, even partway through the rows, gives Nothing instead of a partial list.
            Return Nothing
        End Try
    End Function

End Class

End Namespace
