' Copies values from an ADO recordset or a DataRow into this object's properties, driven by three
' maps whose keys are property names and whose values are source column names. Both load methods
' walk the string map, then the number map, then the date map. Each value is set by name through
' late-bound CallByName, so a subclass only fills the maps and exposes settable properties
' matching the keys. Strings arrive via ToString, numbers via Val and dates via parsing or
' MySqlDateTime. A map left Nothing is skipped.
Imports System.Collections.Specialized
Imports MySql.Data.Types

Namespace Tables.GenericEntites
Public Class GEBase

    ' The Field name must be the key Part of "nvcRecordsetMap", 
    ' The Value of the "nvcRecordsetMap Item" is the Database Field Name.
    ' These are Database Dependant, so that is [Database Table Field Name]

    Public nvcRecordsetMapString As NameValueCollection
    Public nvcRecordsetMapDate As NameValueCollection
    ''' <summary>
    ''' Values from these columns pass through Val, so "3.5kg" sets 3.5 and text with no leading
    ''' number sets 0.
    ''' </summary>
    Public nvcRecordsetMapNumber As NameValueCollection

    ''' <summary>
    ''' Each field has its own Try with an empty Catch. A missing column, a missing property or a
    ''' failed conversion therefore skips that key silently. False is returned only when an error
    ''' escapes those blocks.
    ''' </summary>
    Public Overridable Function LoadRecordset(ByVal rstRecordset As ADODB.Recordset) As Boolean
        Try
            If Not IsNothing(nvcRecordsetMapString) Then
                For Each sRsKeyString As Object In nvcRecordsetMapString.Keys
                    Try
                        If Not IsNothing(rstRecordset.Fields.Item(nvcRecordsetMapString.Item(sRsKeyString))) Then
                            ' A DBNull value's ToString is an empty string, so a null column sets
                            ' the property to "".
                            CallByName(Me, sRsKeyString, CallType.Set, rstRecordset.Fields.Item(nvcRecordsetMapString.Item(sRsKeyString)).Value.ToString)
                        End If
                    Catch ex As System.Exception
                    End Try
                    ' Lets the UI process messages between fields, so event handlers may run while
                    ' the object is half loaded.
                    Application.DoEvents()
                Next
            End If
            If Not IsNothing(nvcRecordsetMapNumber) Then
                For Each sRsKeyNumber As Object In nvcRecordsetMapNumber.Keys
                    Try
                        If Not IsNothing(rstRecordset.Fields.Item(nvcRecordsetMapNumber.Item(sRsKeyNumber))) Then
                            CallByName(Me, sRsKeyNumber, CallType.Set, Val(rstRecordset.Fields.Item(nvcRecordsetMapNumber.Item(sRsKeyNumber)).Value.ToString))
                        End If
                    Catch ex As System.Exception
                    End Try
                    Application.DoEvents()
                Next
            End If
            If Not IsNothing(nvcRecordsetMapDate) Then
                For Each sRsKeyDate As Object In nvcRecordsetMapDate.Keys
                    Try
                        If Not IsNothing(rstRecordset.Fields.Item(nvcRecordsetMapDate.Item(sRsKeyDate))) Then
                            ' Date.Parse throws on the empty text of a null column, and the inner
                            ' Catch then leaves the property unchanged.
                            CallByName(Me, sRsKeyDate, CallType.Set, Date.Parse(rstRecordset.Fields.Item(nvcRecordsetMapDate.Item(sRsKeyDate)).Value.ToString))
                        End If
                    Catch ex As System.Exception
                    End Try
                    Application.DoEvents()
                Next
            End If
            Return True
        Catch ex As System.Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Unlike LoadRecordset, this checks that the column exists first, so absent columns are
    ''' skipped without error. A conversion or property failure shows a message box naming the key,
    ''' and the loop then continues.
    ''' </summary>
    Public Overridable Function LoadDataRow(ByVal drRow As DataRow) As Boolean
        Try
            Dim oValue As Object
            If Not IsNothing(nvcRecordsetMapString) Then
                For Each sRsKeyString As Object In nvcRecordsetMapString.Keys
                    If drRow.Table.Columns.Contains(nvcRecordsetMapString.Item(sRsKeyString)) Then
                        oValue = drRow.Item(nvcRecordsetMapString.Item(sRsKeyString))
                        ' A DataRow gives DBNull.Value rather than Nothing for a null column, so
                        ' nulls pass this check. The string map then sets "" and the number map
                        ' sets 0.
                        If Not IsNothing(oValue) Then
                            Try
                                CallByName(Me, sRsKeyString, CallType.Set, drRow.Item(nvcRecordsetMapString.Item(sRsKeyString)).ToString)
                            Catch ex As System.Exception
                                MsgBox("Error mapping string field (" & sRsKeyString & ") " & ex.Message)
                            End Try
                        End If
                    End If
                    Application.DoEvents()
                Next
            End If

            If Not IsNothing(nvcRecordsetMapNumber) Then
                For Each sRsKeyNumber As Object In nvcRecordsetMapNumber.Keys
                    If drRow.Table.Columns.Contains(nvcRecordsetMapNumber.Item(sRsKeyNumber)) Then
                        oValue = drRow.Item(nvcRecordsetMapNumber.Item(sRsKeyNumber))
                        If Not IsNothing(oValue) Then
                            Try
                                CallByName(Me, sRsKeyNumber, CallType.Set, Val(drRow.Item(nvcRecordsetMapNumber.Item(sRsKeyNumber)).ToString))
                            Catch ex As System.Exception
                                MsgBox("Error mapping string field (" & sRsKeyNumber & ") " & ex.Message)
                            End Try
                        End If
                    End If
                    Application.DoEvents()
                Next
            End If

            If Not IsNothing(nvcRecordsetMapDate) Then
                For Each sDateKey As Object In nvcRecordsetMapDate.Keys
                    If drRow.Table.Columns.Contains(nvcRecordsetMapDate.Item(sDateKey)) Then
                        oValue = drRow.Item(nvcRecordsetMapDate.Item(sDateKey))
                        If Not IsNothing(oValue) Then
                            Try
                                ' Compares type names case-insensitively. A MySqlDateTime is read
                                ' through its late-bound IsValidDateTime and Value, so an invalid
                                ' MySQL date is skipped instead of being converted.
                                If drRow.Item(nvcRecordsetMapDate.Item(sDateKey)).GetType.ToString.ToUpper = (New MySqlDateTime).GetType.ToString.ToUpper Then
                                    If drRow.Item(nvcRecordsetMapDate.Item(sDateKey)).isValidDateTime Then
                                        CallByName(Me, sDateKey, CallType.Set, drRow.Item(nvcRecordsetMapDate.Item(sDateKey)).value)
                                    End If
                                Else
                                    ' IsDate guards Date.Parse, so null or unparseable values
                                    ' leave the property unchanged without a message box.
                                    If IsDate(drRow.Item(nvcRecordsetMapDate.Item(sDateKey)).ToString) Then
                                        CallByName(Me, sDateKey, CallType.Set, Date.Parse(drRow.Item(nvcRecordsetMapDate.Item(sDateKey)).ToString))
                                    End If
                                End If
                            Catch ex As System.Exception
                                MsgBox("Error mapping date field (" & sDateKey & ") " & ex.Message)
                            End Try
                        End If
                    End If
                    Application.DoEvents()
                Next
            End If
            Return True
        Catch ex As System.Exception
            ' Reached only for failures outside the per-field blocks. For example, a drRow of
            ' Nothing fails at drRow.Table on the first mapped key.
            MsgBox("Unhandled Error, " & ex.Message)
            Return False
        End Try
    End Function
End Class
End Namespace
