' Maps a ZenCart categories table, named with a caller-supplied prefix, to a row object and moves
' generic department records in and out of it. getItems reads the category rows and turns each one
' into a GEZCDepartment whose active flag comes from categories_status. SaveRecord uses
' GetRecordID to find an existing row by external_id, fills in defaults only when no row matches,
' and stores the category. It then writes a matching language-1 description row keyed by that
' categories_id. The save works through fresh instances that reuse this object's database
' connection and table prefix.
Namespace ZenCart
    Public Class zc_category : Inherits RalleBex.Tables.MYSQL_Table
        ''' <summary>
        ''' Every column is held as a String, including numeric ids and flags, so numeric
        ''' assignments and comparisons below rely on implicit conversion.
        ''' </summary>
        Private _categories_id As String
        Private _categories_image As String
        Private _parent_id As String
        Private _sort_order As String
        Private _date_added As String
        Private _last_modified As String
        Private _categories_status As String
        Private _external_id As String


        Public Property categories_id As String
            Get
                Return Me._categories_id
            End Get
            Set(value As String)
                _categories_id = value
            End Set
        End Property
        Public Property categories_image As String
            Get
                Return Me._categories_image
            End Get
            Set(value As String)
                _categories_image = value
            End Set
        End Property
        Public Property parent_id As String
            Get
                Return Me._parent_id
            End Get
            Set(value As String)
                _parent_id = value
            End Set
        End Property
        Public Property sort_order As String
            Get
                Return Me._sort_order
            End Get
            Set(value As String)
                _sort_order = value
            End Set
        End Property
        Public Property date_added As String
            Get
                Return Me._date_added
            End Get
            Set(value As String)
                _date_added = value
            End Set
        End Property
        Public Property last_modified As String
            Get
                Return Me._last_modified
            End Get
            Set(value As String)
                _last_modified = value
            End Set
        End Property
        Public Property categories_status As String
            Get
                Return Me._categories_status
            End Get
            Set(value As String)
                _categories_status = value
            End Set
        End Property
        Public Property external_id As String
            Get
                Return Me._external_id
            End Get
            Set(value As String)
                _external_id = value
            End Set
        End Property


        ''' <summary>
        ''' The prefix is kept in ZENCART_TABLE_HEADER so SaveRecord can build its helper objects
        ''' against the same prefixed tables.
        ''' </summary>
        Sub New(sTableHeader As String)
            MyBase.New(sTableHeader & "categories", "categories_id", sTableHeader & "categories")
            ZENCART_TABLE_HEADER = sTableHeader
        End Sub
        ''' <summary>
        ''' UserID is accepted but ignored. Only RecordID reaches the base Load, and it defaults to
        ''' 0.
        ''' </summary>
        Public Overloads Sub Load(Optional RecordID As Double = 0, Optional UserID As String = "")
            MyBase.Load(RecordID)

        End Sub


        Public Function GetRecordID(sExternalID As String) As Integer
            Try
                Dim sSQL As String
                Dim dt As DataTable

                ' The external id is embedded directly in the SQL. Nothing becomes an empty
                ' string, backslashes are doubled, and single quotes are doubled, so O'Brien is
                ' sent as 'O''Brien'.
                sSQL = "SELECT " & SafeName(_INDEX_FIELD) & " AS id FROM " &
                    SafeName(Me._INPUT_TABLE) & " WHERE `external_id` = '" & If(sExternalID, "").Replace("\", "\\").Replace("'", "''") & "';"

                dt = Me.GetDataTable(sSQL)
                If Not IsNothing(dt) Then
                    ' The first matching row's id is returned. No rows, a Nothing table, or any
                    ' exception all give 0, so callers treat 0 as "no existing category".
                    For Each dr As DataRow In dt.Rows
                        Return dr.Item("id")
                    Next

                    Return 0
                End If
                Return 0

            Catch ex As Exception
                Return 0
            End Try

        End Function

        Public Function getItems(oParams As RalleBex.GEItemParams,
                                 ByRef _LogErrors As RalleBex.clsErrorLogging) As List(Of RalleBex.Tables.GenericEntites.GEDepartment)

            Try
                Dim oDepartments As New List(Of RalleBex.Tables.GenericEntites.GEDepartment)
                Dim gDepartmentTable As DataTable
                ' If this call returns Nothing, the loop throws and the method returns Nothing.
                gDepartmentTable = GetDataRecords("", "", True)

                For Each dr As DataRow In gDepartmentTable.Rows
                    Dim Department As New GEZCDepartment
                    ' Rows that LoadDataRow rejects are dropped silently. Accepted rows also get
                    ' their categories_status copied into isActiveField.
                    If Department.LoadDataRow(dr) Then
                        Department.isActiveField = dr("categories_status")
                        oDepartments.Add(Department)

                    End If

                Next

                Return oDepartments

            Catch ex As Exception
                ' On failure the caller gets Nothing rather than an empty list, and nothing is
                ' logged.
                Return Nothing
            End Try

        End Function
        Public Function SaveRecord(grDepartment As RalleBex.Tables.GenericEntites.GEDepartment, bNewRecord As Boolean,
                                 oParams As RalleBex.GEDepartmentParams,
                                 ByRef _LogErrors As RalleBex.clsErrorLogging) As Boolean

            Try

                Dim bResults As Boolean = True
                Dim zCategory As New ZenCart.zc_category(ZENCART_TABLE_HEADER)
                Dim zcCategoryDesc As New zc_category_description(ZENCART_TABLE_HEADER)

                Dim bSkipSaving As Boolean = False
                ' SKIP only prevents updates to categories that already exist. Departments with no
                ' matching row are still created.
                If Not IsNothing(oParams.ExistingCategories) Then
                    If oParams.ExistingCategories = RalleBex.ExistingCategoryOptions.SKIP Then
                        bSkipSaving = True

                    End If
                End If

                With zCategory
                    ._ConnectedDatabase = Me._ConnectedDatabase
                    ' The lookup decides the bNewRecord value, whatever the caller passed. For
                    ' example, an external id with no matching row makes GetRecordID return 0, so
                    ' _categories_id becomes "0" and the record counts as new.
                    ._categories_id = .GetRecordID(grDepartment.internalIdField)
                    bNewRecord = ._categories_id <= 0
                    If bSkipSaving And Not bNewRecord Then
                        Return True
                        'Skip
                    End If
                    ' Defaults are set only for new rows: top level (parent 0), active (status 1),
                    ' and both timestamps set to the same current time.
                    If bNewRecord Then
                        .parent_id = 0
                        .date_added = modUnifiedMagento.clCommon.MYSQLDateTime(Now)
                        .last_modified = .date_added
                        .categories_status = 1
                    End If
                    ' external_id is written on every save so the next save can find this row
                    ' through GetRecordID.
                    ._external_id = grDepartment.internalIdField


                    ' The description step reads zCategory.categories_id after Store, so it
                    ' depends on that value identifying the stored category row.
                    If zCategory.Store = True Then
                        With zcCategoryDesc
                            ._ConnectedDatabase = Me._ConnectedDatabase
                            ' The description row is found by category id, so an existing
                            ' description is reused. Language is fixed at 1, and both name and
                            ' description are set to the trimmed display name.
                            .id = .GetRecordID(zCategory.categories_id)
                            .categories_id = zCategory.categories_id
                            .language_id = 1
                            .categories_name = grDepartment.displayNameField.Trim
                            .categories_description = grDepartment.displayNameField.Trim
                            ' If the description fails to save, the category row is already
                            ' stored. The error is logged and the method returns False without
                            ' undoing the category.
                            If Not .Store(True, "", False) Then
                                _LogErrors.AddGenericErrorOld(Nothing, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, RalleBex.ErrorSeverity.Exception_Error, "Error saving category", "Name: (" & grDepartment.displayNameField & ")")
                                bResults = False
                            End If
                        End With
                    Else
                        ' If the category itself fails to store, no description is attempted.
                        _LogErrors.AddGenericErrorOld(Nothing, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, RalleBex.ErrorSeverity.Fail_Error, "Unable to add Department", "Name: " & grDepartment.displayNameField & "")
                        Return False
                    End If

                End With

                Return bResults

            Catch ex As Exception
                ' This uses grDepartment.displayNameField, so an exception caused by a Nothing
                ' grDepartment or name would itself throw from inside the handler.
                _LogErrors.AddGenericErrorOld(ex, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, RalleBex.ErrorSeverity.Fail_Error, "Unhandled Error ", "Name: " & grDepartment.displayNameField)

                Return False
            End Try
        End Function


    End Class

End Namespace
