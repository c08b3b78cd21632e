' Wraps NetSuite web-service calls that fetch inventory items, resale items and customers, and
' that set a customer's primary contact, using the _NetSuiteConnection inherited from
' NetsuiteTable. Each search method follows the same steps. It replaces the connection's search
' preferences, runs the search, and turns a successful record list into typed results; a failed
' status has each detail message logged and returns Nothing. An exception goes back through the Do
' loop until the retry counter passes 2 or clNSErrorHandler reports Fail, and then it is logged
' and Nothing is returned. Search preferences live on the shared connection, so each call sets
' them immediately before its own RunSearch or RunGet.
Imports System.Reflection
Imports System.Runtime.CompilerServices
Imports PrisaVel
Imports RalleBex.Common
Imports RalleBex.com.netsuite.webservices
Imports RalleBex.Tables

Namespace Tables.NetsuiteTables

  Public Class NonSerializedNetsuiteItem
    Inherits NetsuiteTable
    ''' <summary>
    ''' Returns one InventoryItem per returned record. A record of any other runtime type becomes a
    ''' new InventoryItem filled by copying same-named properties. Nothing, not an empty list, comes
    ''' back for no results, a failed status or an exhausted retry, so callers must test for
    ''' Nothing.
    ''' </summary>
    Public Function getItems(esb As ItemSearchBasic, Optional bBodyFieldsOnly As Boolean = True) As List(Of InventoryItem)


      ' Only exceptions advance this counter. Counts 0, 1 and 2 retry, and count 3 fails, so there
      ' are at most four attempts unless the handler returns Fail sooner.
      Dim lRetryCount As Integer = 0
      Do
        Try

          ' A fresh SearchPreferences on every attempt stops a bodyFieldsOnly value left by an
          ' earlier call on the shared connection from carrying over.
          _NetSuiteConnection.searchPreferences = New SearchPreferences
          _NetSuiteConnection.searchPreferences.bodyFieldsOnly = bBodyFieldsOnly
          ' Pumps pending UI messages around the blocking web-service call so the application
          ' window keeps responding.
          Application.DoEvents()

          Dim searchResponse As SearchResult = _NetSuiteConnection.RunSearch(esb)

          Application.DoEvents()

          searchResponse.pageSize = 500
          searchResponse.pageSizeSpecified = True

          If searchResponse.status.isSuccess Then
            Dim records() As Record = searchResponse.recordList

            ' A missing or empty record list only writes to the console and returns Nothing.
            If Not IsNothing(records) AndAlso records.Length > 0 Then
              Dim invlist() As Record = Nothing

              For Each record As Record In searchResponse.recordList
                ' The type comparison is exact, so a subclass of InventoryItem also takes the
                ' property-copy branch.
                If record.GetType Is GetType(InventoryItem) Then
                  clCommon.AddToArray(invlist, record)
                Else
                  Dim newInvItem As New InventoryItem
                  Dim properties() As PropertyInfo = newInvItem.GetType.GetProperties()
                  For Each prop As PropertyInfo In properties
                    Try
                      ' Reads the property of the same name from the source record by late binding
                      ' and assigns it. If the source lacks that property or the value will not
                      ' convert, the exception is swallowed and the property keeps its default.
                      CallByName(newInvItem, prop.Name, CallType.Set, CallByName(record, prop.Name, CallType.Get))
                    Catch ex As Exception

                    End Try
                  Next
                  clCommon.AddToArray(invlist, newInvItem)
                End If
              Next

              ' Every element added above is an InventoryItem, so this DirectCast does not throw.
              Dim InvLst As List(Of InventoryItem) = invlist.Select(Function(e) DirectCast(e, InventoryItem)).ToList()
              Return InvLst

            Else

              Console.WriteLine("No search results returned")
              Return Nothing

            End If
          Else
            ' A failed status is logged but not retried; only exceptions reach the retry path.
            For Each status As StatusDetail In searchResponse.status.statusDetail

              DatabaseFunctions._LogErrors.AddGenericError(Nothing, Me.GetType.Name, MethodInfo.GetCurrentMethod().Name, ErrorSeverity.MinorError, status.message, "")

            Next
            Return Nothing
          End If

        Catch ex As Exception
          ' VB's Or evaluates both operands, so HandleNetsuiteError runs on every exception, even
          ' once the retry limit has been passed.
          If lRetryCount > 2 Or clNSErrorHandler.HandleNetsuiteError(ex.Message) = clsNSErrorHandler.NetsuiteErrorHandling.Fail Then
            DatabaseFunctions._LogErrors.AddGenericError(ex, Me.GetType.Name, MethodInfo.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Unhandled Error", "")

            Return Nothing
          Else
            lRetryCount += 1
            ' Restarts the whole attempt, including resetting the search preferences.
            Continue Do
          End If
        End Try
      Loop


    End Function

  End Class

  Public Class ResaleItem
    Inherits NetsuiteTable

    ''' <summary>
    ''' Same flow as the inventory-item search, but the target type is ServiceResaleItem. Other
    ''' record types are converted by the same name-matched property copy, with per-property
    ''' failures ignored.
    ''' </summary>
    Public Function getItems(esb As ItemSearchBasic, Optional bBodyFieldsOnly As Boolean = True) As List(Of ServiceResaleItem)


      Dim lRetryCount As Integer = 0
      Do
        Try

          _NetSuiteConnection.searchPreferences = New SearchPreferences
          _NetSuiteConnection.searchPreferences.bodyFieldsOnly = bBodyFieldsOnly
          Application.DoEvents()

          Dim searchResponse As SearchResult = _NetSuiteConnection.RunSearch(esb)

          Application.DoEvents()

          searchResponse.pageSize = 500
          searchResponse.pageSizeSpecified = True

          If searchResponse.status.isSuccess Then
            Dim records() As Record = searchResponse.recordList

            If Not IsNothing(records) AndAlso records.Length > 0 Then
              Dim invlist() As Record = Nothing

              For Each record As Record In searchResponse.recordList
                If record.GetType Is GetType(ServiceResaleItem) Then
                  clCommon.AddToArray(invlist, record)
                Else
                  Dim newInvItem As New ServiceResaleItem
                  Dim properties() As PropertyInfo = newInvItem.GetType.GetProperties()
                  For Each prop As PropertyInfo In properties
                    Try
                      ' Properties that are missing or cannot be assigned are skipped silently and
                      ' left at their defaults.
                      CallByName(newInvItem, prop.Name, CallType.Set, CallByName(record, prop.Name, CallType.Get))
                    Catch ex As Exception

                    End Try
                  Next
                  clCommon.AddToArray(invlist, newInvItem)
                End If
              Next

              ' Every element is a ServiceResaleItem at this point, so the cast holds.
              Dim InvLst As List(Of ServiceResaleItem) = invlist.Select(Function(e) DirectCast(e, ServiceResaleItem)).ToList()
              Return InvLst

            Else

              Console.WriteLine("No search results returned")
              Return Nothing

            End If
          Else
            For Each status As StatusDetail In searchResponse.status.statusDetail

              DatabaseFunctions._LogErrors.AddGenericError(Nothing, Me.GetType.Name, MethodInfo.GetCurrentMethod().Name, ErrorSeverity.MinorError, status.message, "")

            Next
            Return Nothing
          End If

        Catch ex As Exception
          ' Gives up after the fourth failing attempt, or sooner if the handler returns Fail.
          If lRetryCount > 2 Or clNSErrorHandler.HandleNetsuiteError(ex.Message) = clsNSErrorHandler.NetsuiteErrorHandling.Fail Then
            DatabaseFunctions._LogErrors.AddGenericError(ex, Me.GetType.Name, MethodInfo.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Unhandled Error", "")

            Return Nothing
          Else
            lRetryCount += 1
            Continue Do
          End If
        End Try
      Loop

    End Function


  End Class
  Public Class NetsuiteCustomer
    Inherits NetsuiteTable


    ''' <summary>
    ''' Returns only the first matching customer. Unlike the item searches, bBodyFieldsOnly defaults
    ''' to False here.
    ''' </summary>
    Public Function getCustomerBySearch(esb As CustomerSearchBasic, Optional bBodyFieldsOnly As Boolean = False) As Customer

      Dim lRetryCount As Integer = 0
      Dim records() As Record = Nothing
      Do
        Try

          _NetSuiteConnection.searchPreferences = New SearchPreferences
          _NetSuiteConnection.searchPreferences.bodyFieldsOnly = bBodyFieldsOnly
          Application.DoEvents()

          Dim searchResponse As SearchResult = _NetSuiteConnection.RunSearch(esb)

          Application.DoEvents()

          searchResponse.pageSize = 1000
          searchResponse.pageSizeSpecified = True

          If searchResponse.status.isSuccess Then
            records = searchResponse.recordList
            If Not IsNothing(records) AndAlso records.Length > 0 Then

              ' DirectCast throws InvalidCastException if any record is not a Customer; that lands
              ' in the Catch and may be retried.
              Dim customerList As List(Of Customer) = records.Select(Function(e) DirectCast(e, Customer)).ToList()
              If customerList.Count > 0 Then
                Return customerList(0)
              Else
                Return Nothing
              End If
            Else

              Console.WriteLine("No search results returned")
              Return Nothing

            End If
          Else
            For Each status As StatusDetail In searchResponse.status.statusDetail

              DatabaseFunctions._LogErrors.AddGenericError(Nothing, Me.GetType.Name, MethodInfo.GetCurrentMethod().Name, ErrorSeverity.MinorError, status.message, "")

            Next
            Return Nothing
          End If

        Catch ex As Exception
          If lRetryCount > 2 Or clNSErrorHandler.HandleNetsuiteError(ex.Message) = clsNSErrorHandler.NetsuiteErrorHandling.Fail Then
            DatabaseFunctions._LogErrors.AddGenericError(ex, Me.GetType.Name, MethodInfo.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Unhandled Error", "")

            Return Nothing
          Else
            lRetryCount += 1
            Continue Do
          End If
        End Try
      Loop
    End Function
    ''' <summary>
    ''' Reads one customer by reference with no retry. Every failure path returns Nothing, and the
    ''' method is Overridable so subclasses can replace the lookup.
    ''' </summary>
    Public Overridable Function getCustomer(nsCustomer As RecordRef) As Customer
      Try
        _NetSuiteConnection.searchPreferences = New SearchPreferences
        _NetSuiteConnection.searchPreferences.bodyFieldsOnly = False
        Dim vrr As ReadResponse = _NetSuiteConnection.RunGet(nsCustomer)
        If vrr.status.isSuccess Then
          ' If the returned record is not a Customer, CType throws and the Catch below logs it.
          Return CType(vrr.record, Customer)
        Else
          ' Only the first status detail is logged, unlike the search methods, which log every
          ' detail.
          DatabaseFunctions._LogErrors.AddGenericError(Nothing, Me.GetType.Name, MethodInfo.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Can't get item " & vrr.status.statusDetail(0).message, "")
          Return Nothing
        End If

      Catch ex As Exception
        DatabaseFunctions._LogErrors.AddGenericError(ex, Me.GetType.Name, MethodInfo.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Unhandled Error", "")
        Return Nothing
      End Try


    End Function

    ''' <summary>
    ''' Collects every page of the search into one list. It returns an empty list when there are no
    ''' matches, and Nothing on a failed page status or an exhausted retry.
    ''' </summary>
    Public Function getCustomers(esb As CustomerSearchBasic, Optional bodyFieldsOnly As Boolean = True) As List(Of Customer)

      Dim records() As Record = Nothing
      Dim lRetryCount As Integer = 0
      Do
        Try

          ' Clearing records at the start of each attempt stops a retry from keeping rows gathered
          ' by an earlier, partly paged attempt.
          records = Nothing
          _NetSuiteConnection.searchPreferences = New com.netsuite.webservices.SearchPreferences
          _NetSuiteConnection.searchPreferences.bodyFieldsOnly = bodyFieldsOnly
          Application.DoEvents()

          Dim searchResponse As com.netsuite.webservices.SearchResult = _NetSuiteConnection.RunSearch(esb)

          Application.DoEvents()

          searchResponse.pageSize = 1000
          searchResponse.pageSizeSpecified = True
          ' The first page is assigned directly and later pages are appended. With totalPages 3,
          ' pageIndex 1 fetches page 2, pageIndex 2 fetches page 3, and at pageIndex 3 the loop
          ' jumps out to build the result.
          Do While searchResponse.status.isSuccess
            If IsNothing(records) Then
              records = searchResponse.recordList
            Else
              For Each record As com.netsuite.webservices.Record In searchResponse.recordList
                Call clCommon.AddToArray(records, record)
                Application.DoEvents()
              Next
            End If

            '' Check last search response to see if there are still more pages to fetch. Otherwise no need to runSearchMoreWithId.
            If searchResponse.pageIndex < searchResponse.totalPages Then

              searchResponse = _NetSuiteConnection.RunSearchMoreWithId(searchResponse.searchId, searchResponse.pageIndex + 1)

              Application.DoEvents()
            Else
              ' Leaves the loop with all pages gathered; the loop ends on its own only when a page
              ' response reports failure.
              GoTo BTLimitedTo1000Done
            End If
          Loop
          ' Reached only when some page fails, in which case records already gathered are dropped
          ' and Nothing is returned.
          For Each status As StatusDetail In searchResponse.status.statusDetail

            DatabaseFunctions._LogErrors.AddGenericError(Nothing, Me.GetType.Name, MethodInfo.GetCurrentMethod().Name, ErrorSeverity.MinorError, status.message, "")

          Next
          Return Nothing
BTLimitedTo1000Done:
          If Not IsNothing(records) AndAlso records.Length > 0 Then
            Dim custList As List(Of Customer) = records.Select(Function(e) DirectCast(e, com.netsuite.webservices.Customer)).ToList()

            Return custList
          Else
            ' No matches gives an empty list so callers can iterate without a Nothing check.
            Return New List(Of Customer)
          End If
        Catch ex As Exception
          If lRetryCount > 2 Or clNSErrorHandler.HandleNetsuiteError(ex.Message) = clsNSErrorHandler.NetsuiteErrorHandling.Fail Then
            DatabaseFunctions._LogErrors.AddGenericError(ex, Me.GetType.Name, MethodInfo.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Unhandled Error", "")

            Return Nothing
          Else
            lRetryCount += 1
            Continue Do
          End If
        End Try
      Loop
    End Function

    ''' <summary>
    ''' Points the customer's primary-website-user custom field at the given contact and returns
    ''' whether the update succeeded. The Customer sent carries only its internal ID and this one
    ''' select custom field.
    ''' </summary>
    Public Function SetPrimaryContact(iCustomerInternalID As Integer, iContactInternalID As Integer) As Boolean

      Try
        Dim cust As New com.netsuite.webservices.Customer
        cust.internalId = iCustomerInternalID
        ' The field value is a ListOrRecordRef holding the contact's internal ID.
        Dim cfv As New com.netsuite.webservices.SelectCustomFieldRef With {.scriptId = "custentity_primary_website_user", .value = New ListOrRecordRef With {.internalId = iContactInternalID}}
        clCommon.AddToArray(cust.customFieldList, cfv)
        Dim vwrsp As WriteResponse = _NetSuiteConnection.RunUpdate(cust)
        If Not vwrsp.status.isSuccess Then
          For Each status As StatusDetail In vwrsp.status.statusDetail

            DatabaseFunctions._LogErrors.AddGenericError(Nothing, Me.GetType.Name, MethodInfo.GetCurrentMethod().Name, ErrorSeverity.MinorError, status.message, "")

          Next

        End If

        ' A failed status gives False after its detail messages have been logged.
        Return vwrsp.status.isSuccess


      Catch ex As Exception
        ' Exceptions give False without being logged, unlike the other methods here.
        Return False
      End Try

    End Function

  End Class

  ''' <summary>
  ''' Extends the web-service Currency type only to expose the shared error logger; it is
  ''' MustInherit, so it is never created directly.
  ''' </summary>
  Public MustInherit Class Currency
    Inherits com.netsuite.webservices.Currency

    Public ReadOnly Property LogErrors As clsErrorLogging
      Get
        ' Returns the shared DatabaseFunctions logger, so every Currency instance writes to the
        ' same log.
        Return DatabaseFunctions._LogErrors
      End Get
    End Property

  End Class



End Namespace
