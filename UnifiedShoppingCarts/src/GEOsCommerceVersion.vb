Imports RalleBex

''' <summary>
''' Upgrades an osCommerce database layout one version step at a time, ending at the program's own
''' version.
''' </summary>
Public Class GEOsCommerceVersion
    Inherits clsGEVersionControl

    Public Sub New(sTableHeader As String)


        MyBase.New(sTableHeader)

        ' The prefix is stored in a module-level field before any upgrade runs, because
        ' RunUpgrades reads it from there rather than from this argument; creating another
        ' instance with a different prefix replaces it for every instance.
        modOsCommerce.OSCOMMERCE_TABLE_HEADER = sTableHeader

        ' The assembly version is the target that gets recorded once no upgrade step remains.
        Dim Info As Microsoft.VisualBasic.ApplicationServices.AssemblyInfo = My.Application.Info

        ' The title and the four version parts are copied into base-class fields that the final
        ' Else branch of RunUpgrades passes to SetVersion.
        _Application_Name = Info.Title
        _Current_Version_Major = Info.Version.Major
        _Current_Version_Minor = Info.Version.Minor
        _Current_Version_Build = Info.Version.Build
        _Current_Version_Revision = Info.Version.Revision

    End Sub

    ''' <summary>
    ''' Only one step runs per call: the first threshold above the stored version. New steps must be
    ''' added in ascending order before the final Else, or later steps would shadow them.
    ''' </summary>
    Protected Overrides Function RunUpgrades() As Boolean
        Dim uParams As New geVersionParams

        ' Every table name and SQL statement below is built by prefixing this value, so the same
        ' steps work on stores whose table names carry different prefixes.
        Dim sTableHeader As String = modOsCommerce.OSCOMMERCE_TABLE_HEADER
        ' Each branch compares this value against a threshold built the same way, so the chain is
        ' correct only while CreateBuildString ranks versions in the same order as their major,
        ' minor, build and revision parts.
        Dim CurrentBuild As Double = CreateBuildString(_major,
                              _minor, _build, _revision)

        ' The old primary key is dropped first, because the next step adds id as the primary key
        ' and a table can hold only one.
        If CurrentBuild < CreateBuildString(1, 0, 0, 0) Then
            uParams.SetVersion(1, 0, 0, 0)
            uParams.SetTasks(
                geVersionParams.AvailableFunctions.DROP_PRIMARY_KEY,
                "id", "",
                sTableHeader & "products_to_categories",
                "ALTER TABLE `" & sTableHeader & "products_to_categories` DROP PRIMARY KEY;")

        ElseIf CurrentBuild < CreateBuildString(1, 0, 0, 1) Then
            uParams.SetVersion(1, 0, 0, 1)
            ' Add-column steps put the column definition in the third argument and leave the SQL
            ' text empty, while drop-key steps leave the definition empty and supply the full
            ' ALTER TABLE statement instead.
            uParams.SetTasks(
                geVersionParams.AvailableFunctions.ADD_COLUMN,
                "id",
                "INT NOT NULL AUTO_INCREMENT PRIMARY KEY FIRST",
                sTableHeader & "products_to_categories",
                "")

        ElseIf CurrentBuild < CreateBuildString(1, 0, 0, 2) Then
            uParams.SetVersion(1, 0, 0, 2)
            uParams.SetTasks(
                geVersionParams.AvailableFunctions.DROP_PRIMARY_KEY,
                "id", "",
                sTableHeader & "categories_description",
                "ALTER TABLE `" & sTableHeader & "categories_description` DROP PRIMARY KEY;")

        ElseIf CurrentBuild < CreateBuildString(1, 0, 0, 3) Then
            uParams.SetVersion(1, 0, 0, 3)
            uParams.SetTasks(
                geVersionParams.AvailableFunctions.ADD_COLUMN,
                "id",
                "INT NOT NULL AUTO_INCREMENT PRIMARY KEY FIRST",
                sTableHeader & "categories_description",
               "")

        ElseIf CurrentBuild < CreateBuildString(1, 0, 0, 4) Then
            uParams.SetVersion(1, 0, 0, 4)
            uParams.SetTasks(
                geVersionParams.AvailableFunctions.ADD_COLUMN,
                "external_id",
                " VARCHAR(38) NOT NULL;",
                 sTableHeader & "categories",
               "")

        ElseIf CurrentBuild < CreateBuildString(1, 0, 0, 5) Then
            uParams.SetVersion(1, 0, 0, 5)
            ' The definition text continues with a second ADD clause, so change_control is added
            ' to products_attributes in the same step as products_sku.
            uParams.SetTasks(
                geVersionParams.AvailableFunctions.ADD_COLUMN,
                "products_sku",
                "VARCHAR( 12 ) NOT NULL," &
                 "ADD `change_control` VARCHAR( 12 ) NOT NULL ;",
                sTableHeader & "products_attributes",
               "")

        ElseIf CurrentBuild < CreateBuildString(1, 0, 0, 6) Then
            uParams.SetVersion(1, 0, 0, 6)
            uParams.SetTasks(
                geVersionParams.AvailableFunctions.ADD_COLUMN,
                "external_id",
                "VARCHAR( 38 ) NOT NULL;",
                sTableHeader & "customers",
               "")

        ElseIf CurrentBuild < CreateBuildString(1, 0, 0, 7) Then
            uParams.SetVersion(1, 0, 0, 7)
            uParams.SetTasks(
                geVersionParams.AvailableFunctions.ADD_COLUMN,
                "external_id",
                "VARCHAR( 38 ) NOT NULL;",
                sTableHeader & "orders",
               "")
        ElseIf CurrentBuild < CreateBuildString(3, 3, 5, 0) Then
            uParams.SetVersion(3, 3, 5, 0)
            uParams.SetTasks(
                geVersionParams.AvailableFunctions.ADD_COLUMN,
                "version",
                "varchar(10) NOT NULL;",
                sTableHeader & "products",
               "")

        ElseIf CurrentBuild < CreateBuildString(3, 3, 6, 0) Then
            uParams.SetVersion(3, 3, 6, 0)
            uParams.SetTasks(
                geVersionParams.AvailableFunctions.ADD_COLUMN,
                "external_id",
                "varchar(38) NOT NULL;",
                sTableHeader & "tax_class",
               "")

        ElseIf CurrentBuild < CreateBuildString(3, 3, 7, 0) Then
            uParams.SetVersion(3, 3, 7, 0)
            uParams.SetTasks(
               geVersionParams.AvailableFunctions.ADD_COLUMN,
               "version",
               "varchar(10) NOT NULL;",
                  sTableHeader & "tax_class",
               "")

        ElseIf CurrentBuild < CreateBuildString(3, 3, 8, 0) Then
            uParams.SetVersion(3, 3, 8, 0)
            uParams.SetTasks(
               geVersionParams.AvailableFunctions.ADD_COLUMN,
               "external_id",
               "varchar(38) NOT NULL;",
                  sTableHeader & "tax_rates",
               "")

        ElseIf CurrentBuild < CreateBuildString(3, 3, 9, 0) Then
            uParams.SetVersion(3, 3, 9, 0)
            uParams.SetTasks(
               geVersionParams.AvailableFunctions.ADD_COLUMN,
               "version",
               "varchar(10) NOT NULL;",
               sTableHeader & "tax_rates",
            "")
        Else
            Return SetVersion(_Current_Version_Major,
               _Current_Version_Minor, _Current_Version_Build, _Current_Version_Revision)
        End If

        ' Every branch before the Else sets both a version and a task on uParams, so the generic
        ' runner always receives a complete step here.
        Return RunGenericUpgrades(uParams, True)

    End Function

End Class
