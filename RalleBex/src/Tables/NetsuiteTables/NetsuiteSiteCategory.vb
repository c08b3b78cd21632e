' Wraps NetSuite web-service calls for site category records: a paged search that gathers every
' returned category, a read by internal or external ID, and an update that sets a category's
' external ID. Every call goes through the inherited _NetSuiteConnection. Each method loops on
' exceptions: the handler is consulted every time, and a fourth exception, or a Fail verdict, is
' logged before returning Nothing or False. A reply that is not successful is logged per status
' message and returned at once without a retry.
Imports RalleBex.Common

Namespace Tables.NetsuiteTables
Public Class NetsuiteSiteCategory
    Inherits NetsuiteTable

    Public Function getItems(ByVal sCriteria() As String) As List(Of com.netsuite.webservices.SiteCategory)
        Dim iFailCount As Integer = 0
        Do
            Try
                Dim oItemSearch As New com.netsuite.webservices.SiteCategorySearchBasic()
                ' The page size is set on the shared connection before searching. With 500 per
                ' page, 1,200 categories give totalPages 3, so the loop below fetches pages 2 and
                ' 3 by searchId.
                _NetSuiteConnection.searchPreferences = New com.netsuite.webservices.SearchPreferences With {.pageSize = 500, .pageSizeSpecified = True}

                ' Lets the UI thread process pending messages on either side of the blocking
                ' web-service call.
                Application.DoEvents()
                Dim oResult As com.netsuite.webservices.SearchResult = _NetSuiteConnection.RunSearch(oItemSearch)
                Application.DoEvents()
                If (oResult.status.isSuccess) Then
                    Dim oSearchResults As com.netsuite.webservices.Record() = oResult.recordList
                    ' The later pages of the same search follow the first.
                    For iPage As Integer = 2 To oResult.totalPages
                        ' Each later page is appended after the records gathered so far, so page
                        ' order is kept in the final array.
                        oSearchResults = oSearchResults.Concat(_NetSuiteConnection.RunSearchMoreWithId(oResult.searchId, iPage).recordList).ToArray()
                    Next
                    If Not IsNothing(oSearchResults) AndAlso oSearchResults.Length > 0 Then

                        ' Every record is cast to SiteCategory, which assumes the search returns
                        ' only that record type.
                        Return oSearchResults.Select(Function(el) CType(el, com.netsuite.webservices.SiteCategory)).ToList()
                    Else
                        Console.WriteLine("No search results returned")
                        ' An empty result gives Nothing rather than an empty list, so callers must
                        ' check for Nothing.
                        Return Nothing
                    End If

                Else
                    For Each oStatus As com.netsuite.webservices.StatusDetail In oResult.status.statusDetail
                        DatabaseFunctions._LogErrors.AddGenericError(Nothing, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, oStatus.message, "")
                    Next
                    Return Nothing
                End If
            Catch ex As Exception
                ' Or evaluates both sides, so the handler sees every exception. The counter goes
                ' 0, 1, 2, 3 across the first three exceptions, and the fourth meets iFailCount >
                ' 2, so at most four attempts are made.
                If iFailCount > 2 Or clNSErrorHandler.HandleNetsuiteError(ex.Message) = clsNSErrorHandler.NetsuiteErrorHandling.Fail Then
                    DatabaseFunctions._LogErrors.AddGenericError(ex, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Unhandled Error", "")
                    Return Nothing
                Else
                    iFailCount += 1
                End If
            End Try
        Loop
    End Function

    ''' <summary>
    ''' Reads by a reference built from the internal or external ID and the site category type. A failed read
    ''' logs each status message and returns Nothing.
    ''' </summary>
    Public Overridable Function getCategory(Optional ByVal sInternalID As String = "", Optional ByVal sExternalID As String = "") As com.netsuite.webservices.SiteCategory
        Dim iFailCount As Integer = 0
        Do
            Try

                ' Either ID, or both, may be set. With both strings empty, the reference carries
                ' only the type.
                Dim oRecord As New com.netsuite.webservices.RecordRef
                If sExternalID <> "" Then oRecord.externalId = sExternalID
                If sInternalID <> "" Then oRecord.internalId = sInternalID
                oRecord.type = com.netsuite.webservices.RecordType.siteCategory
                ' The serializer sends the type only when typeSpecified is True.
                oRecord.typeSpecified = True

                Dim oResponse As com.netsuite.webservices.ReadResponse = _NetSuiteConnection.RunGet(oRecord)

                If oResponse.status.isSuccess = True Then
                    ' The generic record is returned as SiteCategory without a check on its type.
                    Return oResponse.record
                Else
                    For Each oStatus As com.netsuite.webservices.StatusDetail In oResponse.status.statusDetail
                        DatabaseFunctions._LogErrors.AddGenericError(Nothing, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, oStatus.message, "")
                    Next
                    Return Nothing
                End If


            Catch ex As Exception
                If iFailCount > 2 Or clNSErrorHandler.HandleNetsuiteError(ex.Message) = clsNSErrorHandler.NetsuiteErrorHandling.Fail Then
                    DatabaseFunctions._LogErrors.AddGenericError(ex, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Unhandled Error", "")
                    Return Nothing
                Else
                    iFailCount += 1
                End If
            End Try
        Loop
    End Function

    Public Overridable Function setExternalID(ByVal sInternalID As String, ByVal sExternalID As String) As Boolean
        Dim iFailCount As Integer = 0
        Do
            Try

                ' Only the internal and external IDs are placed on the record sent to the update.
                Dim oRecord As New com.netsuite.webservices.SiteCategory
                oRecord.internalId = sInternalID
                oRecord.externalId = sExternalID


                Dim oResponse As com.netsuite.webservices.WriteResponse = _NetSuiteConnection.RunUpdate(oRecord)

                If oResponse.status.isSuccess = True Then
                    Return True
                Else
                    ' Only the first status detail's message is logged, at Warning severity, with
                    ' both IDs in the message and in the context text.
                    DatabaseFunctions._LogErrors.AddGenericError(Nothing, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.Warning, "Error updating External ID, (InternalID: " & sInternalID & ", ExternalID: " & sExternalID & "), " & oResponse.status.statusDetail(0).message, "InternalID: " & sInternalID & ", ExternalID: " & sExternalID)
                    Return False
                End If


            Catch ex As Exception
                ' Uses the same four-attempt limit as the other methods, but returns False instead
                ' of Nothing.
                If iFailCount > 2 Or clNSErrorHandler.HandleNetsuiteError(ex.Message) = clsNSErrorHandler.NetsuiteErrorHandling.Fail Then
                    DatabaseFunctions._LogErrors.AddGenericError(ex, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Unhandled Error", "")
                    Return False
                Else
                    iFailCount += 1
                End If
            End Try
        Loop
    End Function

End Class
End Namespace
