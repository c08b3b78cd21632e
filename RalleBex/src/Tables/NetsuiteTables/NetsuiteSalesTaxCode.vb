' Reads sales tax items from NetSuite, either one item by a get call or every item by a search.
' Both use the inherited _NetSuiteConnection and the same handling: failure status details are
' logged and give Nothing, and exceptions are retried through a Retry label until clNSErrorHandler
' answers Fail or three retries have been used.
Imports RalleBex.com.netsuite.webservices
Imports RalleBex.Common

Namespace Tables.NetsuiteTables
    Public Class NetsuiteSalesTaxCode
        Inherits NetsuiteTable

        ''' <summary>
        ''' Fetches one SalesTaxItem by direct get rather than by search, identifying it by internal
        ''' id or, failing that, by name.
        ''' </summary>
        Public Function getSalesTaxCode(Optional ByVal sInternalID As String = "", Optional ByVal sTaxCodeNumber As String = "") As SalesTaxItem
            Dim iRetry As Int32 = 0

Retry:
            Try


                Dim rRef As New RecordRef
                ' A non-blank internal id takes precedence. For example, sInternalID "  " trims to
                ' length 0, so sTaxCodeNumber is sent as the name instead.
                If sInternalID.Trim.Length > 0 Then
                    rRef.internalId = sInternalID
                Else
                    rRef.name = sTaxCodeNumber
                End If
                rRef.type = RecordType.salesTaxItem
                rRef.typeSpecified = True
                ' The reference must carry its record type, marked with typeSpecified, for the get
                ' to know which kind of record to read.
                Dim rr As ReadResponse = _NetSuiteConnection.RunGet(rRef)

                If Not rr.status.isSuccess Then
                    For Each status As StatusDetail In rr.status.statusDetail
                        DatabaseFunctions._LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod().Name, ErrorSeverity.MinorError, status.message, "")
                    Next
                    Return Nothing
                End If

                Return rr.record
            Catch ex As Exception
                If iRetry > 2 Or clNSErrorHandler.HandleNetsuiteError(ex.Message) = clsNSErrorHandler.NetsuiteErrorHandling.Fail Then
                    DatabaseFunctions._LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Unhandled Error", "")
                    Return Nothing
                Else
                    iRetry += 1
                    GoTo Retry
                End If
            End Try
        End Function

        ''' <summary>
        ''' Searches sales tax items with an empty SalesTaxItemSearchBasic, so the search has no
        ''' filter, and returns all pages as SalesTaxItem.
        ''' </summary>
        Public Function getItems(ByVal sCriteria() As String, Optional ByVal bBodyFieldsOnly As Boolean = True) As List(Of SalesTaxItem)
            Dim iRetry As Int32 = 0
Retry:
            Try
                Dim searchBasic As New SalesTaxItemSearchBasic()

                ' The page size is set on the preferences before the search, so it shapes the
                ' pages the server returns. With 500 per page, 1200 items arrive as 3 pages.
                _NetSuiteConnection.searchPreferences = New SearchPreferences() With {.pageSize = 500, .pageSizeSpecified = True}
                _NetSuiteConnection.searchPreferences.bodyFieldsOnly = bBodyFieldsOnly
                Application.DoEvents()
                Dim response As SearchResult = _NetSuiteConnection.RunSearch(searchBasic)
                Application.DoEvents()
                If response.status.isSuccess Then

                    Dim lResults As Record() = response.recordList
                    ' The later pages of the same search follow the first.
                    For iPage As Integer = 2 To response.totalPages
                        lResults = lResults.Concat(_NetSuiteConnection.RunSearchMoreWithId(response.searchId, iPage).recordList).ToArray()
                    Next
                    ' An empty search returns Nothing rather than an empty list, and it prints a
                    ' console message.
                    If Not IsNothing(lResults) AndAlso lResults.Length > 0 Then
                        Dim SalesTaxItems As List(Of SalesTaxItem) = lResults.Select(Function(e As Record) DirectCast(e, SalesTaxItem)).ToList()
                        Return SalesTaxItems
                    Else
                        Console.WriteLine("No search results returned")
                        Return Nothing
                    End If

                Else
                    For Each status As StatusDetail In response.status.statusDetail
                        DatabaseFunctions._LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod().Name, ErrorSeverity.MinorError, status.message, "")
                    Next
                    Return Nothing
                End If
            Catch ex As Exception
                ' Same retry rule as the other methods here: at most four attempts, stopping early
                ' as soon as the handler answers Fail.
                If iRetry > 2 Or clNSErrorHandler.HandleNetsuiteError(ex.Message) = clsNSErrorHandler.NetsuiteErrorHandling.Fail Then
                    DatabaseFunctions._LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Unhandled Error", "")
                    Return Nothing
                Else
                    iRetry += 1
                    GoTo Retry
                End If
            End Try
        End Function

    End Class
End Namespace
