' Reads account balances for a given financial year and period from an accounting database through
' ADO, and keeps cached lookups of the accounts that sit under each header account.
' GetAccountBalances loads the data file's current financial year and then takes one of two paths.
' For the current or an earlier year, it merges opening balances with the stored per-period
' activity rows. For a later year, it first copies one year of journal rows into a local Access
' table through BackupNextYearData and MoveData, then sums those rows by period for header
' accounts and adds opening balances. getAllChildrenByID supplies the IDs rolled up under each
' header, and IsCurrentYear classifies a year against the same current year.
Imports ADODB
Imports RalleBex.TimeAndWage

Namespace Tables.CYMELIA
    Public Class AccountActivities
        Inherits MYOB_Table

        Protected _AccountActivityID As Integer
        Protected _AccountID As Integer
        Protected _FinancialYear As String
        Protected _Period As String
        Protected _Amount As String
        ''' <summary>
        ''' Caches for the two children lookups, one keyed by account number and one keyed by "ID"
        ''' plus the account ID. They live as long as this object and are never cleared, so changes
        ''' to the account tree after the first lookup of an account are not seen.
        ''' </summary>
        Protected _ChildrenNumberMapping As New Collections.Specialized.NameValueCollection
        Protected _ChildrenIDMapping As New Collections.Specialized.NameValueCollection

        Public Property AccountActivityID As Integer
            Get
                Return _AccountActivityID
            End Get
            Set(value As Integer)
                _AccountActivityID = value
            End Set
        End Property
        Public Property AccountID As Integer
            Get
                Return _AccountID
            End Get
            Set(value As Integer)
                _AccountID = value
            End Set
        End Property
        Public Property FinancialYear As String
            Get
                Return _FinancialYear
            End Get
            Set(value As String)
                _FinancialYear = value
            End Set
        End Property
        Public Property Period As String
            Get
                Return _Period
            End Get
            Set(value As String)
                _Period = value
            End Set
        End Property
        Public Property Amount As String
            Get
                Return _Amount
            End Get
            Set(value As String)
                _Amount = value
            End Set
        End Property
        ''' <summary>
        ''' One returned row per account. FinancialYear and Period are strings that are filled from
        ''' the integer arguments or from the computed period.
        ''' </summary>
        Public Class AccountBalances
            Public AccountID As Integer
            Public AccountType As String
            Public AccountNumber As String
            Public AccountName As String
            Public FinancialYear As String
            Public Period As String
            Public Balance As Double
        End Class

        Public Sub New()
            MyBase.New("jos_us_input_table", "id", "jos_us_output_table")
        End Sub

        ''' <summary>
        ''' UserID is accepted but not used; only RecordID reaches the base Load.
        ''' </summary>
        Public Overloads Sub Load(Optional ByVal RecordID As Double = 0, Optional ByVal UserID As String = "")
            MyBase.Load(RecordID)
        End Sub

        Public Function GetRecords() As Recordset
            ' Returns every row of the input table, ordered by the index field, with both names
            ' passed through SafeName.
            Dim SQL As String = "SELECT * FROM " & SafeName(_INPUT_TABLE) & " ORDER BY " & SafeName(_INDEX_FIELD) & ";"
            Return GetRecordset(SQL)
        End Function

        ''' <summary>
        ''' sCriteria is pasted verbatim between the FROM clause and ORDER BY, so it must be empty
        ''' or a complete WHERE clause. sExtraFields lists extra account numbers to include on the
        ''' future-year path, each wrapped in pipes, such as "|1-1000|". The function returns
        ''' Nothing on any error, and also when no account matched, so callers cannot tell those two
        ''' cases apart.
        ''' </summary>
        Public Function GetAccountBalances(ByRef AccessDB As clsAccessDatabase, ByVal iFinancialYear As Integer, Optional ByVal iPeriod As Integer = 1, Optional ByVal sCriteria As String = "", Optional ByVal sExtraFields As String = "N/A") As AccountBalances()
            Try
                Dim myReturn() As AccountBalances = Nothing
                Dim SQL As String = ""
                Dim objData As Recordset
                Dim objResults As New Recordset
                Dim iPer As Integer = 0
                Dim dBalance As Double = 0
                Dim di As New DataFileInformation
                di._ConnectedDatabase = _ConnectedDatabase
                di.Load()
                ' The opening balance column depends on the requested year. An earlier year uses
                ' last year's opening balance and the current year uses this year's. A later year
                ' uses the current balance minus activity posted after this year, which is the
                ' only query that also selects AccountTypeID, the field the later-year loop reads.
                Select Case di.CurrentFinancialYear
                    Case Is > iFinancialYear
                        SQL = "SELECT AccountID, AccountName, AccountNumber, AccountClassificationID, LastYearOpeningBalance AS OpeningBalance FROM MYOB.Accounts " & sCriteria & " ORDER BY AccountID"
                        objData = GetRecordset(SQL)

                    Case Is = iFinancialYear
                        SQL = "SELECT AccountID, AccountName, AccountNumber, AccountClassificationID, ThisYearOpeningBalance AS OpeningBalance FROM MYOB.Accounts " & sCriteria & " ORDER BY AccountID"
                        objData = GetRecordset(SQL)

                    Case Is < iFinancialYear
                        SQL = "SELECT AccountID, AccountName, AccountNumber, AccountTypeID, AccountClassificationID, CurrentAccountBalance - PostThisYearActivity AS OpeningBalance FROM MYOB.Accounts " & sCriteria & " ORDER BY AccountID"
                        objData = GetRecordset(SQL)

                    Case Else
                        Return Nothing

                End Select

                'Have to load account Opening balance differently if the year to find is greater than the last financial 
                'year set in MYOB/Saasy. In this case the figures in the Account table are determined by a journal entry, which takes one year to set.
                'The solution is to do a query to calculate the activities between these years and the current year.
                If di.CurrentFinancialYear < iFinancialYear Then
                    ' This is the last day of the financial year's final month. With month 6 and
                    ' year 2024: 1 June, plus a month, minus a day, gives 30 June 2024.
                    ' The first day of that month is built from its parts, so the current culture
                    ' does not affect it.
                    Dim dMonth As Date = DateAdd(DateInterval.Day, -1, DateAdd(DateInterval.Month, 1, New Date(iFinancialYear, CInt(di.LastMonthInFinancialYear), 1)))
                    ' Start of that financial year: the last day minus a year plus a day. For
                    ' example, 30 June 2024 becomes 30 June 2023 and then 1 July 2023.
                    Dim dYearAgoMonth As Date = DateAdd(DateInterval.Day, 1, DateAdd(DateInterval.Year, -1, dMonth))
                    ' The local journal table is refilled only when period 1 is requested. A call
                    ' for a later period reuses whatever the last period-1 call copied, so period
                    ' 1 has to be requested first for each year.
                    If iPeriod = 1 AndAlso Not BackupNextYearData(AccessDB, dYearAgoMonth.ToString("yyyy-MM-dd")) Then Return Nothing
                    ' Turns calendar months into financial periods. With a last month of 6, July
                    ' becomes 7 + 6 = 13, which the loop reduces to 1, June becomes 6 + 6 = 12,
                    ' and January becomes 1 + 6 = 7. Amounts are summed per account and per
                    ' period.
                    SQL = "SELECT (MONTH([Date]) + " & 12 - (di.LastMonthInFinancialYear) & ") AS Period, [AccountID], SUM(TaxExclusiveAmount) AS Amount FROM MYOB_JournalRecords GROUP BY (MONTH(Date) + " & 12 - (di.LastMonthInFinancialYear) & "), AccountID"
                    Dim balancesData As Recordset = AccessDB.GetRecordset(SQL)
                    Dim sChildren As String = ""
                    Dim dAmount As Double = 0
                    While objData.EOF = False
                        sChildren = ""
                        dAmount = 0
                        ' Only header accounts, or accounts named in sExtraFields, produce a row
                        ' on this path.
                        If (objData.Fields("AccountTypeID").Value = "H") Or InStr(sExtraFields, "|" & objData.Fields("AccountNumber").Value.ToString & "|") > 0 Then
                            ' The header's leaf descendants are wrapped in commas so that a later
                            ' InStr on ",id," matches whole IDs only. Without the commas, ID 12
                            ' would also match inside 112.
                            sChildren = "," & getAllChildrenByID(objData.Fields("AccountID").Value.ToString) & ","
                            If (sChildren = ",,") Then
                                sChildren = "," & objData.Fields("AccountID").Value.ToString & ","
                            End If
                            ' The summed journal rows are rewound for each selected account. The
                            ' guard skips MoveFirst when the recordset is empty, where ADO would
                            ' raise an error.
                            If Not (balancesData.BOF And balancesData.EOF) Then balancesData.MoveFirst()
                            Do Until balancesData.EOF
                                iPer = balancesData.Fields("Period").Value
                                If iPer > 12 Then iPer = iPer - 12
                                ' InStr returns a position, and True is -1, so the position And
                                ' True stays non-zero while the position And False is 0. The test
                                ' passes only when the ID is found and the period matches, or, for asset,
                                ' liability and equity accounts, the period is an earlier one.
                                If InStr(sChildren, "," & balancesData.Fields("AccountID").Value & ",") And (iPer = iPeriod Or (iPer < iPeriod And InStr("|A|L|EQ|", "|" & objData.Fields("AccountClassificationID").Value.ToString & "|") > 0)) Then
                                    dAmount += balancesData.Fields("Amount").Value.ToString
                                End If
                                balancesData.MoveNext()
                            Loop

                            'Opening Balance as at start of this year (and for current year)
                            'For LY, will have calculated the CY amount, so needs to subtract for CY. However, the period removed will not yet have been added in,
                            'so this iteration without this amount added will give the opening balance at the start of this period.

                            Select Case objData.Fields("AccountClassificationID").Value
                                Case "A", "L", "EQ"
                                    ' Only asset, liability and equity accounts carry their
                                    ' opening balance forward; every other classification starts
                                    ' from zero.
                                    dBalance = objData.Fields("OpeningBalance").Value
                                Case Else
                                    dBalance = 0
                            End Select

                            Dim AccountBalance As New AccountBalances
                            With AccountBalance
                                .AccountID = objData.Fields("AccountID").Value
                                .AccountName = objData.Fields("AccountName").Value.ToString
                                .AccountNumber = objData.Fields("AccountNumber").Value.ToString
                                .FinancialYear = iFinancialYear
                                .Period = iPeriod
                                ' Income amounts have their sign flipped and expense amounts are
                                ' used as summed; both leave out the opening balance. Every other
                                ' classification adds the summed activity to its opening balance.
                                Select Case objData.Fields("AccountClassificationID").Value.ToString
                                    Case "I", "IO"
                                        dBalance = -dAmount
                                    Case "E", "OEXP", "COS"
                                        dBalance = dAmount
                                    Case Else
                                        dBalance = dBalance + dAmount
                                End Select
                                .Balance = dBalance
                            End With
                            clCommon.AddToArray(myReturn, AccountBalance)
                        End If
                        objData.MoveNext()
                    End While
                Else
                    ' Activity rows for the requested year up to the requested period, sorted by
                    ' AccountID and then period. The merge below needs this order to match the
                    ' account query's AccountID order.
                    SQL = "SELECT AccountID, Amount, FinancialYear, Period FROM MYOB.AccountActivities WHERE FinancialYear = " & iFinancialYear & " AND Period <= " & iPeriod & " ORDER BY AccountID, FinancialYear, Period"
                    objResults = GetRecordset(SQL)
                End If

                If di.CurrentFinancialYear >= iFinancialYear Then
                    Dim iLastAccountID As Integer = -1
                    Do Until objResults.EOF
                        iPer = objResults.Fields("Period").Value
                        If iPer > 12 Then iPer = iPer - 12
                        ' Merge step: the account cursor advances until its AccountID is at least
                        ' the activity row's. Activity for accounts excluded by sCriteria reaches
                        ' the equality test below with a different ID and is skipped.
                        Do Until objData.EOF OrElse objData.Fields("AccountID").Value >= objResults.Fields("AccountID").Value
                            objData.MoveNext()
                        Loop
                        ' Once objData has run out, every activity left belongs to an account
                        ' after the last selected one.
                        If objData.EOF Then Exit Do
                        ' The running balance is reset to the account's opening balance at period
                        ' 1, or at the first activity row of each account.
                        If iPer = "1" OrElse objResults.Fields("AccountID").Value <> iLastAccountID Then dBalance = objData.Fields("OpeningBalance").Value
                        iLastAccountID = objResults.Fields("AccountID").Value

                        If objData.Fields("AccountID").Value = objResults.Fields("AccountID").Value Then
                            Dim AccountBalance As New AccountBalances
                            With AccountBalance
                                .AccountID = CInt(objData.Fields("AccountID").Value)
                                .AccountName = objData.Fields("AccountName").Value.ToString
                                .AccountNumber = objData.Fields("AccountNumber").Value.ToString
                                .FinancialYear = iFinancialYear
                                .Period = iPer
                                ' Income and expense balances are that period's amount alone,
                                ' while other classifications accumulate period by period from the
                                ' opening balance.
                                Select Case objData.Fields("AccountClassificationID").Value.ToString
                                    Case "I", "IO"
                                        dBalance = Val(objResults.Fields("Amount").Value)
                                    Case "EXP", "OEXP", "COS"
                                        dBalance = Val(objResults.Fields("Amount").Value)
                                    Case Else
                                        dBalance = dBalance + Val(objResults.Fields("Amount").Value)
                                End Select
                                .Balance = dBalance
                            End With
                            ' Earlier periods only build up the running balance. Only the row for
                            ' exactly iPeriod is returned, so an account with no activity in that
                            ' period gets no entry.
                            If iPer = iPeriod Then
                                clCommon.AddToArray(myReturn, AccountBalance)
                            End If
                        End If
                        objResults.MoveNext()
                    Loop
                End If

                Return myReturn
            Catch ex As Exception
                Return Nothing
            End Try
        End Function

        Protected Function BackupNextYearData(ByRef AccessDB As clsAccessDatabase, ByVal sStartDate As String) As Boolean
            ' False when the copy fails. A year with no records still counts as copied.
            Try
                ' Journal rows are copied for one year from the start date. The date is
                ' compared as a 'yyyy-MM-dd' string.
                Return MoveData(AccessDB, "MYOB.JournalRecords", "MYOB_JournalRecords", {"JournalRecordID", "Date", "AccountID", "TaxExclusiveAmount"}, " WHERE [Date] >= '" & sStartDate & "' AND [Date] < '" & Date.ParseExact(sStartDate, "yyyy-MM-dd", System.Globalization.CultureInfo.InvariantCulture).AddYears(1).ToString("yyyy-MM-dd") & "'") IsNot Nothing
            Catch ex As Exception

            End Try
        End Function

        ''' <summary>
        ''' Empties the Access target table, reads the chosen fields from the source through this
        ''' object's connection, and inserts the rows one at a time. It returns True when rows were
        ''' copied and False when the source was empty, and the target has already been emptied by
        ''' then. sCriteria is appended verbatim, so it must start with WHERE.
        ''' </summary>
        Protected Function MoveData(ByRef AccessDB As clsAccessDatabase, ByVal sSourceTable As String, ByVal sTargetTable As String, sFields() As String, Optional ByVal sCriteria As String = "")
            Try
                Dim SQL As String
                Dim s As String = ""
                For Each sField As String In sFields
                    If s = "" Then
                        s = s & "[" & sField & "]"
                    Else
                        s = s & ",[" & sField & "]"
                    End If
                Next
                'Remove data from the system old table
                AccessDB.ExecuteSQL("DELETE * FROM " & sTargetTable, False)
                'Build the Sql to get the next year data from the MYOB
                SQL = " SELECT " & s & " FROM " & sSourceTable & " " & sCriteria
                Dim objData As Recordset = GetRecordset(SQL)

                If Not objData.EOF Then
                    'Build the Sql to put the next year data in Access
                    SQL = "INSERT INTO " & sTargetTable & "(" & s & ") "
                    Do Until objData.EOF
                        Dim sValue As String = ""
                        For Each sField As String In sFields
                            ' Numeric field types are written unquoted. Everything else, dates
                            ' included, is quoted with single quotes doubled, so a value of O'Neil
                            ' becomes 'O''Neil'.
                            Select Case objData.Fields(sField).Type
                                Case ADODB.DataTypeEnum.adDouble,
                                     ADODB.DataTypeEnum.adNumeric,
                                     ADODB.DataTypeEnum.adBigInt,
                                     ADODB.DataTypeEnum.adInteger,
                                     ADODB.DataTypeEnum.adSingle,
                                     ADODB.DataTypeEnum.adCurrency
                                    sValue = sValue & objData.Fields(sField).Value & ","
                                Case Else
                                    sValue = sValue & "'" & Replace(objData.Fields(sField).Value & "", "'", "''") & "',"

                            End Select
                        Next
                        sValue = clCommon.Chop(sValue)
                        AccessDB.ExecuteSQL(SQL & " VALUES (" & sValue & ")", False)
                        objData.MoveNext()
                    Loop
                    Return True
                Else
                    Return False
                End If
            Catch ex As Exception
                ' Nothing, not False, so that a failed copy is told apart from an empty source.
                Return Nothing
            End Try
        End Function
        ''' <summary>
        ''' Returns the comma-separated numbers of every non-header account under the given header,
        ''' descending recursively through header children that are not themselves listed. For
        ''' example, header A with leaf B and header C, where C holds leaf D, gives "B,D". A
        ''' non-header or unknown number gives "", and that result is cached too.
        ''' </summary>
        Public Function getAllChildren(ByVal sAccountNumber As String) As String
            Try
                Try
                    ' A failed cache lookup is ignored and the value is simply computed again.
                    If Not IsNothing(_ChildrenNumberMapping(sAccountNumber)) Then
                        Return _ChildrenNumberMapping(sAccountNumber)
                    End If
                Catch ex As Exception

                End Try
                Dim sTemp As String = ""

                Dim act As New RalleBex.Tables.CYMELIA_19.Account
                Dim objChildren As Recordset = GetRecordset("SELECT AccountID, AccountNumber FROM MYOB.Accounts WHERE AccountNumber = '" & Replace(sAccountNumber, "'", "''") & "' AND AccountTypeID = 'H'")
                If Not objChildren.EOF Then
                    Dim objChildrenSub As Recordset = GetRecordset("SELECT AccountID, AccountNumber, AccountTypeID FROM MYOB.Accounts WHERE ParentAccountID = '" & objChildren.Fields("AccountID").Value.ToString & "'")
                    Do Until objChildrenSub.EOF
                        If objChildrenSub.Fields("AccountTypeID").Value.ToString = "H" Then
                            If sTemp <> "" Then sTemp = sTemp & "," & getAllChildren(objChildrenSub.Fields("AccountNumber").Value.ToString) Else sTemp = getAllChildren(objChildrenSub.Fields("AccountNumber").Value.ToString)
                        Else
                            If sTemp <> "" Then sTemp = sTemp & "," & objChildrenSub.Fields("AccountNumber").Value.ToString Else sTemp = objChildrenSub.Fields("AccountNumber").Value.ToString
                        End If
                        objChildrenSub.MoveNext()
                    Loop
                End If
                _ChildrenNumberMapping.Add(sAccountNumber, sTemp)
                Return sTemp
            Catch ex As Exception
                ' On a failure the input number itself is returned and is not cached.
                Return sAccountNumber
            End Try
        End Function
        ''' <summary>
        ''' Same recursion as getAllChildren, but it takes and returns account IDs and keys its
        ''' cache with an "ID" prefix. GetAccountBalances relies on it, and falls back to the
        ''' account's own ID when the result is empty.
        ''' </summary>
        Public Function getAllChildrenByID(ByVal sAccountID As String) As String
            Try
                Try
                    If Not IsNothing(_ChildrenIDMapping("ID" & sAccountID)) Then
                        Return _ChildrenIDMapping("ID" & sAccountID)
                    End If
                Catch ex As Exception

                End Try
                Dim sTemp As String = ""

                Dim act As New RalleBex.Tables.CYMELIA_19.Account
                Dim objChildren As Recordset = GetRecordset("SELECT AccountID, AccountNumber FROM MYOB.Accounts WHERE AccountID = '" & Replace(sAccountID, "'", "''") & "' AND AccountTypeID = 'H'")
                If Not objChildren.EOF Then
                    Dim objChildrenSub As Recordset = GetRecordset("SELECT AccountID, AccountNumber, AccountTypeID FROM MYOB.Accounts WHERE ParentAccountID = '" & objChildren.Fields("AccountID").Value.ToString & "'")
                    Do Until objChildrenSub.EOF
                        If objChildrenSub.Fields("AccountTypeID").Value.ToString = "H" Then
                            If sTemp <> "" Then sTemp = sTemp & "," & getAllChildrenByID(objChildrenSub.Fields("AccountID").Value.ToString) Else sTemp = getAllChildrenByID(objChildrenSub.Fields("AccountID").Value.ToString)
                        Else
                            If sTemp <> "" Then sTemp = sTemp & "," & objChildrenSub.Fields("AccountID").Value.ToString Else sTemp = objChildrenSub.Fields("AccountID").Value.ToString
                        End If
                        objChildrenSub.MoveNext()
                    Loop
                End If
                _ChildrenIDMapping.Add("ID" & sAccountID, sTemp)
                Return sTemp
            Catch ex As Exception
                Return sAccountID
            End Try
        End Function
        ''' <summary>
        ''' Classifies a year against the data file's current financial year; the first true case
        ''' wins. Any error while loading falls back to CurrentYear.
        ''' </summary>
        Public Function IsCurrentYear(ByVal iYearToCheck As Integer) As FinancialYearOffset
            Try
                Dim diData As New DataFileInformation
                diData._ConnectedDatabase = Me._ConnectedDatabase
                diData.Load()
                Select Case True
                    Case iYearToCheck < diData.CurrentFinancialYear
                        Return FinancialYearOffset.LastYear
                    Case iYearToCheck = diData.CurrentFinancialYear
                        Return FinancialYearOffset.CurrentYear
                    Case iYearToCheck > diData.CurrentFinancialYear
                        Return FinancialYearOffset.NextYear
                End Select
            Catch ex As Exception
                Return FinancialYearOffset.CurrentYear
            End Try
        End Function

    End Class
End Namespace
