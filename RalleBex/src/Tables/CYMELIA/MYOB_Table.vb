Imports ADODB
Imports PrisaVel.PrisaVel
Imports RalleBex.Common

Namespace Tables.CYMELIA
    Public MustInherit Class MYOB_Table
        Inherits GenericTable

#Region "Properties"
        ''' <summary>
        ''' The shared error log, as the NetSuite and Xero table bases give it.
        ''' </summary>
        Public ReadOnly Property LogErrors As clsErrorLogging
            Get
                Return DatabaseFunctions._LogErrors
            End Get
        End Property

        ''' <summary>
        ''' ErrorLog to be used for given instance of GenericTable
        ''' </summary>
        ''' <remarks>Check admin tool if you are failing/errored by using base LogErrors. When using shared ConnectedDatabase set through 'GetRecordset()' its better to use override these shared assignments to file specific value</remarks>
        Public Shadows Property __LogErrors As clsErrorLogging
            Get
                ' This reads and writes the shared DatabaseFunctions log, so assigning it on one
                ' instance changes the log for every MYOB table.
                Return DatabaseFunctions._LogErrors
            End Get
            Set(value As clsErrorLogging)
                DatabaseFunctions._LogErrors = value
            End Set
        End Property

        ''' <summary>
        ''' Be careful when not using the database object setter. Database functions rely on the value not being null which allows code to identify which database connection it should use (csv file = null; adodb database = non null value)
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Property _ConnectedDatabase As clsDatabase
            Get
                Return _DATABASE_OBJECT
            End Get
            Set(value As clsDatabase)
                _DATABASE_OBJECT = value
                ' Select Case False runs the first case whose test is False, which is the first
                ' connection that is set. With both set, only the ADO connection is assigned. With
                ' neither set, both shared connections keep their old values. value must not be
                ' Nothing, or the member access throws.
                Select Case False
                    Case value._Connection Is Nothing
                        DatabaseFunctions.conMYOBDatabaseConnection = value._Connection
                    Case value._ODBC_Connection Is Nothing
                        DatabaseFunctions.conMYOBODBCConnection = value._ODBC_Connection
                End Select
            End Set
        End Property

#End Region

#Region "Functions"

        Sub New(strINPUT_TABLE As String, Optional strINDEX_FIELD As String = "id", Optional strOUTPUT_TABLE As String = "", Optional ByVal BaseClass As Object = Nothing)
            MyBase.New(strINPUT_TABLE, strINDEX_FIELD, strOUTPUT_TABLE, BaseClass)
        End Sub

        ' Field names are wrapped in square brackets. With the default index field "id", the
        ' default ordering reads ORDER BY [id].
        Protected Overrides ReadOnly Property _FIELD_HEADER_START As String
            Get
                Return "["
            End Get
        End Property

        Protected Overrides ReadOnly Property _FIELD_HEADER_END As String
            Get
                Return "]"
            End Get
        End Property

        Protected Overrides ReadOnly Property DELETE_SYNTAX As String
            Get
                Return "DELETE "
            End Get
        End Property

        Public Overrides Function Load(strIndex As String, Optional ExtraParams() As String = Nothing) As Boolean


            Dim UP As Reflection.PropertyInfo
            ' This clears every public property whose name does not start with "_". Values from a
            ' previously loaded record then cannot survive a missing column or a missing row. "_"
            ' properties such as _ConnectedDatabase are left alone. Properties that cannot be set
            ' throw, and they are skipped.
            For Each UP In Me.GetType.GetProperties
                If Left(UP.Name, 1) <> "_" Then
                    Try
                        CallByName(Me, UP.Name, CallType.Set, New Object() {Nothing})
                    Catch ex As Exception
                    End Try
                End If
            Next

            Dim strImportSQL As String

            ' Quotes in the key are doubled, so AB'C is sent as 'AB''C'. _TRANSLATION_FIELDS sits
            ' between * and FROM, so it must be empty or start with a comma.
            strImportSQL = "SELECT * " & _TRANSLATION_FIELDS & " FROM " & _INPUT_TABLE & " WHERE " & _
                           SafeName(_INDEX_FIELD) & " = '" & Replace(strIndex, "'", "''") & "';"

            Dim RecordSet As ADODB.Recordset = GetRecordset(strImportSQL)

            If RecordSet.EOF = False Then

                Dim FDX As Field

                For Each FDX In RecordSet.Fields
                    If clPrisaVel.PropertyExists(Me, FDX.Name) = True Then
                        Try

                            ' Only the first row is read. Each column is passed as a string, and a
                            ' null column becomes "" because DBNull.ToString returns an empty
                            ' string. A value the property cannot take is skipped silently.
                            CallByName(Me, FDX.Name, CallType.Set, FDX.Value.ToString)
                        Catch ex As Exception

                        End Try
                    End If
                Next
            End If
            Dim bolFound As Boolean = Not RecordSet.EOF
            RecordSet.Close()
            Return bolFound
        End Function

        Public Overrides Function Store(Optional bolUpdateDuplicates As Boolean = False, Optional SpecifiedKeyValue As String = "", Optional SaveParent As Boolean = False) As Boolean
            Try
                ' This must run before UpdateFieldValues. It trims _FIELD_NAMES to the columns the
                ' output table has, and the values are then built from that trimmed list, so names
                ' and values keep the same order and count. The trim stays on this instance for
                ' later calls.
                ValidateOutputFields(SaveParent, False)
                UpdateFieldValues()
                Dim ReturnValue = ExecuteMYOBSQL("INSERT INTO " & _OUTPUT_TABLE & " (" & _FIELD_NAMES & ")" & " VALUES " & "(" & _FIELD_VALUES & ");", bolUpdateDuplicates)
                ' The query log is written only when one has been set.
                If Not _QueryLog Is Nothing Then
                    _DATABASE_OBJECT.WriteToLog(_QueryLog)
                End If
                Return ReturnValue
            Catch ex As Exception
                ' Any failure is logged as a minor error and returned as False rather than thrown.
                __LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Unhandled Error", "")
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Populate the values of the database fields before sending the value to the database (CSV file or Database Table)
        ''' </summary>
        ''' <remarks></remarks>
        Protected Overrides Sub UpdateFieldValues(Optional SpecifiedKeyValue As String = "")
            Try
                ' Splits the field names in the same array as the field values (looping over numbers avoids searching for the field name as a string "FieldName" and matches the index on the other array)
                Dim strBuffer As String = ""
                Dim Fields() As String = Split(_FIELD_NAMES, ",")
                For I As Integer = 0 To UBound(Fields)
                    ' An empty string, a zero number or a default date counts as equal to Nothing
                    ' in a VB comparison. So these values are written as SQL null, the same as
                    ' unset ones. Example: fields "A,B" with A blank and B an Int32 of 5 give
                    ' "null,'5'" after the chop.
                    If CallByName(Me, Fields(I), CallType.Get) = Nothing Then
                        strBuffer = strBuffer & "null" & ","
                        Continue For
                    End If
                    ' The runtime type picks the formatting. Int32 values are quoted as they are,
                    ' dates go through AccessDate and anything else goes through AccessText, so
                    ' String properties holding numbers are sent as text.
                    Dim pType As String = CallByName(Me, Fields(I), CallType.Get).GetType.Name
                    Select Case pType
                        Case "Integer", "Int32"
                            strBuffer &= "'" & CallByName(Me, Fields(I), CallType.Get) & "',"
                            Continue For
                        Case "Date", "DateTime"
                            strBuffer = strBuffer & "'" & clPrisaVel.AccessDate(CType(CallByName(Me, Fields(I), CallType.Get), Date)) & "',"
                            Continue For
                    End Select
                    strBuffer = strBuffer & "'" & clPrisaVel.AccessText(CStr(CallByName(Me, Fields(I), CallType.Get))) & "',"
                Next

                ' Chop the last comma from our string of fields  (General Code)
                _FIELD_VALUES = clPrisaVel.Chop(strBuffer)
            Catch ex As Exception
                _FIELD_VALUES = ""
                _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Unhandled Error", "")
            End Try
        End Sub

        ''' <summary>
        ''' Runs the entered strSQL on the MYOB database table
        ''' </summary>
        ''' <param name="strSQL">String containing standard sql language to be run</param>
        ''' <returns>boolean based on whether the STORE call succeeded or failed</returns>
        ''' <remarks></remarks>
        Protected Overrides Function ExecuteSQL(ByVal strSQL As String, Optional bolUpdateduplicates As Boolean = False) As Boolean
            Try
                Dim ReturnValue = ExecuteMYOBSQL(strSQL, bolUpdateduplicates)
                If Not _QueryLog Is Nothing Then
                    _DATABASE_OBJECT.WriteToLog(_QueryLog)
                End If
                Return ReturnValue
            Catch ex As Exception
                _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Unhandled Error", "")
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Function used to retrieve a recordset
        ''' </summary>
        ''' <returns>Returns a recordset based upon the sql query passed through</returns>
        ''' <param name="strSQL">String used to query the database</param>
        ''' <param name="sParams">String used to include any parameters</param>
        ''' <remarks></remarks>
        Protected Overrides Function GetRecordset(strSQL As String, Optional sParams As String = "") As ADODB.Recordset
            ' Val reads leading digits and stops at the first non-numeric character: "" gives 0,
            ' "25" gives 25 and "12ab" gives 12.
            Return GetMYOBRecordset(strSQL, CInt(Val(sParams)))
        End Function

        Protected Overrides Function GetDataTable(ByVal strSQL As String) As DataTable
            Return GetMYOBDataRecords(strSQL)
        End Function

        Public Overrides Sub EmptyTable()

        End Sub

        Public Overrides Function UpdateBatch() As Boolean

        End Function

        Protected Overrides Function UpdateExistingRecord(Optional SaveParent As Boolean = False) As Boolean

        End Function

        Public Overrides Function StoreBatch(Optional UpdateDuplicates As Boolean = False) As Boolean
            Try
                ' An empty batch skips the call. Like any exception here, it leaves the default
                ' return value of False.
                If strBatchQuery.Length > 0 Then   ' Rather than pass on a blank string break out here
                    Dim ReturnValue As Boolean = ExecuteMultiLineMYOBSQL(strBatchQuery, strBatchQueryHeader, UpdateDuplicates, _LogErrors)
                    If Not _QueryLog Is Nothing Then
                        _DATABASE_OBJECT.WriteToLog(_QueryLog)
                    End If
                    Return ReturnValue
                End If
            Catch ex As Exception
                _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Unhandled Error", "")
                Return False
            End Try
        End Function

        Protected Overrides Function ValidateOutputFields(ByVal SaveParent As Boolean, bUpdate As Boolean) As Boolean
            Try
                Dim strSQL As String
                Dim tblName As String = _OUTPUT_TABLE

                If SaveParent Then tblName = _PARENT_TABLE

                Dim outputColumnsList As ArrayList = New ArrayList()
                ' Index 0 holds a blank placeholder. The IndexOf(...) > 0 test below can then
                ' reject both names that are missing (-1) and blank names left by stray commas in
                ' _FIELD_NAMES (0).
                outputColumnsList.Insert(0, "")

                If conMYOBODBCConnection Is Nothing Then
                    ' TOP 1 is enough, because the recordset exposes the column names even when
                    ' the table has no rows.
                    strSQL = "SELECT TOP 1 * FROM " & tblName & ";"
                    With GetRecordset(strSQL)
                        For Each fld As Field In .Fields
                            outputColumnsList.Add(fld.Name)
                            ' DoEvents keeps the Windows Forms UI responsive while columns are
                            ' read, so UI events can run in the middle of this loop.
                            Application.DoEvents()
                        Next
                        .Close()
                    End With
                Else
                    ' OA_COLUMNS is queried with the "Myob." prefix removed. Replace is
                    ' case-sensitive, so "Myob.Import_Customer_Cards" becomes
                    ' "Import_Customer_Cards", while a "MYOB." prefix stays as it is.
                    strSQL = "SELECT * FROM OA_COLUMNS WHERE TABLE_NAME ='" & tblName.Replace("Myob.", "") & "';"
                    With GetDataTable(strSQL)
                        ' If the catalogue has no rows, the connection's schema is used instead.
                        ' If that is empty as well, _FIELD_NAMES is left unchanged and every field
                        ' is sent.
                        If .Rows.Count = 0 Then
                            Dim tblSchema As DatabaseField() = _ConnectedDatabase.GetTablesSchema(tblName)
                            If tblSchema.Count > 0 Then
                                For Each tblRow As DatabaseField In tblSchema
                                    outputColumnsList.Add(tblRow.FieldName)
                                    Application.DoEvents()
                                Next
                            Else
                                AlreadyVetted = True
                                Return True
                            End If
                        Else
                            For Each tblRow As Object In .Rows
                                outputColumnsList.Add(tblRow("COLUMN_NAME").ToString())
                                Application.DoEvents()
                            Next
                        End If
                    End With
                End If

                ' Get the fields from the input table
                Dim strTableFieldValues As String = ""
                Dim strFieldValues() As String = Split(_FIELD_NAMES, ",")
                For z As Integer = strFieldValues.GetLowerBound(0) To strFieldValues.GetUpperBound(0)
                    ' ArrayList.IndexOf compares with Equals, so a field is kept only when its
                    ' name matches a column name with exactly the same case.
                    If outputColumnsList.IndexOf(strFieldValues(z).ToString) > 0 Then
                        strTableFieldValues = strTableFieldValues & strFieldValues(z) & ","
                    End If
                    Application.DoEvents()
                Next

                ' get rid of last comma
                _FIELD_NAMES = clPrisaVel.Chop(strTableFieldValues)

                If Left(_FIELD_NAMES, 1) = "," Then
                    _FIELD_NAMES = Right(_FIELD_NAMES, Len(_FIELD_NAMES) - 1)
                End If

                AlreadyVetted = True
                Return AlreadyVetted
            Catch ex As Exception
                ' _FIELD_NAMES is only replaced after the whole list is built, so an exception
                ' above leaves it untouched, and the function returns the default False.
                _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Unhandled Error", "")
            End Try
        End Function
#End Region

#Region "Viewers"
        ''' <summary>
        ''' Used for viewing the list of selected MYOB fields from within each table
        ''' </summary>
        ''' <param name="strCriteria"> An optional parameter used to specify the criteria used to view the selected MYOB fields</param>
        ''' <param name="Ordering">An optional parameter used to specify the ordering used to view the selected MYOB fields</param>
        ''' <returns>Returns a recordset containing the details from the selected MYOB fields</returns>
        ''' <remarks></remarks>
        Public Overridable Function GetSimpleRecords(Optional strCriteria As String = "", Optional Ordering As String = "", Optional MakeSafe As Boolean = True) As ADODB.Recordset
            ' strCriteria and Ordering are inserted as given, so the criteria must carry their own
            ' WHERE and the ordering its own ORDER BY.
            If Ordering = "" Then
                Ordering = "ORDER BY " & _FIELD_HEADER_START & _INDEX_FIELD & _FIELD_HEADER_END
            End If

            Dim strSQL As String
            strSQL = "SELECT * FROM " & _INPUT_TABLE & " " & strCriteria & " " & Ordering & ";"

            Return GetMYOBRecordset(strSQL, 0)
        End Function
#End Region
    End Class

End Namespace
