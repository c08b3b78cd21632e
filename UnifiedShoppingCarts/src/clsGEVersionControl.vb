' Keeps a database schema in step with the running application. It stores a four-part version per
' component in a unified_software table and applies numbered upgrade steps until the stored
' version catches up. CheckVersion calls UpdateVersion repeatedly; UpdateVersion makes sure the
' table and this application's row exist, loads that row and calls RunUpgrades. Each RunUpgrades
' call picks the first step whose threshold exceeds the stored version, describes it in a
' geVersionParams and hands it to RunGenericUpgrades, which runs the SQL and stores that step's
' version. Versions are compared as single numbers built by CreateBuildString, and the base class
' uses MySQL syntax while GEFairscanVersion swaps in Access syntax.
Imports RalleBex

''' <summary>
''' Upgrade list for an Access database: it overrides the SQL dialect pieces, checks for the version
''' table through the Access connection and writes every version change to the row with id 1.
''' </summary>
Public Class GEFairscanVersion
    Inherits clsGEVersionControl
    ' Make sure that there is a new record here every time the version is changed - otherwise if an update takes multiple stages
    ' the version number will not be high enough.
    Protected Overrides ReadOnly Property DELETE_SYNTAX() As String
        Get
            ' Access dialect values: DELETE with an asterisk here, and the next two properties
            ' give square brackets around field names.
            Return "DELETE * "
        End Get
    End Property
    Protected Overrides ReadOnly Property _FIELD_HEADER_START() As String
        Get
            Return "["
        End Get
    End Property

    Protected Overrides ReadOnly Property _FIELD_HEADER_END() As String
        Get
            Return "]"
        End Get
    End Property

    Protected Overrides ReadOnly Property _NUMERIC_DELIMITER() As String
        Get
            ' Empty, so numeric values get no delimiters.
            Return ""
        End Get
    End Property

    Public Sub New(ByVal sTableHeader As String)
        MyBase.New(sTableHeader)
        ' The prefix kept here is put in front of each AddField table name in RunUpgrades; RunSQL
        ' statements are used exactly as written.
        FAIRSCAN_TABLE_HEADER = sTableHeader
        ' Get version from app
        Dim tAsInfo As Microsoft.VisualBasic.ApplicationServices.AssemblyInfo = My.Application.Info
        _Application_Name = tAsInfo.Title
        _Current_Version_Major = tAsInfo.Version.Major
        _Current_Version_Minor = tAsInfo.Version.Minor
        _Current_Version_Build = tAsInfo.Version.Build
        _Current_Version_Revision = tAsInfo.Version.Revision
    End Sub

    ''' <summary>
    ''' Caches the result of creating the version table so this object does not try to create it
    ''' twice; it stays Nothing when the table already existed, so that case is rechecked on each
    ''' call.
    ''' </summary>
    Dim bLastValue As Boolean? = Nothing
    Public Overrides Function CheckIfNew() As Boolean
        Try
            If Not IsNothing(bLastValue) Then Return bLastValue
            ' Access has no SHOW TABLES, so existence is asked of the Access connection object;
            ' the cast throws if the connection is of another type, and the Catch turns that into
            ' False.
            If Not CType(_ConnectedDatabase, RalleBex.Tables.clsAccessDatabase).CheckIfTableExists("unified_software") Then
                bLastValue = SetupAppTable()
                Return bLastValue
            End If
            Return True
        Catch ex As Exception
            ' False makes UpdateVersion return False, so CheckVersion calls it again.
            Return False
        End Try
    End Function

    Public Overrides Function CheckIfFieldExists(sFieldName As String, sTableName As String) As Boolean
        Try
            ' Reads the table's columns from a one-row query result rather than from a schema
            ' catalog.
            Dim sSQL As String = "SELECT TOP 1 * FROM " & SafeName(sTableName) & ";"
            Dim dtColumns As DataTable = _ConnectedDatabase.getDataTable(sSQL, "")
            If IsNothing(dtColumns) Then Return False
            ' Iterate through columns in table
            For Each oColumn As DataColumn In dtColumns.Columns
                ' If matches field name then return
                If oColumn.ColumnName.ToUpper.Trim = sFieldName.ToUpper.Trim Then Return True
            Next
            ' No match found, return false
            Return False
        Catch ex As Exception
            ' Any error counts as not found, so RunGenericUpgrades goes on to try the ALTER TABLE.
            Return False
        End Try

    End Function

    Protected Overrides Function RunUpgrades() As Boolean

        Dim oParams As New geVersionParams
        Dim sTablePrefix As String = FAIRSCAN_TABLE_HEADER
        ' Fairscan DB

        If CreateBuildString(_major, _minor, _build, _revision) < CreateBuildString(1, 0, 0, 0) Then
            oParams.SetVersion(1, 0, 0, 0)
            ' If the column already exists, RunGenericUpgrades skips the ALTER and only records
            ' the version, so rerunning a step that was already applied does no harm.
            oParams.SetTasks(geVersionParams.AvailableFunctions.AddField, "external_id", " TEXT(40)", sTablePrefix & "header", "")

        ElseIf CreateBuildString(_major, _minor, _build, _revision) < CreateBuildString(1, 0, 0, 1) Then
            oParams.SetVersion(1, 0, 0, 1)
            oParams.SetTasks(geVersionParams.AvailableFunctions.AddField, "external_id", " TEXT(40)", sTablePrefix & "DEBTOR DETAILS TABLE", "")

        ElseIf CreateBuildString(_major, _minor, _build, _revision) < CreateBuildString(1, 0, 0, 2) Then
            oParams.SetVersion(1, 0, 0, 2)
            oParams.SetTasks(geVersionParams.AvailableFunctions.AddField, "external_id", " TEXT(40)", sTablePrefix & "tblNewCust", "")

        ElseIf CreateBuildString(_major, _minor, _build, _revision) < CreateBuildString(1, 0, 0, 3) Then
            oParams.SetVersion(1, 0, 0, 3)
            ' RunSQL statements run as written, so this one names tblNewCust without the prefix,
            ' and nothing checks beforehand whether the index is still there.
            oParams.SetTasks(geVersionParams.AvailableFunctions.RunSQL, "", "", "", "DROP INDEX PrimaryKey ON tblNewCust;")

        ElseIf CreateBuildString(_major, _minor, _build, _revision) < CreateBuildString(1, 0, 0, 4) Then
            oParams.SetVersion(1, 0, 0, 4)
            ' COUNTER is the Access auto-number type; the PrimaryKey index on this table is
            ' dropped one step earlier.
            oParams.SetTasks(geVersionParams.AvailableFunctions.AddField, "new_cust_id", "COUNTER", sTablePrefix & "tblNewCust", "")

        ElseIf CreateBuildString(_major, _minor, _build, _revision) < CreateBuildString(1, 0, 0, 5) Then
            oParams.SetVersion(1, 0, 0, 5)
            oParams.SetTasks(geVersionParams.AvailableFunctions.AddField, "id", "COUNTER", sTablePrefix & "Body", "")

        ElseIf CreateBuildString(_major, _minor, _build, _revision) < CreateBuildString(1, 0, 0, 6) Then
            oParams.SetVersion(1, 0, 0, 6)
            oParams.SetTasks(geVersionParams.AvailableFunctions.AddField, "changecontrol", "TEXT(32) ", sTablePrefix & "DEBTOR DETAILS TABLE", "")
        ElseIf CreateBuildString(_major, _minor, _build, _revision) < CreateBuildString(1, 0, 0, 7) Then
            oParams.SetVersion(1, 0, 0, 7)
            ' The table name contains spaces, so it is bracketed by hand in this raw statement.
            oParams.SetTasks(geVersionParams.AvailableFunctions.RunSQL, "", "", "", "DROP INDEX PrimaryKey ON [DEBTOR DETAILS TABLE];")
        ElseIf CreateBuildString(_major, _minor, _build, _revision) < CreateBuildString(1, 0, 0, 8) Then
            oParams.SetVersion(1, 0, 0, 8)
            oParams.SetTasks(geVersionParams.AvailableFunctions.AddField, "id", "COUNTER", sTablePrefix & "DEBTOR DETAILS TABLE", "")

        ElseIf CreateBuildString(_major, _minor, _build, _revision) < CreateBuildString(1, 0, 0, 9) Then
            oParams.SetVersion(1, 0, 0, 9)
            oParams.SetTasks(geVersionParams.AvailableFunctions.AddField, "cardid", " TEXT(16)", sTablePrefix & "DEBTOR DETAILS TABLE", "")

        ElseIf CreateBuildString(_major, _minor, _build, _revision) < CreateBuildString(1, 0, 0, 10) Then
            oParams.SetVersion(1, 0, 0, 10)
            ' As a unique index with DISALLOW NULL, this rejects Null Licensee or DebtorCode
            ' values and duplicate pairs, so existing rows of either kind make the step fail and
            ' throw.
            oParams.SetTasks(geVersionParams.AvailableFunctions.RunSQL, "", "", "", "CREATE UNIQUE INDEX CustID On tblNewCust (Licensee, DebtorCode) WITH DISALLOW NULL;")

        ElseIf CreateBuildString(_major, _minor, _build, _revision) < CreateBuildString(1, 0, 0, 11) Then
            oParams.SetVersion(1, 0, 0, 11)
            oParams.SetTasks(geVersionParams.AvailableFunctions.RunSQL, "", "", "", "CREATE UNIQUE INDEX CustID On [DEBTOR DETAILS TABLE] (Licensee, accountcode) WITH DISALLOW NULL;")
        Else
            Return SetVersion(_Current_Version_Major, _Current_Version_Minor, _Current_Version_Build, _Current_Version_Revision) <> 0
        End If
        ' Returns False or throws. On False, CheckVersion loops once more and the next call picks
        ' the following step.
        Return RunGenericUpgrades(oParams, True)

    End Function


    ''' <summary>
    ''' Access form of the table creation, using AUTOINCREMENT and INTEGER with bracketed field
    ''' names; the seed row from InsertRecord starts the version at 0.0.0.0.
    ''' </summary>
    Protected Overrides Function SetupAppTable() As Boolean
        Try
            If _ConnectedDatabase.ExecuteSQL("CREATE TABLE `unified_software` ([id] AUTOINCREMENT PRIMARY KEY ," &
                                    "[component] VARCHAR( 150 ) NOT NULL ," &
                                    " [major] INTEGER NOT NULL ," &
                                    "[minor] INTEGER NOT NULL ," &
                                    "[build] INTEGER NOT NULL ," &
                                    "[revision] INTEGER NOT NULL " &
                                    ") ;", False) Then
                Return InsertRecord()
            End If
            Return False
        Catch ex As Exception
            Return False
        End Try
    End Function

    Protected Overrides Function SetVersion(iMajor As Integer, iMinor As Integer, iBuild As Integer, iRevision As Integer) As Double
        ' Every write goes to id 1, whatever record Load brought in, so on this database the
        ' version always lives in that row.
        _id = 1
        Return MyBase.SetVersion(iMajor, iMinor, iBuild, iRevision)
    End Function
End Class
''' <summary>
''' Base for the upgrade lists: it holds the loaded version row, drives the upgrade loop and runs
''' single steps, so a subclass only has to supply RunUpgrades.
''' </summary>
Public MustInherit Class clsGEVersionControl
    Inherits RalleBex.Tables.MYSQL_Table
    ' YOU WILL NEED TO BE WARY OF LOWER CASE TABLE NAMES
    ' Important - this is not synchronised or standardised in any way so similar components will register differently for each application even on the same database.
    Protected _id As Integer
    Protected _component As String
    ''' <summary>
    ''' _major to _revision hold the version of the loaded row, and the upgrade chains compare
    ''' against them; SetVersion overwrites them before storing.
    ''' </summary>
    Protected _major As Integer
    Protected _minor As Integer
    Protected _build As Integer
    Protected _revision As Integer
    Protected _Application_Name As String
    ''' <summary>
    ''' The running assembly's version, which is the target that CheckVersion compares the stored
    ''' version with.
    ''' </summary>
    Protected _Current_Version_Major As Integer
    Protected _Current_Version_Minor As Integer
    Protected _Current_Version_Build As Integer
    Protected _Current_Version_Revision As Integer

    ''' <summary>
    ''' Called by UpdateVersion inside the CheckVersion loop until it returns True, so it must do at
    ''' most one step and return True only when no step is left.
    ''' </summary>
    Protected MustOverride Function RunUpgrades() As Boolean

    Public Property id() As Integer
        Get
            Return _id
        End Get
        Set(ByVal Value As Integer)
            _id = Value
        End Set
    End Property

    Public Property component() As String
        Get
            Return _component
        End Get
        Set(ByVal Value As String)
            _component = Value
        End Set
    End Property

    Public Property major() As Integer
        Get
            Return _major
        End Get
        Set(ByVal Value As Integer)
            _major = Value
        End Set
    End Property

    Public Property minor() As Integer
        Get
            Return _minor
        End Get
        Set(ByVal Value As Integer)
            _minor = Value
        End Set
    End Property

    Public Property build() As Integer
        Get
            Return _build
        End Get
        Set(ByVal Value As Integer)
            _build = Value
        End Set
    End Property

    Public Property revision() As Integer
        Get
            Return _revision
        End Get
        Set(ByVal Value As Integer)
            _revision = Value
        End Set
    End Property

    Public Sub New(ByVal sTableHeader As String)
        ' The table name is fixed as unified_software for every subclass; rows are told apart by
        ' their component value.
        MyBase.New("unified_software", "id", "unified_software", Nothing)

        ' Get version from app
        Dim tAsInfo As Microsoft.VisualBasic.ApplicationServices.AssemblyInfo = My.Application.Info
        _Application_Name = tAsInfo.Title
        _Current_Version_Major = tAsInfo.Version.Major
        _Current_Version_Minor = tAsInfo.Version.Minor
        _Current_Version_Build = tAsInfo.Version.Build
        _Current_Version_Revision = tAsInfo.Version.Revision
    End Sub


    Public Overloads Sub Load(Optional ByVal RecordID As Double = 0, Optional ByVal UserID As String = "")
        ' The base Load always receives Nothing as its second argument.
        MyBase.Load(RecordID, Nothing)
    End Sub


    Public Overridable Function CheckIfNew() As Boolean
        Try
            ' MySQL query; an empty result means the table is missing, and it is then created
            ' together with its seed row.
            Dim oData As DataTable = _ConnectedDatabase.getDataTable("show tables like 'unified_software';", "")
            If IsNothing(oData) Then Return False
            If oData.Rows.Count = 0 Then
                Return SetupAppTable()
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    Protected Overridable Function SetupAppTable() As Boolean
        Try
            If _ConnectedDatabase.ExecuteSQL("CREATE TABLE `unified_software` (" &
                "`id` INT(11) NOT NULL AUTO_INCREMENT PRIMARY KEY ," &
                "`component` VARCHAR( 150 ) NOT NULL ," &
                " `major` INT NOT NULL ," &
                "`minor` INT NOT NULL ," &
                "`build` INT NOT NULL ," &
                "`revision` INT NOT NULL " &
                ") ;", False) Then
                Return InsertRecord()
            End If
            Return False
        Catch ex As Exception
            Return False
        End Try
    End Function

    Protected Overridable Function InsertRecord() As Boolean
        Return _ConnectedDatabase.ExecuteSQL("INSERT INTO unified_software (component, major, minor, build, revision) VALUES ('" & Replace(_Application_Name, "'", "''") & "', 0,0,0,0)", False)
    End Function

    Public Overridable Function CheckVersion(ByRef pwProgressWindow As RalleBex.ProgressWindow) As Boolean
        Try
            ' Each pass makes at most one upgrade step, and DoEvents lets the window repaint
            ' between passes. The loop ends only when UpdateVersion returns True: after the final
            ' step, after an error, or when the version row cannot be created.
            Do Until UpdateVersion(pwProgressWindow) = True
                Application.DoEvents()
            Loop
            ' Equal build numbers mean the database reached the assembly version; otherwise the
            ' user decides whether to carry on, and Yes gives True.
            If (CreateBuildString(_Current_Version_Major, _Current_Version_Minor, _Current_Version_Build, _Current_Version_Revision) = CreateBuildString(_major, _minor, _build, _revision)) Then
                Return True
            Else
                Return MsgBox("Sorry, database could not be upgraded.  Do you want to continue running the application anyway?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes
            End If
        Catch ex As Exception
            Return False
        End Try

    End Function


    Protected Overridable Function UpdateVersion(ByRef pwProgressWindow As RalleBex.ProgressWindow) As Boolean
        Try
            ' If the progress window is Nothing, this line throws, the Catch returns True and the
            ' loop ends without any upgrade.
            pwProgressWindow.ProcessName.Text = "Updating Database version"
            Application.DoEvents()
            If CheckIfNew() Then
                ' Check if there is a version record
                Dim odt_Update As DataTable = _ConnectedDatabase.getDataTable("SELECT id FROM unified_software WHERE component = '" & Replace(_Application_Name, "'", "''") & "'", "")
                Dim dtRow As DataRow
                If odt_Update.Rows.Count = 0 Then
                    ' NO VERSION RECORD - Add one
                    InsertRecord()
                    odt_Update = _ConnectedDatabase.getDataTable("SELECT id FROM unified_software WHERE component = '" & Replace(_Application_Name, "'", "''") & "'", "")
                    ' True here stops the CheckVersion loop rather than retrying a row that cannot
                    ' be written; CheckVersion then finds the versions differ and asks the user.
                    If odt_Update.Rows.Count = 0 Then
                        ' Problem with database.
                        MsgBox("Unable to setup version control")
                        Return True
                    End If
                End If
                dtRow = odt_Update.Rows(0)
                ' Load runs before RunUpgrades, which reads _major to _revision.
                Load(dtRow("id"))
                ' Version record exists. Create new record if it doesn't.
                Return RunUpgrades()
            Else
                ' False means the table could not be confirmed or created, so CheckVersion calls
                ' again.
                Return False
            End If
        Catch ex As Exception
            ' Upgrade steps report failure by throwing, so an error lands here and True stops the
            ' loop with the versions still unequal.
            Return True
        End Try
    End Function
    ' UPGRADE FUNCTIONS
    ' iMajor
    ' iMinor
    ' iBuild
    ' iRevision
    Public Function OsCommerceUpgrades() As Boolean
        ' Alterations specific to OsCommerce databases
        Dim sCmd As String
        Dim dVersion As Double = CreateBuildString(_major, _minor, _build, _revision)
        If dVersion < CreateBuildString(1, 0, 0, 0) Then
            sCmd = "ALTER TABLE `products_to_categories` DROP PRIMARY KEY;"
            If ExecuteSQL(sCmd, False) Then
                If SetVersion(1, 0, 0, 0) <> 0 Then Return False
            Else
                MsgBox("Unable to upgrade database to version 1.0.0.1")
            End If
        ElseIf dVersion < CreateBuildString(1, 0, 0, 1) Then
            sCmd = "ALTER TABLE `products_to_categories` ADD `id` INT NOT NULL AUTO_INCREMENT PRIMARY KEY FIRST;"
            If ExecuteSQL(sCmd, False) Then
                If SetVersion(1, 0, 0, 1) <> 0 Then Return False
            Else
                MsgBox("Unable to upgrade database to version 1.0.0.1")
                Return True
            End If
        ElseIf dVersion < CreateBuildString(1, 0, 0, 2) Then
            sCmd = "ALTER TABLE `categories_description` DROP PRIMARY KEY;"
            If ExecuteSQL(sCmd, False) Then
                If SetVersion(1, 0, 0, 2) <> 0 Then Return False
            Else
                MsgBox("Unable to upgrade database to version 1.0.0.2")
            End If
        ElseIf dVersion < CreateBuildString(1, 0, 0, 3) Then
            sCmd = "ALTER TABLE `categories_description` ADD `id` INT NOT NULL AUTO_INCREMENT PRIMARY KEY FIRST;"
            If ExecuteSQL(sCmd, False) Then
                If SetVersion(1, 0, 0, 3) <> 0 Then Return False
            Else
                MsgBox("Unable to upgrade database to version 1.0.0.3")
                Return True
            End If
        ElseIf dVersion < CreateBuildString(1, 0, 0, 4) Then
            sCmd = "ALTER TABLE `categories` ADD `customlistid` INT NOT NULL;"
            If ExecuteSQL(sCmd, False) Then
                If SetVersion(1, 0, 0, 4) <> 0 Then Return False
            Else
                MsgBox("Unable to upgrade database to version 1.0.0.4")
                Return True
            End If
        ElseIf dVersion < CreateBuildString(1, 0, 0, 5) Then
            sCmd = "ALTER TABLE `products_attributes` ADD `products_sku` VARCHAR( 12 ) NOT NULL,ADD `change_control` VARCHAR( 12 ) NOT NULL "
            If ExecuteSQL(sCmd, False) Then
                If SetVersion(1, 0, 0, 5) <> 0 Then Return False
            Else
                MsgBox("Unable to upgrade database to version 1.0.0.5")
                Return True
            End If
        ElseIf dVersion < CreateBuildString(1, 0, 0, 6) Then
            sCmd = "ALTER TABLE `customers` ADD `in_myob` CHAR( 1 ) NOT NULL DEFAULT 'N';"
            If ExecuteSQL(sCmd, False) Then
                If SetVersion(1, 0, 0, 6) <> 0 Then Return False
            Else
                MsgBox("Unable to upgrade database to version 1.0.0.6")
                Return True
            End If
        Else
            ' Past the last step, the assembly version is stored, and a nonzero Store result gives
            ' True.
            Return SetVersion(_Current_Version_Major, _Current_Version_Minor, _Current_Version_Build, _Current_Version_Revision) <> 0
        End If
    End Function

    ''' <summary>
    ''' With bCheckIfFieldExists, an AddField whose column is already there, or a DeleteField whose
    ''' column is already gone, only records the step's version, so a partly applied upgrade can be
    ''' rerun. RunSQL has no such check. Both the skip path and the success path return False, and
    ''' failure is reported by throwing.
    ''' </summary>
    Protected Overridable Function RunGenericUpgrades(ByVal oParams As geVersionParams, Optional bCheckIfFieldExists As Boolean = False) As Boolean
        Try
            If bCheckIfFieldExists Then
                Select Case oParams.FunctionToRun
                    Case geVersionParams.AvailableFunctions.AddField
                        If CheckIfFieldExists(oParams.FieldName, oParams.TableName) Then
                            SetVersion(oParams.Major, oParams.Minor, oParams.Build, oParams.Revision)
                            Return False
                        End If
                    Case geVersionParams.AvailableFunctions.DeleteField
                        If Not CheckIfFieldExists(oParams.FieldName, oParams.TableName) Then
                            SetVersion(oParams.Major, oParams.Minor, oParams.Build, oParams.Revision)
                            Return False
                        End If
                End Select
            End If

            Select Case oParams.FunctionToRun
                Case geVersionParams.AvailableFunctions.AddField
                    ' The column type string is appended after the field name, so it can carry
                    ' extra clauses, as the product_attribute step in GEOpenCartVersion does.
                    If _ConnectedDatabase.ExecuteSQL("ALTER TABLE " & SafeName(oParams.TableName) & " ADD " & SafeName(oParams.FieldName) & " " & oParams.FieldType, False) Then
                        If SetVersion(oParams.Major, oParams.Minor, oParams.Build, oParams.Revision) <> 0 Then Return False
                    Else
                        Throw New Exception("Unable to upgrade database to version " & oParams.FullVersion)
                    End If
                Case geVersionParams.AvailableFunctions.DeleteField
                    If _ConnectedDatabase.ExecuteSQL("ALTER TABLE " & SafeName(oParams.TableName) & " DROP COLUMN " & SafeName(oParams.FieldName), False) Then
                        If SetVersion(oParams.Major, oParams.Minor, oParams.Build, oParams.Revision) <> 0 Then Return False
                    Else
                        Throw New Exception("Unable to upgrade database to version " & oParams.FullVersion)
                    End If
                Case geVersionParams.AvailableFunctions.RunSQL
                    ' For RunSQL only FullQuery and the version are read; the field and table
                    ' arguments are not used here.
                    If _ConnectedDatabase.ExecuteSQL(oParams.FullQuery, False) Then
                        If SetVersion(oParams.Major, oParams.Minor, oParams.Build, oParams.Revision) <> 0 Then Return False
                    Else
                        Throw New Exception("Unable to upgrade database to version " & oParams.FullVersion)
                    End If
            End Select
        Catch ex As Exception
            ' Any error, including the ones thrown above, is replaced by this generic message
            ' carrying the step's version.
            Throw New Exception("Uncaught Error: Unable to upgrade database to version " & oParams.FullVersion)
        End Try
    End Function
    Protected Overridable Function CreateBuildString(dMajor As Double, dMinor As Double, iBuild As Integer, iRevision As Integer) As Double
        dMajor *= 1000000000
        dMinor *= 1000000
        iBuild *= 1000
        Return dMajor + dMinor + iBuild + iRevision
    End Function

    ''' <summary>
    ''' Updates the in-memory version first and then stores the loaded record; callers treat a
    ''' nonzero result from Store as success.
    ''' </summary>
    Protected Overridable Function SetVersion(iMajor As Integer, iMinor As Integer, iBuild As Integer, iRevision As Integer) As Double
        _major = iMajor
        _minor = iMinor
        _build = iBuild
        _revision = iRevision
        Return Me.Store(True, "", False)
    End Function

End Class

''' <summary>
''' Upgrade list for a MySQL cart schema whose table names share a prefix given to the constructor.
''' </summary>
Public Class GEOpenCartVersion
    Inherits clsGEVersionControl
    Public Sub New(ByVal sTableHeader As String)
        MyBase.New(sTableHeader)
        ' Each step below builds its table names from this prefix.
        OPENCART_TABLE_HEADER = sTableHeader
        ' Get version from app
        Dim tAsInfo As Microsoft.VisualBasic.ApplicationServices.AssemblyInfo = My.Application.Info
        _Application_Name = tAsInfo.Title
        _Current_Version_Major = tAsInfo.Version.Major
        _Current_Version_Minor = tAsInfo.Version.Minor
        _Current_Version_Build = tAsInfo.Version.Build
        _Current_Version_Revision = tAsInfo.Version.Revision
    End Sub
    Protected Overrides Function RunUpgrades() As Boolean
        Dim oCartParam As New geVersionParams
        Dim sTablePrefix As String = OPENCART_TABLE_HEADER

        If CreateBuildString(_major, _minor, _build, _revision) < CreateBuildString(1, 0, 0, 0) Then
            oCartParam.SetVersion(1, 0, 0, 0)
            ' Each DROP PRIMARY KEY step comes before the step that adds id with PRIMARY KEY
            ' FIRST, since MySQL allows one primary key per table; FIRST puts the new column at
            ' the front.
            oCartParam.SetTasks(geVersionParams.AvailableFunctions.RunSQL, "id", "",
                                sTablePrefix & "product_to_category",
                                                         "ALTER TABLE `" & sTablePrefix & "product_to_category` DROP PRIMARY KEY;")


        ElseIf CreateBuildString(_major, _minor, _build, _revision) < CreateBuildString(1, 0, 0, 1) Then
            oCartParam.SetVersion(1, 0, 0, 1)
            oCartParam.SetTasks(geVersionParams.AvailableFunctions.AddField, "id", "INT NOT NULL AUTO_INCREMENT PRIMARY KEY FIRST", sTablePrefix & "product_to_category", "")

        ElseIf CreateBuildString(_major, _minor, _build, _revision) < CreateBuildString(1, 0, 0, 2) Then
            oCartParam.SetVersion(1, 0, 0, 2)
            oCartParam.SetTasks(geVersionParams.AvailableFunctions.RunSQL, "id", "",
                                sTablePrefix & "category_description",
                                                         "ALTER TABLE `" & sTablePrefix & "category_description` DROP PRIMARY KEY;")

        ElseIf CreateBuildString(_major, _minor, _build, _revision) < CreateBuildString(1, 0, 0, 3) Then
            oCartParam.SetVersion(1, 0, 0, 3)
            oCartParam.SetTasks(geVersionParams.AvailableFunctions.AddField, "id", "INT NOT NULL AUTO_INCREMENT PRIMARY KEY FIRST", sTablePrefix & "category_description", "")

        ElseIf CreateBuildString(_major, _minor, _build, _revision) < CreateBuildString(1, 0, 0, 4) Then
            oCartParam.SetVersion(1, 0, 0, 4)
            ' The trailing semicolon ends up at the end of the ALTER statement that
            ' RunGenericUpgrades builds.
            oCartParam.SetTasks(geVersionParams.AvailableFunctions.AddField, "external_id", "VARCHAR(38) NOT NULL;", sTablePrefix & "category", "")

        ElseIf CreateBuildString(_major, _minor, _build, _revision) < CreateBuildString(1, 0, 0, 5) Then
            oCartParam.SetVersion(1, 0, 0, 5)
            ' The type string carries a second ADD, giving ALTER TABLE <prefix>product_attribute
            ' ADD products_sku VARCHAR( 12 ) NOT NULL,ADD `change_control` VARCHAR( 12 ) NOT NULL
            ' ; with names passed through SafeName. The existence check looks only at
            ' products_sku.
            oCartParam.SetTasks(geVersionParams.AvailableFunctions.AddField, "products_sku", "VARCHAR( 12 ) NOT NULL,ADD `change_control` VARCHAR( 12 ) NOT NULL ;", sTablePrefix & "product_attribute", "")

        ElseIf CreateBuildString(_major, _minor, _build, _revision) < CreateBuildString(1, 0, 0, 6) Then
            oCartParam.SetVersion(1, 0, 0, 6)
            oCartParam.SetTasks(geVersionParams.AvailableFunctions.AddField, "external_id", "VARCHAR( 38 ) NOT NULL;", sTablePrefix & "customer", "")

        ElseIf CreateBuildString(_major, _minor, _build, _revision) < CreateBuildString(1, 0, 0, 7) Then
            oCartParam.SetVersion(1, 0, 0, 7)
            oCartParam.SetTasks(geVersionParams.AvailableFunctions.RunSQL, "id", "",
                                sTablePrefix & "product_attribute",
                                                         "ALTER TABLE `" & sTablePrefix & "product_attribute` DROP PRIMARY KEY;")

        ElseIf CreateBuildString(_major, _minor, _build, _revision) < CreateBuildString(1, 0, 0, 8) Then
            oCartParam.SetVersion(1, 0, 0, 8)
            oCartParam.SetTasks(geVersionParams.AvailableFunctions.AddField, "id", "INT NOT NULL AUTO_INCREMENT PRIMARY KEY FIRST;", sTablePrefix & "product_attribute", "")

        ElseIf CreateBuildString(_major, _minor, _build, _revision) < CreateBuildString(1, 0, 0, 9) Then
            oCartParam.SetVersion(1, 0, 0, 9)
            oCartParam.SetTasks(geVersionParams.AvailableFunctions.RunSQL, "id", "",
                                sTablePrefix & "category_to_store",
                                                         "ALTER TABLE `" & sTablePrefix & "category_to_store` DROP PRIMARY KEY;")

        ElseIf CreateBuildString(_major, _minor, _build, _revision) < CreateBuildString(1, 0, 0, 10) Then
            oCartParam.SetVersion(1, 0, 0, 10)
            oCartParam.SetTasks(geVersionParams.AvailableFunctions.AddField, "id", "INT NOT NULL AUTO_INCREMENT PRIMARY KEY FIRST;", sTablePrefix & "category_to_store", "")

        ElseIf CreateBuildString(_major, _minor, _build, _revision) < CreateBuildString(1, 0, 0, 11) Then
            oCartParam.SetVersion(1, 0, 0, 11)
            oCartParam.SetTasks(geVersionParams.AvailableFunctions.RunSQL, "id", "",
                                sTablePrefix & "product_to_store",
                                                         "ALTER TABLE `" & sTablePrefix & "product_to_store` DROP PRIMARY KEY;")

        ElseIf CreateBuildString(_major, _minor, _build, _revision) < CreateBuildString(1, 0, 0, 12) Then
            oCartParam.SetVersion(1, 0, 0, 12)
            oCartParam.SetTasks(geVersionParams.AvailableFunctions.AddField, "id", "INT NOT NULL AUTO_INCREMENT PRIMARY KEY FIRST;", sTablePrefix & "product_to_store", "")

        ElseIf CreateBuildString(_major, _minor, _build, _revision) < CreateBuildString(3, 3, 4, 0) Then
            oCartParam.SetVersion(3, 3, 4, 0)
            oCartParam.SetTasks(geVersionParams.AvailableFunctions.AddField, "external_id", "varchar(38) NOT NULL;", sTablePrefix & "order", "")

        ElseIf CreateBuildString(_major, _minor, _build, _revision) < CreateBuildString(3, 3, 5, 0) Then
            oCartParam.SetVersion(3, 3, 5, 0)
            oCartParam.SetTasks(geVersionParams.AvailableFunctions.AddField, "version", "varchar(10) NOT NULL;", sTablePrefix & "product", "")

        ElseIf CreateBuildString(_major, _minor, _build, _revision) < CreateBuildString(3, 3, 6, 0) Then
            oCartParam.SetVersion(3, 3, 6, 0)
            oCartParam.SetTasks(geVersionParams.AvailableFunctions.AddField, "external_id", "varchar(38) NOT NULL;", sTablePrefix & "tax_class", "")

        ElseIf CreateBuildString(_major, _minor, _build, _revision) < CreateBuildString(3, 3, 7, 0) Then
            oCartParam.SetVersion(3, 3, 7, 0)
            oCartParam.SetTasks(geVersionParams.AvailableFunctions.AddField, "version", "varchar(10) NOT NULL;", sTablePrefix & "tax_class", "")

        ElseIf CreateBuildString(_major, _minor, _build, _revision) < CreateBuildString(3, 3, 8, 0) Then
            oCartParam.SetVersion(3, 3, 8, 0)
            oCartParam.SetTasks(geVersionParams.AvailableFunctions.AddField, "external_id", "varchar(38) NOT NULL;", sTablePrefix & "tax_rate", "")

        ElseIf CreateBuildString(_major, _minor, _build, _revision) < CreateBuildString(3, 3, 9, 0) Then
            oCartParam.SetVersion(3, 3, 9, 0)
            oCartParam.SetTasks(geVersionParams.AvailableFunctions.AddField, "version", "varchar(10) NOT NULL;", sTablePrefix & "tax_rate", "")

        Else
            Return SetVersion(_Current_Version_Major, _Current_Version_Minor, _Current_Version_Build, _Current_Version_Revision) <> 0
        End If
        Return RunGenericUpgrades(oCartParam, True)
    End Function

End Class
