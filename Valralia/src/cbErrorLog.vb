Imports RalleBex
Imports RalleBex.Tables

''' <summary>
''' The run log table: StoreLog writes one row per log entry of a sync pass, into the shop's MySQL
''' database or the separate log database set in the logging options.
''' </summary>
Public Class cbErrorLog : Inherits MYSQL_Table

    Public Property id As String
    Public Property dtTimestamp As String
    Public Property Severity As String
    Public Property ModuleName As String
    Public Property FunctionName As String
    Public Property IDNumber As String
    Public Property ErrorNumber As String
    Public Property Message As String
    Public Property Explanation As String

    Public Sub New(strINPUT_TABLE As String, strINDEX_FIELD As String, strOUTPUT_TABLE As String)
        MyBase.New(strINPUT_TABLE, strINDEX_FIELD, strOUTPUT_TABLE)
    End Sub

    ''' <summary>
    ''' Each entry is stored as a new row. Returns False when any row fails to store; the rest are
    ''' still written.
    ''' </summary>
    Public Function StoreLog(LogEntries As ErrorLogEntry()) As Boolean
        Dim bStored As Boolean = True
        For Each eEntry As ErrorLogEntry In LogEntries
            id = ""
            dtTimestamp = clCommon.MYSQLDateTime(eEntry.dtTimestamp)
            Severity = CInt(eEntry.Severity)
            ModuleName = eEntry.ModuleName
            FunctionName = eEntry.FunctionName
            IDNumber = eEntry.IDNumber
            ErrorNumber = eEntry.ErrorNumber
            Message = eEntry.Message
            Explanation = eEntry.Explanation
            If Not Store() Then bStored = False
        Next
        Return bStored
    End Function

End Class
