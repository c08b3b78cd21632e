Imports RalleBex.Common

Namespace Tables
Public MustInherit Class ACTable
    Inherits GenericTable

    Public Overrides Property _ConnectedDatabase As clsDatabase
        Set(value As clsDatabase)
            _DATABASE_OBJECT = value
            conAccessConnection = value
        End Set
        Get
            Return _DATABASE_OBJECT
        End Get
    End Property

    Protected Overrides ReadOnly Property DELETE_SYNTAX As String
        Get
            Return "DELETE * "
        End Get
    End Property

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

    Protected Overrides ReadOnly Property _NUMERIC_DELIMITER As String
        Get
            Return ""
        End Get
    End Property

    Public Sub New(strINPUT_TABLE As String, Optional strINDEX_FIELD As String = "id", Optional strOUTPUT_TABLE As String = "", Optional ByVal BaseClass As Object = Nothing)
        MyBase.New(strINPUT_TABLE, strINDEX_FIELD, strOUTPUT_TABLE, BaseClass)
    End Sub

    Public Overrides Function Remove() As Boolean
        Dim sql As String
        Select Case _INDEX_FIELD_TYPE
            Case PrimaryIndexType.Numeric
                sql = "DELETE * FROM " & SafeName(_OUTPUT_TABLE) & " WHERE " & SafeName(_INDEX_FIELD) & " = " & Val(CallByName(Me, _INDEX_FIELD, CallType.Get)).ToString & ";"
            Case PrimaryIndexType.DateTime
                sql = "DELETE * FROM " & SafeName(_OUTPUT_TABLE) & " WHERE " & SafeName(_INDEX_FIELD) & " = #" & clPrisaVel.AccessDateTime(CDate(CallByName(Me, _INDEX_FIELD, CallType.Get))) & "#;"
            Case Else
                sql = "DELETE * FROM " & SafeName(_OUTPUT_TABLE) & " WHERE " & SafeName(_INDEX_FIELD) & " = '" & clPrisaVel.AccessText(CallByName(Me, _INDEX_FIELD, CallType.Get)) & "';"
        End Select

        Return ExecuteSQL(sql)
    End Function

    Public Overrides Function UpdateBatch() As Boolean
        Return False
    End Function
    Public Overrides Sub EmptyTable()
        Dim strSQL As String = "DELETE * FROM " & SafeName(_OUTPUT_TABLE) & ";"
        ExecuteSQL(strSQL)
    End Sub
    Public Overrides Function CheckifExists(ID_VALUE As String, SaveParent As Boolean) As Boolean
        '-- check to see if the id is in the table
        Dim TargetTable As String = _OUTPUT_TABLE
        Dim TargetField As String = _INDEX_FIELD

        If SaveParent = True Then
            TargetTable = _PARENT_TABLE
            TargetField = _PARENT_INDEX
        End If

        Dim sCheckSQL As String
        Select Case _INDEX_FIELD_TYPE
            Case PrimaryIndexType.Numeric
                sCheckSQL = "SELECT COUNT(*) AS ExistingRecords FROM " & SafeName(TargetTable) & " WHERE " & SafeName(TargetField) & " = " & _NUMERIC_DELIMITER & Val(ID_VALUE).ToString & _NUMERIC_DELIMITER & " "
            Case PrimaryIndexType.DateTime
                sCheckSQL = "SELECT COUNT(*) AS ExistingRecords FROM " & SafeName(TargetTable) & " WHERE " & SafeName(TargetField) & " = #" & clPrisaVel.AccessDateTime(CDate(ID_VALUE)) & "#"
            Case Else
                sCheckSQL = "SELECT COUNT(*) AS ExistingRecords FROM " & SafeName(TargetTable) & " WHERE " & SafeName(TargetField) & " = '" & clPrisaVel.AccessText(ID_VALUE) & "'"
        End Select
        Dim rsCheckQuery As ADODB.Recordset = GetAccessRecordset(sCheckSQL)
        'if there are records in the recordset the count will be greater than zero
        Dim bExists As Boolean = rsCheckQuery.Fields.Item("ExistingRecords").Value > 0
        rsCheckQuery.Close()
        If bExists Then
            'there is a selective record
            Return True
        Else
            'there is no selective record 
            Return False
        End If
    End Function
    '13/8/11 split into two functions for updating or adding new data records
    Protected Overrides Sub UpdateFieldValues(Optional SpecifiedKeyValue As String = "")
        'writes the field_names and field_values variables by accessing the property fields of this object 
        Dim sValues As String = ""
        Try
            '-- get a list of all the fields for the table
            Dim arrFields() As String
            Dim i As Integer
            _FIELD_NAMES = Replace(_FIELD_NAMES, "[", "")
            _FIELD_NAMES = Replace(_FIELD_NAMES, "]", "")
            arrFields = Split(_FIELD_NAMES, ",")
            _FIELD_NAMES = ""
            'for each of the fields in the table  - look for the same field name
            'in the object, get the value and insert 
            For i = 0 To UBound(arrFields)
                If Not arrFields(i).ToString.ToUpper.Trim = _INDEX_FIELD.ToUpper.Trim Then
                    'dont try to update if field is the ID field
                    'dont try to update ID field 
                    'only store fields that exist in the object 
                    If CallByName(Me, arrFields(i), CallType.Get) Is Nothing Then
                        Dim mytype As String = Me.GetType.GetProperty(arrFields(i)).PropertyType.Name
                        Select Case mytype
                            Case "Integer", "Int32", "Boolean"
                                sValues = sValues & "0,"
                            Case "Date", "DateTime", "Nullable`1"  'this last one is definately not date
                                sValues = sValues & "NULL,"
                            Case Else
                                ''only Nullable(Of DateTime) issues...
                                sValues = sValues & "'',"
                        End Select
                    Else
                        ''note value {NULL} then use NULL
                        If CallByName(Me, MapFieldName(arrFields(i)), CallType.Get).ToString = "{NULL}" Then
                            sValues = sValues & "NULL,"
                        ElseIf CallByName(Me, arrFields(i), CallType.Get).ToString = Nothing Then
                            sValues = sValues & "'',"
                        Else
                            Select Case CallByName(Me, arrFields(i), CallType.Get).GetType.Name
                                Case "Integer", "Int32", "Boolean"
                                    sValues = sValues & "" & CallByName(Me, arrFields(i), CallType.Get) & ","
                                Case "Date", "DateTime"
                                    sValues = sValues & "'" & clPrisaVel.AccessDateTime(DateTime.Parse(CallByName(Me, arrFields(i), CallType.Get))) & "',"
                                Case Else 'text
                                    sValues = sValues & "'" & clPrisaVel.AccessText(CallByName(Me, arrFields(i), CallType.Get)) & "',"
                            End Select
                            ''now store parsed field names 
                        End If
                    End If
                    sValues = Replace(sValues, "'{NULL}'", "NULL")
                    _FIELD_NAMES = _FIELD_NAMES & SafeName(UndoMapFieldName(arrFields(i))) & ","
                End If
            Next
            _FIELD_NAMES = clPrisaVel.Chop(_FIELD_NAMES)


            _FIELD_VALUES = clPrisaVel.Chop(sValues)

            Exit Sub



        Catch ex As Exception
            _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, , "Unhandled Error")
        End Try
    End Sub

    Protected Overrides Function UpdateExistingRecord(Optional SaveParent As Boolean = False) As Boolean
        '-- Update the specified  key in SOURCE_DATABASE
        '7/12/2014 - fix so updates current record (with current id) not record 0
        '  this bug was introduced with the dbtransfer table abstraction
        '-- get a list of all the fields for the table
        Dim arrFields() As String

        Dim i As Integer
        Dim sValues As String = ""
        Dim strSQL As String

        Dim TargetID As String = _INDEX_FIELD
        Dim TargetTable As String = _OUTPUT_TABLE

        If SaveParent = True Then
            TargetTable = _PARENT_TABLE
            TargetID = _PARENT_INDEX
        End If

        arrFields = Split(_FIELD_NAMES, ",")
        'for each of the fields in the table  - look for the same field name
        'in the object, get the value and insert 
        For i = 0 To UBound(arrFields)
            'dont update key field and fields beginning with "_", which are read only fields
            If Not arrFields(i).ToString.ToUpper.Trim = TargetID.ToString.ToUpper.Trim And Not Left(arrFields(i), 1) = "_" Then
                If Not CallByName(Me, MapFieldName(arrFields(i)), CallType.Get) Is Nothing Then
                    Select Case CallByName(Me, MapFieldName(arrFields(i)), CallType.Get).GetType.Name
                        Case "Integer", "Boolean", "Int32"
                            sValues = sValues & "" & (SafeName(UndoMapFieldName(arrFields(i))) & " = " & CallByName(Me, MapFieldName(arrFields(i)), CallType.Get)) & ","
                        Case "Date", "DateTime"
                            'seems NETDate doesn't handle datetime properly
                            sValues = sValues & "" & SafeName(UndoMapFieldName(arrFields(i))) & " = '" & clPrisaVel.AccessDateTime(CDate(CallByName(Me, MapFieldName(arrFields(i)), CallType.Get))) & "',"
                        Case Else
                            sValues = sValues & "" & SafeName(UndoMapFieldName(arrFields(i))) & " = '" & clPrisaVel.AccessText(CallByName(Me, MapFieldName(arrFields(i)), CallType.Get)) & "',"
                    End Select
                End If
            End If
        Next

        Select Case _INDEX_FIELD_TYPE
            Case PrimaryIndexType.Numeric
                strSQL = "UPDATE " & SafeName(TargetTable) & " SET " & clPrisaVel.Chop(sValues) & " WHERE " & SafeName(TargetID) & " = " & Val(CallByName(Me, TargetID, CallType.Get)).ToString & ";"
            Case PrimaryIndexType.DateTime
                strSQL = "UPDATE " & SafeName(TargetTable) & " SET " & clPrisaVel.Chop(sValues) & " WHERE " & SafeName(TargetID) & " = #" & clPrisaVel.AccessDateTime(CDate(CallByName(Me, TargetID, CallType.Get))) & "#;"
            Case Else
                strSQL = "UPDATE " & SafeName(TargetTable) & " SET " & clPrisaVel.Chop(sValues) & " WHERE " & SafeName(TargetID) & " = '" & clPrisaVel.AccessText(CallByName(Me, TargetID, CallType.Get)) & "';"
        End Select

        strSQL = Replace(strSQL, "'{NULL}'", "NULL")

        Return ExecuteAccessSQL(strSQL)
    End Function

    Protected Overrides Function ExecuteSQL(strSQL As String, Optional bolUpdateduplicates As Boolean = False) As Boolean

        Return ExecuteAccessSQL(strSQL, bolUpdateduplicates)

    End Function
    Protected Overrides Function GetRecordset(strSQL As String, Optional sParams As String = "") As ADODB.Recordset

        Return GetAccessRecordset(strSQL)

    End Function
    Protected Overrides Function GetDataTable(strSQL As String) As DataTable
        Try

            Dim rsQuery As ADODB.Recordset = GetAccessRecordset(strSQL)

            Dim mySQLDataAdapter As New OleDb.OleDbDataAdapter
            Dim mySQLDataSet As New DataTable
            mySQLDataAdapter.Fill(mySQLDataSet, rsQuery)

            Return mySQLDataSet
        Catch
            Return Nothing
        End Try
    End Function

    Public Overrides Function Load(strIndex As String, Optional ExtraParams() As String = Nothing) As Boolean
        '-- populate the properties of the extended class
        For Each objProperty As System.Reflection.PropertyInfo In Me.GetType.GetProperties
            If Not Left(objProperty.Name, 1) = "_" Then
                Try
                    CallByName(Me, objProperty.Name, CallType.Set, New Object() {Nothing})
                Catch
                End Try
            End If
        Next

        Dim strSQL As String
        Select Case _INDEX_FIELD_TYPE
            Case PrimaryIndexType.Numeric
                strSQL = "SELECT * " & _TRANSLATION_FIELDS & " FROM " & SafeName(_INPUT_TABLE) & " WHERE " & SafeName(_INDEX_FIELD) & " = " & Val(strIndex).ToString & ";"
            Case PrimaryIndexType.DateTime
                strSQL = "SELECT * " & _TRANSLATION_FIELDS & " FROM " & SafeName(_INPUT_TABLE) & " WHERE " & SafeName(_INDEX_FIELD) & " = #" & clPrisaVel.AccessDateTime(CDate(strIndex)) & "#;"
            Case Else
                strSQL = "SELECT * " & _TRANSLATION_FIELDS & " FROM " & SafeName(_INPUT_TABLE) & " WHERE " & SafeName(_INDEX_FIELD) & " = '" & clPrisaVel.AccessText(strIndex) & "';"
        End Select
        Dim rsDB As ADODB.Recordset = GetRecordset(strSQL)

        Dim bFound As Boolean = Not rsDB.EOF
        If bFound Then
            For Each field As ADODB.Field In rsDB.Fields
                '-- look for the same named field in the database table and set the value
                If clPrisaVel.PropertyExists(Me, field.Name) Then
                    Try
                        Select Case field.Type
                            Case ADODB.DataTypeEnum.adInteger, ADODB.DataTypeEnum.adBoolean, ADODB.DataTypeEnum.adBigInt
                                CallByName(Me, field.Name, CallType.Set, field.Value)
                            Case Else
                                CallByName(Me, field.Name, CallType.Set, field.Value.ToString)
                        End Select

                    Catch
                    End Try
                End If
            Next
        End If
        rsDB.Close()
        Return bFound
    End Function


    Protected Overrides Function ValidateOutputFields(SaveParent As Boolean, bUpdate As Boolean) As Boolean
        Try

            ' when saving output from sta2anything (wch is a temp database) 
            ' need to check which sta3000 fields are getting transferred to the output
            Dim strsql As String
            Dim rs As ADODB.Recordset

            Dim newFields As String = ""
            Dim arrfieldnames() As String
            Dim arrOutputfieldnames As ArrayList

            Dim targettable As String = _OUTPUT_TABLE
            If SaveParent Then
                targettable = _PARENT_TABLE
            End If

            'main code to put through
            strsql = "SELECT TOP 1 * FROM " & SafeName(targettable) & ";"

            rs = GetRecordset(strsql)

            'work out which fields exist for the ACCESS table
            'put the field names into a temp array
            arrOutputfieldnames = New ArrayList
            arrOutputfieldnames.Insert(0, "")
            For Each oField In rs.Fields
                arrOutputfieldnames.Add(oField.Name.ToString.ToUpper.Trim)
                Application.DoEvents()
            Next
            'now create a list including only those fields which come from the original database
            'following code does not preseve the order of the original fields which matters for some
            'queries on access databases
            arrfieldnames = Split(_FIELD_NAMES, ",")
            For i = arrfieldnames.GetLowerBound(0) To arrfieldnames.GetUpperBound(0)

                If arrOutputfieldnames.IndexOf(arrfieldnames(i).ToString.ToUpper.Trim) > 0 Then
                    newFields = newFields & "" & arrfieldnames(i) & ","
                End If
                Application.DoEvents()
            Next
            _FIELD_NAMES = clPrisaVel.Chop(newFields)
            If Left(_FIELD_NAMES, 1) = "," Then
                _FIELD_NAMES = Right(_FIELD_NAMES, Len(_FIELD_NAMES) - 1)
            End If
            AlreadyVetted = True
            Return True
        Catch ex As Exception
            _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, , "Unhandled Error")
        End Try
        Return False

    End Function

End Class
End Namespace
