' Base for tables stored in SQL Server. It sends SQL execution and recordset reads to the MSSQL
' helpers and quotes identifiers with square brackets. It builds INSERT value lists and UPDATE
' statements by reading each property named in _FIELD_NAMES through late binding.
' ValidateOutputFields narrows that shared list to columns that exist on the output table, and
' both builders work from whatever list is present. Property values "NULL" and "{SKIP}" act as
' sentinels that control how each field is written.
Imports RalleBex.Common

Namespace Tables
Public MustInherit Class MS_SQL_Table
    Inherits GenericTable
    ''' <summary>
    ''' The first database assigned to any instance also becomes the shared MSSQL connection. Later
    ''' assignments change only this instance's database object.
    ''' </summary>
    Public Overrides Property _ConnectedDatabase As clsDatabase
        Get
            Return _DATABASE_OBJECT
        End Get
        Set(value As clsDatabase)
            _DATABASE_OBJECT = value
            If Common.DatabaseFunctions.conMSSQLDatabaseConnection Is Nothing Then
                Common.DatabaseFunctions.conMSSQLDatabaseConnection = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' SQL Server quotes identifiers with square brackets, so a field is written as [Name].
    ''' </summary>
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

    ''' <summary>
    ''' Empty, so nothing wraps numeric values for this database.
    ''' </summary>
    Protected Overrides ReadOnly Property _NUMERIC_DELIMITER As String
        Get
            Return ""
        End Get
    End Property

    Sub New(strINPUT_TABLE As String, Optional strINDEX_FIELD As String = "id", Optional strOUTPUT_TABLE As String = "", Optional BaseClass As Object = Nothing)
        MyBase.New(strINPUT_TABLE, strINDEX_FIELD, strOUTPUT_TABLE, BaseClass)
    End Sub
    Overrides Function UpdateBatch() As Boolean
    End Function

    ''' <summary>
    ''' Deletes every row of the output table, not the input table, with no WHERE clause.
    ''' </summary>
    Overrides Sub EmptyTable()
        Dim strSQL As String = "DELETE FROM " & _OUTPUT_TABLE & ";"
        ExecuteSQL(strSQL)
    End Sub

    Protected Overrides Function ExecuteSQL(strSQL As String, Optional bolUpdateduplicates As Boolean = False) As Boolean
        Return ExecuteMSSQLSQL(strSQL, bolUpdateduplicates)
    End Function

    ''' <summary>
    ''' sParams is ignored; only the SQL text reaches the MSSQL helper.
    ''' </summary>
    Protected Overrides Function GetRecordset(strSQL As String, Optional sParams As String = "") As ADODB.Recordset
        Return GetMSSQLRecordset(strSQL)
    End Function

    ''' <summary>
    ''' Rebuilds _FIELD_NAMES and _FIELD_VALUES in step. A "{SKIP}" value drops the field from both.
    ''' "NULL" writes SQL NULL, and "{SPECIFIED}" writes SpecifiedKeyValue quoted with apostrophes
    ''' doubled.
    ''' </summary>
    Protected Overrides Sub UpdateFieldValues(Optional SpecifiedKeyValue As String = "")

        Dim sFIELDS() As String
        Dim sVALUES As String = ""
        Dim X As Integer

        sFIELDS = Split(_FIELD_NAMES, ",")
        _FIELD_NAMES = ""

        'Loop through fields and prepare a value string to include in the SQL for saving
        For X = 0 To UBound(sFIELDS) - 1
            Try
                ' If reading the property throws here, the outer Catch drops the field from both
                ' lists.
                If CallByName(Me, sFIELDS(X), CallType.Get).ToString <> "{SKIP}" Then
                    Try
                        If CallByName(Me, sFIELDS(X), CallType.Get).ToString = "NULL" Then
                            sVALUES = sVALUES & "NULL,"
                        ElseIf CallByName(Me, sFIELDS(X), CallType.Get).ToString = "{SPECIFIED}" Then
                            sVALUES = sVALUES & "'" & Replace(SpecifiedKeyValue, "'", "''") & "',"
                        Else

                            Select Case CallByName(Me, sFIELDS(X), CallType.Get).GetType.Name
                                Case "Integer", "Double", "Int32"
                                    ' Numbers go in unquoted; an Int32 of 42 is written as 42
                                    ' followed by a comma.
                                    sVALUES = sVALUES & CDbl(Val(CallByName(Me, sFIELDS(X), CallType.Get))) & ","

                                Case "Date", "DateTime"
                                    sVALUES = sVALUES & "'" & clPrisaVel.MYSQLDateTime(CDate(CallByName(Me, sFIELDS(X), CallType.Get))) & "',"
                                Case Else
                                    sVALUES = sVALUES & "'" & clPrisaVel.AccessText(CStr(CallByName(Me, sFIELDS(X), CallType.Get))) & "',"

                            End Select
                        End If

                    Catch ex As Exception
                        ' A failed read writes an empty string while the name is still added
                        ' below, so names and values keep the same count and order.
                        sVALUES = sVALUES & "'',"
                    End Try

                    'reset the values commputed field list string
                    _FIELD_NAMES &= UndoMapFieldName(sFIELDS(X)) & ","


                End If
            Catch ex As Exception
            End Try
        Next
        _FIELD_NAMES = clPrisaVel.Chop(_FIELD_NAMES)
        _FIELD_VALUES = clPrisaVel.Chop(sVALUES)

    End Sub

    ''' <summary>
    ''' SaveParent switches both the target table and the key field to the parent's. The key field
    ''' itself is never placed in the SET list.
    ''' </summary>
    Protected Overrides Function UpdateExistingRecord(Optional SaveParent As Boolean = False) As Boolean

        Dim sFIELDS() As String
        Dim sVALUES As String = ""
        Dim X As Integer

        Dim IDX_FIELD As String = _INDEX_FIELD
        Dim OUT_FIELD As String = _OUTPUT_TABLE
        If SaveParent Then
            OUT_FIELD = _PARENT_TABLE
            IDX_FIELD = _PARENT_INDEX
        End If

        sFIELDS = Split(_FIELD_NAMES, ",")

        For X = 0 To UBound(sFIELDS)
            If UCase(sFIELDS(X)) <> UCase(IDX_FIELD) Then
                Try
                    ' In VB, comparing a string to Nothing with = is True for "", so empty values
                    ' are written as ''.
                    If CallByName(Me, sFIELDS(X), CallType.Get).ToString = Nothing Then
                        sVALUES = sVALUES & UndoMapFieldName(sFIELDS(X)) & " = '',"
                    ElseIf CallByName(Me, sFIELDS(X), CallType.Get).ToString = "NULL" Then
                        sVALUES = sVALUES & UndoMapFieldName(sFIELDS(X)) & " = NULL,"
                    ElseIf CallByName(Me, sFIELDS(X), CallType.Get).ToString <> "{SKIP}" Then

                        Select Case CallByName(Me, sFIELDS(X), CallType.Get).GetType.Name
                            Case "Integer", "Double", "Int32"
                                ' Numeric values are concatenated unquoted, in their default
                                ' string form.
                                sVALUES = sVALUES & UndoMapFieldName(sFIELDS(X)) & " = " & CallByName(Me, sFIELDS(X), CallType.Get) & ","
                            Case "Date", "DateTime"
                                sVALUES = sVALUES & UndoMapFieldName(sFIELDS(X)) & " = '" & clPrisaVel.MYSQLDateTime(CDate(CallByName(Me, sFIELDS(X), CallType.Get))) & "',"
                            Case Else

                                sVALUES = sVALUES & UndoMapFieldName(sFIELDS(X)) & " = '" & clPrisaVel.AccessText(CStr(CallByName(Me, sFIELDS(X), CallType.Get))) & "',"
                        End Select
                    End If
                Catch ex As Exception

                End Try
            End If
        Next

        ' The key is always compared as quoted text with apostrophes doubled, so a key of O'1
        ' becomes WHERE [id] = 'O''1'.
        Return ExecuteMSSQLSQL("UPDATE [" &
                           OUT_FIELD & "] SET " & clPrisaVel.Chop(Trim(sVALUES)) & " WHERE [" & IDX_FIELD & "] = '" &
                           Replace(CStr(CallByName(Me, IDX_FIELD, CallType.Get)), "'", "''") & "';")

    End Function

    ''' <summary>
    ''' Keeps only those names in _FIELD_NAMES that match a column of the output or parent table,
    ''' read from a one-row query, and marks the fields as vetted.
    ''' </summary>
    Protected Overrides Function ValidateOutputFields(SaveParent As Boolean, bUpdate As Boolean) As Boolean

        Dim strFIELDNAMES As String
        Dim rsOUTPUT As ADODB.Recordset
        Dim arrFIELDNAMES As ArrayList
        Dim sFieldNames() As String
        Dim NEW_FIELD_NAMES As String = ""
        Dim X As Integer
        Dim strOUTPUT_TABLE As String = _OUTPUT_TABLE
        If SaveParent Then strOUTPUT_TABLE = _PARENT_TABLE


        Try

            'Prepare Field list of output field names; if there is a different name for the INTO fields, then test for these too
            'first lookup the output table to get the field names
            strFIELDNAMES = "SELECT TOP 1 * FROM " & strOUTPUT_TABLE & ";"
            rsOUTPUT = GetRecordset(strFIELDNAMES)

            'then convert recordset Field List to Array List
            arrFIELDNAMES = New ArrayList
            ' The placeholder at index 0 makes IndexOf > 0 mean a real column. An empty field name
            ' matches the placeholder and is dropped.
            arrFIELDNAMES.Insert(0, "")
            For Each Item In rsOUTPUT.Fields
                arrFIELDNAMES.Add(Item.Name)
                Application.DoEvents()
            Next
            rsOUTPUT.Close()

            'now loop through the Insert into data fields and only keep the ones that are on the table
            sFieldNames = Split(_FIELD_NAMES, ",")
            For X = sFieldNames.GetLowerBound(0) To sFieldNames.GetUpperBound(0)
                ' ArrayList.IndexOf compares strings by Equals, so a name must match the column's
                ' case exactly.
                If arrFIELDNAMES.IndexOf(sFieldNames(X).ToString) > 0 Then NEW_FIELD_NAMES &= sFieldNames(X) & ","
                Application.DoEvents()
            Next
            _FIELD_NAMES = clPrisaVel.Chop(NEW_FIELD_NAMES)
            ' Guards against a leading comma left in the rebuilt list.
            If Left(_FIELD_NAMES, 1) = "," Then _FIELD_NAMES = Right(_FIELD_NAMES, Len(_FIELD_NAMES) - 1)
            AlreadyVetted = True
            ' True is returned only on success. If an exception occurs, the function falls through
            ' and returns its default of False.
            Return True

        Catch ex As Exception

        End Try

    End Function

End Class
End Namespace
