' Fetches the active units type records from NetSuite with a single search call and returns them
' as typed UnitsType objects, using the same retry and error-logging pattern as the other NetSuite
' table classes.
Imports RalleBex.Common

Namespace Tables.NetsuiteTables
    Public Class NetsuiteUnitType
        Inherits NetsuiteTable

        ''' <summary>
        ''' Only the recordList of the first result page is returned, and no further pages are
        ''' requested. Nothing means either a failed search or no active unit types.
        ''' </summary>
        Public Overloads Function getItems(sCriteria() As String) As List(Of com.netsuite.webservices.UnitsType)
            Const maxTries As Integer = 2
            Dim numTries As Integer = 0

            Do
                Try
                    'create search basic object
                    Dim sb As New com.netsuite.webservices.UnitsTypeSearchBasic
                    ' isInActive = False, together with searchValueSpecified, limits results to
                    ' active unit types. The Specified flag is what makes the SOAP serializer send
                    ' the value.
                    sb.isInActive = New com.netsuite.webservices.SearchBooleanField
                    sb.isInActive.searchValue = False
                    sb.isInActive.searchValueSpecified = True


                    ' Existing preferences are kept and only bodyFieldsOnly is forced to False, so
                    ' other settings left on the shared connection by earlier calls still apply.
                    If IsNothing(_NetSuiteConnection.searchPreferences) Then _NetSuiteConnection.searchPreferences = New com.netsuite.webservices.SearchPreferences
                    _NetSuiteConnection.searchPreferences.bodyFieldsOnly = False
                    'retrieve records
                    Application.DoEvents()
                    Dim sr As com.netsuite.webservices.SearchResult = _NetSuiteConnection.RunSearch(sb)
                    sr.pageSize = 500
                    sr.pageSizeSpecified = True
                    Application.DoEvents()
                    If sr.status.isSuccess Then
                        Dim records = sr.recordList
                        ' Each record is cast to UnitsType inside the Try, so a record of another
                        ' type would raise InvalidCastException and go to the retry handler.
                        If IsNothing(records) = False AndAlso records.Length > 0 Then Return records.Select(Function(e) CType(e, com.netsuite.webservices.UnitsType)).ToList()
                        Console.WriteLine("No search results returned")
                        Return Nothing
                    Else
                        For Each statusDetail As com.netsuite.webservices.StatusDetail In sr.status.statusDetail

                            DatabaseFunctions._LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.MinorError, statusDetail.message, "")

                        Next
                    End If


                    Return Nothing
                Catch ex As Exception
                    ' throttle those SOAP calls...
                    If numTries > maxTries Or clNSErrorHandler.HandleNetsuiteError(ex.Message) = clsNSErrorHandler.NetsuiteErrorHandling.Fail Then
                        DatabaseFunctions._LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Unhandled Error", "")
                        Return Nothing
                    End If
                End Try
                ' Retries until numTries passes 2, four attempts in all, unless
                ' HandleNetsuiteError returns Fail first.
                numTries += 1
            Loop
        End Function

    End Class

End Namespace
