Imports ADODB
Imports System.Reflection
Imports RalleBex.Common

Namespace Tables
''' <summary>
''' Maps the public properties of a subclass object onto rows of a database table by reflection,
''' building SQL text by string concatenation. Every property whose name does not start with an
''' underscore counts as a column: LoadFieldNames lists them, Load and the Bind methods copy row
''' values into them with CallByName, and Store chooses between updating the row and inserting a new
''' one. Store and AddToBatch rely on the subclass filling _FIELD_VALUES in the same order as the
''' field list. The batch methods collect one values tuple per row behind a single INSERT header,
''' which StoreBatch sends as one statement.
''' </summary>
Public MustInherit Class GenericTable

    ''' <summary>
    ''' Table that reads go to (Load, getQuery, GetIDByField, GetNextID); writes in Store, Remove,
    ''' AddToBatch and SetPrimaryID go to _OUTPUT_TABLE instead.
    ''' </summary>
    Protected _INPUT_TABLE As String
    Protected _OUTPUT_TABLE As String
    ''' <summary>
    ''' Comma-separated property names built by LoadFieldNames; Store and AddToBatch save and
    ''' restore it around subclass calls that may rewrite it.
    ''' </summary>
    Protected _FIELD_NAMES As String
    Protected _PARENT_FIELD_NAMES As String
    ''' <summary>
    ''' Filled by the subclass's UpdateFieldValues and placed verbatim inside VALUES (...), so its
    ''' order must match the column list.
    ''' </summary>
    Protected _FIELD_VALUES As String
    ''' <summary>
    ''' Inserted straight after "SELECT *" in Load and getQuery, so a non-empty value must begin
    ''' with a comma, e.g. ", a+b AS total" gives "SELECT * , a+b AS total FROM ...".
    ''' </summary>
    Protected _TRANSLATION_FIELDS As String = ""
    ''' <summary>
    ''' Parallel lists: the name at index i of the source list maps to the name at index i of the
    ''' destination list, in either direction.
    ''' </summary>
    Protected _SRC_MAPPING_FIELDS As New ArrayList()
    Protected _DEST_MAPPING_FIELDS As New ArrayList()
    ''' <summary>
    ''' Table and key column that Store and CheckifExists use instead of the output table and
    ''' _INDEX_FIELD when SaveParent is True.
    ''' </summary>
    Protected _PARENT_TABLE As String = ""
    Protected _PARENT_INDEX As String = "id"
    ''' <summary>
    ''' One values string per batched row; ReDim (0) leaves a single empty slot that StoreBatch
    ''' skips.
    ''' </summary>
    Protected strBatchQuery() As String
    ''' <summary>
    ''' Set only when blank by AddToBatch; EmptyBatch clears the rows but keeps this header.
    ''' </summary>
    Protected strBatchQueryHeader As String = ""
    ''' <summary>
    ''' Selects how CheckifExists writes the key literal: Val for Numeric, MYSQLDateTime for
    ''' DateTime, quoted text otherwise.
    ''' </summary>
    Protected _INDEX_FIELD_TYPE As PrimaryIndexType = PrimaryIndexType.Numeric
    ''' <summary>
    ''' Name of the key property, read and written through CallByName, so it must match a property
    ''' of the subclass.
    ''' </summary>
    Public _INDEX_FIELD As String = "id"
    Public _NAME_FIELD As String = "name"
    Public _IN_MYOB_FIELD_NAME As String = "InMYOB"
    Public _FOREIGN_KEY_NAME As String = ""
    ''' <summary>
    ''' Backtick quoting by default; subclasses change quoting by overriding the properties that
    ''' return these fields.
    ''' </summary>
    Private __FIELD_HEADER_START As String = "`"
    Private __FIELD_HEADER_END As String = "`"
    ''' <summary>
    ''' Placed on both sides of numeric key literals; empty leaves them bare, while "'" would give
    ''' e.g. WHERE `id` = '12'.
    ''' </summary>
    Private __NUMERIC_DELIMITER As String = ""

    Protected AlreadyVetted As Boolean = False

    Protected _DATABASE_OBJECT As clsDatabase

    Enum PrimaryIndexType
        Numeric
        Text
        DateTime
    End Enum

    ''' <summary>
    ''' Statement start that Store completes with " FROM table WHERE key = 0" to clear placeholder
    ''' rows.
    ''' </summary>
    Protected MustOverride ReadOnly Property DELETE_SYNTAX As String

    Protected Overridable ReadOnly Property _FIELD_HEADER_START As String
        Get
            Return __FIELD_HEADER_START
        End Get
    End Property

    Protected Overridable ReadOnly Property _FIELD_HEADER_END As String
        Get
            Return __FIELD_HEADER_END
        End Get
    End Property

    Protected Overridable ReadOnly Property _NUMERIC_DELIMITER As String
        Get
            Return __NUMERIC_DELIMITER
        End Get
    End Property

    ''' <summary>
    ''' Column list for Store's INSERT; this default gives _FIELD_NAMES without quoting.
    ''' </summary>
    Protected Overridable ReadOnly Property SAFE_FIELD_NAMES As Object
        Get
            Return _FIELD_NAMES
        End Get
    End Property

    Public ReadOnly Property _FULL_TABLE_NAME As String
        Get
            Return _INPUT_TABLE
        End Get

    End Property

    ''' <summary>
    ''' Reaches the property named in _IN_MYOB_FIELD_NAME; the setter swallows errors, so a subclass
    ''' without that property ignores writes, while the getter raises. The leading underscore keeps
    ''' this wrapper out of the field list.
    ''' </summary>
    Public Property _InMyob As String
        Get
            Return CallByName(Me, _IN_MYOB_FIELD_NAME, CallType.Get, Nothing)
        End Get
        Set(value As String)
            Try
                CallByName(Me, _IN_MYOB_FIELD_NAME, CallType.Set, value)
            Catch ex As Exception

            End Try

        End Set
    End Property

    ''' <summary>
    ''' Lets base code read and set the key without knowing its property name, via the name held in
    ''' _INDEX_FIELD.
    ''' </summary>
    Public Property _PrimaryIdField As String
        Get
            Return CallByName(Me, _INDEX_FIELD, CallType.Get)
        End Get
        Set(value As String)
            CallByName(Me, _INDEX_FIELD, CallType.Set, value)
        End Set
    End Property

    Overridable Property _ConnectedDatabase As clsDatabase
        Get
            Return _DATABASE_OBJECT
        End Get
        Set(value As clsDatabase)
            _DATABASE_OBJECT = value
        End Set
    End Property


    ''' <summary>
    ''' Replaces DatabaseFunctions._LogErrors with a new logger on each construction, builds the
    ''' field list from BaseClass (or this object when Nothing), then prepares the empty batch.
    ''' </summary>
    Sub New(strINPUT_TABLE As String, Optional strINDEX_FIELD As String = "id", Optional strOUTPUT_TABLE As String = "", Optional BaseClass As Object = Nothing)
        _INPUT_TABLE = strINPUT_TABLE
        _INDEX_FIELD = strINDEX_FIELD
        _OUTPUT_TABLE = strOUTPUT_TABLE
        DatabaseFunctions._LogErrors = New clsErrorLogging
        LoadFieldNames(BaseClass)
        ReDim strBatchQuery(0)
    End Sub

    Overridable Function GetWriteFields() As String()
        Return Nothing
    End Function

    ' BaseClass is so inheriting classes can pass the sub class's object to this method
    Overridable Function LoadFieldNames(Optional BaseClass As Object = Nothing) As Boolean
        ' Takes every public property of the object's runtime type, inherited ones included, and
        ' skips names starting with "_" so helper members such as _InMyob and _PrimaryIdField are
        ' never treated as columns. For properties Id, Name and _InMyob the text before Chop is
        ' "Id,Name,". On an exception it returns False and leaves _FIELD_NAMES unchanged.
        Try
            Dim FieldNames As String = ""
            If BaseClass Is Nothing Then BaseClass = Me
            For Each prop As PropertyInfo In BaseClass.[GetType]().GetProperties()
                If Left(prop.Name, 1) <> "_" Then
                    FieldNames = FieldNames & prop.Name & ","
                End If

            Next

            _FIELD_NAMES = clPrisaVel.Chop(FieldNames)
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function


    Overridable Function Load(strIndex As String, Optional ExtraParams() As String = Nothing) As Boolean
        Try
            ' Clears every column property to Nothing first so values from an earlier load cannot
            ' survive; read-only properties raise and are skipped.
            For Each prop As PropertyInfo In Me.[GetType]().GetProperties()
                If Left(prop.Name, 1) <> "_" Then
                    Try
                        CallByName(Me, prop.Name, CallType.Set, Nothing)
                    Catch ex As Exception

                    End Try

                End If

            Next

            ' The key literal is escaped by MYSQLText and wrapped in _NUMERIC_DELIMITER, e.g.
            ' strIndex "12" with empty delimiter gives WHERE `id` = 12.
            Dim strSQL As String = "SELECT * " & _TRANSLATION_FIELDS & " FROM " & SafeName(_INPUT_TABLE) & " WHERE " & SafeName(_INDEX_FIELD) & " = " & _NUMERIC_DELIMITER & clCommon.MYSQLText(strIndex) & _NUMERIC_DELIMITER & ";"
            Dim dtData As DataTable = _ConnectedDatabase.getDataTable(strSQL, "")

            For Each dr As DataRow In dtData.Rows
                ' code to be executed for each row
                For Each c As System.Data.DataColumn In dtData.Columns
                    If clPrisaVel.PropertyExists(Me, c.ColumnName) Then
                        Try
                            ' Booleans are set as they are; MySqlDateTime values only when
                            ' IsValidDateTime, so an invalid date leaves the property Nothing;
                            ' everything else is set as its string form.
                            Select Case dr(c.ColumnName).GetType().Name.ToUpper
                                Case "BOOLEAN"
                                    CallByName(Me, c.ColumnName, CallType.Set, dr(c.ColumnName))
                                Case "MYSQLDATETIME"
                                    Try
                                        If dr(c.ColumnName).IsValidDateTime Then
                                            CallByName(Me, c.ColumnName, CallType.Set, dr(c.ColumnName).value)
                                        End If
                                    Catch ex As Exception

                                    End Try
                                Case Else
                                    CallByName(Me, c.ColumnName, CallType.Set, dr(c.ColumnName).ToString)
                            End Select

                        Catch ex As Exception

                        End Try

                    End If
                Next


            Next

            ' True even when no row matched, leaving all properties Nothing; if several rows
            ' match, the last one wins.
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ' SpecifiedKeyValue is an override to specify the key of a new row when exporting / updating 

    Overridable Function Store(Optional bolUpdateDuplicates As Boolean = False, Optional SpecifiedKeyValue As String = "", Optional SaveParent As Boolean = False) As Boolean
        Dim TransactionStatus As Boolean
        TransactionStatus = True

        Dim strSQL As String

        Dim rstResults As ADODB.Recordset
        Dim strResultString As String
        Dim newIndex As String
        Dim KeyField = _INDEX_FIELD
        Dim TargetTable = _OUTPUT_TABLE

        If SaveParent Then
            TargetTable = _PARENT_TABLE
            KeyField = _PARENT_INDEX
        End If

        LoadFieldNames()
        Dim TemporaryFieldNames As String = _FIELD_NAMES 'need this for when saving records which dont have parent IDs
        Dim bolCheckDuplicates As Boolean = True
        ' bolCheckDuplicates is always True here, so each test reads "if this holds". A key of
        ' Nothing, "" or "0" means a new row; any other key goes to CheckifExists.
        If bolCheckDuplicates = (CallByName(Me, KeyField, CallType.Get) Is Nothing) Then
            TransactionStatus = False
        ElseIf bolCheckDuplicates = (CallByName(Me, KeyField, CallType.Get).ToString() = "") Then
            TransactionStatus = False
        ElseIf bolCheckDuplicates = (CallByName(Me, KeyField, CallType.Get).ToString() = "0") Then
            TransactionStatus = False
        Else
            ' CheckifExists returns False on any error, so a failed lookup leads to an insert
            ' rather than an update.
            If CheckifExists(CallByName(Me, KeyField, CallType.Get), SaveParent) Then
                TransactionStatus = True
            Else
                TransactionStatus = False
            End If
        End If


        Try
            If CallByName(Me, KeyField, CallType.Get) Is Nothing = False Then
                ' The {SKIP} and {SPECIFIED} markers always force the insert path, whatever the
                ' existence check found.
                If CallByName(Me, KeyField, CallType.Get).ToString() = "{SKIP}" Then TransactionStatus = False
                If CallByName(Me, KeyField, CallType.Get).ToString() = "{SPECIFIED}" Then TransactionStatus = False

            End If
        Catch ex As Exception
        End Try


        ' Receives the update/insert decision so the subclass can shape the field list for that
        ' path.
        ValidateOutputFields(SaveParent, TransactionStatus)

        Select Case TransactionStatus
            Case True
                ' Returns at once, so the restore of _FIELD_NAMES at the end of the method runs
                ' only on the insert path.
                Return UpdateExistingRecord(SaveParent)
            Case False
                UpdateFieldValues(SpecifiedKeyValue)
                Try
                    ' Removes leftover rows whose key is 0 so that the key-0 lookup after the
                    ' insert can only find the row inserted now; errors are ignored.
                    strSQL = DELETE_SYNTAX & " FROM " & SafeName(TargetTable) & " WHERE " & SafeName(KeyField) & " = 0;"
                    Call _ConnectedDatabase.ExecuteSQL(strSQL, False)
                Catch ex As Exception
                End Try


                Try
                    strSQL = "INSERT INTO " & SafeName(TargetTable) & " (" & SAFE_FIELD_NAMES & ") VALUES (" & _FIELD_VALUES & ");"
                    If _ConnectedDatabase.ExecuteSQL(strSQL, bolUpdateDuplicates) Then
                        ' A key-0 row after the insert means the inserted values carried 0 as the
                        ' key, and a real key must now be assigned.
                        strSQL = "SELECT * FROM " & SafeName(TargetTable) & " WHERE " & SafeName(KeyField) & " = 0;"
                        rstResults = _ConnectedDatabase.GetRecordset(strSQL, "")
                        If rstResults.EOF Then
                            Dim ExplicitKey As Object = CallByName(Me, KeyField, CallType.Get)
                            If SpecifiedKeyValue <> "" Then
                                Call Load(SpecifiedKeyValue)
                            ElseIf ExplicitKey IsNot Nothing AndAlso ExplicitKey.ToString() <> "" AndAlso ExplicitKey.ToString() <> "0" AndAlso ExplicitKey.ToString() <> "{SKIP}" AndAlso ExplicitKey.ToString() <> "{SPECIFIED}" AndAlso Array.IndexOf(Split(UCase(_FIELD_NAMES), ","), UCase(KeyField)) >= 0 Then
                                Call Load(ExplicitKey.ToString())
                            Else
                                ' Otherwise reloads the row with the highest key. Load always
                                ' reads _INPUT_TABLE by _INDEX_FIELD, even when SaveParent chose
                                ' another table.
                                strSQL = "SELECT MAX(" & SafeName(KeyField) & ") AS LastValue FROM " & SafeName(TargetTable) & ";"
                                rstResults = _ConnectedDatabase.GetRecordset(strSQL, "")
                                Call Load(rstResults.Fields("LastValue").Value)
                            End If
                            TransactionStatus = True
                        Else
                            ' See if we can find an existing row with a zero id
                            strSQL = "SELECT MAX(" & SafeName(KeyField) & ") AS LastValue FROM " & SafeName(TargetTable) & ";"
                            rstResults = _ConnectedDatabase.GetRecordset(strSQL, "")
                            'set the primary key to the first available zero key. This is for addressing a bug where the key updates by adding one to string.

                            If IsNumeric(rstResults.Fields("LastValue").Value) Then
                                ' Numeric keys take the next integer: LastValue 41 gives newIndex
                                ' "42", and the key-0 row is updated to 42.
                                newIndex = (Integer.Parse(rstResults.Fields("LastValue").Value.ToString()) + 1).ToString    ' here we are just adding one to the most recently created record
                                strSQL = "UPDATE " & SafeName(TargetTable) & " SET " & SafeName(KeyField) & " = '" & newIndex & "' WHERE " & SafeName(KeyField) & " = 0;"
                                _ConnectedDatabase.ExecuteSQL(strSQL, False)
                            Else
                                ' Non-numeric keys take a text key made by the MySQL server from
                                ' MD5(UUID()); this query goes through the subclass's
                                ' GetRecordset.
                                strSQL = "SELECT Cast(MD5(UUID()) AS Char) AS LastValue;"
                                rstResults = GetRecordset(strSQL, "")
                                newIndex = rstResults.Fields("LastValue").Value.ToString() ' here we are using a mysql function on the server to generate what is hopefully a unique key which we will transform into the key on the first empty ( an empty is a record with its primary id set to 0 )
                                strSQL = "UPDATE " & SafeName(TargetTable) & " SET " & SafeName(KeyField) & " = '" & newIndex & "'  WHERE " & SafeName(KeyField) & " = 0;"
                                _ConnectedDatabase.ExecuteSQL(strSQL, False)
                            End If
                            Call Load(newIndex)
                            TransactionStatus = True
                        End If
                    Else
                        TransactionStatus = False
                    End If
                Catch ex As Exception
                    ' Any failure in the insert block is logged as a minor error and makes Store
                    ' return False.
                    _ConnectedDatabase._LogErrors.AddGenericError(ex, "DatabaseFunctions", MethodInfo.GetCurrentMethod().Name, ErrorSeverity.MinorError, ex.Message, "")
                    TransactionStatus = False
                End Try


        End Select

        ' Restores the field list that UpdateFieldValues or ValidateOutputFields may have altered.
        _FIELD_NAMES = TemporaryFieldNames

        Return TransactionStatus
    End Function

    Overridable Function Remove() As Boolean
        ' Deletes by the current key value, escaped and wrapped in _NUMERIC_DELIMITER, through the
        ' subclass's ExecuteSQL.
        Dim strSQL As String = "DELETE FROM " & SafeName(_OUTPUT_TABLE) & " WHERE " & SafeName(_INDEX_FIELD) & " = " & _NUMERIC_DELIMITER & clCommon.MYSQLText(CallByName(Me, _INDEX_FIELD, CallType.Get)) & _NUMERIC_DELIMITER & ";"
        Return ExecuteSQL(strSQL)
    End Function
    ''' <summary>
    ''' Dialect-specific members that each subclass must supply; the base methods above and below
    ''' call them for SQL execution, updates and value lists.
    ''' </summary>
    Protected MustOverride Function ExecuteSQL(strSQL As String, Optional bolUpdateduplicates As Boolean = False) As Boolean
    Public MustOverride Function UpdateBatch() As Boolean
    Public MustOverride Sub EmptyTable()
    Protected MustOverride Function UpdateExistingRecord(Optional SafeParent As Boolean = False) As Boolean
    Protected MustOverride Sub UpdateFieldValues(Optional SpecifiedKeyValue As String = "")
    Protected MustOverride Function GetRecordset(strSQL As String, Optional sParams As String = "") As ADODB.Recordset
    Protected MustOverride Function GetDataTable(strSQL As String) As DataTable
    Protected MustOverride Function ValidateOutputFields(SaveParent As Boolean, bUpdate As Boolean) As Boolean

    Public Overridable Function ChangePrimaryKey(strNewValue As String) As Boolean
        ' CInt raises InvalidCastException for non-numeric text, which is not caught here, so only
        ' numeric keys can be changed this way.
        Return SetPrimaryID(CInt(strNewValue))
    End Function

    Overridable Function getParent() As CYMELIA.ML_MYOB_Table
        Return Nothing
    End Function

    Public Overridable Function AddToBatch() As Boolean
        Dim strSQL As String
        ' The first call builds the header from _FIELD_NAMES as prepared for an insert; later
        ' calls reuse it until SetBatchHeader replaces it.
        If strBatchQueryHeader.Trim = "" Then
            ValidateOutputFields(False, False)
            UpdateFieldValues()
            SetBatchHeader("INSERT INTO " & SafeName(_OUTPUT_TABLE) & " (" & _FIELD_NAMES & ") VALUES ")
        End If

        strSQL = _FIELD_NAMES

        UpdateFieldValues()
        ' Appends the current values, so each call records the object's state at that moment.
        clPrisaVel.AddElementToStringArray(strBatchQuery, _FIELD_VALUES)

        ' Restores the field list changed by UpdateFieldValues.
        _FIELD_NAMES = strSQL

        Return True
    End Function

    Public Overridable Sub EmptyBatch()

        ReDim strBatchQuery(0)
    End Sub


    Public Overridable Sub SetBatchHeader(strHeader As String)
        strBatchQueryHeader = strHeader
    End Sub

    Public Overridable Function StoreBatch(Optional UpdateDuplicates As Boolean = False) As Boolean
        Dim bolDataFound As Boolean = False
        ' For header "INSERT INTO `t` (a,b) VALUES " and rows "1,2" and "3,4", the text before
        ' Chop is the header followed by "(1,2),(3,4),".
        Dim strsql As String = strBatchQueryHeader

        If strsql Is Nothing Then
            strsql = ""
        End If

        Dim i As Integer
        If strBatchQuery.Length > 0 Then
            For i = strBatchQuery.GetLowerBound(0) To strBatchQuery.GetUpperBound(0)
                If strBatchQuery(i) IsNot Nothing Then
                    bolDataFound = True
                    strsql = strsql & "(" & strBatchQuery(i).ToString & "),"
                End If
            Next i
            ' A batch with no rows returns True without touching the database. The batch is not
            ' cleared afterwards; callers use EmptyBatch for that.
            If bolDataFound = False Then
                Return True
            End If

            strsql = clPrisaVel.Chop(strsql)

            If strsql Is Nothing Then
                strsql = ""
            End If

            If strsql <> "" Then
                Return ExecuteSQL(strsql, UpdateDuplicates)
            Else
                Return True
            End If

        Else
            Return True
        End If

    End Function

    Public Overridable Function CheckifExists(ID_VALUE As String, SaveParent As Boolean) As Boolean
        Try
            Dim TargetTable = _OUTPUT_TABLE
            Dim KeyField = _INDEX_FIELD

            If SaveParent Then
                TargetTable = _PARENT_TABLE
                KeyField = _PARENT_INDEX
            End If


            Dim strSQL As String
            Select Case _INDEX_FIELD_TYPE
                Case PrimaryIndexType.Numeric
                    ' Val keeps only leading digits: "12abc" becomes 12 and "abc" becomes 0.
                    strSQL = "SELECT COUNT(*) AS ExistingRecords FROM " & SafeName(TargetTable) & " WHERE " & SafeName(KeyField) & " = " & _NUMERIC_DELIMITER & Val(ID_VALUE).ToString & _NUMERIC_DELIMITER & " "

                Case PrimaryIndexType.DateTime
                    strSQL = "SELECT COUNT(*) AS ExistingRecords FROM " & SafeName(TargetTable) & " WHERE " & SafeName(KeyField) & " = '" & clPrisaVel.MYSQLDateTime(ID_VALUE) & "' "

                Case Else
                    strSQL = "SELECT COUNT(*) AS ExistingRecords FROM " & SafeName(TargetTable) & " WHERE " & SafeName(KeyField) & " = '" & clCommon.MYSQLText(ID_VALUE) & "'"
            End Select
            ' True when at least one row has the key; any error, such as a missing table, gives
            ' False.
            Return (_ConnectedDatabase.GetRecordset(strSQL, "").Fields("ExistingRecords").Value > 0)

        Catch ex As Exception
            Return False
        End Try

    End Function

    Public Overridable Function Bind(rstRecordset As ADODB.Recordset) As Integer
        Try
            ' Copies each recordset field whose name matches a property, as a string; per-field
            ' errors are skipped. No Return is reached, so the result is always 0.
            For Each fld As ADODB.Field In rstRecordset.Fields
                Try
                    If clPrisaVel.PropertyExists(Me, fld.Name) Then
                        CallByName(Me, fld.Name, CallType.Set, fld.Value.ToString)
                    End If
                Catch ex As Exception

                End Try


            Next
        Catch ex As Exception

        End Try

    End Function

    Public Overridable Function BindDataRow(drDataRow As DataRow) As Integer
        Try
            For Each fld As System.Data.DataColumn In drDataRow.Table.Columns
                ' code to be executed for each row
                Try
                    If clPrisaVel.PropertyExists(Me, fld.ColumnName) Then

                        If fld.DataType.Name = "Byte[]" Then
                            ' Byte array columns are read as UTF-8 text and parsed as a Guid; if
                            ' the text is not a GUID, Parse raises and that column is skipped.
                            CallByName(Me, fld.ColumnName, CallType.Set, Guid.Parse(System.Text.Encoding.UTF8.GetString(drDataRow(fld.ColumnName))))
                        Else
                            CallByName(Me, fld.ColumnName, CallType.Set, drDataRow(fld.ColumnName).ToString)
                        End If

                    End If
                Catch ex As Exception

                End Try


            Next
        Catch ex As Exception

        End Try

    End Function

    Protected Overridable Function MapFieldName(strFieldName As String) As String
        If _SRC_MAPPING_FIELDS IsNot Nothing Then
            ' ArrayList.IndexOf uses Equals, so matching is exact and case-sensitive; unmapped
            ' names come back unchanged.
            If _SRC_MAPPING_FIELDS.IndexOf(strFieldName) >= 0 Then
                strFieldName = _DEST_MAPPING_FIELDS(_SRC_MAPPING_FIELDS.IndexOf(strFieldName))
            End If

        End If


        Return strFieldName
    End Function

    Protected Overridable Function UndoMapFieldName(strFieldName As String) As String
        If _DEST_MAPPING_FIELDS IsNot Nothing Then
            If _DEST_MAPPING_FIELDS.IndexOf(strFieldName) >= 0 Then
                strFieldName = _SRC_MAPPING_FIELDS(_DEST_MAPPING_FIELDS.IndexOf(strFieldName))
            End If

        End If

        Return strFieldName
    End Function

    Function BatchCount() As Integer
        Try
            ' Subtracts the empty slot made by the constructor and EmptyBatch; after EmptyBatch
            ' and two AddToBatch calls a length of 3 gives 2. Gives -1 if counting fails.
            Return strBatchQuery.Count - 1
        Catch ex As Exception
            Return -1
        End Try
    End Function

    Public Overridable Function GetRecords(Optional strCriteria As String = "", Optional Ordering As String = "", Optional MakeSafe As Boolean = True) As ADODB.Recordset
        Dim strSQL As String

        Try

            ' strCriteria is raw SQL such as "WHERE a = 1" placed between the table name and the
            ' ordering, which defaults to the key column.
            If Ordering = "" Then Ordering = "ORDER BY " & SafeName(_INDEX_FIELD)
            strSQL = Me.getQuery(strCriteria, Ordering, MakeSafe)
            Return GetRecordset(strSQL)

        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Public Overridable Function GetDataRecords(Optional strCriteria As String = "", Optional Ordering As String = "", Optional MakeSafe As Boolean = True) As DataTable
        Dim strSQL As String
        Try
            If Ordering = "" Then Ordering = "ORDER BY " & SafeName(_INDEX_FIELD)
            strSQL = Me.getQuery(strCriteria, Ordering, MakeSafe)
            Return _ConnectedDatabase.getDataTable(strSQL, "")
        Catch ex As Exception
            ' Unlike GetRecords, failures here are logged before Nothing is returned.
            _LogErrors.AddGenericError(ex, Me.GetType.Name, MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Unhandled Error", "")
            Return Nothing
        End Try
    End Function

    Public Overridable Function GetIDByField(sValue As String, sFieldName As String) As Integer
        Try
            Dim strSQL As String

            strSQL = "SELECT " & SafeName(_INDEX_FIELD) & " FROM " & SafeName(_INPUT_TABLE) & " WHERE " & SafeName(sFieldName) & " = '" & clCommon.MYSQLText(sValue) & "' "
            Dim dtData As DataTable = Me.GetDataTable(strSQL)
            If dtData.Rows.Count > 0 Then
                ' Val turns a non-numeric key into 0, and 0 is also returned when nothing matches
                ' or on error.
                Return Val(dtData.Rows(0)(_INDEX_FIELD))
            Else
                Return 0
            End If
        Catch ex As Exception
            Return 0
        End Try
    End Function

    Public Overridable Function GetFieldByField(sValue As Object, sSearchFieldName As String, sReturnField As String) As Object
        Try
            Dim strSQL As String



            strSQL = "SELECT " & SafeName(sReturnField) & " FROM " & SafeName(_INPUT_TABLE) & " "

            Select Case sValue.GetType().Name.ToUpper
                ' These runtime types are compared unquoted (apart from _NUMERIC_DELIMITER); any
                ' other type, e.g. String or Date, is quoted. Returns 0 when no row matches.
                Case "INTEGER", "DOUBLE", "SINGLE", "DECIMAL"
                    strSQL = strSQL & "WHERE " & SafeName(sSearchFieldName) & " = " & _NUMERIC_DELIMITER & clCommon.MYSQLText(sValue) & _NUMERIC_DELIMITER & " "
                Case Else
                    strSQL = strSQL & "WHERE " & SafeName(sSearchFieldName) & " = '" & clCommon.MYSQLText(sValue) & "' "
            End Select


            Dim dtData As DataTable = Me.GetDataTable(strSQL)
            If dtData.Rows.Count > 0 Then
                Return dtData.Rows(0)(sReturnField)
            Else
                Return 0
            End If
        Catch ex As Exception
            Return 0
        End Try
    End Function


    Public Overridable Function GetDataObject(Optional sCriteria As String = "", Optional sOrdering As String = "") As Object
        Return Nothing
    End Function

    Public Overridable Function getGenericDataTable(sSQL As String) As DataTable
        Try
            Return Me.GetDataTable(sSQL)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Public Overridable Function getQuery(Optional strCriteria As String = "", Optional Ordering As String = "", Optional MakeSafe As Boolean = True) As String
        If MakeSafe Then
            ' With criteria "WHERE a=1" and ordering "ORDER BY `id`" this gives "SELECT *  FROM
            ' `t` WHERE a=1 ORDER BY `id`;"; MakeSafe False puts the table name in as it stands.
            Return "SELECT * " & _TRANSLATION_FIELDS & " FROM " & SafeName(_INPUT_TABLE) & " " & strCriteria & " " & Ordering & ";"
        Else
            Return "SELECT * " & _TRANSLATION_FIELDS & " FROM " & _INPUT_TABLE & " " & strCriteria & " " & Ordering & ";"
        End If
    End Function

    Public Overridable Function getSearchCriteria() As String
        Return ""
    End Function

    Public Overridable Function GetNextID(Optional FieldToCheck As String = "", Optional Criteria As String = "") As String
        If FieldToCheck = "" Then
            FieldToCheck = _INDEX_FIELD
        End If

        Try


            Dim strSQL As String
            Dim rstRecordset As ADODB.Recordset


            strSQL = "SELECT MAX(" & SafeName(FieldToCheck) & ") AS LastValue FROM " & SafeName(_INPUT_TABLE) & " " & Criteria & ";"
            rstRecordset = GetRecordset(strSQL)

            If Not rstRecordset.EOF Then

                ' An empty table (MAX is NULL): the first id.
                If IsDBNull(rstRecordset.Fields("LastValue").Value) Then Return "1"
                If IsNumeric(rstRecordset.Fields("LastValue").Value) Then
                    ' A maximum of 41 gives "42".
                    Return (Val(rstRecordset.Fields("LastValue").Value) + 1).ToString
                Else
                    Return ""

                End If
            Else
                Return ""
            End If

        Catch ex As Exception

            Return ""
        End Try
    End Function

    Public Overridable Function SetPrimaryID(NewIDKey As Integer) As Boolean
        Try
            Dim strSQL As String

            If _PrimaryIdField = NewIDKey Then
                Return True
            End If

            ' If GetNextID returns "", this conversion raises, and the Catch returns Nothing,
            ' which reads as False.
            Dim Tempid As Integer = GetNextID(_INDEX_FIELD)


            ' Tempid equals NewIDKey only when no row holds NewIDKey yet; it is raised by one so
            ' the parking value stays distinct from the target.
            If Tempid = NewIDKey Then
                Tempid = Tempid + 1
            End If

            ' Parks any row already holding NewIDKey on a free id, then moves this row onto
            ' NewIDKey: with this row at 5, a target of 3 and max 10, row 3 becomes 11 and row 5
            ' becomes 3.
            strSQL = "UPDATE " & SafeName(_OUTPUT_TABLE) & " SET " & SafeName(_INDEX_FIELD) & " = " & Tempid & "  WHERE " & SafeName(_INDEX_FIELD) & " = " & NewIDKey & ";"
            ExecuteSQL(strSQL)

            strSQL = "UPDATE " & SafeName(_OUTPUT_TABLE) & " SET " & SafeName(_INDEX_FIELD) & " = " & NewIDKey & "  WHERE " & SafeName(_INDEX_FIELD) & " = " & _PrimaryIdField & ";"
            Dim Result As Boolean = ExecuteSQL(strSQL)
            If Result Then
                _PrimaryIdField = NewIDKey
            End If
            Return Result
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Public Overridable Function SafeName(FieldName As String) As String
        ' Trims the name and wraps it in the header marks, e.g. " id " becomes "`id`".
        Return _FIELD_HEADER_START & FieldName.Trim & _FIELD_HEADER_END
    End Function

    Public Overridable Function SafeNames(sFieldNames As String) As String
        Try


            Dim strFields() As String = sFieldNames.Split(",")
            Dim strFormattedFieldNames As String = ""
            For Each sField As String In strFields
                ' "a, b" builds "`a`, `b`, " before trimming and Chop; on an error, e.g. Nothing
                ' input, the input comes back unchanged.
                strFormattedFieldNames = strFormattedFieldNames & _FIELD_HEADER_START & sField.Trim & _FIELD_HEADER_END & ", "
            Next

            Return (clPrisaVel.Chop(strFormattedFieldNames.Trim))
        Catch ex As Exception
            Return sFieldNames
        End Try
    End Function

    Public Function DBConvertDataTableToObjects(drTable As DataTable, t As Type) As Object()
        ' Delegates conversion of each row to an instance of type t to DatabaseFunctions.
        Return (DatabaseFunctions.ConvertDataTableToObjects(drTable, t))
    End Function


    Public Function DBConvertRecordsetToObjects(rstRecordset As ADODB.Recordset, t As Type) As Object()
        Return (DatabaseFunctions.ConvertRecordsetToObjects(rstRecordset, t))
    End Function
End Class
End Namespace
