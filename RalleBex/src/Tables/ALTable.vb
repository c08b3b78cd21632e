' Collects row objects in memory and writes them to the output table as one multi-row insert.
' AddLine queues objects and Store turns each one into a value group by reading, through late
' binding, the properties named in the field list. Store then passes the groups and a shared
' INSERT prefix to the database helper. ClearLines empties the queue. Every attached object needs
' a readable property for each listed field name, or CallByName raises an error.
Imports RalleBex.Common

Namespace Tables
Public Class ALTable
    Inherits ACTable

    ''' <summary>
    ''' Holds the queued row objects in the order they were added, and Store writes them in that
    ''' order. Store leaves the collection as it is; only ClearLines empties it.
    ''' </summary>
    Protected AttachedLines As New Collection

    Public Sub New(strINPUT_TABLE As String, Optional strINDEX_FIELD As String = "id", Optional strOUTPUT_TABLE As String = "", Optional baseClass As Object = Nothing)
        MyBase.New(strINPUT_TABLE, strINDEX_FIELD, strOUTPUT_TABLE, baseClass)
    End Sub

    Public Function Store(Optional bolUpdateDuplicates As Boolean = False) As Integer
        Dim sqlCommand As String = ""
        Dim strVariableSQL As String
        Dim arySQL As String()

        ValidateOutputFields(False, False)

        strVariableSQL = "INSERT INTO " & _OUTPUT_TABLE & " (" & _FIELD_NAMES & ") VALUES "
        For Each objItem In AttachedLines
            ' Each group ends with Chr(4) as a separator, so groups can be split apart again
            ' without clashing with the commas inside a group.
            sqlCommand = sqlCommand & "(" & FieldValues(objItem) & ")" & Chr(4)
        Next

        ' Split leaves one empty element after the last group, and a single empty element when no
        ' lines are attached.
        arySQL = Split(sqlCommand, Chr(4))

        Return DatabaseFunctions.ExecuteMultiLineAccessSQL(arySQL, strVariableSQL, bolUpdateDuplicates)
    End Function

    Public Sub ClearLines()
        AttachedLines.Clear()
    End Sub

    ''' <summary>
    ''' Builds one value group from the properties named in _FIELD_NAMES, in that order, so the
    ''' values line up with the column list. Nothing, "" and an unset date are written as null;
    ''' numbers and booleans, 0 and False too, are written as values.
    ''' </summary>
    Private Function FieldValues(SingleRow As Object) As String
        Dim returnString As String = ""

        Dim FieldNames = Split(_FIELD_NAMES, ",")

        For iCount As Integer = 0 To UBound(FieldNames) Step 1
            If CallByName(SingleRow, FieldNames(iCount), CallType.Get) = Nothing AndAlso Not IsNumeric(CallByName(SingleRow, FieldNames(iCount), CallType.Get)) Then
                returnString = returnString & "null,"
            Else
                ' Boxed integers report the type name "Int32" and are quoted as they are. Dates go
                ' through AccessDate. Every other type, such as Double, Decimal or Boolean, goes
                ' through CStr and then AccessText.
                Select Case CallByName(SingleRow, FieldNames(iCount), CallType.Get).GetType.Name
                    Case "Integer", "Int32"
                        returnString = returnString & "'" & CallByName(SingleRow, FieldNames(iCount), CallType.Get) & "',"
                    Case "Date", "DateTime"
                        returnString = returnString & "'" & DatabaseFunctions.clPrisaVel.AccessDate(CDate(CallByName(SingleRow, FieldNames(iCount), CallType.Get))) & "',"
                    Case Else
                        returnString = returnString & "'" & DatabaseFunctions.clPrisaVel.AccessText(CStr(CallByName(SingleRow, FieldNames(iCount), CallType.Get))) & "',"
                End Select
            End If
        Next

        Return DatabaseFunctions.clPrisaVel.Chop(returnString)
    End Function

    Public Sub AddLine(NewLine As Object)
        AttachedLines.Add(NewLine)
    End Sub
End Class

End Namespace
