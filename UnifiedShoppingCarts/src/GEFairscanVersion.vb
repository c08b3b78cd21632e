''' <summary>
''' Tracks the schema version of an Access database through a one-row "unified_software" table, and
''' moves the schema forward by fixed steps. The constructor records the running application's
''' version from its assembly info and publishes the table-name prefix through modFairscan, which
''' RunUpgrades reads later. CheckIfNew creates the version table when it is missing and caches that
''' result. Each RunUpgrades call picks the earliest step the stored version has not reached and
''' hands that one task to RunGenericUpgrades. Once every step is passed, it writes the running
''' version instead. The syntax properties give the base class Access-style SQL pieces, and
''' SetVersion always targets row 1.
''' </summary>
Public Class GEFairscanVersion
    Inherits clsGEVersionControl
    ''' <summary>
    ''' Holds CheckIfNew's result only after it has created the table; Nothing means the check must
    ''' still run.
    ''' </summary>
    Private bLastValue As Nullable(Of Boolean) = Nothing

    Protected Overrides ReadOnly Property DELETE_SYNTAX As String
        Get
            ' Jet SQL accepts the "DELETE * FROM" form.
            Return "DELETE * "
        End Get
    End Property

    Protected Overrides ReadOnly Property _FIELD_HEADER_START As String
        Get
            ' Square brackets quote identifiers in Access SQL, so names with spaces, such as
            ' "DEBTOR DETAILS TABLE", stay valid.
            Return "["
        End Get
    End Property

    Protected Overrides ReadOnly Property _FIELD_HEADER_END As String
        Get
            Return "]"
        End Get
    End Property

    Protected Overrides ReadOnly Property _NUMERIC_DELIMITER As String
        Get
            ' An empty delimiter leaves numeric values unquoted in generated SQL.
            Return ""
        End Get
    End Property

    Public Sub New(ByVal sTableHeader As String)
        MyBase.New(sTableHeader)
        ' RunUpgrades reads this shared prefix, so it must be set before any upgrade runs.
        modFairscan.FAIRSCAN_TABLE_HEADER = sTableHeader
        ' The running assembly's version is what SetVersion stores once no upgrade step remains.
        With My.Application.Info
            _Application_Name = .Title
            _Current_Version_Major = .Version.Major
            _Current_Version_Minor = .Version.Minor
            _Current_Version_Build = .Version.Build
            _Current_Version_Revision = .Version.Revision
        End With
    End Sub

    Public Overrides Function CheckIfNew() As Boolean
        Try
            ' A cached value skips the table lookup on later calls.
            If Not IsNothing(bLastValue) Then Return bLastValue
            ' The cast requires an Access database connection; any other type throws, and the
            ' Catch returns False.
            If Not CType(Me._ConnectedDatabase, RalleBex.Tables.clsAccessDatabase).CheckIfTableExists("unified_software") Then
                bLastValue = SetupAppTable()
                Return bLastValue
            Else
                ' This branch is not cached, so every call repeats the existence check.
                Return True 'This counts as new. Setup app table should set a row of ID 1.
            End If
        Catch ex As Exception
            Return False 'This is the database needing an update
        End Try
    End Function

    Public Overrides Function CheckIfFieldExists(ByVal sFieldName As String, ByVal sTableName As String) As Boolean
        Try
            ' Only the returned column list matters, so TOP 1 keeps the read small.
            Dim testSQL As String = "SELECT TOP 1 * FROM " + Me.SafeName(sTableName) + ";"
            Dim dt As DataTable = Me._ConnectedDatabase.getDataTable(testSQL, "")
            If IsNothing(dt) Then Return False 'the table doesn't exist
            For Each dc As DataColumn In dt.Columns
                ' The match ignores case and surrounding spaces, so " CardID" matches "cardid".
                If dc.ColumnName.ToUpper.Trim = sFieldName.ToUpper.Trim Then
                    Return True
                End If
            Next
            Return False
        Catch ex As Exception
            ' Ignore errors
            Return False
        End Try
    End Function

    Protected Overrides Function RunUpgrades() As Boolean
        Dim wvp As New RalleBex.geVersionParams
        Dim tableHeader = modFairscan.FAIRSCAN_TABLE_HEADER
        Dim dVer = CreateBuildString(_major, _minor, _build, _revision)

        If (dVer < CreateBuildString(1.0, 0.0, 0, 0)) Then
            wvp.SetVersion(1.0, 0.0, 0, 0)
            wvp.SetTasks(, "external_id", " TEXT(40)", tableHeader + "header")
        ElseIf (dVer < CreateBuildString(1.0, 0.0, 0, 1)) Then
            wvp.SetVersion(1.0, 0.0, 0, 1)
            wvp.SetTasks(, "external_id", " TEXT(40)", tableHeader + "DEBTOR DETAILS TABLE")
        ElseIf (dVer < CreateBuildString(1.0, 0.0, 0, 2)) Then
            wvp.SetVersion(1.0, 0.0, 0, 2)
            wvp.SetTasks(, "external_id", " TEXT(40)", tableHeader + "tblNewCust")
        ElseIf (dVer < CreateBuildString(1.0, 0.0, 0, 3)) Then
            wvp.SetVersion(1.0, 0.0, 0, 3)
            ' The index named PrimaryKey is dropped before the next step adds a COUNTER column to
            ' the same table.
            wvp.SetTasks(RalleBex.geVersionParams.AvailableFunctions.RUN_SQL, , , , "DROP INDEX PrimaryKey ON tblNewCust;")
        ElseIf (dVer < CreateBuildString(1.0, 0.0, 0, 4)) Then
            wvp.SetVersion(1.0, 0.0, 0, 4)
            wvp.SetTasks(, "new_cust_id", "COUNTER", tableHeader + "tblNewCust")
        ElseIf (dVer < CreateBuildString(1.0, 0.0, 0, 5)) Then
            wvp.SetVersion(1.0, 0.0, 0, 5)
            wvp.SetTasks(, "id", "COUNTER", tableHeader + "Body")
        ElseIf (dVer < CreateBuildString(1.0, 0.0, 0, 6)) Then
            wvp.SetVersion(1.0, 0.0, 0, 6)
            wvp.SetTasks(, "changecontrol", "TEXT(32) ", tableHeader + "DEBTOR DETAILS TABLE")
        ElseIf (dVer < CreateBuildString(1.0, 0.0, 0, 7)) Then
            wvp.SetVersion(1.0, 0.0, 0, 7)
            ' The same drop-then-COUNTER order is repeated for the debtor table in the steps for
            ' revisions 7 and 8.
            wvp.SetTasks(RalleBex.geVersionParams.AvailableFunctions.RUN_SQL, , , , "DROP INDEX PrimaryKey ON [DEBTOR DETAILS TABLE];")
        ElseIf (dVer < CreateBuildString(1.0, 0.0, 0, 8)) Then
            wvp.SetVersion(1.0, 0.0, 0, 8)
            wvp.SetTasks(, "id", "COUNTER", tableHeader + "DEBTOR DETAILS TABLE")
        ElseIf (dVer < CreateBuildString(1.0, 0.0, 0, 9)) Then
            wvp.SetVersion(1.0, 0.0, 0, 9)
            wvp.SetTasks(, "cardid", " TEXT(16)", tableHeader + "DEBTOR DETAILS TABLE")
        ElseIf (dVer < CreateBuildString(1.0, 0.0, 0, 10)) Then
            wvp.SetVersion(1.0, 0.0, 0, 10)
            ' The unique index spans Licensee and DebtorCode, and nulls are disallowed. Existing
            ' duplicate or null pairs make Access reject the statement.
            wvp.SetTasks(RalleBex.geVersionParams.AvailableFunctions.RUN_SQL, , , , "CREATE UNIQUE INDEX CustID On tblNewCust (Licensee, DebtorCode) WITH DISALLOW NULL;")
        ElseIf (dVer < CreateBuildString(1.0, 0.0, 0, 11)) Then
            wvp.SetVersion(1.0, 0.0, 0, 11)
            wvp.SetTasks(RalleBex.geVersionParams.AvailableFunctions.RUN_SQL, , , , "CREATE UNIQUE INDEX CustID On [DEBTOR DETAILS TABLE] (Licensee, accountcode) WITH DISALLOW NULL;")
        Else
            ' When no step remains, success means SetVersion returned a nonzero value.
            Return SetVersion(_Current_Version_Major, _Current_Version_Minor, _Current_Version_Build, _Current_Version_Revision) <> 0.0
        End If

        Return RunGenericUpgrades(wvp, True)
    End Function

    Protected Overrides Function SetupAppTable() As Boolean
        Try
            ' A backtick and brackets both quote names in Access. AUTOINCREMENT gives the first
            ' inserted row id 1, the row SetVersion later targets.
            Const sCreate As String = "CREATE TABLE `unified_software` " + _
                                            "(" + _
                                             "[id] AUTOINCREMENT PRIMARY KEY ," + _
                                             "[component] VARCHAR( 150 ) NOT NULL , " + _
                                             "[major] INTEGER NOT NULL ," + _
                                             "[minor] INTEGER NOT NULL ," + _
                                             "[build] INTEGER NOT NULL ," + _
                                             "[revision] INTEGER NOT NULL" + _
                                             ") ;"
            Dim bReturn = Me._ConnectedDatabase.ExecuteSQL(sCreate, False)
            ' The row is inserted only after the table has been created; if creation failed, the
            ' method returns False and inserts nothing.
            If bReturn Then
                'Insert Row with ID 1
                Return Me.InsertRecord()
            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function

    Protected Overrides Function SetVersion(ByVal iMajor As Integer, ByVal iMinor As Integer, ByVal iBuild As Integer, ByVal iRevision As Integer) As Double
        ' Pinning _id to 1 makes every version write update the single row that SetupAppTable
        ' inserted.
        _id = 1
        Return MyBase.SetVersion(iMajor, iMinor, iBuild, iRevision)
    End Function

End Class
