' Writes a batch of attached row objects to a MYOB table as one multi-row insert. Callers queue
' rows with AddLine. Store then turns each row into a quoted value list by reading, through late
' binding, the properties named in _FIELD_NAMES. The value lists and one shared INSERT prefix go
' together to ExecuteMultiLineMYOBSQL, so every row must expose all the listed fields. Store
' leaves the lines attached, so ClearLines is needed before starting a new batch.
Namespace Tables.CYMELIA

Public MustInherit Class ML_MYOB_Table
    Inherits MYOB_Table
#Region "Properties"
    ''' <summary>
    ''' Holds the queued row objects in the order they were added; each one becomes one VALUES entry
    ''' in Store.
    ''' </summary>
    Protected AttachedLines As Collection
#End Region
#Region "Class"
    Public Sub New(ByVal strINPUT_TABLE As String, Optional ByVal strINDEX_FIELD As String = "id", Optional ByVal strOUTPUT_TABLE As String = "", Optional ByVal baseClass As Object = Nothing)
        MyBase.New(strINPUT_TABLE, strINDEX_FIELD, strOUTPUT_TABLE, baseClass)
        AttachedLines = New Collection
    End Sub
#End Region
#Region "Methods"
    ''' <summary>
    ''' Returns the execution result, or the default False when an exception is caught and logged as
    ''' a warning.
    ''' </summary>
    Public Overrides Function Store(Optional ByVal bolUpdateDuplicates As Boolean = False, Optional ByVal SpecifiedKeyValue As String = "", Optional ByVal SaveParent As Boolean = False) As Boolean
        Try
            Dim strTableToStore As String

            strTableToStore = _OUTPUT_TABLE.Trim
            If SaveParent Then
                ' SaveParent sends the rows to the parent table instead of the output table.
                strTableToStore = _PARENT_TABLE.Trim
            End If

            'If we have a qualifier in these then we have to chop it off
            If Left(strTableToStore.ToUpper, 5) = "MYOB." Then
                strTableToStore = Common.DatabaseFunctions.clPrisaVel.Right(strTableToStore, strTableToStore.Length - 5)
            End If

            Dim strInsertString As String = ""
            Dim strInsert As String

            ' A successful validation is cached in AlreadyVetted, so later calls on the same
            ' instance skip it.
            If Not AlreadyVetted Then
                AlreadyVetted = ValidateOutputFields(False, False)
            End If

            strInsert = "INSERT INTO " & strTableToStore & " (" & _FIELD_NAMES & ") VALUES "
            For Each OneRow As Object In AttachedLines
                ' Each row's value list ends with Chr(4), and Split uses that character to break
                ' the string into one entry per row.
                strInsertString &= FieldValues(OneRow) & Chr(4)
            Next

            Dim bolResult As Boolean = Common.DatabaseFunctions.ExecuteMultiLineMYOBSQL(Split(strInsertString, Chr(4)), strInsert, bolUpdateDuplicates, Common.DatabaseFunctions._LogErrors)
            If Not Common.DatabaseFunctions._QueryLog Is Nothing Then
                ' Failures while writing the query log are ignored, so they cannot change the
                ' returned result.
                Try
                    _DATABASE_OBJECT.WriteToLog(Common.DatabaseFunctions._QueryLog)
                Catch ex3 As Exception
                End Try
            End If
            Return bolResult

        Catch ex As Exception
            Common.DatabaseFunctions._LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.Warning, "Unhandled Error")
        End Try

    End Function
#Region "Lines"
    Public Sub AddLine(ByVal NewLine)
        AttachedLines.Add(NewLine)
    End Sub
    Public Sub ClearLines()
        AttachedLines.Clear()
    End Sub
    Public Function LineCount() As Integer
        LineCount = AttachedLines.Count
    End Function
#End Region
#End Region
#Region "Private Methods"
    Private Function FieldValues(ByVal SingleRow) As String
        Dim strFields() As String
        ' The list is split on commas without trimming, so each entry must match a property name
        ' on the row exactly.
        strFields = Split(_FIELD_NAMES, ",")

        Dim strCreatedValues As String = ""
        For i As Integer = 0 To UBound(strFields)
            ' A late-bound comparison with Nothing is also true for zero, False, an empty string and
            ' the default date. Zero and False are real values, so they are written as such.
            If CallByName(SingleRow, strFields(i), CallType.Get) = Nothing AndAlso Not IsNumeric(CallByName(SingleRow, strFields(i), CallType.Get)) Then
                strCreatedValues &= "null,"
            Else
                Select Case CallByName(SingleRow, strFields(i), CallType.Get).GetType.Name
                    Case "Integer", "Int32"
                        ' Integers are quoted too, while other numeric types such as Double fall
                        ' through to Case Else and go through AccessText.
                        strCreatedValues &= "'" & CallByName(SingleRow, strFields(i), CallType.Get) & "',"
                    Case "Date", "DateTime"
                        strCreatedValues &= "'" & Common.DatabaseFunctions.clPrisaVel.AccessDate(CallByName(SingleRow, strFields(i), CallType.Get)) & "',"
                    Case Else
                        strCreatedValues &= "'" & Common.DatabaseFunctions.clPrisaVel.AccessText(CallByName(SingleRow, strFields(i), CallType.Get)) & "',"
                End Select
            End If
        Next
        FieldValues = Common.DatabaseFunctions.clPrisaVel.Chop(strCreatedValues)

    End Function
#End Region

End Class
End Namespace
