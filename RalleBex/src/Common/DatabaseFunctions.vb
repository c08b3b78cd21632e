Imports ADODB
Imports System.Data.Odbc
Imports System.Reflection
Imports RalleBex.DataAccess
Imports RalleBex.Tables
Imports System.ComponentModel

Namespace Common
Module DatabaseFunctions

    ''' <summary>
    ''' Connection used by ExecuteMSSQLSQL, GetMSSQLFieldValue and GetMSSQLRecordset. It must be
    ''' assigned before those are called: the two Get functions throw when it is Nothing, and
    ''' ExecuteMSSQLSQL raises a NullReferenceException.
    ''' </summary>
    Public conMSSQLDatabaseConnection As clsMSSQLDatabase
    ''' <summary>
    ''' Older MySQL wrapper. ExecuteMYSQLSQL uses it only when conMYSQLDB_V2Connection is Nothing.
    ''' GetMySQLRecordset checks it first, so when both are set, reads go here and writes go to the
    ''' V2 connection.
    ''' </summary>
    Public conMYSQLDatabaseConnection As clsDatabase
    ''' <summary>
    ''' ADODB connection for the MYOB-named routines. When it is set, ExecuteMYOBSQL,
    ''' ExecuteMultiLineMYOBSQL and GetMYOBRecordset choose it ahead of conMYOBODBCConnection, even
    ''' if both are assigned.
    ''' </summary>
    Public conMYOBDatabaseConnection As ADODB.Connection
    ''' <summary>
    ''' ODBC connection used by the MYOB-named routines only when conMYOBDatabaseConnection is
    ''' Nothing. GetMYOBDataRecords uses it unconditionally.
    ''' </summary>
    Public conMYOBODBCConnection As OdbcConnection
    Public conAccessConnection As clsAccessDatabase
    ''' <summary>
    ''' When set, ExecuteMYSQLSQL and GetMySQLDataTable use this connection. GetMySQLDataTable has
    ''' no other working path, so it returns Nothing when this is unset.
    ''' </summary>
    Public conMYSQLDB_V2Connection As clsMYSQL_NET
    ''' <summary>
    ''' Default number of wait passes in GetMYOBRecordset when the caller passes 0. Each pass sleeps
    ''' about one second, so 25 gives roughly 25 seconds before the background query is abandoned.
    ''' </summary>
    Public iTIMEOUT As Integer = 25
    ''' <summary>
    ''' Shared helper instance. The field-lookup functions pass search values through its
    ''' AccessText, and ConvertDataTableToRecordset formats date values through its MYSQLDateTime.
    ''' </summary>
    Public clPrisaVel As New PrisaVel.clsPrisaVel(True)
    ''' <summary>
    ''' Shared logger. Every failure path in this module reports through AddGenericError, passing
    ''' the module name and the current method name from reflection.
    ''' </summary>
    Public _LogErrors As New clsErrorLogging
    ''' <summary>
    ''' Holds the outcome of the most recent MYOB execute call. Single-statement calls overwrite it
    ''' with one "Passed"/"Failed" line. Multi-line calls reset it to "" and then append one line
    ''' per statement.
    ''' </summary>
    Public _QueryLog As String = ""

    ''' <summary>
    ''' Pass counter shared between GetMYOBRecordset's wait loop and the worker thread's completion
    ''' handler. It is reset to 0 at the start of each call and incremented once per pass. It is
    ''' forced to 30 when the query finishes, which ends the wait.
    ''' </summary>
    Private iCurrentRun As Integer = 0

    ' The "number of seconds" is per the query, so setting this to 8 is 160 seconds for 20 queries before
    ' we give its best guess efforts.

    Private WithEvents rAsyncRecordset As AsyncGetRecordset
    ''' <summary>
    ''' Runs on the worker thread, because RaiseEvent in BackgroundGetRecordset calls handlers on
    ''' the raising thread. With a timeout of 25, forcing the counter to 30 ends the loop, and 30 ≠
    ''' 25, so the abort branch is skipped. With a timeout above 30, the remaining passes no longer
    ''' sleep, so the loop still finishes almost at once.
    ''' </summary>
    Private Sub ASyncRecordComplete(ByVal rstReturnValue As ADODB.Recordset) Handles rAsyncRecordset.ThreadComplete

        ' Thread has complete, this is the simplistic efforts, so force a quick exit.

        iCurrentRun = 30

    End Sub

    ''' <summary>
    ''' Delegates to the SQL Server wrapper's ExecuteSQL and converts its result with CInt. A
    ''' Nothing conMSSQLDatabaseConnection raises a NullReferenceException to the caller.
    ''' </summary>
    Public Function ExecuteMSSQLSQL(strSQL As String, Optional bolUpdateduplicates As Boolean = False) As Integer

        Return CInt(conMSSQLDatabaseConnection.ExecuteSQL(strSQL, False))

    End Function

    ''' <summary>
    ''' Builds "SELECT strReturnField AS ReturnedField FROM strTable WHERE strSearchField = '…'",
    ''' with strValue passed through clPrisaVel.AccessText inside the quotes, and reads the first
    ''' row only. For example, ("Stock", "Code", "Price", "A1") gives "SELECT Price AS ReturnedField
    ''' FROM Stock WHERE Code = '…'". The no-connection exception thrown here is caught by this
    ''' method's own Catch, so callers get "" rather than an exception.
    ''' </summary>
    Public Function GetMSSQLFieldValue(strTable As String, strSearchField As String, strReturnField As String, strValue As String) As String
        Try
            ' Check
            If conMSSQLDatabaseConnection Is Nothing Then
                Throw New Exception("Sorry, no database connection set!" & vbCrLf & "GetMSSQLFieldValue")
            End If

            Dim rsTemp As ADODB.Recordset = DatabaseFunctions.GetMSSQLRecordset("SELECT " & strReturnField & " AS ReturnedField FROM " & strTable & " WHERE " & strSearchField & " = '" & clPrisaVel.AccessText(strValue) & "';")

            ' Value check to return blank values.
            If rsTemp.EOF = False Then

                ' A NULL column arrives as DBNull, and CType of DBNull to String raises
                ' InvalidCastException, so a NULL value also ends in the Catch and returns "".
                Return CType(rsTemp.Fields("ReturnedField").Value, String)

            Else

                Return ""

            End If
        Catch ex As Exception

            Return ""

        End Try

    End Function

    ''' <summary>
    ''' Returns whatever the wrapper's GetRecordset returns for the SQL, passing "" as its second
    ''' argument. Exceptions from the wrapper are not caught here.
    ''' </summary>
    Public Function GetMSSQLRecordset(strSQL As String) As ADODB.Recordset

        Dim rstMSSQLReturnValue As New ADODB.Recordset

        ' Check
        If conMSSQLDatabaseConnection Is Nothing Then
            Throw New Exception("Sorry, no database connection set!" & vbCrLf & "GetMSSQLFieldValue")
        End If

        Return conMSSQLDatabaseConnection.GetRecordset(strSQL, "")

    End Function

    ''' <summary>
    ''' Writes go to the V2 connection when it is set; otherwise they go to the older wrapper. If
    ''' both are Nothing, the call on the older wrapper raises a NullReferenceException.
    ''' bolUpdateduplicates is passed through to whichever wrapper is used.
    ''' </summary>
    Public Function ExecuteMYSQLSQL(strSQL As String, Optional bolUpdateduplicates As Boolean = False) As Boolean

        If conMYSQLDB_V2Connection Is Nothing Then

            Return conMYSQLDatabaseConnection.ExecuteSQL(strSQL, bolUpdateduplicates)

        Else

            Return conMYSQLDB_V2Connection.ExecuteSQL(strSQL, bolUpdateduplicates)

        End If

    End Function

    ''' <summary>
    ''' Same query shape as GetMSSQLFieldValue, but any failure returns Nothing instead of "". This
    ''' includes the missing-connection exception and a NULL value failing CType. Callers can
    ''' therefore tell a failure (Nothing) apart from "no matching row" ("").
    ''' </summary>
    Public Function GetMysqlFieldValue(strTable As String, strSearchField As String, strReturnField As String, strValue As String) As String
        Try
            ' Check
            If conMYSQLDB_V2Connection Is Nothing And conMYSQLDatabaseConnection Is Nothing Then
                Throw New Exception("Sorry, no database connection set!" & vbCrLf & "GetMysqlFieldValue")
            End If

            Dim rsTemp As ADODB.Recordset = DatabaseFunctions.GetMySQLRecordset("SELECT " & strReturnField & " AS ReturnedField FROM " & strTable & " WHERE " & strSearchField & " = '" & clPrisaVel.AccessText(strValue) & "';")

            ' Value check to return blank values.
            If rsTemp.EOF = False Then

                Return CType(rsTemp.Fields("ReturnedField").Value, String)

            Else

                Return ""

            End If
        Catch ex As Exception

            Return Nothing

        End Try

    End Function

    ''' <summary>
    ''' Reads prefer the older wrapper over V2, the reverse of ExecuteMYSQLSQL. With neither
    ''' connection set, it logs a Critical error and returns Nothing instead of throwing.
    ''' </summary>
    Public Function GetMySQLRecordset(strSQL As String) As ADODB.Recordset

        Dim rstMYSQLReturnValue As New ADODB.Recordset

        ' Select Case False runs the first Case whose expression evaluates to False, which is the
        ' first connection that is not Nothing.
        Select Case False

            Case conMYSQLDatabaseConnection Is Nothing

                Return conMYSQLDatabaseConnection.GetRecordset(strSQL, "")

            Case conMYSQLDB_V2Connection Is Nothing

                Return conMYSQLDB_V2Connection.GetRecordset(strSQL, "")

            Case Else

                _LogErrors.AddGenericError(Nothing,
                                           "DatabaseFunctions",
                                           System.Reflection.MethodBase.GetCurrentMethod.Name,
                                           ErrorSeverity.Critical,
                                           "Sorry, no database connection set!",
                                           "")
                Return Nothing

        End Select

    End Function

    ''' <summary>
    ''' Returns a DataTable only through the V2 connection. With just the older wrapper set, it
    ''' returns Nothing without logging. With neither set, it logs a Critical error and returns
    ''' Nothing.
    ''' </summary>
    Public Function GetMySQLDataTable(strSQL As String) As DataTable

        Dim MYSQLDataTable As New DataTable

        ' Check
        If conMYSQLDB_V2Connection Is Nothing Then

            ' No connection sent, so handling for old ADODB MySQL connection.
            If conMYSQLDatabaseConnection Is Nothing Then

                _LogErrors.AddGenericError(Nothing,
                                           "DatabaseFunctions",
                                           System.Reflection.MethodBase.GetCurrentMethod.Name,
                                           ErrorSeverity.Critical,
                                           "Attempt to get a MYSQL Dataset but no MySQL database connection was set ",
                                           "")

                Return Nothing

            Else

                ' Not setup yet
                Return Nothing

            End If

        Else

            Return conMYSQLDB_V2Connection.getDataTable(strSQL, "")

        End If

    End Function

    ''' <summary>
    ''' Chooses the ADODB path when conMYOBDatabaseConnection is set, the ODBC path when only
    ''' conMYOBODBCConnection is set, and otherwise logs a Critical error and returns False.
    ''' </summary>
    Public Function ExecuteMYOBSQL(strSQL As String, Optional bolUpdateduplicates As Boolean = False) As Boolean

        ' Check
        Select Case False

            Case conMYOBDatabaseConnection Is Nothing
                Return ExecuteV19MYOBSQL(strSQL, bolUpdateduplicates)
            Case conMYOBODBCConnection Is Nothing
                Return ExecuteBrivodexMYOBSQL(strSQL, bolUpdateduplicates)
            Case Else
                _LogErrors.AddGenericError(Nothing,
                                        "DatabaseFunctions",
                                        System.Reflection.MethodBase.GetCurrentMethod.Name,
                                        ErrorSeverity.Critical,
                                        "Unhandled Error",
                                        "")
                Return False


        End Select

    End Function

    ''' <summary>
    ''' Runs one statement inside an ADODB transaction. The sequence is: optional "UPDATE
    ''' DUPLICATES", BeginTrans, Execute, then a check of the connection's Errors collection. It
    ''' then either rolls back, or commits and checks Errors again. Finally it records the result in
    ''' _QueryLog and optionally sends "REJECT DUPLICATES". The Finally block always tries one more
    ''' RollbackTrans; that call raises when no transaction is open, and its error is swallowed.
    ''' </summary>
    Public Function ExecuteV19MYOBSQL(strSQL As String, Optional bolUpdateduplicates As Boolean = False) As Boolean

        Try

            Dim bolSQLReturnValue As Boolean = True
            Dim strQueryTitle As String = ""

            ' V19 update to execute the statement and remove the temporary file lock on the DBF that causes MYOB AR to get variable inconsistent reports in V19.1
            ' MYOB v19.1_IDVF-ID_20211006
            ' Brivodex v19.6_IDVF-ID_20211103

            Try

                ' Failures while sending "UPDATE DUPLICATES" or starting the transaction are
                ' swallowed, and the statement is still executed.
                If bolUpdateduplicates = True Then
                    conMYOBDatabaseConnection.Execute("UPDATE DUPLICATES")
                End If
                conMYOBDatabaseConnection.BeginTrans()

            Catch ex As Exception

            End Try

            Try

                conMYOBDatabaseConnection.Execute(strSQL)

                Try

                    ' The title is the text between the first "VALUES (" and the next ");". For
                    ' "INSERT INTO T (A,B) VALUES ('x',1);" it is "'x',1". SQL without "VALUES ("
                    ' makes index (1) out of range, and the Catch falls back to the whole
                    ' statement.
                    strQueryTitle = Split(Split(strSQL, "VALUES (")(1), ");")(0)

                Catch ex As Exception

                    strQueryTitle = strSQL

                End Try

                ' A non-empty Errors collection counts as failure even when Execute returned
                ' without throwing.
                If conMYOBDatabaseConnection.Errors.Count > 0 Then

                    bolSQLReturnValue = False
                    conMYOBDatabaseConnection.RollbackTrans()

                    _QueryLog = "Failed - " & strQueryTitle & vbCrLf &
                        conMYOBDatabaseConnection.Errors(0).Number &
                        " - " & conMYOBDatabaseConnection.Errors(0).Description

                Else

                    conMYOBDatabaseConnection.CommitTrans()
                    ' Errors is checked again after CommitTrans, so a commit that leaves errors in
                    ' the collection is also reported as "Failed".
                    If conMYOBDatabaseConnection.Errors.Count > 0 Then
                        _QueryLog = "Failed - " & strQueryTitle & vbCrLf &
                        conMYOBDatabaseConnection.Errors(0).Number &
                        " - " & conMYOBDatabaseConnection.Errors(0).Description
                        bolSQLReturnValue = False
                        conMYOBDatabaseConnection.RollbackTrans()
                    Else
                        _QueryLog = "Passed - " & strQueryTitle
                        bolSQLReturnValue = True
                    End If

                End If

            Catch MYOBExecuteException As Exception

                ' A thrown exception is logged with the full SQL text. If the RollbackTrans below
                ' also throws, control jumps to the outer Catch, which logs "Unhandled Error".
                ' "REJECT DUPLICATES" is then skipped and the function returns False.
                bolSQLReturnValue = False

                _LogErrors.AddGenericError(MYOBExecuteException,
                                           "DatabaseFunctions",
                                           System.Reflection.MethodBase.GetCurrentMethod.Name,
                                           ErrorSeverity.MinorError,
                                           "Execute failed (" & strSQL & ")",
                                           "")
                conMYOBDatabaseConnection.RollbackTrans()


            End Try

            ' Sent only when "UPDATE DUPLICATES" was requested, and only if control reaches this
            ' point without an outer exception.
            If bolUpdateduplicates Then
                conMYOBDatabaseConnection.Execute("REJECT DUPLICATES")
            End If

            Return bolSQLReturnValue

        Catch ex As Exception

            _LogErrors.AddGenericError(ex,
                                           "DatabaseFunctions",
                                           System.Reflection.MethodBase.GetCurrentMethod.Name,
                                           ErrorSeverity.MinorError,
                                           "Unhandled Error",
                                           "")

        Finally

            ' The Finally block runs after the Return above as well, so this rollback attempt
            ' happens on every call. It raises when the transaction has already been committed or
            ' rolled back, and that error is swallowed.
            Try
                conMYOBDatabaseConnection.RollbackTrans()
            Catch ex As Exception

            End Try

        End Try

        ' Return Statement.
        Return False

    End Function

    ''' <summary>
    ''' ODBC version of ExecuteV19MYOBSQL. Driver errors arrive as OdbcException instead of through
    ''' an Errors collection. The transaction is started on conMYOBODBCConnection and attached to
    ''' one command object, which is reused for the duplicate commands. Returns True only after a
    ''' successful Commit.
    ''' </summary>
    Public Function ExecuteBrivodexMYOBSQL(strSQL As String, Optional bolUpdateduplicates As Boolean = False) As Boolean

        Try

            ' For Version 19.6 onwards.
            Dim objTransaction As OdbcTransaction = Nothing
            Dim objCommand As New OdbcCommand
            Dim bolSQLReturnValue As Boolean = True
            Dim strQueryTitle As String = ""

            ' V19 update to execute the statement and remove the temporary file lock on the DBF that causes MYOB AR to get variable inconsistent reports in V19.1
            ' MYOB v19.1_IDVF-ID_20211006
            ' Brivodex v19.6_IDVF-ID_20211103

            Try
                ' If BeginTransaction fails, the Catch below swallows the error and objTransaction
                ' stays Nothing. The later ExecuteNonQuery then fails for lack of a connection or
                ' transaction, and the outer handlers return False.
                objTransaction = conMYOBODBCConnection.BeginTransaction()
                objCommand.Connection = conMYOBODBCConnection
                objCommand.Transaction = objTransaction

                If bolUpdateduplicates = True Then
                    objCommand.CommandText = "UPDATE DUPLICATES"
                    objCommand.ExecuteNonQuery()
                End If

            Catch ex As Exception

            End Try

            Try

                objCommand.CommandText = strSQL

                Try
                    ' Only OdbcException is handled here. The statement's title has not been
                    ' computed yet, so the log line reads "Failed - " followed by the error code
                    ' and message.
                    objCommand.ExecuteNonQuery()
                Catch ex As OdbcException

                    _QueryLog = "Failed - " & strQueryTitle & vbCrLf &
                        ex.ErrorCode & " - " & ex.Message

                    bolSQLReturnValue = False
                    Try
                        objTransaction.Rollback()
                    Catch ex2 As Exception

                    End Try

                    ' Returning here skips everything below, including Commit and "REJECT
                    ' DUPLICATES".
                    Return False

                End Try

                Try

                    strQueryTitle = Split(Split(strSQL, "VALUES (")(1), ");")(0)

                Catch ex As Exception

                    strQueryTitle = strSQL

                End Try

            Catch ex As Exception

                bolSQLReturnValue = False

                ' Reached for exceptions other than OdbcException raised inside this block. The
                ' full SQL text goes into the log.
                _LogErrors.AddGenericError(ex,
                                           "DatabaseFunctions",
                                           System.Reflection.MethodBase.GetCurrentMethod.Name,
                                           ErrorSeverity.MinorError,
                                           "Execute failed (" & strSQL & ")",
                                           "")

                objTransaction.Rollback()

            End Try

            Try
                ' On a successful commit, _QueryLog gets the title derived from the VALUES list
                ' and the result becomes True. An OdbcException during commit is logged in
                ' _QueryLog and followed by a rollback, and the result becomes False.
                objTransaction.Commit()
                _QueryLog = "Passed - " & strQueryTitle
                bolSQLReturnValue = True
            Catch ex As OdbcException
                _QueryLog = "Failed - Unable to commit transaction " & ex.ErrorCode & " - " & ex.Message
                bolSQLReturnValue = False
                objTransaction.Rollback()
            End Try

            ' Pairs with the "UPDATE DUPLICATES" sent before the statement, and reuses the same
            ' command object.
            If bolUpdateduplicates Then
                objCommand.CommandText = "REJECT DUPLICATES"
                objCommand.ExecuteNonQuery()
            End If

            Return bolSQLReturnValue

        Catch ex As Exception

            _LogErrors.AddGenericError(ex,
                                           "DatabaseFunctions",
                                           System.Reflection.MethodBase.GetCurrentMethod.Name,
                                           ErrorSeverity.MinorError,
                                           "Unhandled Error",
                                           "")

        Finally

        End Try

        ' Return Statement.
        Return False

    End Function

    ''' <summary>
    ''' Same dispatch order as ExecuteMYOBSQL: ADODB first, then ODBC. When neither connection is
    ''' set, the failure is logged at Warning severity, not Critical. sLogErrors is passed on by
    ''' reference.
    ''' </summary>
    Public Function ExecuteMultiLineMYOBSQL(varSQL As String(), strHeading As String,
                                            Optional bolUpdateduplicates As Boolean = False,
                                            Optional ByRef sLogErrors As clsErrorLogging = Nothing) As Boolean

        ' Check
        Select Case False

            Case conMYOBDatabaseConnection Is Nothing
                Return ExecuteV19MultiLineMYOBSQL(varSQL, strHeading, bolUpdateduplicates, sLogErrors)
            Case conMYOBODBCConnection Is Nothing
                Return ExecuteBrivodexMultiLineMYOBSQL(varSQL, strHeading, bolUpdateduplicates, sLogErrors)
            Case Else
                _LogErrors.AddGenericError(Nothing,
                                        "DatabaseFunctions",
                                        System.Reflection.MethodBase.GetCurrentMethod.Name,
                                        ErrorSeverity.Warning,
                                        "Unhandled Error",
                                        "")
                Return False


        End Select

    End Function

    ''' <summary>
    ''' Executes every non-blank entry of varSQL as strHeading &amp; "(" &amp; entry &amp; ")", all
    ''' inside one ADODB transaction, and stops at the first entry that leaves errors. Example:
    ''' strHeading "INSERT INTO Sales (Name, Qty) VALUES " and entry "'A', 2" give "INSERT INTO
    ''' Sales (Name, Qty) VALUES ('A', 2)". Any error rolls back every statement of the batch. An
    ''' array of only blank entries runs nothing and commits.
    ''' </summary>
    Public Function ExecuteV19MultiLineMYOBSQL(varSQL As String(), strHeading As String,
                                            Optional bolUpdateduplicates As Boolean = False,
                                            Optional ByRef sLogErrors As clsErrorLogging = Nothing) As Boolean

        Try

            Dim bolSQLReturnValue As Boolean = False
            Dim strSQL As String
            Dim strNewSQL As String

            _QueryLog = ""

            If bolUpdateduplicates = True Then
                conMYOBDatabaseConnection.Execute("UPDATE DUPLICATES")
            End If

            conMYOBDatabaseConnection.BeginTrans()

            For Each strSQL In varSQL

                ' Entries that are empty or only spaces are skipped without being logged.
                If Trim(strSQL) <> "" Then

                    strNewSQL = strHeading & "(" & strSQL & ")"
                    conMYOBDatabaseConnection.Execute(strNewSQL)

                    ' Processes pending window messages between statements so the UI stays
                    ' responsive during long batches. Other UI events can run at this point.
                    Application.DoEvents()

                    If conMYOBDatabaseConnection.Errors.Count > 0 Then

                        ' The error number comes from the first entry in Errors, while the
                        ' description comes from the last.
                        _QueryLog &= "Failed - " & strNewSQL & vbCrLf &
                            conMYOBDatabaseConnection.Errors(0).Number &
                            " - " & conMYOBDatabaseConnection.Errors(conMYOBDatabaseConnection.Errors.Count - 1).Description & vbCrLf
                        Exit For

                    Else

                        _QueryLog &= "OK - " & strNewSQL & vbCrLf

                    End If

                End If

            Next

            ' After an early Exit For, this sees the failing statement's errors, and the whole
            ' batch is rolled back below.
            If conMYOBDatabaseConnection.Errors.Count > 0 Then

                _LogErrors.AddGenericError(Nothing,
                                           "DatabaseFunctions",
                                           System.Reflection.MethodBase.GetCurrentMethod.Name,
                                           ErrorSeverity.MinorError,
                                           conMYOBDatabaseConnection.Errors(0).Description,
                                           "")
                bolSQLReturnValue = False
                conMYOBDatabaseConnection.RollbackTrans()

            Else

                conMYOBDatabaseConnection.CommitTrans()
                If conMYOBDatabaseConnection.Errors.Count > 0 Then

                    _LogErrors.AddGenericError(Nothing,
                                           "DatabaseFunctions",
                                           System.Reflection.MethodBase.GetCurrentMethod.Name,
                                           ErrorSeverity.MinorError,
                                           conMYOBDatabaseConnection.Errors(0).Description,
                                           "")

                    bolSQLReturnValue = False
                    conMYOBDatabaseConnection.RollbackTrans()

                Else

                    bolSQLReturnValue = True

                End If

            End If

            If bolUpdateduplicates Then
                conMYOBDatabaseConnection.Execute("REJECT DUPLICATES")
            End If

            Return bolSQLReturnValue

        Catch ex As Exception

            ' Exceptions thrown by Execute skip the Errors checks and land here. The Finally
            ' rollback then undoes the partial batch, and the function returns False.
            _LogErrors.AddGenericError(ex,
                                           "DatabaseFunctions",
                                           System.Reflection.MethodBase.GetCurrentMethod.Name,
                                           ErrorSeverity.MinorError,
                                           "Unhandled Error",
                                           "")

        Finally
            Try
                ' Runs on every exit path. It fails harmlessly, and is swallowed, when the
                ' transaction was already committed or rolled back.
                conMYOBDatabaseConnection.RollbackTrans()
            Catch ex As Exception

            End Try
        End Try

        ' Return Statement.
        Return False

    End Function

    ''' <summary>
    ''' ODBC version of the multi-line execute. It wraps each non-blank entry the same way, runs
    ''' them all on one command inside one transaction, and commits at the end. Unlike the ADODB
    ''' version, the log lines hold the raw entry rather than the wrapped statement, and the success
    ''' prefix is "OK -  - ".
    ''' </summary>
    Public Function ExecuteBrivodexMultiLineMYOBSQL(varSQL As String(), strHeading As String,
                                            Optional bolUpdateduplicates As Boolean = False,
                                            Optional ByRef sLogErrors As clsErrorLogging = Nothing) As Boolean

        Try

            Dim bolSQLReturnValue As Boolean = True
            Dim strSQL As String = ""
            Dim strNewSQL As String
            _QueryLog = ""

            ' For Version 19.6 onwards.
            Dim objTransaction As OdbcTransaction = Nothing
            Dim objCommand As New OdbcCommand


            Try
                objTransaction = conMYOBODBCConnection.BeginTransaction()
                objCommand.Connection = conMYOBODBCConnection
                objCommand.Transaction = objTransaction

                If bolUpdateduplicates = True Then
                    objCommand.CommandText = "UPDATE DUPLICATES"
                    objCommand.ExecuteNonQuery()
                End If

            Catch ex As Exception

            End Try

            For Each strSQL In varSQL

                If Trim(strSQL) <> "" Then

                    strNewSQL = strHeading & "(" & strSQL & ")"
                    objCommand.CommandText = strNewSQL

                    Try
                        ' Driver failures arrive as OdbcException. The entry, error code and
                        ' message are appended to _QueryLog before the transaction is rolled back.
                        objCommand.ExecuteNonQuery()
                        _QueryLog &= "OK -  - " & strSQL & vbCrLf
                    Catch ex As OdbcException
                        _QueryLog &= "Failed - " & strSQL & vbCrLf &
                            ex.ErrorCode & " - " & ex.Message

                        bolSQLReturnValue = False

                        objTransaction.Rollback()

                    End Try

                    Application.DoEvents()

                End If

            Next

            Try
                ' Only the commit result decides the return value. An OdbcException at commit time
                ' is logged with its error code and followed by a rollback.
                objTransaction.Commit()
                bolSQLReturnValue = True
            Catch ex As OdbcException

                _LogErrors.AddGenericError(ex,
                                           "DatabaseFunctions",
                                           System.Reflection.MethodBase.GetCurrentMethod.Name,
                                           ErrorSeverity.MinorError,
                                           "Failed - Unable to commit transaction " & ex.ErrorCode,
                                           "")

                bolSQLReturnValue = False
                objTransaction.Rollback()

            End Try

            ' Pairs with the "UPDATE DUPLICATES" sent after BeginTransaction, and uses the same
            ' command object.
            If bolUpdateduplicates Then
                objCommand.CommandText = "REJECT DUPLICATES"
                objCommand.ExecuteNonQuery()
            End If

            Return bolSQLReturnValue

        Catch ex As Exception

            _LogErrors.AddGenericError(ex,
                                           "DatabaseFunctions",
                                           System.Reflection.MethodBase.GetCurrentMethod.Name,
                                           ErrorSeverity.MinorError,
                                           "Unhandled Error",
                                           "")

        Finally


        End Try

        ' Return Statement.
        Return False

    End Function

    ''' <summary>
    ''' Returns Nothing, after logging, when neither MYOB connection is set. Otherwise it runs the
    ''' same single-field query shape as the other lookups through GetMYOBRecordset. If that returns
    ''' Nothing after a timeout or failure, reading EOF raises a NullReferenceException, which the
    ''' Catch turns into "".
    ''' </summary>
    Public Function GetMyobFieldValue(strTable As String, strSearchField As String, strReturnField As String, strValue As String) As String

        ' Check
        If conMYOBDatabaseConnection Is Nothing AndAlso conMYOBODBCConnection Is Nothing Then

            _LogErrors.AddGenericError(Nothing,
                                           "DatabaseFunctions",
                                           System.Reflection.MethodBase.GetCurrentMethod.Name,
                                           ErrorSeverity.Critical,
                                           "Sorry, no database connection set!",
                                           "")

            Return Nothing

        End If

        Try

            Dim rsTemp As ADODB.Recordset = DatabaseFunctions.GetMYOBRecordset("SELECT " & strReturnField & " AS ReturnedField FROM " & strTable & " WHERE " & strSearchField & " = '" & clPrisaVel.AccessText(strValue) & "';")

            ' Value check to return blank values.
            If rsTemp.EOF = False Then

                ' Assigning to the function name sets the return value without leaving the method,
                ' so the recordset can be closed first. The method then ends by returning this
                ' value.
                GetMyobFieldValue = CType(rsTemp.Fields("ReturnedField").Value, String)

            Else

                GetMyobFieldValue = ""

            End If
            rsTemp.Close()
        Catch ex As Exception

            Return ""

        End Try

    End Function

    ''' <summary>
    ''' Returns an ADODB recordset from whichever MYOB connection is set. On the ADODB path, the
    ''' query is opened on a worker thread while this thread pumps messages and counts roughly
    ''' one-second passes, up to iCustomTimeout or the default iTIMEOUT. On the ODBC path, a DataSet
    ''' is filled synchronously and its first table is converted into a disconnected recordset.
    ''' Every failure is logged and yields Nothing.
    ''' </summary>
    Public Function GetMYOBRecordset(strSQL As String, Optional iCustomTimeout As Integer = 0) As ADODB.Recordset

        Try

            Dim rstMYOBReturnValue As New ADODB.Recordset
            Dim i As Integer
            i = 0
            ' Check
            Application.DoEvents()
            ' Reset before the worker starts. Otherwise a value of 30 left by an earlier
            ' completion would end this call's wait immediately.
            iCurrentRun = 0

            rstMYOBReturnValue = New ADODB.Recordset

            If iCustomTimeout = 0 Then
                iCustomTimeout = iTIMEOUT
            End If

            Select Case True

                ' Parsed as (conMYOBDatabaseConnection Is Nothing) = False, which is True when the
                ' connection is set. Select Case True then takes the first such Case.
                Case conMYOBDatabaseConnection Is Nothing = False
                    ' A new instance is created for each call. Assigning it to the WithEvents
                    ' field moves the ThreadComplete handler to this instance.
                    rAsyncRecordset = New AsyncGetRecordset
                    Dim t As New Threading.Thread(AddressOf rAsyncRecordset.BackgroundGetRecordset)
                    With rAsyncRecordset
                        .strSQL = strSQL
                        .ADODBConnection = conMYOBDatabaseConnection
                        ' The worker opens this same recordset object in place, and replaces it
                        ' with Nothing if the open fails.
                        .rstReturnValue = rstMYOBReturnValue
                    End With
                    ' Setup the SQL Statement as a thread so that it can be shot at the server, and the number of records counted.
                    t.Start()

                    ' looping until the iCurrent Run is less than the Number of seconds per the query,
                    ' or we're at 30
                    While iCurrentRun < iCustomTimeout
                        Application.DoEvents()
                        ' Incremented with Interlocked because the completion handler on the
                        ' worker thread writes the same field.
                        Threading.Interlocked.Increment(iCurrentRun)
                        ' 1 second.
                        For i = 0 To 100

                            ' Each pass runs 101 iterations of 10 ms, about 1.01 seconds, but only
                            ' while the counter is below 30. With no completion and a timeout of
                            ' 25, the loop takes about 25 seconds and ends with the counter equal
                            ' to 25, which triggers the abort. With a timeout of 40, passes after
                            ' the 29th do not sleep, so the wait stops at about 29 seconds.
                            If iCurrentRun < 30 Then
                                Threading.Thread.Sleep(10)
                                Application.DoEvents()
                            End If
                        Next
                        Application.DoEvents()

                    End While

                    ' If current run is equal to the number of seconds set, then not completed on time.
                    If iCurrentRun = iCustomTimeout Then
                        ' Not completed on time, abort asych thread for this query.
                        t.Abort()

                    End If

                    ' Reads the worker's field rather than the local variable, so a failed open
                    ' returns the Nothing that the worker stored.
                    rstMYOBReturnValue = rAsyncRecordset.rstReturnValue
                    Return rstMYOBReturnValue

                Case conMYOBODBCConnection Is Nothing = False

                    Dim objDataAdapter As New OdbcDataAdapter
                    Dim datasetholder As New DataSet
                    objDataAdapter.SelectCommand = New OdbcCommand(strSQL, conMYOBODBCConnection)
                    ' Fill blocks until every row is read; no timeout is applied on this path.
                    objDataAdapter.Fill(datasetholder)

                    ' The query fills a single table, and only Tables(0) is converted.
                    Return ConvertDataTableToRecordset(datasetholder.Tables(0))

                Case Else

                    _LogErrors.AddGenericError(Nothing,
                                           "DatabaseFunctions",
                                           System.Reflection.MethodBase.GetCurrentMethod.Name,
                                           ErrorSeverity.Critical,
                                           "Sorry, no database connection set!",
                                           "")

                    Return Nothing

            End Select

        Catch ex As Exception

            _LogErrors.AddGenericError(ex,
                                           "DatabaseFunctions",
                                           System.Reflection.MethodBase.GetCurrentMethod.Name,
                                           ErrorSeverity.MinorError,
                                           "Unhandled Error",
                                           "")

        End Try

        ' Return Statement.
        Return Nothing

    End Function

    ''' <summary>
    ''' Always queries through conMYOBODBCConnection and returns the raw DataTable, with no ADODB
    ''' fallback. A Nothing connection or a failed query is logged and yields Nothing.
    ''' </summary>
    Public Function GetMYOBDataRecords(strSQL As String) As DataTable

        Try

            Dim rsMYOBDataTable As New DataTable
            Dim objDataAdapter As New OdbcDataAdapter
            Dim datasetholder As New DataSet
            objDataAdapter.SelectCommand = New OdbcCommand(strSQL, conMYOBODBCConnection)
            objDataAdapter.Fill(datasetholder)
            Return datasetholder.Tables(0)

        Catch ex As Exception

            _LogErrors.AddGenericError(ex,
                                           "DatabaseFunctions",
                                           System.Reflection.MethodBase.GetCurrentMethod.Name,
                                           ErrorSeverity.MinorError,
                                           "Unhandled Error",
                                           "")

        End Try

        ' Return Statement.
        Return Nothing

    End Function


    ''' <summary>
    ''' Holds the inputs and result for one background open. The caller must set strSQL,
    ''' ADODBConnection and rstReturnValue before starting the thread. ThreadComplete is raised on
    ''' the worker thread whether the open succeeds or fails.
    ''' </summary>
    Public Class AsyncGetRecordset

        Public strSQL As String

        Public rstReturnValue As ADODB.Recordset

        Public ADODBConnection As ADODB.Connection

        Public Event ThreadComplete(ByVal rstReturnValue As ADODB.Recordset)

        ''' <summary>
        ''' Opens the query forward-only and read-only, so the result can be read once, front to
        ''' back. On failure, it logs the error, clears rstReturnValue to Nothing, and still raises
        ''' ThreadComplete so the waiting loop ends early.
        ''' </summary>
        Public Sub BackgroundGetRecordset()

            Try

                ' Open the SQL Query against the SQL Server. Lock for read only, do not lock the file.

                rstReturnValue.Open(strSQL, ADODBConnection, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
                RaiseEvent ThreadComplete(rstReturnValue)

            Catch ex As Exception

                rstReturnValue = Nothing

                _LogErrors.AddGenericError(ex,
                                           "DatabaseFunctions",
                                           System.Reflection.MethodBase.GetCurrentMethod.Name,
                                           ErrorSeverity.MinorError,
                                           "Unhandled Error",
                                           "")
                RaiseEvent ThreadComplete(rstReturnValue)

            End Try

        End Sub

    End Class

    ''' <summary>
    ''' Converts the Access wrapper's ExecuteSQL result with CInt. Any exception, including a
    ''' Nothing conAccessConnection, returns 0.
    ''' </summary>
    Public Function ExecuteAccessSQL(strSQL As String, Optional bolUpdateduplicates As Boolean = False) As Integer

        Try

            Return CInt(conAccessConnection.ExecuteSQL(strSQL, False))
        Catch ex As Exception

            Return 0

        End Try

    End Function

    ''' <summary>
    ''' Wraps each non-blank entry as strHeading &amp; "(" &amp; entry &amp; ")" and executes it
    ''' through ExecuteAccessSQL. There is no transaction, so entries that succeeded stay applied
    ''' when a later one fails, and the loop continues after a failure.
    ''' </summary>
    Public Function ExecuteMultiLineAccessSQL(varSQL As String(), strHeading As String, Optional bolUpdateduplicates As Boolean = False) As Boolean

        Dim strSQL As String
        Dim bolReturnValue As Boolean = True

        For Each strSQL In varSQL

            If Trim(strSQL) <> "" Then
                If Not ExecuteAccessSQL(strHeading & "(" & strSQL & ")") Then
                    bolReturnValue = False
                End If
            End If

        Next

        Return bolReturnValue

    End Function

    ''' <summary>
    ''' Returns Nothing, after logging, when no Access connection is set. This lookup has no Try
    ''' block: a Nothing recordset from GetAccessRecordset raises a NullReferenceException at EOF,
    ''' and a NULL value raises InvalidCastException, both to the caller.
    ''' </summary>
    Public Function GetAccessFieldValue(strTable As String, strSearchField As String, strReturnField As String, strValue As String) As String

        ' Check
        If conAccessConnection Is Nothing Then

            _LogErrors.AddGenericError(Nothing,
                                           "DatabaseFunctions",
                                           System.Reflection.MethodBase.GetCurrentMethod.Name,
                                           ErrorSeverity.Critical,
                                           "Sorry, no database connection set!",
                                           "")

            Return Nothing

        End If

        Dim rsTemp As ADODB.Recordset = DatabaseFunctions.GetAccessRecordset("SELECT " & strReturnField & " AS ReturnedField FROM " & strTable & " WHERE " & strSearchField & " = '" & clPrisaVel.AccessText(strValue) & "';")

        ' Value check to return blank values.
        If rsTemp.EOF = False Then

            Return CType(rsTemp.Fields("ReturnedField").Value, String)

        Else

            Return ""

        End If

    End Function

    ''' <summary>
    ''' Logs and returns Nothing when there is no connection. Exceptions from the wrapper's
    ''' GetRecordset also return Nothing, but are not logged.
    ''' </summary>
    Public Function GetAccessRecordset(strSQL As String) As ADODB.Recordset

        Dim rstAccessReturnValue As New ADODB.Recordset

        ' Check
        If conAccessConnection Is Nothing Then

            _LogErrors.AddGenericError(Nothing,
                                           "DatabaseFunctions",
                                           System.Reflection.MethodBase.GetCurrentMethod.Name,
                                           ErrorSeverity.Critical,
                                           "Sorry, no database connection set!",
                                           "")
            Return Nothing

        Else

            Try

                Return conAccessConnection.GetRecordset(strSQL, "")

            Catch ex As Exception

                Return Nothing

            End Try

        End If

    End Function

    ''' <summary>
    ''' Builds a disconnected ADODB recordset from a DataTable. Each column becomes a field whose
    ''' type comes from TranslateType, whose size comes from MaxLength, and which is nullable per
    ''' AllowDBNull. The recordset is opened with no source or connection, each row is appended, and
    ''' the cursor is moved to the first row. A Nothing table, or any failure outside the per-field
    ''' assignments, returns Nothing.
    ''' </summary>
    Public Function ConvertDataTableToRecordset(ByVal inTable As System.Data.DataTable) As ADODB.Recordset
        Try

            If IsNothing(inTable) Then
                Return Nothing
            End If

            Dim result As New ADODB.Recordset()
            ' A recordset built by appending fields and opened without a connection needs a
            ' client-side cursor.
            result.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            Dim resultFields As ADODB.Fields = result.Fields
            Dim inColumns As System.Data.DataColumnCollection = inTable.Columns

            For Each inColumn As DataColumn In inColumns
                ' DataColumn.MaxLength is -1 unless it was set, so non-text columns pass -1 as the
                ' defined size.
                resultFields.Append(inColumn.ColumnName, TranslateType(inColumn.DataType), inColumn.MaxLength, If(inColumn.AllowDBNull, ADODB.FieldAttributeEnum.adFldIsNullable, ADODB.FieldAttributeEnum.adFldUnspecified), Nothing)

            Next

            ' All fields must be appended before Open, because the field list cannot be extended
            ' on an open recordset.
            result.Open(System.Reflection.Missing.Value, System.Reflection.Missing.Value, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic, 0)

            For Each dr As DataRow In inTable.Rows

                result.AddNew(System.Reflection.Missing.Value, System.Reflection.Missing.Value)
                For columnIndex As Integer = 0 To inColumns.Count - 1
                    ' MySQL datetime values are stored as MySQL datetime text.

                    If dr(columnIndex).GetType.Name.ToUpper = "MYSQLDATETIME" Then
                        ' Values whose runtime type name is MySqlDateTime are converted with
                        ' clPrisaVel.MYSQLDateTime when their text parses as a date; otherwise the
                        ' field is set to "". Errors are swallowed, leaving that field unset for
                        ' the row.
                        Try
                            If IsDate(dr(columnIndex).ToString) Then
                                resultFields(columnIndex).Value = clPrisaVel.MYSQLDateTime(CType(dr(columnIndex).ToString, Date))
                            Else
                                resultFields(columnIndex).Value = ""
                            End If
                        Catch ex As Exception
                        End Try
                    Else
                        Try

                            ' A failed assignment, for example a value that does not fit the
                            ' field's type, is swallowed. That field stays unset while the rest of
                            ' the row is still filled.
                            resultFields(columnIndex).Value = dr(columnIndex)

                        Catch ex As Exception

                        End Try
                    End If
                Next
                Application.DoEvents()
            Next

            ' An empty recordset is at EOF, where MoveFirst would raise, so the move happens only
            ' when rows exist.
            If result.EOF = False Then
                result.MoveFirst()
            End If

            Return result
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Uses the OleDbDataAdapter.Fill overload that reads an ADO recordset into a DataTable.
    ''' Exceptions propagate to the caller.
    ''' </summary>
    Public Function ConvertRecordSetToDataTable(objRS As ADODB.Recordset) As System.Data.DataTable
        ' Returns a DataTable object from an ADO RecordSet.

        Dim da As New System.Data.OleDb.OleDbDataAdapter
        Dim dt As New DataTable

        da.Fill(dt, objRS)

        ' Return Statement.
        Return dt

    End Function

    ''' <summary>
    ''' Builds the schema from the properties of the first element's type, with one untyped column
    ''' per property, and names the table after the type. Every element is then read through
    ''' properties of those same names on its own type. An element lacking one makes GetProperty
    ''' return Nothing and raises a NullReferenceException. A Nothing or empty array returns
    ''' Nothing.
    ''' </summary>
    Public Function ConvertObjectsToDataTable(objects As Object()) As DataTable

        If objects IsNot Nothing AndAlso objects.Length > 0 Then

            Dim t As Type = objects(0).GetType
            Dim dt As New DataTable(t.Name)

            ' Add DataTable Columns
            For Each info As Reflection.PropertyInfo In t.GetProperties
                dt.Columns.Add(New DataColumn(info.Name))
            Next

            ' Fill the DataTable data from our objects
            For Each obj In objects

                Dim row As DataRow = dt.NewRow
                For Each col As DataColumn In dt.Columns
                    row(col.ColumnName) = obj.GetType.GetProperty(col.ColumnName).GetValue(obj, Nothing)
                Next
                dt.Rows.Add(row)

            Next

            Return dt

        Else

            ' No strings to convert.
            Return Nothing
        End If

    End Function

    ''' <summary>
    ''' Creates one instance of t per row with its parameterless constructor, and fills it with
    ''' ConvertDataRowToObject. Each instance is handed to clCommon.AddToArray only when that fill
    ''' reports success. An empty table gives an empty array. Any exception, such as a Nothing table
    ''' or a type without a parameterless constructor, returns Nothing.
    ''' </summary>
    Public Function ConvertDataTableToObjects(drTable As DataTable, t As Type) As Object()

        Try

            Dim objObjects As Object()

            ' Match to the datatable.
            objObjects = New Object() {}

            For Each row As DataRow In drTable.Rows
                Dim obj As Object = Activator.CreateInstance(t)
                If ConvertDataRowToObject(drTable.Columns, row, obj) = True Then
                    clCommon.AddToArray(objObjects, obj)
                End If
            Next

            Return objObjects

        Catch ex As Exception

            Return Nothing

        End Try

    End Function

    ''' <summary>
    ''' Copies each column into the object property of the same name, with spaces replaced by
    ''' underscores, so column "Invoice Date" fills property Invoice_Date. Values are converted to
    ''' the property's type, and date properties get extra parse checks. Failures for a single
    ''' column are swallowed and that property keeps its previous value. The result is False only
    ''' when the object itself is unusable, for example Nothing.
    ''' </summary>
    Public Function ConvertDataRowToObject(p_dcc As DataColumnCollection, p_dr As DataRow, ByRef p_object As Object) As Boolean

        ' >>  Notes on this function  <<
        ' If the underlying system type is Date/Time,  check to make sure it is a valid date.


        Dim bolSuccess As Boolean = True

        Try

            Dim t As Type = p_object.GetType
            Dim dtmCheck As DateTime
            ' GetType on a Nullable that holds a value returns the underlying type, so this and
            ' dtmCheck both report System.DateTime in the date test below.
            Dim dtmZero As New System.Nullable(Of DateTime)(DateTime.Parse("1970-01-01"))

            ' Enumerate through every column in the DB.
            For iColume As Integer = 0 To p_dcc.Count - 1

                ' Each column is converted independently, so one bad value does not stop the
                ' remaining columns.
                Try

                    ' Replace the spaces with the underscore and set as a string.
                    Dim strColumnName As String = p_dcc.Item(iColume).ColumnName.Replace(" ", "_")

                    'Validate this datacolumn against what's available that matches the type
                    ' if there are space / unicode / punctuation errors then this will fail.
                    ' Can also be due to differences in the database in different regions.
                    If t.GetProperty(strColumnName) IsNot Nothing Then

                        ' Convert the column

                        Dim propType As Type = t.GetProperty(strColumnName).PropertyType
                        ' The value is read with the original column name, spaces included; only
                        ' the property lookup uses the underscore form.
                        Dim propValue As Object = p_dr.Item(p_dcc(iColume).ColumnName)
                        Dim objBoxedDateTime As Object

                        ' Nullable(Of T) properties are converted to T, because Convert.ChangeType
                        ' cannot target a Nullable type. Assigning a boxed T to a Nullable(Of T)
                        ' property works through reflection.
                        If propType.IsGenericType AndAlso propType.GetGenericTypeDefinition.Equals(GetType(Nullable(Of ))) Then
                            propType = Nullable.GetUnderlyingType(propType)
                        End If

                        ' Database NULLs arrive as DBNull.Value, not Nothing, so they reach the
                        ' branches below instead.
                        If propValue Is Nothing Then

                            objBoxedDateTime = Nothing

                        ElseIf propType.FullName = dtmCheck.GetType.FullName Or propType.FullName = dtmZero.GetType.FullName Then

                            ' Null or blank dates are set to Nothing instead of failing the conversion.
                            If DateTime.TryParse(propValue.ToString, dtmCheck) Then

                                ' The value's text parsed as a date. For example, "2001-02-03"
                                ' becomes a DateTime, while DBNull gives "" and fails this test.
                                objBoxedDateTime = Convert.ChangeType(propValue, propType)

                            ElseIf IsDate(t.GetProperty(strColumnName)) Then

                                objBoxedDateTime = Convert.ChangeType(propValue, propType)

                            ElseIf Not propValue.IsValidDateTime Then

                                objBoxedDateTime = Nothing

                            ElseIf IsDate(p_dr(p_dcc.Item(iColume).ColumnName).value.ToString) Then

                                objBoxedDateTime = Convert.ChangeType(propValue, propType)

                            Else

                                objBoxedDateTime = Nothing

                            End If

                        Else

                            ' Non-date properties are converted directly. For example, DBNull
                            ' going into an Integer property throws InvalidCastException, which
                            ' the per-column Catch swallows.
                            objBoxedDateTime = Convert.ChangeType(propValue, propType)

                        End If

                        ' Setting Nothing through reflection on a non-nullable value-type property
                        ' stores that type's default value, for example DateTime.MinValue.
                        t.GetProperty(strColumnName).SetValue(p_object, objBoxedDateTime)

                    End If


                Catch ex As Exception

                    ' Push through the fields we do not have in the DB.
                    ex.ToString()

                End Try

            Next

            ' Passed.
            Return bolSuccess

        Catch ex As Exception

            Return False

        End Try

    End Function

    ''' <summary>
    ''' Walks the recordset from its current position to EOF, building one object per row and
    ''' handing it to clCommon.AddToArray when ConvertRecordsetToObject succeeds. The recordset is
    ''' left at EOF, and a forward-only one cannot be read again. A Nothing recordset returns
    ''' Nothing.
    ''' </summary>
    Public Function ConvertRecordsetToObjects(rstRecordset As ADODB.Recordset, t As Type) As Object()

        Try

            Dim objObjects As Object() = {}

            Do Until rstRecordset.EOF
                Dim obj As Object = Activator.CreateInstance(t)
                If ConvertRecordsetToObject(rstRecordset, obj) Then clCommon.AddToArray(objObjects, obj)

                rstRecordset.MoveNext()

            Loop

            Return objObjects

        Catch ex As Exception

            Return Nothing

        End Try

    End Function

    ''' <summary>
    ''' Copies each field into the property whose name matches exactly; unlike
    ''' ConvertDataRowToObject, there is no space-to-underscore mapping. Nullable property types are
    ''' not unwrapped here, so Convert.ChangeType to them throws and the Catch leaves those
    ''' properties unchanged. The result is False only when the object is unusable.
    ''' </summary>
    Public Function ConvertRecordsetToObject(rstRecordsetRow As ADODB.Recordset, ByRef p_object As Object) As Boolean

        'Instantiate the object from the recordset
        Dim bolSuccess As Boolean = True

        Try

            Dim t As Type = p_object.GetType
            Dim dtmCheck As DateTime
            For Each prop As Field In rstRecordsetRow.Fields

                Try

                    If t.GetProperty(prop.Name) IsNot Nothing Then

                        ' Check

                        Dim objBoxedDateTime As Object

                        ' Compares simple type names. A Nullable(Of DateTime) property is named
                        ' "Nullable`1", so it skips this date branch.
                        If t.GetProperty(prop.Name).PropertyType.Name = dtmCheck.GetType.Name Then

                            ' A NULL or unparseable field value yields Nothing, which reflection
                            ' stores as DateTime.MinValue in a DateTime property.
                            If IsDate(prop.Value) Then

                                objBoxedDateTime = Convert.ChangeType(rstRecordsetRow.Fields(prop.Name).Value, t.GetProperty(prop.Name).PropertyType)

                            Else

                                objBoxedDateTime = Nothing

                            End If

                        Else

                            objBoxedDateTime = Convert.ChangeType(rstRecordsetRow.Fields(prop.Name).Value, t.GetProperty(prop.Name).PropertyType)

                        End If

                        t.GetProperty(prop.Name).SetValue(p_object, objBoxedDateTime)

                    End If

                Catch ex As Exception

                    ' Push through the fields we do not have in the DB.
                    ex.ToString()

                End Try

            Next

            ' Passed.
            Return bolSuccess

        Catch ex As Exception

            Return False

        End Try

    End Function

    ''' <summary>
    ''' Maps a .NET column type to an ADODB field type by full type name. Any unlisted type, such as
    ''' Guid or Byte(), becomes adVarChar.
    ''' </summary>
    Private Function TranslateType(columnType As Type) As ADODB.DataTypeEnum

        Select Case columnType.UnderlyingSystemType.ToString

            Case "System.Boolean"
                Return ADODB.DataTypeEnum.adBoolean
            Case "System.Byte"
                Return ADODB.DataTypeEnum.adUnsignedTinyInt
            Case "System.Char"
                Return ADODB.DataTypeEnum.adChar
            Case "System.DateTime"
                Return ADODB.DataTypeEnum.adDate
            Case "System.Decimal"
                ' adCurrency is fixed-point with four decimal places, so Decimal values with more
                ' places are rounded when stored in the recordset.
                Return ADODB.DataTypeEnum.adCurrency
            Case "System.Double"
                Return ADODB.DataTypeEnum.adDouble
            Case "System.Int16"
                Return ADODB.DataTypeEnum.adSmallInt
            Case "System.Int32"
                Return ADODB.DataTypeEnum.adInteger
            Case "System.Int64"
                Return ADODB.DataTypeEnum.adBigInt
            Case "System.SByte"
                Return ADODB.DataTypeEnum.adTinyInt
            Case "System.Single"
                Return ADODB.DataTypeEnum.adSingle
            Case "System.UInt16"
                Return ADODB.DataTypeEnum.adUnsignedSmallInt
            Case "System.UInt32"
                Return ADODB.DataTypeEnum.adUnsignedInt
            Case "System.UInt64"
                Return ADODB.DataTypeEnum.adUnsignedBigInt
            Case "System.String"
                Return ADODB.DataTypeEnum.adVarChar
            Case Else

                Return ADODB.DataTypeEnum.adVarChar

        End Select

    End Function

    ''' <summary>
    ''' Makes a deep copy by serializing the whole object graph into memory with BinaryFormatter and
    ''' deserializing it back, using a Clone streaming context. References shared inside the graph
    ''' remain shared in the copy. Every type in the graph must be serializable, otherwise Serialize
    ''' throws to the caller.
    ''' </summary>
    Public Function ObjectCopy(obj As Object) As Object

        ' Creates an object copy to break interdependencies.
        'Creates objects without requiring interface cloning.

        Dim bf As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter(Nothing, _
                            New System.Runtime.Serialization.StreamingContext(System.Runtime.Serialization.StreamingContextStates.Clone))
        ' 5000 is only the initial capacity; the stream grows as needed for larger graphs.
        Dim ms As New System.IO.MemoryStream(5000)

        bf.Serialize(ms, obj)

        ' Serialize leaves the position at the end of the data, so the stream is rewound before
        ' Deserialize reads it.
        ms.Seek(0, System.IO.SeekOrigin.Begin)

        Dim objb As Object = bf.Deserialize(ms)

        ms.Close()

        Return objb

    End Function

End Module
End Namespace
