Imports ADODB
Imports MySql
Imports MySql.Data
Imports MySql.Data.MySqlClient

Namespace Tables
Public Class clsMYSQL_NET
    Inherits clsDatabase
    'This interfaces with a mysql database using the Mysql.NET data library

    'same as the base class, ought to genericize
    Protected MysqlConnectionParams As GEMysqlParams
    ''' <summary>
    ''' Each getDataTable call replaces this adapter with a new one, so this first instance is not
    ''' used by the code below.
    ''' </summary>
    Private myAdapter As New MySqlDataAdapter

    ''' <summary>
    ''' Casts the generic parameters to GEMysqlParams and keeps them so Reconnect can reuse them
    ''' later; a failed cast or open is rethrown by the outer Catch.
    ''' </summary>
    Public Overrides Function NewConnect(ConnectionParams As GEParams) As Boolean
        Try
            MysqlConnectionParams = CType(ConnectionParams, GEMysqlParams)
            With MysqlConnectionParams
                Dim bRetVal As Boolean = False
                _Connection_V2 = New MySql.Data.MySqlClient.MySqlConnection
                ' A newly created connection reports Closed (0), so this branch always runs and
                ' opens a connection built from the stored connection string.
                If CType(_Connection_V2.State, ConnectionState) < 1 Then
                    Try
                        _Connection_V2 = New MySql.Data.MySqlClient.MySqlConnection(.ConnectionString)
                        _Connection_V2.Open()
                    Catch ex As Exception
                        bRetVal = False
                        _IsConnected = False
                        ' The outer Catch wraps this exception again, so the caller's message
                        ' carries both the outer and the inner text.
                        Throw New Exception("Can't connect to mysql server" & vbCrLf & ex.Message, ex)
                    End Try
                End If

                Try
                    If _Connection_V2.State = ConnectionState.Open Then
                        bRetVal = True
                        _IsConnected = True
                    Else
                        bRetVal = False
                        _IsConnected = False
                        ' The empty Catch below swallows this exception, so a connection that did
                        ' not reach Open yields False rather than an exception.
                        Throw New Exception("Failed to connect to db " & Err.Description)
                    End If
                Catch ex As Exception
                End Try
                Return bRetVal
            End With
        Catch ex As Exception
            _IsConnected = False
            Throw New Exception("Unhandled error connecting to mysql server" & vbCrLf & ex.Message, ex)
        End Try
    End Function

    Public Overrides Function Reconnect() As Boolean
        ' Reuses the parameters from the last NewConnect; callers check that they are not Nothing
        ' before calling this.
        Return NewConnect(MysqlConnectionParams)
    End Function

    Public Overrides Function getDataTable(strSQL As String, Optional Params As String = "") As DataTable
        If strSQL = "" Then Return Nothing
        Try
            If _Connection_V2 Is Nothing Then
                _LogErrors.AddGenericError(Nothing, "clsMYSQL_NET", "GetDataTable", ErrorSeverity.MajorError, "There was no connection set (2)")
                Return Nothing
            End If
            ' Reconnects only when the connection is Closed and parameters are known; a connection
            ' in any other state is used as it is.
            If _Connection_V2.State = ConnectionState.Closed And Not IsNothing(MysqlConnectionParams) Then
                If Not Reconnect() Then
                    _LogErrors.AddGenericError(Nothing, "clsMYSQL_NET", "GetDataTable", ErrorSeverity.MajorError, "Connection was closed and couldn't reconnect")
                    Return Nothing
                End If
            End If

            ' cmd and myData are not declared in this method, so each call overwrites the values
            ' left by the previous one.
            cmd = New MySqlCommand
            myData = New DataTable
            myAdapter = New MySqlDataAdapter
            cmd.CommandText = strSQL
            cmd.Connection = _Connection_V2
            myAdapter.SelectCommand = cmd
            myAdapter.Fill(myData)

            Return myData

        Catch ex As Exception
            ' Fill and command errors are rethrown with a prefix; only an empty query or a missing
            ' or unrecoverable connection returns Nothing.
            Throw New Exception("Can't get DataTable" & vbCrLf & ex.Message, ex)
        End Try
    End Function
    Public Overrides Function GetRecordset(strSQL As String, Optional sParams As String = "") As Recordset
        If strSQL = "" Then Return Nothing
        'hacky, mysql can't give us a recordset, I think
        Dim dt As DataTable = getDataTable(strSQL)
        ' MySQL results arrive as a DataTable, so the ADODB recordset is built from that table and
        ' inherits its Nothing cases.
        Return ConvertToRecordset(dt)
    End Function

    ''' <summary>
    ''' Returns False only when there is no connection or a reconnect fails; errors raised by the
    ''' statement itself are rethrown, and bolUpdateduplicates is not used.
    ''' </summary>
    Public Overrides Function ExecuteSQL(strSQL As String, Optional bolUpdateduplicates As Boolean = False) As Boolean
        Try

            If _Connection_V2 Is Nothing Then
                _LogErrors.AddGenericError(Nothing, "clsMYSQL_NET", "ExecuteSQL", ErrorSeverity.MinorError, "Call to ExecuteSQL but there was no connection set. Aborted.")
                Return False
            End If
            If _Connection_V2.State = ConnectionState.Closed And Not IsNothing(MysqlConnectionParams) Then
                If Not Reconnect() Then
                    _LogErrors.AddGenericError(Nothing, "clsMYSQL_NET", "ExecuteSQL", ErrorSeverity.MajorError, "Connection was closed and couldn't reconnect")
                    Return False
                End If
            End If

            Dim cmd As New MySqlCommand
            cmd.CommandText = strSQL
            cmd.Connection = _Connection_V2
            cmd.ExecuteNonQuery()
            Return True

        Catch ex As Exception
            Throw New Exception("Can't execute SQL on mysql server" & vbCrLf & ex.Message, ex)
        End Try
    End Function
    Public Overrides Function GetFieldValue(sTable As String, sSearchField As String, sReturnField As String, sSearchValue As String) As String
        Try
            '-- create the search sql
            Dim strSQL As String
            ' Only the search value is escaped; the table and field names are joined into the SQL
            ' exactly as they were passed in.
            If sSearchValue IsNot Nothing Then sSearchValue = MySqlHelper.EscapeString(sSearchValue)
            strSQL = "SELECT " & sReturnField & " FROM " & sTable & "  WHERE " & sSearchField & "  = '" & sSearchValue & "'"

            Dim dt As DataTable = getDataTable(strSQL)
            If IsNothing(dt) Then Return ""
            ' Exactly one matching row is required, so two rows with the same search value give ""
            ' just as zero rows do.
            If dt.Rows.Count <> 1 Then Return ""
            Return dt.Rows(0).Item(sReturnField)
        Catch
            ' Any failure, including a DBNull value that cannot convert to String or an exception
            ' from getDataTable, ends here as "".
            Return ""
        End Try
    End Function
End Class
End Namespace
