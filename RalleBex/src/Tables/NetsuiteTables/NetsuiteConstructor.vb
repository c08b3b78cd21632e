' Wraps NetSuite web-service searches for vendors and employees, turning search results into typed
' lists or single records. Each method runs a search through the inherited _NetSuiteConnection and
' checks status.isSuccess. It then casts recordList entries to Vendor or Employee; on failure it
' writes each status detail or the exception to the inherited _LogErrors and returns Nothing. The
' employee methods wrap the call in a retry loop driven by clNSErrorHandler, while the vendor
' methods try once. getEmployeesFromSavedSearch reads search rows page by page and copies four
' columns into EmployeeResult objects. getItems (employee) and getEmployeesFromSavedSearch replace
' searchPreferences on the shared connection; the other searches leave it as it is, so they run
' with whatever the last call set.
Imports System.Reflection
Imports RalleBex.Common
Imports RalleBex.com.netsuite.webservices

Namespace Tables.NetsuiteTables

    ''' <summary>
    ''' Vendor searches run once with no retry, and every failure path ends in Nothing.
    ''' </summary>
    Public Class NetsuiteVendor
        Inherits NetsuiteTable

        ''' <summary>
        ''' Ignores both parameters and hands an empty VendorSearchBasic to getVendors, so no filter
        ''' is applied. Any exception is swallowed without logging and yields Nothing.
        ''' </summary>
        Public Overloads Function getItems(sCriteria() As String, Optional bBodyFieldsOnly As Boolean = True) As List(Of Vendor)
            Try
                Return getVendors(New VendorSearchBasic)
            Catch ex As Exception
                Return Nothing
            End Try
        End Function

        ''' <summary>
        ''' Returns the first matching vendor, or Nothing for no match, a failed status or an
        ''' exception; the return value alone does not tell these cases apart.
        ''' </summary>
        Public Function getVendorItem(esb As VendorSearchBasic) As Vendor
            Dim myItem As Vendor
            Dim ItemResults As List(Of Vendor)
            Try
                ' Pumps the Windows Forms message queue before and after the blocking web call so
                ' a UI thread stays responsive, which also lets other UI handlers run while the
                ' search is in progress.
                System.Windows.Forms.Application.DoEvents()
                Dim SearchResults As SearchResult = _NetSuiteConnection.RunSearch(esb)
                SearchResults.pageSize = 500
                SearchResults.pageSizeSpecified = True
                System.Windows.Forms.Application.DoEvents()
                If SearchResults.status.isSuccess = True Then
                    Dim massSearch() As Record = SearchResults.recordList
                    ' recordList can be Nothing or empty on a successful search; both are treated
                    ' as no result rather than as an error.
                    If Not IsNothing(massSearch) AndAlso massSearch.Length > 0 Then
                        ' Every record must be a Vendor; a record of another type makes CType
                        ' throw, which lands in the Catch below and returns Nothing.
                        ItemResults = massSearch.Select(Function(e) CType(e, Vendor)).ToList
                        If ItemResults.Count > 0 Then
                            myItem = ItemResults(0)
                        Else
                            myItem = Nothing
                        End If
                    Else
                        Console.WriteLine("No search results returned")
                        myItem = Nothing
                    End If
                Else
                    ' A failed status is not an exception: each detail message is logged as its
                    ' own entry with no exception object attached.
                    For Each errMsg As StatusDetail In SearchResults.status.statusDetail
                        _LogErrors.AddGenericError(Nothing, Me.[GetType]().Name, MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, errMsg.message, "")
                    Next
                    myItem = Nothing
                End If
            Catch e As Exception
                _LogErrors.AddGenericError(e, Me.[GetType]().Name, MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Unhandled Error", "")
                myItem = Nothing
            End Try
            Return myItem

        End Function

        ''' <summary>
        ''' Same flow as getVendorItem but returns every vendor in the result; Nothing covers no
        ''' match, a failed status and an exception, so an empty list is never returned.
        ''' </summary>
        Public Function getVendors(esb As VendorSearchBasic) As List(Of Vendor)
            Dim ItemResults As List(Of Vendor)
            Try
                System.Windows.Forms.Application.DoEvents()
                Dim SearchResults As SearchResult = _NetSuiteConnection.RunSearch(esb)
                SearchResults.pageSize = 500
                SearchResults.pageSizeSpecified = True
                System.Windows.Forms.Application.DoEvents()
                If SearchResults.status.isSuccess = True Then
                    Dim massSearch() As Record = SearchResults.recordList
                    If Not IsNothing(massSearch) AndAlso massSearch.Length > 0 Then
                        ItemResults = massSearch.Select(Function(e) CType(e, Vendor)).ToList

                        Return ItemResults

                    Else

                        Console.WriteLine("No search results returned")
                        Return Nothing


                    End If
                Else
                    For Each errMsg As StatusDetail In SearchResults.status.statusDetail
                        _LogErrors.AddGenericError(Nothing, Me.[GetType]().Name, MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, errMsg.message, "")
                    Next
                    Return Nothing
                End If
            Catch e As Exception
                _LogErrors.AddGenericError(e, Me.[GetType]().Name, MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Unhandled Error", "")
                Return Nothing
            End Try

        End Function

    End Class

    ''' <summary>
    ''' Employee searches retry on exceptions. iTries starts at 0 and the loop stops once iTries
    ''' &gt; 2, so a call makes at most four attempts, and fewer if clNSErrorHandler reports Fail.
    ''' </summary>
    Public Class NetsuiteEmployee
        Inherits NetsuiteTable

        Public Function getEmployeeItem(esb As EmployeeSearchBasic) As Employee
            Dim myItem As Employee
            Dim ItemResults As List(Of Employee)
            Dim iTries As Integer = 0

            ' Only exceptions loop; any attempt that completes, successful or not, reaches the
            ' Exit Do below.
            Do
                Try
                    System.Windows.Forms.Application.DoEvents()
                    Dim SearchResults As SearchResult = _NetSuiteConnection.RunSearch(esb)
                    System.Windows.Forms.Application.DoEvents()
                    SearchResults.pageSize = 500
                    SearchResults.pageSizeSpecified = True
                    If SearchResults.status.isSuccess = True Then
                        Dim massSearch() As Record = SearchResults.recordList
                        If Not IsNothing(massSearch) AndAlso massSearch.Length > 0 Then
                            ItemResults = massSearch.Select(Function(e) CType(e, Employee)).ToList
                            If ItemResults.Count > 0 Then
                                myItem = ItemResults(0)
                            Else
                                myItem = Nothing
                            End If
                        Else
                            Console.WriteLine("No search results returned")
                            myItem = Nothing
                        End If
                    Else
                        For Each errMsg As StatusDetail In SearchResults.status.statusDetail
                            _LogErrors.AddGenericError(Nothing, Me.[GetType]().Name, MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, errMsg.message, "")
                        Next
                        myItem = Nothing
                    End If
                    Exit Do
                Catch e As Exception
                    ' VB Or does not short-circuit, so HandleNetsuiteError still runs on the final
                    ' failure even though iTries alone already ends the loop. Example: failures
                    ' with iTries 0, 1 and 2 each retry; the failure with iTries 3 logs and gives
                    ' Nothing.
                    If iTries > 2 Or clNSErrorHandler.HandleNetsuiteError(e.Message) = clsNSErrorHandler.NetsuiteErrorHandling.Fail Then
                        _LogErrors.AddGenericError(e, Me.[GetType]().Name, MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Unhandled Error", "")
                        myItem = Nothing
                        Exit Do
                    Else
                        iTries += 1
                    End If
                End Try
            Loop

            Return myItem

        End Function

        ''' <summary>
        ''' Returns every employee record from the basic search, or Nothing for no match, a failed
        ''' status or exhausted retries. A failed status is logged and returned at once without a
        ''' retry.
        ''' </summary>
        Public Function getEmployees(esb As EmployeeSearchBasic) As List(Of Employee)
            Dim ItemResults As List(Of Employee)
            Dim iTries As Integer = 0
            Do
                Try
                    System.Windows.Forms.Application.DoEvents()
                    Dim SearchResults As SearchResult = _NetSuiteConnection.RunSearch(esb)
                    System.Windows.Forms.Application.DoEvents()
                    SearchResults.pageSize = 500
                    SearchResults.pageSizeSpecified = True
                    If SearchResults.status.isSuccess = True Then
                        Dim massSearch() As Record = SearchResults.recordList
                        If Not IsNothing(massSearch) AndAlso massSearch.Length > 0 Then
                            ItemResults = massSearch.Select(Function(e) CType(e, Employee)).ToList

                            Return ItemResults

                        Else

                            Console.WriteLine("No search results returned")
                            Return Nothing

                        End If
                    Else
                        For Each errMsg As StatusDetail In SearchResults.status.statusDetail
                            _LogErrors.AddGenericError(Nothing, Me.[GetType]().Name, MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, errMsg.message, "")
                        Next
                        Return Nothing
                    End If
                Catch e As Exception
                    If iTries > 2 Or clNSErrorHandler.HandleNetsuiteError(e.Message) = clsNSErrorHandler.NetsuiteErrorHandling.Fail Then
                        _LogErrors.AddGenericError(e, Me.[GetType]().Name, MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Unhandled Error", "")
                        Return Nothing
                    Else
                        iTries += 1
                    End If
                End Try
            Loop

        End Function
        ''' <summary>
        ''' Runs an advanced search and follows every result page, building one EmployeeResult per
        ''' row. Unlike the other searches it returns an empty list, not Nothing, when no rows
        ''' arrive.
        ''' </summary>
        Public Function getEmployeesFromSavedSearch(nsSale As EmployeeSearchAdvanced) As List(Of EmployeeResult)
            Dim SOResults() As EmployeeResult = Nothing
            Dim iTries As Integer = 0

            Do
                Try
                    ' Reset at the top of each attempt, so a retry after an exception during
                    ' paging starts over from the first page instead of adding rows a second time.
                    SOResults = Nothing
                    ' Replaces the shared preferences with bodyFieldsOnly False; the setting stays
                    ' on the connection for later searches that do not set their own.
                    _NetSuiteConnection.searchPreferences = New SearchPreferences
                    _NetSuiteConnection.searchPreferences.bodyFieldsOnly = False
                    System.Windows.Forms.Application.DoEvents()
                    Dim SearchResults As SearchResult = _NetSuiteConnection.RunSearch(nsSale)
                    Do
                        System.Windows.Forms.Application.DoEvents()
                        If SearchResults.status.isSuccess = True Then

                            ' A page whose index is below totalPages is followed by more.
                            ' searchId together with pageIndex + 1 requests the next page.
                            For Each itm As EmployeeSearchRow In If(SearchResults.searchRowList, New SearchRow() {})
                                ' Each row becomes a fresh EmployeeResult; a page whose
                                ' searchRowList is Nothing is iterated as an empty array and adds
                                ' no rows.
                                Dim SOItem As New EmployeeResult
                                With SOItem

                                    ' Each column is read in its own Try so one missing or
                                    ' malformed value defaults only that field. InternalId becomes
                                    ' 0, also when the id text cannot be converted by CInt;
                                    ' ExternalId becomes an empty string; the names become
                                    ' Nothing.
                                    Try
                                        If Not IsNothing(itm.basic.internalId) Then
                                            .InternalId = CInt(itm.basic.internalId(0).searchValue.internalId)
                                        Else
                                            .InternalId = 0
                                        End If
                                    Catch ex As Exception
                                        .InternalId = 0
                                    End Try
                                    Try
                                        If Not IsNothing(itm.basic.externalId) Then
                                            .ExternalId = itm.basic.externalId(0).searchValue.externalId
                                        Else
                                            .ExternalId = ""
                                        End If
                                    Catch ex As Exception
                                        .ExternalId = ""
                                    End Try

                                    Try
                                        ' If firstName itself is Nothing, indexing it throws and
                                        ' the Catch sets Nothing, so both paths give the same
                                        ' result.
                                        If Not IsNothing(itm.basic.firstName(0).searchValue) Then
                                            .FirstName = itm.basic.firstName(0).searchValue
                                        Else
                                            .FirstName = Nothing
                                        End If
                                    Catch ex As Exception
                                        .FirstName = Nothing
                                    End Try
                                    Try
                                        If Not IsNothing(itm.basic.lastName(0).searchValue) Then
                                            .LastName = itm.basic.lastName(0).searchValue
                                        Else
                                            .LastName = Nothing
                                        End If
                                    Catch ex As Exception
                                        .LastName = Nothing
                                    End Try
                                End With
                                ' SOResults starts as Nothing on each attempt and is reached only
                                ' when a row exists, so it is still Nothing after a search with no
                                ' rows, which the check after the loop depends on.
                                clCommon.AddToArray(SOResults, SOItem)

                            Next
                            ' Example: with totalPages 3, pages 1 and 2 each request the following
                            ' page, and page 3 exits the loop.
                            If SearchResults.pageIndex < SearchResults.totalPages Then
                                ' if this is not the last page, then there is more data to retrieve
                                SearchResults = _NetSuiteConnection.RunSearchMoreWithId(SearchResults.searchId, SearchResults.pageIndex + 1)
                                System.Windows.Forms.Application.DoEvents()

                            Else

                                Exit Do ' the last page has been read, exit loop when this occurs

                            End If
                        Else
                            ' A failed page status logs only the first status detail and returns
                            ' Nothing at once. Rows already collected from earlier pages are
                            ' discarded, and the retry loop is not entered.
                            _LogErrors.AddGenericError(Nothing, Me.[GetType]().Name, MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Unable to retrieve stock levels, " & SearchResults.status.statusDetail(0).code & " " & SearchResults.status.statusDetail(0).message, "")
                            Return Nothing
                        End If
                    Loop
                    If Not IsNothing(SOResults) Then
                        ' Select with an identity function just turns the array into a List.
                        Return SOResults.Select(Function(e) e).ToList

                    Else
                        Return New List(Of EmployeeResult)
                    End If
                Catch e As Exception
                    ' Same retry rule as getEmployeeItem: up to four attempts, each one rerunning
                    ' the search from the first page.
                    If iTries > 2 Or clNSErrorHandler.HandleNetsuiteError(e.Message) = clsNSErrorHandler.NetsuiteErrorHandling.Fail Then
                        _LogErrors.AddGenericError(e, Me.[GetType]().Name, MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Unhandled Error", "")
                        Return Nothing
                    Else
                        iTries += 1
                    End If
                End Try
            Loop

        End Function
        ''' <summary>
        ''' Return the employees that are marked as sales reps
        ''' </summary>
        ''' <param name="sCriteria">Not used by this search</param>
        ''' <returns>List(of Employee)</returns>
        Public Overloads Function getItems(sCriteria() As String, Optional bBodyFieldsOnly As Boolean = True) As List(Of Employee)
            Dim iTries As Integer = 0
            Do
                Try

                    ' A new filter is built on every attempt, matching only employees whose
                    ' salesRep flag is True.
                    Dim esb As New EmployeeSearchBasic
                    esb.salesRep = New SearchBooleanField
                    esb.salesRep.searchValue = True
                    esb.salesRep.searchValueSpecified = True
                    _NetSuiteConnection.searchPreferences = New SearchPreferences
                    ' bBodyFieldsOnly is written to the shared connection's preferences before the
                    ' search and stays set afterwards for later searches.
                    _NetSuiteConnection.searchPreferences.bodyFieldsOnly = bBodyFieldsOnly
                    System.Windows.Forms.Application.DoEvents()


                    Dim SearchResults As SearchResult = _NetSuiteConnection.RunSearch(esb)
                    System.Windows.Forms.Application.DoEvents()
                    SearchResults.pageSize = 500
                    SearchResults.pageSizeSpecified = True

                    If SearchResults.status.isSuccess = True Then
                        Dim massSearch() As Record = SearchResults.recordList
                        If Not IsNothing(massSearch) AndAlso massSearch.Length > 0 Then
                            ' A record that is not an Employee makes the cast throw, which goes
                            ' through the retry path rather than returning at once.
                            Return massSearch.Select(Function(e) CType(e, Employee)).ToList


                        Else

                            Console.WriteLine("No search results returned")
                            Return Nothing


                        End If
                    Else
                        For Each errMsg As StatusDetail In SearchResults.status.statusDetail
                            _LogErrors.AddGenericError(Nothing, Me.[GetType]().Name, MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, errMsg.message, "")
                        Next
                        Return Nothing
                    End If
                Catch e As Exception
                    If iTries > 2 Or clNSErrorHandler.HandleNetsuiteError(e.Message) = clsNSErrorHandler.NetsuiteErrorHandling.Fail Then
                        _LogErrors.AddGenericError(e, Me.[GetType]().Name, MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Unhandled Error", "")
                        Return Nothing
                    Else
                        iTries += 1
                    End If
                End Try
            Loop

        End Function
    End Class

    ''' <summary>
    ''' Plain holder for the four columns read from each saved-search row; columns that could not be
    ''' read keep the defaults set by getEmployeesFromSavedSearch (0, empty string or Nothing).
    ''' </summary>
    Public Class EmployeeResult
        Public InternalId As Integer
        Public ExternalId As String
        Public FirstName As String
        Public LastName As String

    End Class


End Namespace
