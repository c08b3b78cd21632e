' Writes several rows into one MYOB table in a single insert. Callers queue row objects with
' AddLine, then Store builds a value list for each from the properties named in _FIELD_NAMES and
' passes them all to ExecuteMultiLineMYOBSQL. Store does not clear the queued lines, so ClearLines
' is needed between batches.
Imports RalleBex.Common.DatabaseFunctions

Namespace Tables.MYOB
Public MustInherit Class ML_MYOB_Table
    Inherits MYOB_Table
    ''' <summary>
    ''' Holds row objects of any type; each needs a readable property for every name in
    ''' _FIELD_NAMES.
    ''' </summary>
    Protected AttachedLines As New Collection
    Public Sub New(ByVal strINPUT_TABLE As String, Optional ByVal strINDEX_FIELD As String = "id", Optional ByVal strOUTPUT_TABLE As String = "", Optional baseClass As Object = Nothing)
        MyBase.New(strINPUT_TABLE, strINDEX_FIELD, strOUTPUT_TABLE, baseClass)
    End Sub

    Overrides Function Store(Optional ByVal bolUpdateDuplicates As Boolean = False, Optional ByVal SpecifiedKeyValue As String = "", Optional ByVal SaveParent As Boolean = False) As Boolean
        Try
            Dim strOutputTable As String = _OUTPUT_TABLE.Trim
            If SaveParent Then
                strOutputTable = _PARENT_TABLE.Trim
            End If
            ' The prefix test ignores case, so "myob.Sales" becomes "Sales".
            If Left(strOutputTable.ToUpper, 5) = "MYOB." Then strOutputTable = clPrisaVel.Right(strOutputTable, strOutputTable.Length - 5)   'strip out the MYOB. prefix
            Dim strValues As String = ""
            ' Output fields are validated only once per object; later Store calls reuse the result
            ' kept in AlreadyVetted.
            If AlreadyVetted = False Then
                AlreadyVetted = ValidateOutputFields(False)
            End If

            Dim strSqlHeader As String = "INSERT INTO " & strOutputTable & " (" & _FIELD_NAMES & ") VALUES "
            For Each RowIteration In AttachedLines
                ' Chr(4) separates rows, so commas and parentheses inside values do not split
                ' them. The trailing separator leaves an empty last element after Split, and with
                ' no lines the array holds only that empty element. ExecuteMultiLineMYOBSQL puts
                ' each row in its parentheses.
                strValues = strValues & FieldValues(RowIteration) & Chr(4)
            Next

            Dim blnReturn As Boolean = ExecuteMultiLineMYOBSQL(Split(strValues, Chr(4)), strSqlHeader, bolUpdateDuplicates, _LogErrors)

            ' A failure to write the query log is ignored, so it never changes the result.
            If _QueryLog Is Nothing = False Then
                Try
                    _DATABASE_OBJECT.WriteToLog(_QueryLog)
                Catch ex As Exception
                End Try
            End If

            Return blnReturn
        Catch excStore As Exception
            ' The error is logged as a warning and the function falls through, returning the
            ' default False.
            _LogErrors.AddGenericError(excStore, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Warning, "Unhandled Error", "")
        End Try
    End Function

    Public Sub AddLine(NewLine As Object)
        AttachedLines.Add(NewLine)
    End Sub

    Public Sub ClearLines()
        AttachedLines.Clear()
    End Sub

    Public Function LineCount() As Integer
        Return AttachedLines.Count
    End Function


    ''' <summary>
    ''' Builds one row's SQL value list by reading each named property through late binding, in
    ''' _FIELD_NAMES order. Example: with fields Name,Qty where Name is Nothing and Qty is 5, it
    ''' builds null,'5', and then passes the text with its trailing comma through clPrisaVel.Chop.
    ''' </summary>
    Private Function FieldValues(SingleRow As Object) As String
        Dim strReturnValue As String = ""
        Dim arrFieldNames() As String = Split(_FIELD_NAMES, ",")
        For iCount As Integer = 0 To UBound(arrFieldNames, 1)
            ' = Nothing is also true for 0, False and "". 0 and False are real values, so they are
            ' written as such.
            If CallByName(SingleRow, arrFieldNames(iCount), CallType.Get) = Nothing AndAlso Not IsNumeric(CallByName(SingleRow, arrFieldNames(iCount), CallType.Get)) Then
                strReturnValue = strReturnValue & "null,"
            Else
                ' The runtime type name picks the formatting: integers are quoted as they are,
                ' dates go through clPrisaVel.AccessDate, and all other values go through
                ' clPrisaVel.AccessText.
                Select Case CallByName(SingleRow, arrFieldNames(iCount), CallType.Get).GetType.Name
                    Case "Integer", "Int32"
                        strReturnValue = strReturnValue & "'" & CallByName(SingleRow, arrFieldNames(iCount), CallType.Get) & "',"
                    Case "Date", "DateTime"
                        strReturnValue = strReturnValue & "'" & clPrisaVel.AccessDate(CallByName(SingleRow, arrFieldNames(iCount), CallType.Get)) & "',"
                    Case Else
                        strReturnValue = strReturnValue & "'" & clPrisaVel.AccessText(CallByName(SingleRow, arrFieldNames(iCount), CallType.Get)) & "',"
                End Select
            End If
        Next
        Return clPrisaVel.Chop(strReturnValue)
    End Function
End Class
End Namespace
