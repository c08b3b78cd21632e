' Maps the prefixed osCommerce category, category description and country tables onto MYSQL_Table
' records. The table prefix is passed to each constructor. Categories are read out as generic
' departments. A department is written back in three steps: a category row is first looked up by
' its external id, the category is then stored, and after that succeeds a language-1 description
' row keyed by the category id is stored. Each lookup runs through the record's
' _ConnectedDatabase, so SaveRecord copies its own connection into every helper object before
' calling GetRecordID.
Imports System.Reflection
Imports RalleBex
Imports RalleBex.Tables
Imports RalleBex.Tables.GenericEntites

Namespace OsCommerce
''' <summary>
''' Row object for the prefixed categories table. Every column is held as a string, so numbers and
''' dates assigned to it are converted on assignment.
''' </summary>
Public Class os_category
    Inherits MYSQL_Table
    Private _categories_id As String
    Private _categories_image As String
    Private _parent_id As String
    Private _sort_order As String
    Private _date_added As String
    Private _last_modified As String
    Private _categories_status As String
    ''' <summary>
    ''' Holds the id the department had in the source data. GetRecordID and SaveRecord match rows on
    ''' it.
    ''' </summary>
    Private _external_id As String

    Public Property categories_id As String
        Get
            Return _categories_id
        End Get
        Set(ByVal value As String)
            _categories_id = value
        End Set
    End Property

    Public Property categories_image As String
        Get
            Return _categories_image
        End Get
        Set(ByVal value As String)
            _categories_image = value
        End Set
    End Property

    Public Property parent_id As String
        Get
            Return _parent_id
        End Get
        Set(ByVal value As String)
            _parent_id = value
        End Set
    End Property

    Public Property sort_order As String
        Get
            Return _sort_order
        End Get
        Set(ByVal value As String)
            _sort_order = value
        End Set
    End Property

    Public Property date_added As String
        Get
            Return _date_added
        End Get
        Set(ByVal value As String)
            _date_added = value
        End Set
    End Property

    Public Property last_modified As String
        Get
            Return _last_modified
        End Get
        Set(ByVal value As String)
            _last_modified = value
        End Set
    End Property

    Public Property categories_status As String
        Get
            Return _categories_status
        End Get
        Set(ByVal value As String)
            _categories_status = value
        End Set
    End Property

    Public Property external_id As String
        Get
            Return _external_id
        End Get
        Set(ByVal value As String)
            _external_id = value
        End Set
    End Property

    Public Sub New(sTableHeader As String)
        ' The prefix is also kept in OSCOMMERCE_TABLE_HEADER so SaveRecord can build sibling table
        ' objects with the same prefix. For a prefix of "osc_" the table is osc_categories, keyed
        ' on categories_id.
        MyBase.New(sTableHeader & "categories", "categories_id", sTableHeader & "categories")
        OSCOMMERCE_TABLE_HEADER = sTableHeader
    End Sub

    ''' <summary>
    ''' Only RecordID is forwarded to the base load; UserID does not reach it.
    ''' </summary>
    Public Overloads Sub Load(Optional ByVal RecordID As Double = 0, Optional ByVal UserID As String = "")
        MyBase.Load(RecordID)
    End Sub

    ''' <summary>
    ''' Finds the category that was imported under a given external id. Returns 0 when no row
    ''' matches; a failed query raises its error to the caller.
    ''' </summary>
    Public Function GetRecordID(ByVal sExternalID As String) As Integer


        Dim sSQL As String
        Dim dTable As DataTable
        Dim dRow As DataRow

        Try
            ' Backslashes are doubled and then single quotes are doubled before the value goes
            ' between quotes, so an external id of O'Ne\x is sent as 'O''Ne\\x'.
            sSQL = "SELECT " & SafeName(_INDEX_FIELD) & " AS id FROM " & SafeName(_INPUT_TABLE) & " WHERE `external_id` = '" & Replace(Replace(sExternalID, "\", "\\"), "'", "''") & "';"

            dTable = GetDataTable(sSQL)

            If Not IsNothing(dTable) Then
                ' When several rows share the external id, the first row the query returns is
                ' used.
                For Each dRow In dTable.Rows
                    Return dRow.Item("id")
                Next
            End If
            Return 0
        Catch ex As Exception
            ' Errors are passed on, because SaveRecord treats 0 as "not found" and would insert a
            ' new row.
            Throw
        End Try

    End Function


    ' Getitem
    Public Function getItems(ByVal oParams As GEItemParams, ByRef _LogErrors As clsErrorLogging) As List(Of GEDepartment)

        Dim dTable As DataTable
        Dim dRow As DataRow

        Try
            Dim dReturn As New List(Of GEDepartment)

            dTable = Me.GetDataRecords(, , True)


            For Each dRow In dTable.Rows

                Dim clItem As New GEZCDepartment

                ' Rows that LoadDataRow rejects are left out of the result.
                If clItem.LoadDataRow(dRow) Then
                    ' A status of 1 gives an active department and 0 an inactive one. A NULL
                    ' status makes CBool raise, and the catch then returns Nothing for the whole
                    ' list rather than the rows read so far.
                    clItem.isActiveField = CBool(dRow("categories_status"))

                    dReturn.Add(clItem)
                End If
            Next

            Return dReturn
        Catch ex As Exception
            Return Nothing
        End Try

    End Function


    Public Overloads Function SaveRecord(ByVal grDepartment As GEDepartment, bNewRecord As Boolean, ByVal oParams As GEDepartmentParams, ByRef _LogErrors As clsErrorLogging) As Boolean

        Try
            Dim bResults As Boolean = True

            ' A fresh category object holds the row being written, so this instance's own fields
            ' are not touched. Both helpers share this instance's prefix.
            Dim clCategory As New os_category(OSCOMMERCE_TABLE_HEADER)
            Dim clCatDescr As New os_category_description(OSCOMMERCE_TABLE_HEADER)

            Dim bSkipEntry As Boolean = False

            ' An existing entry is skipped when ExistingCategories is set and is not 0 (Overwrite).
            ' 0 lets existing rows be overwritten.
            If Not IsNothing(oParams.ExistingCategories) Then
                Dim iFlag As ExistingCategoryOptions? = oParams.ExistingCategories
                ' The nullable enum is turned into a nullable integer and compared as a number.
                ' The Nothing branches cannot be taken here, because the outer check has already
                ' ruled out Nothing.
                Dim iTest As Integer? = If(iFlag Is Nothing, CType(Nothing, Integer?), CInt(iFlag))
                bSkipEntry = If(iTest Is Nothing, CType(Nothing, Boolean?), CInt(iTest) <> ExistingCategoryOptions.Overwrite)
            End If

            With clCategory
                ' The connection must be copied first, because GetRecordID queries through it.
                ._ConnectedDatabase = _ConnectedDatabase

                ' The department's internal id is what the category row stores as its external id.
                ._categories_id = .GetRecordID(grDepartment.internalIdField)

                ' GetRecordID gives 0 for no match, so that case counts as a new record. A failed
                ' lookup raises an error instead.
                bNewRecord = (._categories_id <= 0)

                ' Example: with skipping on and a found id of 12, nothing is written and the call
                ' reports success.
                If bSkipEntry And bNewRecord = False Then
                    Return True
                End If

                ' Only new rows get defaults: parent 0 (top level), equal added and modified
                ' timestamps from the local clock, and status 1. For an existing row these fields
                ' stay unset on this object.
                If bNewRecord Then
                    .parent_id = 0
                    .date_added = clCommon.MYSQLDateTime(Now)
                    .last_modified = .date_added
                    .categories_status = 1
                End If

                ._external_id = grDepartment.internalIdField

            End With


            ' The description is written only after the category row is stored, because the
            ' description is keyed by categories_id.
            If clCategory.Store(False) Then

                With clCatDescr
                    ._ConnectedDatabase = _ConnectedDatabase

                    ' The lookup yields 0 when the category has no description row yet.
                    .id = .GetRecordID(clCategory.categories_id)

                    .categories_id = clCategory.categories_id
                    ' Descriptions are written for language 1 only, with the trimmed display name
                    ' as both name and description.
                    .language_id = 1
                    .categories_name = grDepartment.displayNameField.Trim
                    .categories_description = grDepartment.displayNameField.Trim

                    If Not .Store(True) Then

                        ' A failed description store is logged as a warning and makes the result
                        ' False, but the category row stays stored.
                        _LogErrors.AddGenericErrorOld(Nothing, Me.GetType.Name, MethodBase.GetCurrentMethod.Name, ErrorSeverity.Warning, "Error saving category", "Name: (" & grDepartment.displayNameField & ")")

                        bResults = False
                    End If
                End With
            Else
                _LogErrors.AddGenericErrorOld(Nothing, Me.GetType.Name, MethodBase.GetCurrentMethod.Name, ErrorSeverity.Course, "Unable to add Department", "Name: " & grDepartment.displayNameField & "" & "")


                Return bResults

            End If

            Return bResults
        Catch ex As Exception
            ' Any exception is logged here and ends the save with False, including a failed
            ' category lookup raised by GetRecordID.
            _LogErrors.AddGenericErrorOld(ex, Me.GetType.Name, MethodBase.GetCurrentMethod.Name, ErrorSeverity.Course, "Unhandled Error ", "Name: " & grDepartment.displayNameField & "")
            Return False
        End Try

    End Function

End Class


''' <summary>
''' Row object for the prefixed categories_description table, whose index field is categories_id.
''' </summary>
Public Class os_category_description
    Inherits MYSQL_Table
    Private _id As String
    Private _categories_id As String
    Private _language_id As String
    Private _categories_name As String
    Private _categories_description As String

    Public Property id As String
        Get
            Return _id
        End Get
        Set(ByVal value As String)
            _id = value
        End Set
    End Property

    Public Property categories_id As String
        Get
            Return _categories_id
        End Get
        Set(ByVal value As String)
            _categories_id = value
        End Set
    End Property

    Public Property language_id As String
        Get
            Return _language_id
        End Get
        Set(ByVal value As String)
            _language_id = value
        End Set
    End Property

    Public Property categories_name As String
        Get
            Return _categories_name
        End Get
        Set(ByVal value As String)
            _categories_name = value
        End Set
    End Property

    Public Property categories_description As String
        Get
            Return _categories_description
        End Get
        Set(ByVal value As String)
            _categories_description = value
        End Set
    End Property


    Public Sub New(sTableHeader As String)
        MyBase.New(sTableHeader & "categories_description", "categories_id", sTableHeader & "categories_description")
        OSCOMMERCE_TABLE_HEADER = sTableHeader

    End Sub

    ''' <summary>
    ''' Looks up a category's description row through an ADO recordset and returns the index field.
    ''' Because that field is categories_id itself, a found row returns the same number that was
    ''' passed in, and a missing row returns 0. The integer is placed into the SQL unquoted.
    ''' </summary>
    Public Function GetRecordID(ByVal Category_ID As Integer) As Integer


        Dim sSQL As String
        Dim rsData As ADODB.Recordset

        sSQL = "SELECT " & SafeName(_INDEX_FIELD) & " AS id FROM " & SafeName(_INPUT_TABLE) & " WHERE categories_id = " & Category_ID & ";"

        rsData = GetRecordset(sSQL)

        If Not rsData.EOF Then
            GetRecordID = rsData.Fields("id").Value
        Else
            GetRecordID = 0
        End If

        ' The recordset is closed whether or not a row was found.
        rsData.Close()

    End Function

End Class


''' <summary>
''' Row object for the prefixed countries table. os_customer reads it to turn country ids into
''' country names.
''' </summary>
Public Class os_country
    Inherits MYSQL_Table
    Private _countries_id As Nullable(Of Integer)
    Private _countries_name As String
    Private _countries_iso_code_2 As String
    Private _countries_iso_code_3 As String
    Private _address_format_id As Nullable(Of Integer)
    Private _status As String

    Public Property countries_id As Nullable(Of Integer)
        Get
            Return _countries_id
        End Get
        Set(ByVal value As Nullable(Of Integer))
            _countries_id = value
        End Set
    End Property

    Public Property countries_name As String
        Get
            Return _countries_name
        End Get
        Set(ByVal value As String)
            _countries_name = value
        End Set
    End Property


    Public Property countries_iso_code_2 As String
        Get
            Return _countries_iso_code_2
        End Get
        Set(ByVal value As String)
            _countries_iso_code_2 = value
        End Set
    End Property
    Public Property countries_iso_code_3 As String
        Get
            Return _countries_iso_code_3
        End Get
        Set(ByVal value As String)
            _countries_iso_code_3 = value
        End Set
    End Property
    Public Property address_format_id As Nullable(Of Integer)
        Get
            Return _address_format_id
        End Get
        Set(ByVal value As Nullable(Of Integer))
            _address_format_id = value
        End Set
    End Property
    Public Property status As String
        Get
            Return _status
        End Get
        Set(ByVal Value As String)
            _status = Value
        End Set
    End Property

    Public Sub New(ByVal sTableHeader As String)
        MyBase.New(sTableHeader & "countries", "countries_id", sTableHeader & "countries")
        OPENCART_TABLE_HEADER = sTableHeader

    End Sub


End Class
End Namespace
