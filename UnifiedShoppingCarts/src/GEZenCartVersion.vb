' Upgrades a Zen Cart database schema one step per call by comparing the stored version against a
' fixed ladder of version thresholds. The constructor records the table prefix and the running
' application's title and version. RunUpgrades picks the first threshold the stored version is
' below. It sets up a single task for that version, either dropping a primary key or adding a
' column if absent, and passes it to RunGenericUpgrades. Once every threshold is passed, it stamps
' the application's own version instead. The order of the ladder matters, because some steps
' depend on earlier ones.
Imports RalleBex

Public Class GEZenCartVersion
    Inherits clsGEVersionControl

    Public Sub New(ByVal sTableHeader As String)
        MyBase.New(sTableHeader)
        ' The same name is assigned in the ZenCart entity constructors, so the prefix set here
        ' matches the one those tables are built with.
        ZENCART_TABLE_HEADER = sTableHeader
        With My.Application.Info
            _Application_Name = .Title
            ' The assembly version read here becomes the target version in the final Else branch,
            ' after all schema steps are done.
            _Current_Version_Major = .Version.Major
            _Current_Version_Minor = .Version.Minor
            _Current_Version_Build = .Version.Build
            _Current_Version_Revision = .Version.Revision
        End With
    End Sub

    Protected Overrides Function RunUpgrades() As Boolean
        Dim MyParams As New geVersionParams
        Dim sHeader As String = ZENCART_TABLE_HEADER
        ' Test is the stored version built from the inherited _major, _minor, _build and _revision
        ' values. The ladder relies on CreateBuildString yielding values that rise with the
        ' version.
        Dim Test As Double = CreateBuildString(_major, _minor, _build, _revision)

        If Test < CreateBuildString(1, 0, 0, 0) Then
            MyParams.SetVersion(1, 0, 0, 0)
            ' The existing primary key is dropped first because MySQL allows only one primary key
            ' per table. The next step adds an auto-increment id as the new key, placed as the
            ' first column.
            MyParams.SetTasks(geVersionParams.AvailableFunctions.RemovePrimaryKey, "id", "", sHeader & "products_to_categories", "ALTER TABLE `" & sHeader & "products_to_categories` DROP PRIMARY KEY;")
        ElseIf Test < CreateBuildString(1, 0, 0, 1) Then
            MyParams.SetVersion(1, 0, 0, 1)
            MyParams.SetTasks(geVersionParams.AvailableFunctions.AddFieldIfNew, "id", "INT NOT NULL AUTO_INCREMENT PRIMARY KEY FIRST", sHeader & "products_to_categories", "")
        ElseIf Test < CreateBuildString(1, 0, 0, 2) Then
            MyParams.SetVersion(1, 0, 0, 2)
            MyParams.SetTasks(geVersionParams.AvailableFunctions.RemovePrimaryKey, "id", "", sHeader & "categories_description", "ALTER TABLE `" & sHeader & "categories_description` DROP PRIMARY KEY;")
        ElseIf Test < CreateBuildString(1, 0, 0, 3) Then
            MyParams.SetVersion(1, 0, 0, 3)
            MyParams.SetTasks(geVersionParams.AvailableFunctions.AddFieldIfNew, "id", "INT NOT NULL AUTO_INCREMENT PRIMARY KEY FIRST", sHeader & "categories_description", "")
        ElseIf Test < CreateBuildString(1, 0, 0, 4) Then
            MyParams.SetVersion(1, 0, 0, 4)
            MyParams.SetTasks(geVersionParams.AvailableFunctions.AddFieldIfNew, "external_id", " VARCHAR(38) NOT NULL;", sHeader & "categories", "")
        ElseIf Test < CreateBuildString(1, 0, 0, 5) Then
            MyParams.SetVersion(1, 0, 0, 5)
            ' The definition text carries a second ADD clause for change_control, so this one step
            ' adds both products_sku and change_control.
            MyParams.SetTasks(geVersionParams.AvailableFunctions.AddFieldIfNew, "products_sku", "VARCHAR( 12 ) NOT NULL,ADD `change_control` VARCHAR( 12 ) NOT NULL ;", sHeader & "products_attributes", "")
        ElseIf Test < CreateBuildString(1, 0, 0, 6) Then
            MyParams.SetVersion(1, 0, 0, 6)
            MyParams.SetTasks(geVersionParams.AvailableFunctions.AddFieldIfNew, "external_id", "VARCHAR( 38 ) NOT NULL;", sHeader & "customers", "")
        ElseIf Test < CreateBuildString(1, 0, 0, 7) Then
            MyParams.SetVersion(1, 0, 0, 7)
            MyParams.SetTasks(geVersionParams.AvailableFunctions.AddFieldIfNew, "external_id", "VARCHAR( 38 ) NOT NULL;", sHeader & "orders", "")
        ElseIf Test < CreateBuildString(3, 3, 5, 0) Then
            MyParams.SetVersion(3, 3, 5, 0)
            MyParams.SetTasks(geVersionParams.AvailableFunctions.AddFieldIfNew, "version", "varchar(10) NOT NULL;", sHeader & "products", "")
        ElseIf Test < CreateBuildString(3, 3, 6, 0) Then
            MyParams.SetVersion(3, 3, 6, 0)
            MyParams.SetTasks(geVersionParams.AvailableFunctions.AddFieldIfNew, "external_id", "varchar(38) NOT NULL;", sHeader & "tax_class", "")
        ElseIf Test < CreateBuildString(3, 3, 7, 0) Then
            MyParams.SetVersion(3, 3, 7, 0)
            MyParams.SetTasks(geVersionParams.AvailableFunctions.AddFieldIfNew, "version", "varchar(10) NOT NULL;", sHeader & "tax_class", "")
        ElseIf Test < CreateBuildString(3, 3, 8, 0) Then
            MyParams.SetVersion(3, 3, 8, 0)
            MyParams.SetTasks(geVersionParams.AvailableFunctions.AddFieldIfNew, "external_id", "varchar(38) NOT NULL;", sHeader & "tax_rates", "")
        ElseIf Test < CreateBuildString(3, 3, 9, 0) Then
            MyParams.SetVersion(3, 3, 9, 0)
            MyParams.SetTasks(geVersionParams.AvailableFunctions.AddFieldIfNew, "version", "varchar(10) NOT NULL;", sHeader & "tax_rates", "")
        Else
            ' Reached only when no schema step remains. It records the running application's
            ' version and returns True when SetVersion returns a nonzero value.
            Return SetVersion(_Current_Version_Major, _Current_Version_Minor, _Current_Version_Build, _Current_Version_Revision) <> 0
        End If

        Return RunGenericUpgrades(MyParams, True)
    End Function
End Class
