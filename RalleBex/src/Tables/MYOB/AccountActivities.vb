' Reads account balances for one financial year and period, choosing the method by how the
' requested year compares with the data file's current financial year. For the current or an
' earlier year it joins per-period rows from MYOB.AccountActivities to the accounts' opening
' balances. For a later year it copies that year's journal records into a local Access table and
' totals them under header accounts. Those header totals come from getAllChildrenByID, which walks
' the account tree and caches each answer on the instance. MoveData and BackupNextYearData do the
' copy, while GetRecords and the properties give plain row access.
Imports ADODB
Imports RalleBex.ModTransfer

Namespace Tables.MYOB
Public Class AccountActivities
    Inherits MYOB_Table

    ''' <summary>
    ''' Result row built by GetAccountBalances. AccountType is never filled there; FinancialYear and
    ''' Period hold the requested year and period as text, and Balance holds the computed balance.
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

    'Account Activities Fields
    Protected _AccountActivityID As Integer
    Protected _AccountID As Integer 'parentID; account record 
    Protected _FinancialYear As String
    Protected _Period As String 'column month
    Protected _Amount As String 'amount

    Public Property AccountActivityID() As Integer
        Get
            Return _AccountActivityID
        End Get
        Set(ByVal Value As Integer)
            _AccountActivityID = Value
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

    Public Property FinancialYear() As String
        Get
            Return _FinancialYear
        End Get
        Set(ByVal Value As String)
            _FinancialYear = Value
        End Set
    End Property

    Public Property Period() As String
        Get
            Return _Period
        End Get
        Set(ByVal Value As String)
            _Period = Value
        End Set
    End Property

    Public Property Amount() As String
        Get
            Return _Amount
        End Get
        Set(ByVal Value As String)
            _Amount = Value
        End Set
    End Property

    ''' <summary>
    ''' Cache for getAllChildren, keyed by account number and holding comma-separated descendant
    ''' numbers. It lives as long as the instance, so account-tree changes made afterwards are not
    ''' seen through it.
    ''' </summary>
    Protected _ChildrenNumberMapping As New Specialized.NameValueCollection()

    ''' <summary>
    ''' Cache for getAllChildrenByID, keyed by "ID" plus the account ID (account 42 is stored under
    ''' "ID42"), with the same lifetime as the number cache.
    ''' </summary>
    Protected _ChildrenIDMapping As New Specialized.NameValueCollection()

    Public Sub New()
        MyBase.New("jos_us_input_table", "id", "jos_us_output_table")

    End Sub

    ''' <summary>
    ''' UserID is accepted but not passed on; only RecordID reaches the base Load.
    ''' </summary>
    Public Sub Load(Optional ByVal RecordID As Double = 0, Optional ByVal UserID As String = "")
        MyBase.Load(RecordID)
    End Sub

    Public Function GetRecords() As ADODB.Recordset
        Dim SQL As String
        ' Table and index names come from the constructor and pass through SafeName before being
        ' joined into the SQL.
        SQL = "SELECT * FROM " & SafeName(_INPUT_TABLE) & " ORDER BY " & SafeName(_INDEX_FIELD) & ";"
        Return GetRecordset(SQL)
    End Function

    ''' <summary>
    ''' Returns Nothing when no year comparison matches, when the period-1 journal copy fails, or
    ''' when any step throws. An empty result is also Nothing, because aAccountBalance starts as
    ''' Nothing. sCriteria is pasted verbatim between the table name and ORDER BY, so it must be a
    ''' whole clause such as a WHERE. sExtraFields lists non-header account numbers to report,
    ''' separated and enclosed by pipes, e.g. "|1100|2000|"; the default "N/A" matches none.
    ''' </summary>
    Public Function GetAccountBalances(
                        ByRef AccessDB As clsAccessDatabase,
                        ByVal iFinancialYear As Integer,
                        Optional iPeriod As Integer = 1,
                        Optional sCriteria As String = "",
                        Optional sExtraFields As String = "N/A") As AccountBalances()
        Try

            Dim aAccountBalance() As AccountBalances = Nothing
            Dim sSQL As String = ""

            Dim rAccounts As ADODB.Recordset
            Dim rOpeningBalances As New ADODB.Recordset
            Dim iMonth As Integer = 0
            Dim nAmount As Double = 0

            ' The data file's current financial year decides both the opening-balance column and
            ' which of the two calculation paths runs below.
            Dim dfi As DataFileInformation = New DataFileInformation
            dfi._ConnectedDatabase = _ConnectedDatabase
            dfi.Load()

            ' Each branch selects a different column as OpeningBalance: last year's opening when
            ' the requested year is earlier, this year's when equal, and current balance minus
            ' this year's activity when later. Only the later-year query selects AccountTypeID,
            ' and only the later-year loop reads it.
            Select Case dfi.CurrentFinancialYear
                Case Is > CStr(iFinancialYear)
                    'Closing Balance = Opening Balance + all PRIOR financial years activities.
                    sSQL = "SELECT AccountID, AccountName, AccountNumber, AccountClassificationID, LastYearOpeningBalance AS OpeningBalance FROM MYOB.Accounts " & sCriteria & " ORDER BY AccountID"
                    rAccounts = GetRecordset(sSQL)
                Case Is = CStr(iFinancialYear)
                    'Closing Balance = Opening Balance 
                    sSQL = "SELECT AccountID, AccountName, AccountNumber, AccountClassificationID, ThisYearOpeningBalance AS OpeningBalance FROM MYOB.Accounts " & sCriteria & " ORDER BY AccountID"
                    rAccounts = GetRecordset(sSQL)
                Case Is < CStr(iFinancialYear)
                    'Closing Balance = Current Closing Balance - this current financial year.
                    sSQL = "SELECT AccountID, AccountName, AccountNumber, AccountTypeID, AccountClassificationID, CurrentAccountBalance - PostThisYearActivity AS OpeningBalance FROM MYOB.Accounts " & sCriteria & " ORDER BY AccountID"
                    rAccounts = GetRecordset(sSQL)
                ' Reached only when none of the three comparisons holds.
                Case Else
                    Return Nothing
            End Select

            ' Worked example for the later-year path. Take LastMonthInFinancialYear 6 and year
            ' 2025, read as 1 June 2025. Adding a month and taking away a day gives 30 June 2025.
            ' Going back a year and forward a day gives 2024-07-01, the first day of that
            ' financial year. The date is built from its parts, so the culture does not change it.
            If CDbl(dfi.CurrentFinancialYear) < iFinancialYear Then
                Dim dNextYearStart As Date = DateAdd(DateInterval.Day, -1, DateAdd(DateInterval.Month, 1, New Date(iFinancialYear, CInt(dfi.LastMonthInFinancialYear), 1)))
                Dim sNextYearStart As String = DateAdd(DateInterval.Day, 1, DateAdd(DateInterval.Year, -1, dNextYearStart)).ToString("yyyy-MM-dd")
                ' The journal copy is made only on a period-1 call. For a later year, period 1
                ' must therefore be requested before other periods, and later periods reuse
                ' whatever MYOB_JournalRecords already holds.
                If iPeriod = 1 Then
                    If Not BackupNextYearData(AccessDB, sNextYearStart) Then Return Nothing
                End If

                ' Maps calendar months to financial periods. With LastMonthInFinancialYear 6 the
                ' offset is 6: July gives 13 and December 18, which the loop below reduces to 1
                ' and 6, while January gives 7 and June 12. Amounts are summed per period and
                ' account over every row in the local table.
                sSQL = "SELECT (MONTH([Date]) + " & (12 - CDbl(dfi.LastMonthInFinancialYear)) & ") AS Period, [AccountID], SUM(TaxExclusiveAmount) AS Amount " &
            "FROM MYOB_JournalRecords GROUP BY (MONTH(Date) + " & (12 - CDbl(dfi.LastMonthInFinancialYear)) & "), AccountID"
                Dim rActivities As ADODB.Recordset = AccessDB.GetRecordset(sSQL)
                Dim sChildrenIDs As String = ""
                Dim AmountSum As Double = 0
                Dim OpenningBalanceSum As Double = 0

                ' Walks every account row, but only header accounts and accounts listed in
                ' sExtraFields produce a result; the rest jump to incAccountRec.
                While Not rAccounts.EOF
                    sChildrenIDs = ""
                    AmountSum = 0

                    If rAccounts.Fields("AccountTypeID").Value = "H" Or InStr(sExtraFields, "|" & rAccounts.Fields("AccountNumber").Value.ToString & "|") > 0 Then
                        ' The ID list is wrapped in commas so the InStr test below matches whole
                        ' IDs only: ",12,15," contains ",15," but not ",1,".
                        sChildrenIDs = "," & getAllChildrenByID(rAccounts.Fields("AccountID").Value.ToString) & ","
                    Else
                        'Not a header... we skip
                        GoTo incAccountRec
                    End If

                    ' An account with no non-header descendants, such as a listed non-header
                    ' account, totals its own activity instead.
                    If sChildrenIDs = ",," Then sChildrenIDs = "," & rAccounts.Fields("AccountID").Value.ToString & ","

                    'Loop through activities
                    If Not (rActivities.BOF And rActivities.EOF) Then rActivities.MoveFirst()
                    While Not rActivities.EOF
                        iMonth = CInt(rActivities.Fields("Period").Value)
                        If iMonth > 12 Then iMonth -= 12

                        ' An amount counts when its account is among the descendants and its
                        ' period equals iPeriod. For A, L and EQ classifications an earlier period
                        ' also counts, giving balance-sheet accounts a year-to-date total and the
                        ' others only the requested period. Example: with iPeriod 3 an asset adds
                        ' periods 1 to 3, an income account only period 3.
                        If InStr(sChildrenIDs, "," & rActivities.Fields("AccountID").Value & ",") And (iMonth = iPeriod Or (iMonth < iPeriod And InStr("|A|L|EQ|", "|" & rAccounts.Fields("AccountClassificationID").Value.ToString & "|") > 0)) Then
                            AmountSum += rActivities.Fields("Amount").Value.ToString
                        End If

                        rActivities.MoveNext()
                    End While

                    'Add Record
                    Dim ab As New AccountBalances
                    With ab
                        ' Only A, L and EQ accounts start from the opening balance; the second
                        ' Select below overwrites the start for I, IO, E, OEXP and COS.
                        Select Case rAccounts.Fields("AccountClassificationID").Value
                            Case "A", "L", "EQ"
                                OpenningBalanceSum = CDbl(rAccounts.Fields("OpeningBalance").Value)
                            Case Else
                                OpenningBalanceSum = 0
                        End Select

                        .AccountID = rAccounts.Fields("AccountID").Value
                        .AccountName = rAccounts.Fields("AccountName").Value.ToString
                        .AccountNumber = rAccounts.Fields("AccountNumber").Value.ToString
                        .FinancialYear = iFinancialYear
                        .Period = iPeriod

                        ' Worked example: an asset with opening balance 1000 and summed activity
                        ' 150 gets 1150. An income account with summed activity -300 gets 300,
                        ' since its sign is flipped, and an expense account with 80 gets 80. A
                        ' classification in neither list gets 0 plus its activity.
                        Select Case rAccounts.Fields("AccountClassificationID").Value.ToString
                            Case "I", "IO"
                                OpenningBalanceSum = AmountSum * -1
                            Case "E", "OEXP", "COS"
                                OpenningBalanceSum = AmountSum
                            Case Else
                                OpenningBalanceSum += AmountSum
                        End Select

                        .Balance = OpenningBalanceSum
                    End With
                    ' Only processed accounts reach this line; skipped ones jump past it to the
                    ' label below.
                    clCommon.AddToArray(aAccountBalance, ab)
incAccountRec:
                    rAccounts.MoveNext()
                End While

            Else
                ' Per-period rows up to iPeriod, ordered by AccountID then Period, so the merge
                ' below can step through them alongside rAccounts, which is also ordered by
                ' AccountID.
                sSQL = "SELECT AccountID, Amount, FinancialYear, Period FROM MYOB.AccountActivities WHERE FinancialYear = " & iFinancialYear & " AND Period <= " & iPeriod & " ORDER BY AccountID, FinancialYear, Period"
                rOpeningBalances = GetRecordset(sSQL)
            End If


            ' Merges two AccountID-ordered recordsets. rAccounts is advanced until its ID reaches
            ' the activity's ID, and an activity row whose account is absent is passed over
            ' without a result.
            If CDbl(dfi.CurrentFinancialYear) >= iFinancialYear Then
                Dim OpenningBalanceSum As Double = 0
                Dim iLastAccountID As Integer = -1

                'Loop through activities for the current financial year
                While Not rOpeningBalances.EOF
                    iMonth = CInt(rOpeningBalances.Fields("Period").Value)
                    If iMonth > 12 Then iMonth -= 12

                    While Not rAccounts.EOF

                        If rAccounts.Fields("AccountID").Value >= rOpeningBalances.Fields("AccountID").Value Then
                            Exit While
                        Else
                            rAccounts.MoveNext()
                        End If
                    End While

                    ' Once the accounts run out, no later activity row can match, so the loop
                    ' ends.
                    If rAccounts.EOF Then Exit While

                    ' The running total is reset to the opening balance on a period-1 row or on the first row of an account.
                    If iMonth = "1" Or CInt(rOpeningBalances.Fields("AccountID").Value) <> iLastAccountID Then OpenningBalanceSum = CDbl(rAccounts.Fields("OpeningBalance").Value)
                    ' Remembering the last ID lets the next row tell whether it starts a new
                    ' account.
                    iLastAccountID = CInt(rOpeningBalances.Fields("AccountID").Value)

                    If rAccounts.Fields("AccountID").Value = rOpeningBalances.Fields("AccountID").Value Then
                        'Add Record
                        Dim ab As New AccountBalances
                        With ab
                            .AccountID = rAccounts.Fields("AccountID").Value
                            .AccountName = rAccounts.Fields("AccountName").Value.ToString
                            .AccountNumber = rAccounts.Fields("AccountNumber").Value.ToString
                            .FinancialYear = iFinancialYear
                            .Period = iMonth

                            ' For I, IO, EXP, OEXP and COS the balance is just that period's
                            ' amount. Other classifications carry a running total; for example,
                            ' opening 500 with period amounts 20, 30 and 10 gives 560 at period 3.
                            ' Val turns empty or unreadable text into 0.
                            Select Case rAccounts.Fields("AccountClassificationID").Value.ToString
                                Case "I", "IO"
                                    OpenningBalanceSum = Val(rOpeningBalances.Fields("Amount").Value)
                                Case "EXP", "OEXP", "COS"
                                    OpenningBalanceSum = Val(rOpeningBalances.Fields("Amount").Value)
                                Case Else
                                    OpenningBalanceSum += Val(rOpeningBalances.Fields("Amount").Value)
                            End Select

                            .Balance = OpenningBalanceSum
                        End With
                        ' A result is added only for a row whose period equals iPeriod, so an
                        ' account with no row in exactly that period is left out even if it has
                        ' earlier rows.
                        If iMonth = iPeriod Then clCommon.AddToArray(aAccountBalance, ab)
                    End If

                    rOpeningBalances.MoveNext()
                End While
            End If

            Return aAccountBalance
        Catch ex As Exception
            ' Any exception gives Nothing, the same value as the other failure returns, so callers
            ' cannot tell an error from an empty result.
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Copies journal records dated in the year from sStartDate into the local table. Returns False
    ''' if the copy fails, and True otherwise, also when the year has no records. sStartDate must be
    ''' yyyy-MM-dd, because it is compared as quoted text.
    ''' </summary>
    Protected Function BackupNextYearData(
                ByRef AccessDB As clsAccessDatabase,
                ByVal sStartDate As String) As Boolean
        Try
            ' The upper bound is one year after the start and exclusive: "2024-07-01" gives [Date]
            ' >= '2024-07-01' AND [Date] < '2025-07-01'. IsNot Nothing treats both True and False
            ' from MoveData as success. False therefore comes only from an error inside MoveData,
            ' or from an unparsable sStartDate that lands in the empty Catch and returns the
            ' Boolean default.
            Return MoveData(AccessDB, "MYOB.JournalRecords", "MYOB_JournalRecords", "JournalRecordID|Date|AccountID|TaxExclusiveAmount".Split("|"), " WHERE [Date] >= '" & sStartDate & "' AND [Date] < '" & Date.ParseExact(sStartDate, "yyyy-MM-dd", System.Globalization.CultureInfo.InvariantCulture).AddYears(1).ToString("yyyy-MM-dd") & "'") IsNot Nothing
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Empties the target table, then copies the source rows one INSERT at a time. Returns True if
    ''' at least one row was copied, False if the source is empty, and Nothing if any step throws. A
    ''' failure part-way leaves the target partly filled.
    ''' </summary>
    Protected Function MoveData(
                    ByRef AccessDB As clsAccessDatabase,
                    sSourceTable As String,
                    sTargetTable As String,
                    sFields() As String,
                    Optional sCriteria As String = "") As Object

        Try
            Dim sFieldList As String = ""
            ' Each name is bracketed, so the list for BackupNextYearData reads
            ' [JournalRecordID],[Date],[AccountID],[TaxExclusiveAmount].
            For Each sField In sFields
                If sFieldList = "" Then
                    sFieldList &= "[" & sField & "]"
                Else
                    sFieldList &= ",[" & sField & "]"
                End If
            Next

            ' The target is emptied on AccessDB before the source is read, so a failed read still
            ' leaves it empty.
            AccessDB.ExecuteSQL("DELETE * FROM " & sTargetTable)

            Dim sSQL As String = " SELECT " & sFieldList & " FROM " & sSourceTable & " " & sCriteria
            ' The source is read through this table's own connection while the inserts go to
            ' AccessDB, so source and target can sit in different databases.
            Dim rst As ADODB.Recordset = GetRecordset(sSQL)

            'Copy Records
            If Not rst.EOF Then
                sSQL = "INSERT INTO " & sTargetTable & "(" & sFieldList & ") "

                While Not rst.EOF
                    Dim sValueList As String = ""
                    For Each sField In sFields
                        ' Numeric column types are written unquoted. Everything else, dates
                        ' included, goes through CStr and is quoted with embedded single quotes
                        ' doubled, so it's becomes 'it''s'. A date is therefore written in the
                        ' text form CStr gives it under the current culture.
                        Select Case rst.Fields(sField).Type
                            Case ADODB.DataTypeEnum.adInteger,
                         ADODB.DataTypeEnum.adSingle,
                         ADODB.DataTypeEnum.adDouble,
                         ADODB.DataTypeEnum.adCurrency,
                         ADODB.DataTypeEnum.adBigInt,
                         DataTypeEnum.adNumeric
                                sValueList &= rst.Fields(sField).Value & ","
                            Case Else
                                sValueList &= "'" & Replace(CStr(rst.Fields(sField).Value & ""), "'", "''") & "',"
                        End Select
                    Next
                    sValueList = clCommon.Chop(sValueList)

                    ' One INSERT statement is run per source row.
                    AccessDB.ExecuteSQL(sSQL & " VALUES (" & sValueList & ")")

                    rst.MoveNext()
                End While

                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns a comma-separated list of the non-header account numbers under the header account
    ''' sAccountNumber, descending recursively through header children. A number that is not a
    ''' header account gives an empty string, which is cached too. On any error the input number
    ''' itself is returned and is not cached.
    ''' </summary>
    Public Function getAllChildren(ByVal sAccountNumber As String) As String
        Try
            Try
                ' NameValueCollection.Item gives Nothing for a missing key, so a cached empty
                ' string still counts as a hit and skips the queries.
                If Not IsNothing(_ChildrenNumberMapping.Item(sAccountNumber)) Then
                    Return _ChildrenNumberMapping.Item(sAccountNumber)
                End If
            Catch ex As Exception
            End Try

            Dim sChildren As String = ""
            Dim ac As New Account("MYOB.Accounts", "AccountNumber", "MYOB.Import_Accounts")
            Dim sSQL As String = ""
            Dim rChildren As ADODB.Recordset
            Dim rAccount As ADODB.Recordset

            ' The lookup matches only header accounts, so a non-header number leaves rAccount
            ' empty and the result empty.
            rAccount = GetRecordset("SELECT AccountID, AccountNumber FROM MYOB.Accounts WHERE AccountNumber = '" & Replace(sAccountNumber, "'", "''") & "' AND AccountTypeID = 'H'")

            If Not rAccount.EOF Then
                ' Children are matched by comparing ParentAccountID with the header's AccountID,
                ' quoted as text.
                sSQL = "SELECT AccountID, AccountNumber, AccountTypeID FROM MYOB.Accounts WHERE ParentAccountID = '" & rAccount.Fields("AccountID").Value.ToString & "'"
                rChildren = GetRecordset(sSQL)

                While Not rChildren.EOF
                    ' A header child is replaced by its own leaf list through recursion, which
                    ' also fills the cache for that child; a non-header child contributes its own
                    ' number.
                    If rChildren.Fields("AccountTypeID").Value.ToString = "H" Then
                        If sChildren <> "" Then
                            sChildren &= "," & getAllChildren(rChildren.Fields("AccountNumber").Value.ToString)
                        Else
                            sChildren = getAllChildren(rChildren.Fields("AccountNumber").Value.ToString)
                        End If
                    Else
                        If sChildren <> "" Then
                            sChildren &= "," & rChildren.Fields("AccountNumber").Value.ToString
                        Else
                            sChildren = rChildren.Fields("AccountNumber").Value.ToString
                        End If
                    End If

                    rChildren.MoveNext()
                End While
            End If

            _ChildrenNumberMapping.Add(sAccountNumber, sChildren)
            Return sChildren

        Catch ex As Exception
            Return sAccountNumber
        End Try
    End Function

    ''' <summary>
    ''' Same walk as getAllChildren, but keyed and answered by AccountID; GetAccountBalances wraps
    ''' the result in commas to test membership. Example: header 10 with child 11 (non-header) and
    ''' child 12 (a header over 13 and 14) gives "11,13,14". On error it returns sAccountID itself,
    ''' which GetAccountBalances then treats as a one-account list.
    ''' </summary>
    Public Function getAllChildrenByID(ByVal sAccountID As String) As String
        Try
            Try
                If Not IsNothing(_ChildrenIDMapping.Item("ID" & sAccountID)) Then
                    Return _ChildrenIDMapping.Item("ID" & sAccountID)
                End If
            Catch ex As Exception
            End Try

            Dim sChildren As String = ""
            Dim ac As New Account("MYOB.Accounts", "AccountNumber", "MYOB.Import_Accounts")
            Dim sSQL As String = ""
            Dim rChildren As ADODB.Recordset
            Dim rAccount As ADODB.Recordset

            rAccount = GetRecordset("SELECT AccountID, AccountNumber FROM MYOB.Accounts WHERE AccountID = '" & Replace(sAccountID, "'", "''") & "' AND AccountTypeID = 'H'")

            If Not rAccount.EOF Then
                sSQL = "SELECT AccountID, AccountNumber, AccountTypeID FROM MYOB.Accounts WHERE ParentAccountID = '" & rAccount.Fields("AccountID").Value.ToString & "'"
                rChildren = GetRecordset(sSQL)

                While Not rChildren.EOF
                    If rChildren.Fields("AccountTypeID").Value.ToString = "H" Then
                        If sChildren <> "" Then
                            sChildren &= "," & getAllChildrenByID(rChildren.Fields("AccountID").Value.ToString)
                        Else
                            sChildren = getAllChildrenByID(rChildren.Fields("AccountID").Value.ToString)
                        End If
                    Else
                        If sChildren <> "" Then
                            sChildren &= "," & rChildren.Fields("AccountID").Value.ToString
                        Else
                            sChildren = rChildren.Fields("AccountID").Value.ToString
                        End If
                    End If

                    rChildren.MoveNext()
                End While
            End If

            ' Results, empty ones included, are cached under the prefixed key for later calls on
            ' the same instance.
            _ChildrenIDMapping.Add("ID" & sAccountID, sChildren)
            Return sChildren

        Catch ex As Exception
            Return sAccountID
        End Try
    End Function
    ''' <summary>
    ''' Classifies iYearToCheck against the data file's current financial year: earlier is LastYear,
    ''' equal is CurrentYear, later is NextYear. Each call reloads DataFileInformation.
    ''' </summary>
    Public Function IsCurrentYear(ByVal iYearToCheck As Integer) As FinancialYearOffset
        Try
            Dim dfi As DataFileInformation = New DataFileInformation
            dfi._ConnectedDatabase = _ConnectedDatabase
            dfi.Load()

            Select Case True
                Case iYearToCheck < dfi.CurrentFinancialYear
                    Return FinancialYearOffset.LastYear
                Case iYearToCheck = dfi.CurrentFinancialYear
                    Return FinancialYearOffset.CurrentYear
                Case iYearToCheck > dfi.CurrentFinancialYear
                    Return FinancialYearOffset.NextYear
            End Select

        Catch ex As Exception
            ' If loading or comparing fails, the year is reported as CurrentYear.
            Return FinancialYearOffset.CurrentYear
        End Try
    End Function

End Class
End Namespace
