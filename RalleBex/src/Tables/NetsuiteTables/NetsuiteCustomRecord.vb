' Runs NetSuite web-service searches and reads for inventory numbers, custom records, customer
' categories and bins, and turns the results into typed lists. Each class inherits the shared
' _NetSuiteConnection from NetsuiteTable. Most methods reset that connection's searchPreferences,
' pump the UI message queue with DoEvents around the blocking call, and log every failed status
' detail through _LogErrors. Exceptions from the searches go to clNSErrorHandler, which decides
' whether to jump back to Restart and retry or to log and give up. Failures come back as Nothing,
' so callers must test for it before using a list.
Imports System.Collections.Specialized
Imports System.Windows.Forms
Imports RalleBex.com.netsuite.webservices
Namespace Tables.NetsuiteTables
''' <summary>
''' Fetches inventory number records, either as full records from a basic search or built up from
''' the columns of an advanced search.
''' </summary>
Public Class NetsuiteInventoryNumber
    Inherits NetsuiteTable

    ''' <summary>
    ''' Returns the record list cast to InventoryNumber, or Nothing when the search fails or finds
    ''' nothing, so callers cannot tell an empty result from a failure.
    ''' </summary>
    Public Function getItems(ByVal esb As InventoryNumberSearchBasic) As List(Of InventoryNumber)
        ' Counts retries across jumps to Restart; it is declared before the label, so it is not
        ' reset when the search is retried.
        Dim iAttempts As Int32 = 0
Restart:
        Try

            ' A new SearchPreferences clears any bodyFieldsOnly or page size that another class
            ' left on the shared connection.
            _NetSuiteConnection.searchPreferences = New SearchPreferences()
            ' Lets the form process pending messages so the UI stays responsive around the
            ' blocking web-service call.
            Application.DoEvents()
            Dim sr As SearchResult = _NetSuiteConnection.RunSearch(esb)
            sr.pageSize = 500 : sr.pageSizeSpecified = True
            Application.DoEvents()
            If sr.status.isSuccess Then
                Dim aItems() As Record = sr.recordList
                If Not IsNothing(aItems) AndAlso aItems.Length > 0 Then
                    ' DirectCast throws if any record is not an InventoryNumber. The exception is
                    ' handled like a web service error: a cast error is not retried but logged.
                    Return aItems.Select(Function(e) DirectCast(e, InventoryNumber)).ToList()
                Else
                    Console.WriteLine("No search results returned")
                    Return Nothing
                End If
            Else
                ' Each status detail becomes its own log entry, so one failed search may log
                ' several messages.
                For Each dtlStatus As StatusDetail In sr.status.statusDetail
                    Common.DatabaseFunctions._LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod().Name(), ErrorSeverity.MinorError, dtlStatus.message, "")
                Next
                Return Nothing

            End If
        Catch e As Exception
            ' Or does not short-circuit, so HandleNetsuiteError runs even after the retry limit is
            ' reached. Trace: the first failure moves iAttempts from 0 to 1, and so on, until the
            ' fourth failure sees 3 > 2 and logs, giving at most four tries.
            If iAttempts > 2 Or clNSErrorHandler.HandleNetsuiteError(e.Message) = clsNSErrorHandler.NetsuiteErrorHandling.Fail Then
                'Log then exit
                Common.DatabaseFunctions._LogErrors.AddGenericError(e, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod().Name(), ErrorSeverity.MinorError, "Unhandled Error", "")
                Return Nothing
            Else
                iAttempts += 1
                'Try Again
                GoTo Restart
            End If
        End Try
    End Function
    ''' <summary>
    ''' Builds InventoryNumber objects from advanced-search rows rather than full records, taking
    ''' the internal id, number, location, external id and item from the first value of each
    ''' returned column.
    ''' </summary>
    Public Function getItemByAdvancedSearch(ByVal esb As InventoryNumberSearchAdvanced) As List(Of InventoryNumber)
        Dim iAttempts As Int32 = 0
Restart:
        Try
            _NetSuiteConnection.searchPreferences = New SearchPreferences()
            Application.DoEvents()
            Dim sr As SearchResult = _NetSuiteConnection.RunSearch(esb)
            sr.pageSize = 500 : sr.pageSizeSpecified = True
            Application.DoEvents()
            If sr.status.isSuccess Then
                Dim aSearchRows() As SearchRow = sr.searchRowList
                ' A missing row list and an empty one both print a console message and return
                ' Nothing.
                If IsNothing(aSearchRows) Then

                    Console.WriteLine("No search results returned")
                    Return Nothing
                Else
                    If aSearchRows.Length > 0 Then
                        Dim oInventoryNumbers As New List(Of InventoryNumber)
                        ' Every row must be an InventoryNumberSearchRow, or the cast in For Each
                        ' throws and the search fails in the catch below.
                        For Each oSR As InventoryNumberSearchRow In aSearchRows
                            ' Rows lacking the basic columns or the item join are skipped
                            ' silently, so the returned list can be shorter than the row count, or
                            ' empty.
                            If Not IsNothing(oSR.basic) And Not IsNothing(oSR.itemJoin) Then
                                If Not IsNothing(oSR.basic.internalId) And Not IsNothing(oSR.itemJoin.internalId) Then
                                    Dim oInventoryNumber As New InventoryNumber()
                                    ' Each search column is an array, and only its first value is
                                    ' read.
                                    oInventoryNumber.internalId = oSR.basic.internalId(0).searchValue.internalId
                                    oInventoryNumber.inventoryNumber = oSR.basic.inventoryNumber(0).searchValue

                                    oInventoryNumber.locationsList = New InventoryNumberLocationsList()
                                    ' The location column becomes a one-entry locations list, so
                                    ' each built record holds exactly one location.
                                    oInventoryNumber.locationsList.locations = New InventoryNumberLocations() {New InventoryNumberLocations With {.location = oSR.basic.location(0).searchValue}}

                                    With oInventoryNumber
                                        ' The external id is copied only when the search returned
                                        ' that column, and is otherwise left unset.
                                        If Not IsNothing(oSR.basic.externalId) Then
                                            .externalId = oSR.basic.externalId(0).searchValue.externalId
                                        End If

                                        ' The item reference comes from the item join's internal
                                        ' id rather than from the basic columns.
                                        .item = oSR.itemJoin.internalId(0).searchValue
                                    End With

                                    oInventoryNumbers.Add(oInventoryNumber)
                                End If
                            End If
                        Next
                        Application.DoEvents()
                        Return oInventoryNumbers
                    Else
                        Console.WriteLine("No search results returned")
                        Return Nothing
                    End If
                End If
            Else
                For Each dtlStatus As StatusDetail In sr.status.statusDetail
                    Common.DatabaseFunctions._LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod().Name(), ErrorSeverity.MinorError, dtlStatus.message, "")
                Next
                Return Nothing
            End If
        Catch e As Exception
            If iAttempts > 2 Or clNSErrorHandler.HandleNetsuiteError(e.Message) = clsNSErrorHandler.NetsuiteErrorHandling.Fail Then
                'Log then exit
                Common.DatabaseFunctions._LogErrors.AddGenericError(e, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod().Name(), ErrorSeverity.MinorError, "Unhandled Error", "")
                Return Nothing
            Else
                iAttempts += 1
                'Try Again
                GoTo Restart
            End If
        End Try
    End Function
End Class
''' <summary>
''' Searches custom records and can also flatten them into a delimited name and id string.
''' </summary>
Public Class NetsuiteCustomRecord
    Inherits NetsuiteTable

    Private __internalID As Integer
    ''' <summary>
    ''' Plain integer property backed by __internalID, with no checks on set.
    ''' </summary>
    Public Property _internalID() As Integer
        Get
            Return __internalID
        End Get
        Set(ByVal value As Integer)
            __internalID = value
        End Set
    End Property
    Protected nvcCustomRecords As NameValueCollection
    Protected refCustomRecords As List(Of CustomRecord)

    ''' <summary>
    ''' Runs an empty CustomRecordSearchBasic with no filter. Any exception that reaches this
    ''' wrapper is swallowed and turned into Nothing.
    ''' </summary>
    Public Overridable Function getItems(ByVal sCriteria() As String, Optional ByVal bBodyFieldsOnly As Boolean = True) As List(Of CustomRecord)
        Try
            Return getCustomRecords(New CustomRecordSearchBasic, bBodyFieldsOnly)
        Catch ex As Exception
            Return Nothing
        End Try

    End Function
    ''' <summary>
    ''' Unlike the other searches, success with no records gives an empty list. Nothing here means
    ''' the search failed or hit the retry limit.
    ''' </summary>
    Public Overridable Function getCustomRecords(ByVal esb As CustomRecordSearchBasic, Optional ByVal bBodyFieldsOnly As Boolean = True) As List(Of CustomRecord)
        Dim iAttempts As Int32 = 0
Restart:
        Try
            _NetSuiteConnection.searchPreferences = New SearchPreferences()
            ' With True, the search is asked for body fields only. With False, the full records
            ' are requested.
            _NetSuiteConnection.searchPreferences.bodyFieldsOnly = bBodyFieldsOnly
            Application.DoEvents()
            ' Page size is not set here, so the value in the fresh SearchPreferences applies.
            Dim sr As SearchResult = _NetSuiteConnection.RunSearch(esb)
            Application.DoEvents()

            If sr.status.isSuccess Then
                Dim aItems() As Record = sr.recordList
                If Not IsNothing(aItems) AndAlso aItems.Length > 0 Then
                    Return aItems.Select(Function(e) DirectCast(e, CustomRecord)).ToList()
                Else
                    Return New List(Of CustomRecord)
                End If
            Else
                For Each dtlStatus As StatusDetail In sr.status.statusDetail
                    Common.DatabaseFunctions._LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod().Name(), ErrorSeverity.MinorError, dtlStatus.message, "")
                Next
                Return Nothing
            End If
        Catch e As Exception
            If iAttempts > 2 Or clNSErrorHandler.HandleNetsuiteError(e.Message) = clsNSErrorHandler.NetsuiteErrorHandling.Fail Then
                'Log then exit
                Common.DatabaseFunctions._LogErrors.AddGenericError(e, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod().Name(), ErrorSeverity.MinorError, "Unhandled Error", "")
                Return Nothing
            Else
                iAttempts += 1
                'Try Again
                GoTo Restart
            End If
        End Try
    End Function
    ''' <summary>
    ''' Example: two records named A (id 5) and B (id 9) give "1|A|5,2|B|9". The counter numbers the
    ''' records from one in list order.
    ''' </summary>
    Public Function GetCustomRecordList() As String
        Dim iAttempts As Int32 = 0
Restart:
        Try
            Dim sRecord As String = ""
            ' The custom records come from the same search as getItems.
            Dim lRecords As List(Of CustomRecord) = getCustomRecords(New CustomRecordSearchBasic)
            Dim icount As Integer = 0
            If Not IsNothing(lRecords) Then
                For Each oRec As CustomRecord In lRecords
                    icount += 1
                    ' The comma goes in only after the first entry, so the string has no leading
                    ' separator.
                    If sRecord.Trim.Length > 0 Then
                        sRecord &= "," & icount & "|" & oRec.name & "|" & oRec.internalId
                    Else
                        sRecord &= icount & "|" & oRec.name & "|" & oRec.internalId
                    End If
                Next
                Return sRecord
            Else
                ' A failed search returns Nothing, logged by getCustomRecords. Success with no
                ' records returns an empty string.
                Return Nothing
            End If
        Catch e As Exception
            If iAttempts > 2 Or clNSErrorHandler.HandleNetsuiteError(e.Message) = clsNSErrorHandler.NetsuiteErrorHandling.Fail Then
                'Log then exit
                Common.DatabaseFunctions._LogErrors.AddGenericError(e, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod().Name(), ErrorSeverity.MinorError, "Unhandled Error", "")
                Return Nothing
            Else
                iAttempts += 1
                GoTo Restart
            End If
        End Try
    End Function
End Class
''' <summary>
''' Searches customer categories, reads one category by id, and updates a category's external id.
''' </summary>
Public Class NetsuiteCustomerCategory
    Inherits NetsuiteTable

    ''' <summary>
    ''' Runs a blank CustomerCategorySearchBasic, so every category the search returns is included.
    ''' Exceptions reaching this wrapper become Nothing.
    ''' </summary>
    Public Function getItems(ByVal sCriteria() As String) As List(Of CustomerCategory)
        Dim sciCriteria As New CustomerCategorySearchBasic
        Try
            Return getCustomerCategories(sciCriteria)
        Catch ex As Exception
            Return Nothing
        End Try

    End Function
    ''' <summary>
    ''' This method does not reset searchPreferences, so it runs with whatever another method last
    ''' left on the shared connection.
    ''' </summary>
    Public Function getCustomerCategories(ByVal esb As CustomerCategorySearchBasic) As List(Of CustomerCategory)
        Dim iAttempts As Int32 = 0
Restart:
        Try
            Application.DoEvents()
            Dim sr As SearchResult = _NetSuiteConnection.RunSearch(esb)
            Application.DoEvents()
            sr.pageSize = 500 : sr.pageSizeSpecified = True
            If sr.status.isSuccess Then
                Dim aItems() As Record = sr.recordList
                If Not IsNothing(aItems) AndAlso aItems.Length > 0 Then

                    Return aItems.Select(Function(e) DirectCast(e, CustomerCategory)).ToList()
                Else
                    Console.WriteLine("No search results returned")
                    Return Nothing
                End If
            Else
                For Each dtlStatus As StatusDetail In sr.status.statusDetail
                    Common.DatabaseFunctions._LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod().Name(), ErrorSeverity.MinorError, dtlStatus.message, "")
                Next
                Return Nothing
            End If
        Catch e As Exception
            ' Same retry rule as the other searches: at most four tries unless the handler reports
            ' Fail first.
            If iAttempts > 2 Or clNSErrorHandler.HandleNetsuiteError(e.Message) = clsNSErrorHandler.NetsuiteErrorHandling.Fail Then
                'Log then exit
                Common.DatabaseFunctions._LogErrors.AddGenericError(e, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod().Name(), ErrorSeverity.MinorError, "Unhandled Error", "")
                Return Nothing
            Else
                iAttempts += 1
                'Try Again
                GoTo Restart
            End If
        End Try
    End Function
    ''' <summary>
    ''' Reads a single category by internal id, external id or both. With both arguments empty, the
    ''' RecordRef carries only its type.
    ''' </summary>
    Public Overridable Function getCategory(Optional ByVal sInternalID As String = "", Optional ByVal sExternalID As String = "") As CustomerCategory
        Try
            Dim rrCriteria As New RecordRef
            ' Blank or all-space arguments are left unset, so only the ids actually given go into
            ' the lookup.
            If sInternalID.Trim.Length > 0 Then
                rrCriteria.internalId = sInternalID
            End If
            If sExternalID.Trim.Length > 0 Then
                rrCriteria.externalId = sExternalID
            End If
            ' The type must be set and flagged as specified so that the reference identifies a
            ' customer category.
            rrCriteria.type = RecordType.customerCategory : rrCriteria.typeSpecified = True
            ' Uses a single record read rather than a search, and has no retry loop. Any exception
            ' is logged once and gives Nothing.
            Dim rr As ReadResponse = _NetSuiteConnection.RunGet(rrCriteria)
            If rr.status.isSuccess Then
                Return rr.record
            Else
                For Each dtlStatus As StatusDetail In rr.status.statusDetail
                    Common.DatabaseFunctions._LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod().Name(), ErrorSeverity.MinorError, dtlStatus.message, "")
                Next
                Return Nothing
            End If
        Catch ex As Exception
            Common.DatabaseFunctions._LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod().Name(), ErrorSeverity.MinorError, "Unhandled Error", "")
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Sends an update holding only the internal id and the new external id. Returns True on
    ''' success and False on a failed status or an exception.
    ''' </summary>
    Public Overridable Function setExternalID(ByVal sInternalID As String, ByVal sExternalID As String) As Boolean
        Try
            Dim custRecord As New CustomerCategory
            custRecord.internalId = sInternalID
            custRecord.externalId = sExternalID

            Dim retDetail As WriteResponse = _NetSuiteConnection.RunUpdate(custRecord)
            If retDetail.status.isSuccess Then

                Return True
            Else
                ' Only a summary with both ids is logged, not the response's status details.
                Common.DatabaseFunctions._LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod().Name(), ErrorSeverity.MinorError, "Error updating External ID, (" & sInternalID & "," & sExternalID & ")", "")
                Return False
            End If

        Catch ex As Exception
            Common.DatabaseFunctions._LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod().Name(), ErrorSeverity.MinorError, "Unhandled Error", "")
            Return False
        End Try
    End Function
End Class
''' <summary>
''' Loads every bin, following the search across all of its result pages.
''' </summary>
Public Class NetsuiteBin
    Inherits NetsuiteTable

    Public Function getItems(ByVal sCriteria() As String) As List(Of Bin)
        Dim iAttempts As Int32 = 0
Restart:
        Try
            Dim bscBins As New BinSearchBasic()


            ' The page size is set in the preferences before the search, so each page holds up to
            ' 500 records.
            _NetSuiteConnection.searchPreferences = New SearchPreferences() With {.pageSize = 500, .pageSizeSpecified = True}
            Application.DoEvents()
            Dim sr As SearchResult = _NetSuiteConnection.RunSearch(bscBins)
            Application.DoEvents()
            If sr.status.isSuccess Then
                Dim aItems() As Record = sr.recordList
                ' The later pages of the same search follow the first.
                For iPage As Integer = 2 To sr.totalPages
                    aItems = aItems.Concat(_NetSuiteConnection.RunSearchMoreWithId(sr.searchId, iPage).recordList).ToArray()
                Next
                ' Success with no bins returns Nothing, the same result as a failed search.
                If Not IsNothing(aItems) AndAlso aItems.Length > 0 Then
                    Return aItems.Select(Function(e) DirectCast(e, Bin)).ToList()
                Else
                    Console.WriteLine("No search results returned")
                    Return Nothing
                End If
            Else
                For Each dtlStatus As StatusDetail In sr.status.statusDetail
                    Common.DatabaseFunctions._LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod().Name(), ErrorSeverity.MinorError, dtlStatus.message, "")
                Next
                Return Nothing
            End If
        Catch e As Exception
            ' Retries the whole search, including page 1, up to three more times unless the
            ' handler reports Fail.
            If iAttempts > 2 Or clNSErrorHandler.HandleNetsuiteError(e.Message) = clsNSErrorHandler.NetsuiteErrorHandling.Fail Then
                'Log then exit
                Common.DatabaseFunctions._LogErrors.AddGenericError(e, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod().Name(), ErrorSeverity.MinorError, "Unhandled Error", "")
                Return Nothing
            Else
                iAttempts += 1
                'Try Again
                GoTo Restart
            End If
        End Try
    End Function
End Class
End Namespace
