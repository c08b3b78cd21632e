' Base class for MySQL-backed tables. It sends SQL through the shared MySQL helpers in
' DatabaseFunctions and builds insert value lists and UPDATE statements by reading the subclass's
' own properties by reflection, one per entry in _FIELD_NAMES. It also trims that field list
' against the output table's columns and offers lookups that return a record's index value.
' ValidateOutputFields and UpdateFieldValues both rewrite the shared comma-separated _FIELD_NAMES
' string, so whichever runs first decides the list the other sees. UpdateFieldValues also fills
' _FIELD_VALUES in the same order as the names it keeps.
Imports RalleBex.clsLogFile
Imports RalleBex.Common
Imports MySql.Data.MySqlClient
Imports System.Linq

Namespace Tables
    Public MustInherit Class MYSQL_Table
        Inherits RalleBex.Tables.GenericTable


        ''' <summary>
        ''' Column schema of the output table, read by ValidateOutputFields on its first call for
        ''' the output table and reused after that; it stays Nothing until then.
        ''' </summary>
        Protected DatabaseFields() As DatabaseField

        ''' <summary>
        ''' Setting the connection also publishes it to two shared DatabaseFunctions fields, so the
        ''' MySQL helpers used by ExecuteSQL, GetRecordset and GetDataTable can see it.
        ''' </summary>
        Public Overrides Property _ConnectedDatabase As clsDatabase
            Get
                Return _DATABASE_OBJECT
            End Get
            Set(value As clsDatabase)
                _DATABASE_OBJECT = value
                Try
                    DatabaseFunctions.conMYSQLDatabaseConnection = value
                Catch ex As Exception
                End Try
                ' Each assignment has its own Try so one failure does not stop the other; when
                ' value is not a clsMYSQL_NET the cast throws, and conMYSQLDB_V2Connection keeps
                ' whatever it held before.
                Try
                    DatabaseFunctions.conMYSQLDB_V2Connection = CType(CObj(value), clsMYSQL_NET)
                Catch ex As Exception
                End Try

            End Set
        End Property

        Protected Overrides ReadOnly Property DELETE_SYNTAX As String
            Get
                Return "DELETE "
            End Get
        End Property

        ''' <summary>
        ''' Numbers are wrapped in single quotes, so an Integer 5 is written as '5' in the value
        ''' lists and UPDATE statements built below.
        ''' </summary>
        Protected Overrides ReadOnly Property _NUMERIC_DELIMITER As String
            Get
                Return "'"
            End Get
        End Property

        'Prevent Reserved Words from being attributed as fields.
        Protected Overrides ReadOnly Property SAFE_FIELD_NAMES As Object
            Get
                ' Splits the list on commas, trims each name, passes it through SafeName and
                ' rejoins without spaces, so "id, name" becomes SafeName("id") & "," &
                ' SafeName("name"); on any exception the unmodified _FIELD_NAMES is returned.
                Try
                    Dim sReturn As String = ""
                    Dim sFields As String() = _FIELD_NAMES.Split(",")
                    For Each sField As String In sFields
                        If sReturn = "" Then
                            sReturn = SafeName(sField.Trim)
                        Else
                            sReturn &= "," & SafeName(sField.Trim)
                        End If
                    Next
                    Return sReturn
                Catch ex As Exception
                    Return _FIELD_NAMES
                End Try
            End Get
        End Property

        ''' <summary>
        ''' The index field defaults to "id"; an empty output table name is passed to the base
        ''' constructor unchanged.
        ''' </summary>
        Public Sub New(ByVal strINPUT_TABLE As String, Optional strINDEX_FIELD As String = "id", Optional strOUTPUT_TABLE As String = "", Optional BaseClass As Object = Nothing)
            MyBase.New(strINPUT_TABLE, strINDEX_FIELD, strOUTPUT_TABLE, BaseClass)
        End Sub

        Public Overrides Function UpdateBatch() As Boolean

        End Function

        Public Overrides Sub EmptyTable()
            ' Removes every row of the output table; the table name is inserted as given, without
            ' SafeName.
            Dim sSQL As String = "TRUNCATE TABLE " & _OUTPUT_TABLE & ";"
            ExecuteSQL(sSQL)
        End Sub

        Protected Overrides Function ExecuteSQL(strSQL As String, Optional bolUpdateduplicates As Boolean = False) As Boolean
            ' ExecuteSQL, GetRecordset and GetDataTable all route to the shared DatabaseFunctions
            ' MySQL helpers, while UpdateExistingRecord and CheckIfFieldExists call
            ' _ConnectedDatabase directly.
            Return DatabaseFunctions.ExecuteMYSQLSQL(strSQL, bolUpdateduplicates)
        End Function

        Protected Overrides Function GetRecordset(strSQL As String, Optional sParams As String = "") As ADODB.Recordset
            Return DatabaseFunctions.GetMySQLRecordset(strSQL)

        End Function

        Protected Overrides Function GetDataTable(strSQL As String) As DataTable
            Return DatabaseFunctions.GetMySQLDataTable(strSQL)

        End Function

        'Get a specific records internal ID.
        Public Overridable Function getInternalID(sExternalID As String, Optional sExternalIDField As String = "external_id") As Integer?
            Try
                ' Backslashes are doubled before single quotes, so O'Neil\x is sent as
                ' 'O''Neil\\x'.
                Dim sSQL As String = "SELECT " & _INDEX_FIELD & " FROM " & SafeName(_INPUT_TABLE) & " WHERE " & SafeName(sExternalIDField) & " = '" & Replace(Replace(sExternalID, "\", "\\"), "'", "''") & "';"
                Dim dt As DataTable = GetDataTable(sSQL)
                ' Three outcomes: Nothing when no table came back or an exception occurred, 0 when
                ' no row matched, otherwise the first row's index value.
                If IsNothing(dt) Then
                    Return Nothing
                Else
                    For Each dr As DataRow In dt.Rows
                        ' Only the first row is used; Val reads the leading number of the text, so
                        ' a non-numeric value yields 0.
                        Return Val(dr(_INDEX_FIELD).ToString)
                    Next
                    Return 0
                End If
            Catch ex As Exception
                Return Nothing
            End Try
        End Function

        'DO you know the id of one of the fields on the input table?  Put in the field/values in the dictionary and you'll get the id.
        ''' <summary>
        ''' Do you know the id of one of the fields on the input table?  Put in the field/values in the dictionary and you'll get the id.
        ''' </summary>
        ''' <param name="sValues"></param>
        ''' <returns></returns>
        Public Overridable Function GetIDByFields(sValues As Dictionary(Of String, Object)) As Integer
            Try
                ' Each dictionary entry becomes one equality test, joined with AND after the
                ' first, which starts with WHERE.
                Dim sWhere As String = ""
                For Each kvp As KeyValuePair(Of String, Object) In sValues
                    Dim sValue As String = ""
                    ' Formatting is chosen by the value's runtime type name, compared with
                    ' "Int32", "Double" and "DateTime".
                    Select Case kvp.Value.GetType.Name
                        Case New Integer().GetType.Name, New Double().GetType.Name
                            ' Integers and doubles go unquoted and use the invariant culture, so
                            ' 2.5 is written 2.5 even where the local decimal separator is a
                            ' comma.
                            sValue = SafeName(kvp.Key) & " = " & Convert.ToString(kvp.Value, Globalization.CultureInfo.InvariantCulture) & " "
                        Case New DateTime().GetType.Name

                            sValue = SafeName(kvp.Key) & " = '" & ModTransfer.clCommon.MYSQLDateTime(kvp.Value) & "' "
                        Case Else
                            ' Any other type, such as Long, Boolean or String, is quoted and
                            ' passed through MYSQLText.
                            sValue = SafeName(kvp.Key) & " = '" & ModTransfer.clCommon.MYSQLText(kvp.Value) & "' "
                    End Select
                    If sWhere = "" Then
                        sWhere = "WHERE " & sValue
                    Else
                        sWhere &= "AND " & sValue
                    End If
                Next

                ' An empty dictionary leaves the WHERE clause out, so the index value of the
                ' table's first returned row comes back.
                Dim sSQL As String = "SELECT " & SafeName(_INDEX_FIELD) & " FROM " & SafeName(_INPUT_TABLE) & " " & sWhere & " "
                Dim dt As DataTable = GetDataTable(sSQL)
                If dt.Rows.Count > 0 Then
                    Return Val(dt.Rows(0).Item(_INDEX_FIELD))
                Else
                    Return 0
                End If
            Catch ex As Exception
                ' A Nothing value in the dictionary (GetType fails on it) or a missing result
                ' table ends here, returning 0 just as no match does.
                Return 0
            End Try

        End Function


        ''' <summary>
        ''' For each name in _FIELD_NAMES, finds the property with the mapped name, reads it, and
        ''' appends a quoted SQL literal to Fields; the names that are kept are rebuilt into
        ''' _FIELD_NAMES so that both lists stay in the same order.
        ''' </summary>
        Protected Overrides Sub UpdateFieldValues(Optional SpecifiedKeyValue As String = "")
            Dim sFieldNames() As String
            Dim x As Integer

            Dim oProperties As Reflection.PropertyInfo() = Me.GetType.GetProperties
            Dim Fields As String = ""
            'Reset the field names -- it gets chopped in the loop below.
            sFieldNames = Split(_FIELD_NAMES, ",")
            _FIELD_NAMES = ""
            For x = 0 To UBound(sFieldNames)
                Try
                    Dim oProperty As Reflection.PropertyInfo = Array.Find(oProperties, Function(y) y.Name = MapFieldName(sFieldNames(x)))
                    If Not IsNothing(oProperty) Then
                        Dim bNullable As Boolean = oProperty.GetType.IsGenericType AndAlso oProperty.GetType.GetGenericTypeDefinition Is GetType(Nullable(Of ))
                        'Nullable Alternative
                        If oProperty.PropertyType.Name.ToUpper.Contains("NULLABLE") Then bNullable = True


                        ' The value is read once here for the null checks; the type branches below
                        ' read the property again.
                        Dim oValue As Object = CallByName(Me, oProperty.Name, CallType.Get)

                        If bNullable And IsNothing(oValue) Then
                            'It's nothing and it is allowed to be nothing, do not include this field in the Field List.
                            GoTo Skip
                        End If

                        ' A non-nullable property holding Nothing is written as an empty quoted
                        ' string rather than NULL.
                        If IsNothing(oValue) Then
                            Fields = Fields & "'',"
                        ElseIf bNullable And (oValue.ToString = "{NULL}" Or String.IsNullOrEmpty(oValue)) Then
                            ' A nullable property holding the text {NULL} or an empty string is
                            ' written as an unquoted SQL NULL.
                            Fields = Fields & "NULL,"
                        Else
                            Dim oClassType As Type = oProperty.PropertyType
                            If bNullable Then
                                oClassType = Nullable.GetUnderlyingType(oProperty.GetType)
                            End If
                            ' If no type has been resolved yet, the getter's return type is
                            ' unwrapped, so an Integer? property resolves to Int32 and takes the
                            ' numeric branch.
                            If IsNothing(oClassType) Then oClassType = Nullable.GetUnderlyingType(oProperty.GetMethod.ReturnType)
                            If Not IsNothing(oClassType) Then
                                Select Case oClassType.Name
                                    ' Values are joined in their default string form and then
                                    ' quoted, e.g. '42'. Booleans are written as '1' or '0'.
                                    Case "Boolean"
                                        Fields = Fields & _NUMERIC_DELIMITER & If(CBool(CallByName(Me, MapFieldName(sFieldNames(x)), CallType.Get)), "1", "0") & _NUMERIC_DELIMITER & ","
                                    Case "Integer", "Int32", "Double"
                                        Fields = Fields & _NUMERIC_DELIMITER & CallByName(Me, MapFieldName(sFieldNames(x)), CallType.Get) & _NUMERIC_DELIMITER & ","
                                    Case "Date", "DateTime"
                                        'Updated Way to get a Null date when the date is undefined.
                                        If Not IsNothing(CallByName(Me, MapFieldName(sFieldNames(x)), CallType.Get)) Then
                                            ' The date is turned into text and parsed back with
                                            ' DateTime.Parse under the current culture before
                                            ' MYSQLDateTime formats it.
                                            Fields = Fields & "'" & DatabaseFunctions.clPrisaVel.MYSQLDateTime(DateTime.Parse(CStr(CallByName(Me, MapFieldName(sFieldNames(x)), CallType.Get)))) & "',"
                                        Else
                                            Fields = Fields & "'',"
                                        End If
                                    Case Else
                                        ' Any other resolved type is converted with CStr and
                                        ' escaped by MYSQLText inside single quotes.
                                        Fields = Fields & "'" & DatabaseFunctions.clPrisaVel.MYSQLText(CStr(CallByName(Me, MapFieldName(sFieldNames(x)), CallType.Get))) & "',"
                                End Select
                            Else
                                ' With no resolved type, the value is still written as escaped
                                ' text.
                                Fields = Fields & "'" & DatabaseFunctions.clPrisaVel.MYSQLText(CStr(CallByName(Me, MapFieldName(sFieldNames(x)), CallType.Get))) & "',"
                            End If
                        End If
                    End If
                    ' The name is added back in its unmapped form, because the list must name
                    ' table columns, not properties.
                    _FIELD_NAMES &= UndoMapFieldName(sFieldNames(x)) & ","
Skip:
                Catch ex As Exception
                End Try
            Next

            ' Both lists are built with a trailing comma after each item and are passed through
            ' Chop once the loop ends.
            _FIELD_NAMES = DatabaseFunctions.clPrisaVel.Chop(_FIELD_NAMES)
            _FIELD_VALUES = DatabaseFunctions.clPrisaVel.Chop(Fields)

        End Sub



        ''' <summary>
        ''' Builds a single UPDATE from the current property values and runs it on
        ''' _ConnectedDatabase; with SaveParent it targets _PARENT_TABLE keyed by _PARENT_INDEX
        ''' instead of the output table and _INDEX_FIELD.
        ''' </summary>
        Protected Overrides Function UpdateExistingRecord(Optional SaveParent As Boolean = False) As Boolean
            Try
                'Update an existing record.
                'We are going to grab the field names from the actual output table.  If a field does not exists in the output table then skip it.
                Dim sFieldNames() As String
                Dim x As Integer


                Dim sFields As String = ""
                Dim sSQL As String
                Dim sIndexField As String = _INDEX_FIELD
                Dim sTableName As String = _OUTPUT_TABLE
                Dim sValidFieldNames As String = _FIELD_NAMES

                If SaveParent = True Then
                    sTableName = _PARENT_TABLE
                    sIndexField = _PARENT_INDEX
                End If

                ' Example: for names "id,name,active" with id = 7, name "Bob" and active True, the
                ' SET list gets name as escaped text and active as '1', and the WHERE clause
                ' compares id with '7'.
                sFieldNames = Split(sValidFieldNames, ",")
                For x = 0 To UBound(sFieldNames)
                    Try
                        ' The key field is never set, and names starting with an underscore are
                        ' skipped; properties holding Nothing are left out, so those columns keep
                        ' their stored values.
                        If sFieldNames(x) <> sIndexField And Left(sFieldNames(x), 1) <> "_" Then
                            If CallByName(Me, MapFieldName(sFieldNames(x)), CallType.Get) IsNot Nothing Then
                                ' The format follows the runtime type of the value, not the
                                ' declared type. A Date? holding a value is written as a date,
                                ' while Double falls to the text branch.
                                Select Case CallByName(Me, MapFieldName(sFieldNames(x)), CallType.Get).GetType.Name
                                    Case "Integer", "Int32"
                                        sFields = sFields & SafeName(UndoMapFieldName(sFieldNames(x))) & " = " & _NUMERIC_DELIMITER & CallByName(Me, MapFieldName(sFieldNames(x)), CallType.Get) & _NUMERIC_DELIMITER & ","
                                    Case "Date", "DateTime"
                                        sFields = sFields & SafeName(UndoMapFieldName(sFieldNames(x))) & " = '" & DatabaseFunctions.clPrisaVel.MYSQLDateTime(CDate(CallByName(Me, MapFieldName(sFieldNames(x)), CallType.Get))) & "',"
                                    Case "Boolean"
                                        sFields = sFields & SafeName(UndoMapFieldName(sFieldNames(x))) & " = " & _NUMERIC_DELIMITER & If(CBool(CallByName(Me, MapFieldName(sFieldNames(x)), CallType.Get)), "1", "0") & _NUMERIC_DELIMITER & ","
                                    Case Else
                                        'Text fields
                                        sFields = sFields & SafeName(UndoMapFieldName(sFieldNames(x))) & " = '" & DatabaseFunctions.clPrisaVel.MYSQLText(CStr(CallByName(Me, MapFieldName(sFieldNames(x)), CallType.Get))) & "',"
                                End Select
                            End If
                        End If
                    Catch ex As Exception

                    End Try
                Next

                'Build SQL statement
                '==========================
                sSQL = "UPDATE " & SafeName(sTableName) & " SET " & DatabaseFunctions.clPrisaVel.Chop(sFields) & " WHERE " & SafeName(sIndexField) & " = " & _NUMERIC_DELIMITER & CallByName(Me, sIndexField, CallType.Get) & _NUMERIC_DELIMITER & ";"

                '==========================

                'Update Record
                Return _ConnectedDatabase.ExecuteSQL(sSQL, False)
            Catch ex As Exception
                ' Any failure is logged as a minor error and reported as False; errors on single
                ' fields are swallowed inside the loop and only drop that field.
                DatabaseFunctions._LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Uncaught Error", "")
                Return False
            End Try

        End Function

        ''' <summary>
        ''' Narrows _FIELD_NAMES to names that exist as columns in the target table or appear in
        ''' _DEST_MAPPING_FIELDS, and drops the index field on inserts.
        ''' </summary>
        Protected Overrides Function ValidateOutputFields(SaveParent As Boolean, bUpdate As Boolean) As Boolean
            Try
                Dim sect As String = _OUTPUT_TABLE
                If SaveParent = True Then
                    sect = _PARENT_TABLE
                End If
                '************************************************************
                'Recheck the field list to make sure that all fields exist in the output table.
                '************************************************************
                Dim alOutputFields As ArrayList

                Dim sResolvedFields As String = ""


                ' A blank entry is placed first so that empty names in the field list match it.
                alOutputFields = New ArrayList

                'Get a list of the fields in the output table.

                alOutputFields.Insert(0, "")
                ' The output table schema is read on the first call only and reused after that.
                ' The parent table schema is read each time.
                Dim oTableFields As DatabaseField() = DatabaseFields
                If SaveParent = True Then
                    ' The parent table's schema is read into a local only and never stored in
                    ' DatabaseFields; backticks are removed from the table name before the lookup.
                    oTableFields = _ConnectedDatabase.GetTablesSchema(sect.Replace("`", ""))
                ElseIf DatabaseFields Is Nothing Then
                    DatabaseFields = _ConnectedDatabase.GetTablesSchema(sect.Replace("`", ""))
                    oTableFields = DatabaseFields
                End If

                For Each dField As DatabaseField In oTableFields
                    alOutputFields.Add(dField.FieldName)
                    ' DoEvents processes pending window messages so the interface keeps responding
                    ' while long lists are walked.
                    System.Windows.Forms.Application.DoEvents()
                Next


                'Break down the current Field Names into Hashed fields that exist in the output table.
                '************************************************************

                Dim sFieldNames As String() = Split(_FIELD_NAMES.Replace("`", ""), ",")
                ' Matching against the table columns ignores letter case: "Name" matches a column
                ' called "name".
                For x As Integer = sFieldNames.GetLowerBound(0) To sFieldNames.GetUpperBound(0)

                    ' On inserts (bUpdate False) the index field is dropped; this comparison is
                    ' exact and case-sensitive, unlike the column match below.
                    If bUpdate = False And sFieldNames(x).ToString = _INDEX_FIELD Then
                        'Skip -- This is auto generated and should be skipped.
                    ElseIf alOutputFields.Cast(Of Object)().Any(Function(f) String.Equals(Convert.ToString(f), sFieldNames(x).ToString, StringComparison.OrdinalIgnoreCase)) Then
                        sResolvedFields &= sFieldNames(x) & ","
                    ElseIf _DEST_MAPPING_FIELDS.IndexOf(sFieldNames(x).ToString) >= 0 Then
                        ' A name that is not a column is still kept when _DEST_MAPPING_FIELDS
                        ' contains it.
                        sResolvedFields &= sFieldNames(x) & ","
                    End If
                    System.Windows.Forms.Application.DoEvents()
                Next
                _FIELD_NAMES = DatabaseFunctions.clPrisaVel.Chop(sResolvedFields)
                ' The blank first entry can add a leading comma: with ",name" the empty first name
                ' matches it, sResolvedFields starts with ",", and this step removes it.
                If Left(_FIELD_NAMES, 1) = "," Then
                    _FIELD_NAMES = Right(_FIELD_NAMES, Len(_FIELD_NAMES) - 1)
                End If

                ' Marks the field list as already filtered.
                AlreadyVetted = True
            Catch ex As Exception
                ' Failures are rethrown wrapped as "Validate Error", with the original exception
                ' kept as the inner exception.
                Throw New Exception("Validate Error", ex)
            End Try
        End Function

        Public Overridable Function CheckIfFieldExists(sFieldName As String, sTableName As String) As Boolean
            Try
                ' MySQL treats the text after LIKE as a pattern, so % or _ in sFieldName act as
                ' wildcards; quotes and backslashes are escaped as in getInternalID.
                Dim sSQL As String = "SHOW COLUMNS FROM " & SafeName(sTableName) & " LIKE '" & Replace(Replace(sFieldName, "\", "\\"), "'", "''") & "';"

                Dim dt As DataTable = _ConnectedDatabase.getDataTable(sSQL, "")
                ' A missing result table, no matching column or any exception all give False.
                If IsNothing(dt) Then Return False
                If dt.Rows.Count = 0 Then Return False
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function


        ''' <summary>
        ''' Like GetIDByFields, but every criterion is compared as quoted, escaped text, and the
        ''' index column is aliased to id so it can be read by a fixed name.
        ''' </summary>
        Public Overridable Function getExistingRecordID(dicCriteria As Dictionary(Of String, String)) As Integer
            Try
                Dim sCriteria As String = ""

                For Each kvpCriteria As KeyValuePair(Of String, String) In dicCriteria
                    If sCriteria = "" Then
                        sCriteria = "WHERE " & SafeName(kvpCriteria.Key) & " = '" & Replace(Replace(kvpCriteria.Value, "\", "\\"), "'", "''") & "' "
                    Else
                        sCriteria &= "AND " & SafeName(kvpCriteria.Key) & " = '" & Replace(Replace(kvpCriteria.Value, "\", "\\"), "'", "''") & "' "
                    End If
                Next
                Dim sSQL As String = "SELECT " & SafeName(_INDEX_FIELD) & " AS id FROM " & SafeName(_INPUT_TABLE) & " " & sCriteria & " "
                Dim dt As DataTable = GetDataTable(sSQL)

                If Not IsNothing(dt) Then
                    If dt.Rows.Count > 0 Then
                        ' A NULL index value makes CInt throw, which the Catch turns into 0, the
                        ' same result as finding no record.
                        Return CInt(dt.Rows(0).Item("id"))
                    Else
                        Return 0
                    End If
                Else
                    Return 0
                End If

            Catch ex As Exception
                Return 0
            End Try
        End Function


    End Class

End Namespace
