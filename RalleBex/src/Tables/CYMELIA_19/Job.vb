' Reads jobs from a configurable input table, by default MYOB.Jobs indexed by JobNumber, and turns
' the rows into Job objects. getJobs takes criteria and ordering from its parameter object, runs
' them through GetRecords forward-only and binds each row into a new Job. getQuery builds the same
' SELECT but, unlike GetRecords, adds no default ordering.
Imports System.Windows.Forms
Imports RalleBex.Common.DatabaseFunctions

Namespace Tables.CYMELIA_19
Public Class Job
    Inherits CYMELIA.Job

    Sub New(Optional sInputTable As String = "MYOB.Jobs", Optional sIndexField As String = "JobNumber", Optional sOutputTable As String = "Myob.Import_Jobs")
        MyBase.New(sInputTable, sIndexField, sOutputTable)
    End Sub

    Public Overrides Function GetRecords(Optional ByVal strCriteria As String = "", Optional ByVal Ordering As String = "", Optional ByVal MakeSafe As Boolean = True) As ADODB.Recordset

        ' The default ordering wraps the index field in _FIELD_HEADER_START and _FIELD_HEADER_END
        ' rather than using SafeName. With the defaults, this gives ORDER BY and JobNumber between
        ' those two markers.
        If Ordering = "" Then Ordering = "ORDER BY " & _FIELD_HEADER_START & _INDEX_FIELD & _FIELD_HEADER_END
        ' The SQL is built here rather than through getQuery, so a change to getQuery does not
        ' change this method.
        GetRecords = GetMYOBRecordset("SELECT * FROM " & _INPUT_TABLE & " " & strCriteria & " " & Ordering & ";", Common._CONST.TYPE.ForwardOnly)

    End Function

    Public Overrides Function getQuery(Optional ByVal strCriteria As String = "", Optional ByVal Ordering As String = "", Optional ByVal MakeSafe As Boolean = True) As String

        ' An empty ordering leaves the query unordered, and the criteria must carry their own
        ' WHERE.
        getQuery = "SELECT * FROM " & _INPUT_TABLE & " " & strCriteria & " " & Ordering & ";"

    End Function

    Public Overrides Function getJobs(oJobParams As GEJobParams) As List(Of CYMELIA.Job)
        Try
            Dim rsJob As ADODB.Recordset = GetRecords(oJobParams.getSQLCriteria, oJobParams.Ordering)
            Dim listJobs As New List(Of CYMELIA.Job)
            While rsJob.EOF = False
                ' Each row object is built with the fixed default table names, not this
                ' instance's, whatever tables this Job was constructed with.
                Dim oJob As New Job("MYOB.Jobs", "JobNumber", "Myob.Import_Jobs")
                oJob.Bind(rsJob)

                listJobs.Add(oJob)
                rsJob.MoveNext()
            End While
            Return listJobs
        Catch ex As Exception
            ' Any failure returns Nothing rather than the jobs read so far.
            Return Nothing
        End Try
    End Function

End Class
End Namespace
