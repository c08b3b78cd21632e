' Keeps a per-application version row in the MySQL table unified_software and brings the schema up
' to the running assembly's version. The constructor captures the assembly title and its four
' version parts. UpdateVersion makes sure the table and a row for that title exist, loads the row,
' and hands off to an upgrade routine. oldCheckVersion calls UpdateVersion in a loop and then
' compares the stored version with the assembly's. Versions are compared as single numbers built
' by CreateBuildString, and SetVersion writes a version back through the inherited Store.
Imports RalleBex.Tables
Imports RalleBex.Common
Public Class DBVersionControl

    Inherits MYSQL_Table

    ''' <summary>
    ''' The assembly title; it is the component value that identifies this application's row in
    ''' unified_software.
    ''' </summary>
    Private ReadOnly _Application_Name As String
    Private ReadOnly _Current_Version_Major As Integer
    Private ReadOnly _Current_Version_Minor As Integer
    Private ReadOnly _Current_Version_Build As Integer
    Private ReadOnly _Current_Version_Revision As Integer

    ''' <summary>
    ''' These mirror the unified_software columns. The version parts are held as strings and
    ''' converted implicitly when they are passed to CreateBuildString.
    ''' </summary>
    Public Property id As String
    Public Property component As String
    Public Property major As String
    Public Property minor As String
    Public Property build As String
    Public Property revision As String

    Public Sub New()
        ' The base is given unified_software as both input and output table, with id as the key
        ' field.
        MyBase.New("unified_software", "id", "unified_software", Nothing)
        Dim MyAssemblyInfo As Microsoft.VisualBasic.ApplicationServices.AssemblyInfo = My.Application.Info

        _Application_Name = MyAssemblyInfo.Title
        _Current_Version_Major = MyAssemblyInfo.Version.Major
        _Current_Version_Minor = MyAssemblyInfo.Version.Minor
        _Current_Version_Build = MyAssemblyInfo.Version.Build
        _Current_Version_Revision = MyAssemblyInfo.Version.Revision
        MyAssemblyInfo = Nothing
    End Sub

    ''' <summary>
    ''' Loads the row whose id is RecordID, passing the base load a null field list.
    ''' </summary>
    Public Overloads Sub Load(Optional ByVal RecordID As Double = 0, Optional UserID As String = "")
        Dim AllUserFields As String() = Nothing

        MyBase.Load(RecordID, AllUserFields)
    End Sub

    Public Function GetRecords() As ADODB.Recordset
        Dim _SQL As String = "SELECT * FROM " & _INPUT_TABLE & " ORDER BY " & _INDEX_FIELD & ";"
        Return _ConnectedDatabase.GetRecordset(_SQL)
    End Function

    Protected Sub CheckIfNew()
        ' SHOW TABLES LIKE returns no rows when the table is absent, so EOF means the table must
        ' be created.
        Dim MyRS As ADODB.Recordset = _ConnectedDatabase.GetRecordset("SHOW TABLES LIKE 'unified_software';")
        If MyRS.EOF Then
            SetupAppTable()
        End If
    End Sub

    Protected Function SetupAppTable() As Boolean
        Try
            If Not _ConnectedDatabase.ExecuteSQL("CREATE TABLE `unified_software` (`id` INT(11) NOT NULL AUTO_INCREMENT PRIMARY KEY ," &
                "`component` VARCHAR( 150 ) NOT NULL , `major` INT NOT NULL ,`minor` INT NOT NULL ,`build` INT NOT NULL ,`revision` INT NOT NULL ) ;") Then
                Return False
            End If
            If Not InsertRecord() Then
                Return False
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Makes a value fit inside a single-quoted MySQL literal by doubling backslashes and single
    ''' quotes, so Shop's becomes Shop''s. Nothing becomes an empty string.
    ''' </summary>
    Private Function SqlText(value As String) As String
        If value Is Nothing Then Return ""
        Return value.Replace("\", "\\").Replace("'", "''")
    End Function

    Private Function InsertRecord() As Boolean
        Return _ConnectedDatabase.ExecuteSQL("INSERT INTO unified_software (component, major, minor, build, revision) VALUES ('" & SqlText(_Application_Name) & "', 0,0,0,0)")
    End Function

    ''' <summary>
    ''' Every path through UpdateVersion returns True, including its exception handler, so this loop
    ''' ends after one call. The assembly and stored versions are then compared as encoded numbers.
    ''' On a mismatch the user chooses whether to keep running, and any exception gives False.
    ''' </summary>
    Public Function oldCheckVersion(ByRef pwProgressWindow As RalleBex.ProgressWindow) As Boolean
        Try

            While Not UpdateVersion(pwProgressWindow)
                System.Windows.Forms.Application.DoEvents()
            End While


            If CreateBuildString(_Current_Version_Major, _Current_Version_Minor, _Current_Version_Build, _Current_Version_Revision) = CreateBuildString(major, minor, build, revision) Then
                Return True
            End If

            Return (MsgBox("Sorry, database could not be upgraded.  Do you want to continue running the application anyway?", vbYesNo) = vbYes)

        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Makes sure the table and this application's row exist, loads that row, then returns
    ''' GenericUpgrades' result. Under oldCheckVersion's loop, False would mean run again.
    ''' </summary>
    Protected Function UpdateVersion(ByRef pwProgressWindow As RalleBex.ProgressWindow) As Boolean
        Try

            'add version control to tables if not there.

            Dim myConnOpt As New RalleBex.Common.clsMYSQLNetConnection
            myConnOpt.BindDB(_ConnectedDatabase)

            pwProgressWindow.ProcessName.Text = "Updating Database version"
            System.Windows.Forms.Application.DoEvents()

            ' This must run before the lookup below. On a new database it creates the table and
            ' already inserts this application's row.
            CheckIfNew()

            Dim MyRS As ADODB.Recordset = _ConnectedDatabase.GetRecordset("SELECT id FROM unified_software WHERE component = '" & SqlText(_Application_Name) & "'")

            If MyRS.EOF Then

                InsertRecord()

                MyRS = _ConnectedDatabase.GetRecordset("SELECT id FROM unified_software WHERE component = '" & SqlText(_Application_Name) & "'")

                If Not MyRS.EOF Then
                    Load(MyRS.Fields("id").Value)
                Else
                    ' Reporting and returning True stops the caller's loop instead of retrying the
                    ' insert.
                    MsgBox("Unable to setup version control")
                    Return True

                End If
                Return GenericUpgrades()
            End If

            Load(MyRS.Fields("id").Value)

            Return GenericUpgrades()

        Catch ex As Exception
            Return True
        End Try
    End Function

    Function UbercartUpgrades() As Boolean
        Dim LastVersion As Double = CreateBuildString(
            major,
            minor,
            build,
            revision)
        If LastVersion < CreateBuildString(1, 0, 0, 0) Then

            If ExecuteSQL("ALTER TABLE `users` ADD `in_myob` CHAR( 1 ) NOT NULL DEFAULT 'N' AFTER `status` ") Then
                If SetVersion(1, 0, 0, 0) <> 0 Then
                    Return False
                End If
            Else
                MsgBox("Unable to upgrade database to version 1.0.0.0")
                Return True
            End If

        ElseIf LastVersion < CreateBuildString(1, 0, 0, 1) Then

            If ExecuteSQL("ALTER TABLE `uc_products` ADD `mdate` INT NOT NULL DEFAULT '0' ") Then
                If SetVersion(1, 0, 0, 1) <> 0 Then
                    Return False
                End If
            Else
                MsgBox("Unable to upgrade database to version 1.0.0.1")
                Return True
            End If

        ElseIf LastVersion < CreateBuildString(1, 0, 0, 2) Then

            If ExecuteSQL("INSERT INTO uc_order_statuses (order_status_id, title, state, weight, locked) VALUES ('in_myob', 'In MYOB', 'in_myob', 30, 1);") Then
                If SetVersion(1, 0, 0, 2) <> 0 Then
                    Return False
                End If
            Else
                MsgBox("Unable to upgrade database to version 1.0.0.2")
                Return True
            End If

        ElseIf LastVersion < CreateBuildString(1, 0, 4, 0) Then

            If ExecuteSQL("ALTER TABLE `uc_products` ADD `item_id` INT NOT NULL DEFAULT '0'; ") Then
                If SetVersion(1, 0, 4, 0) <> 0 Then
                    Return False
                End If
            Else
                MsgBox("Unable to upgrade database to version 1.0.4.0")
                Return True
            End If

        ElseIf LastVersion < CreateBuildString(2, 1, 0, 25) Then

            ' The taxonomy_term_data table is used when it exists; otherwise the step falls back
            ' to term_data.
            Dim MyDT As System.Data.DataTable = GetDataTable("SHOW TABLES LIKE 'taxonomy_term_data' ")

            Dim TargetTable As String = "term_data"

            If MyDT.Rows.Count > 0 Then
                TargetTable = "taxonomy_term_data"
            End If

            If ExecuteSQL("ALTER TABLE `" & TargetTable & "` ADD `customlistid` INT NOT NULL DEFAULT '0' ") Then
                If SetVersion(2, 1, 0, 25) <> 0 Then
                    Return False
                End If
            Else
                MsgBox("Unable to upgrade database to version 2.1.0.25")
                Return True
            End If
        Else

            ' The stored version is at or past every step, so only the assembly version is
            ' recorded.
            If SetVersion(_Current_Version_Major, _Current_Version_Minor, _Current_Version_Build, _Current_Version_Revision) <> 0 Then
                Return True
            End If
        End If


        Return False
    End Function

    ''' <summary>
    ''' Has no schema steps of its own. It stamps the assembly version and returns True (stop),
    ''' whether or not the stamp was stored.
    ''' </summary>
    Function GenericUpgrades() As Boolean
        Try

            Dim LastVersion As Double = CreateBuildString(
                major,
                minor,
                build,
                revision)

            If SetVersion(_Current_Version_Major, _Current_Version_Minor, _Current_Version_Build, _Current_Version_Revision) <> 0 Then
                Return True
            End If

            ' A stamp that was not stored is given up as well; another pass would only repeat it.
            Return True

        Catch ex As Exception
            Return True
        End Try
    End Function

    Private Function CreateBuildString(dMajor As Double, dMinor As Double, iBuild As Integer, iRevision As Integer) As Double
        dMajor *= 1000 * 1000 * 1000
        dMinor *= 1000 * 1000
        iBuild *= 1000
        Return dMajor + dMinor + iBuild + iRevision
    End Function
    ''' <summary>
    ''' Sets the four string version properties, then stores the row and returns the Store result
    ''' converted to Integer. Callers compare that result with 0.
    ''' </summary>
    Private Function SetVersion(iMajor As Integer, iMinor As Integer, iBuild As Integer, iRevision As Integer) As Double
        major = iMajor
        minor = iMinor
        build = iBuild
        revision = iRevision

        Return CInt(Store(True))
    End Function

End Class
