' Lists the saved searches NetSuite holds for one search record type, using getSavedSearch rather
' than running a search, and returns their record references.
Imports RalleBex.Common

Namespace Tables.NetsuiteTables
    Public Class NetsuiteSearch
        Inherits NetsuiteTable

        ''' <summary>
        ''' Returns Nothing both when the call fails and when no saved searches exist, so callers
        ''' cannot tell those apart. On failure, each status detail message is logged.
        ''' </summary>
        Public Overloads Function getItems(sCriteria() As String, tSearchType As com.netsuite.webservices.SearchRecordType) As List(Of com.netsuite.webservices.RecordRef)
            Const maxTries As Integer = 2
            Dim numTries As Integer = 0

            Do
                Try
                    Dim savedSearch = New com.netsuite.webservices.GetSavedSearchRecord()
                    ' Fresh default preferences replace any bodyFieldsOnly or other setting left
                    ' on the shared connection by earlier calls.
                    _NetSuiteConnection.searchPreferences = New com.netsuite.webservices.SearchPreferences
                    savedSearch.searchType = tSearchType
                    savedSearch.searchTypeSpecified = True
                    Dim getSearchResult = _NetSuiteConnection.RunGetSavedSearch(savedSearch)
                    If getSearchResult.status.isSuccess Then
                        Dim records = getSearchResult.recordRefList
                        ' The identity Select turns the RecordRef array into a List without
                        ' filtering it.
                        If IsNothing(records) = False AndAlso records.Length > 0 Then Return records.Select(Function(e) e).ToList()
                        Console.WriteLine("No search results returned")
                        Return Nothing
                    Else
                        For Each statusDetail As com.netsuite.webservices.StatusDetail In getSearchResult.status.statusDetail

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
                ' Same retry loop as the other tables: an exception retries until numTries passes
                ' 2, giving four attempts unless the handler returns Fail.
                numTries += 1
            Loop
        End Function

    End Class
End Namespace
