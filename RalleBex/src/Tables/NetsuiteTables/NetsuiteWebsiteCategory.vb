' Runs NetSuite web-service searches for website category records, manufacturer records,
' classifications and departments, and returns the hits as typed lists. Each search method calls
' RunSearch on the inherited _NetSuiteConnection and keeps the result only when its status reports
' success. On an unsuccessful status it logs every status detail and returns Nothing. On an
' exception it asks clNSErrorHandler whether to give up, and otherwise jumps back to the start of
' the Try block. The two custom-record classes point the caller's search at a stored record type
' id, and the manufacturer class also caches its first non-empty result.
Option Explicit On
Imports RalleBex.com.netsuite.webservices
Imports RalleBex.Common.DatabaseFunctions


Namespace Tables.NetsuiteTables
    ''' <summary>
    ''' Holds the fields of one website category custom record, and searches that record type using
    ''' the id held in _custrecord_wc_internal_id.
    ''' </summary>
    Public Class NetsuiteWebsiteCategory
        Inherits NetsuiteCustomRecord

        Public Sub New()
            MyBase.New()
        End Sub
        ''' <summary>
        ''' This default is a script id string, while the search below uses the numeric internal id
        ''' instead.
        ''' </summary>
        Public Property id As String = "customrecord_wc"
        Public Property custrecord_wc_published As Integer
        Public Property custrecord_wc_thumbnail As String
        Public Property custrecord_wc_website_page_title As String
        Public Property custrecord_wc_description As String
        Public Property custrecord_wc_website_search_keywords As String
        Public Property custrecord_wc_website_metatag_desc As String
        ''' <summary>
        ''' Typed As Object but stored as Integer, so each assignment is converted on set: "42" is
        ''' stored as 42, and a non-numeric string throws InvalidCastException.
        ''' </summary>
        Public Property custrecord_wc_internal_id As Object
            Get
                Return _custrecord_wc_internal_id
            End Get
            Set(value As Object)
                _custrecord_wc_internal_id = value
            End Set
        End Property
        Private _custrecord_wc_internal_id As Integer

        ''' <summary>
        ''' Returns a list of CustomRecord when the search succeeds with hits, an empty list when it
        ''' succeeds with none, and Nothing when the status fails or the retries run out.
        ''' </summary>
        Public Function getWebsiteCategoryItems(esb As CustomRecordSearchBasic, Optional bBodyFieldsOnly As Boolean = True) As Generic.List(Of CustomRecord)

            Dim cTries As Integer = 0
TryTheOperationAgain:
            Try
                ' A new SearchPreferences object replaces the connection's previous one on every
                ' call, so later searches on this connection also inherit this bodyFieldsOnly
                ' setting.
                _NetSuiteConnection.searchPreferences = New RalleBex.com.netsuite.webservices.SearchPreferences
                _NetSuiteConnection.searchPreferences.bodyFieldsOnly = bBodyFieldsOnly


                ' Overwrites recType on the caller's esb object, so the caller's search object
                ' keeps this record type after the call.
                Dim rRef As New RecordRef
                ' The Integer internal id is converted to text for the RecordRef; with no id ever
                ' assigned it is 0.
                rRef.internalId = Me._custrecord_wc_internal_id
                esb.recType = rRef

                ' DoEvents pumps the Windows message queue around the blocking web call so the UI
                ' can repaint while the search runs.
                Application.DoEvents()
                Dim sr As RalleBex.com.netsuite.webservices.SearchResult = _NetSuiteConnection.RunSearch(esb)
                Application.DoEvents()
                sr.pageSize = 500
                sr.pageSizeSpecified = True

                ' A failed status returns a result instead of throwing, so it is handled here and
                ' does not trigger the retry path.
                If sr.status.isSuccess Then

                    Dim records() As RalleBex.com.netsuite.webservices.Record = sr.recordList

                    ' A null recordList and an empty one are treated alike.
                    If Not IsNothing(records) AndAlso records.Length > 0 Then

                        ' Any record that is not a CustomRecord makes this cast throw, and that
                        ' exception falls into the Catch below, which may re-run the whole search.
                        Return records.Select(Of CustomRecord)(Function(e) CType(e, CustomRecord)).ToList()
                    Else
                        Console.WriteLine("No search results returned")
                        Return New List(Of CustomRecord)
                    End If
                Else
                    ' Each status detail is logged as its own minor error with no exception object
                    ' attached.
                    For Each s As RalleBex.com.netsuite.webservices.StatusDetail In sr.status.statusDetail
                        _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.MinorError, s.message, "")
                    Next
                    Return Nothing

                End If
            Catch ex As Exception
                ' Retries: cTries is checked before it is incremented, so failures at counts 0, 1
                ' and 2 retry, and the fourth failure (count 3) logs and returns Nothing. Because
                ' this is Or rather than OrElse, HandleNetsuiteError is still called with the
                ' message on that final failure.
                If cTries > 2 Or clNSErrorHandler.HandleNetsuiteError(ex.Message) = clsNSErrorHandler.NetsuiteErrorHandling.Fail Then
                    _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Unhandled Error", "")
                    Return Nothing
                Else
                    ' The counter survives the GoTo because it is declared above the label.
                    cTries = cTries + 1
                    GoTo TryTheOperationAgain
                End If
            End Try
        End Function

    End Class
    ''' <summary>
    ''' Holds the fields of one manufacturer custom record and searches that record type by the id
    ''' in _manufacturer_list_internal_id, keeping the first non-empty result for reuse.
    ''' </summary>
    Public Class NetsuiteManufacturer
        Inherits NetsuiteCustomRecord

        Public Sub New()
            MyBase.New()
        End Sub
        Private _id As String = "customrecord_mf"
        ''' <summary>
        ''' Accepts any object but stores it through CStr, so reads always return a String.
        ''' </summary>
        Public Property id As Object
            Get
                Return _id
            End Get
            Set(value As Object)
                _id = CStr(value)
            End Set
        End Property

        Public Property custrecord_mf_web_url As String
        Public Property custrecord_mf_logo As String
        Public Property custrecord_mf_support_address As String
        Public Property custrecord_mf_description As String

        ''' <summary>
        ''' The Protected backing fields let derived classes set these values without going through
        ''' the properties.
        ''' </summary>
        Protected _custrecord_manufacturer_warranty As String
        Public Property custrecord_manufacturer_warranty As String
            Get
                Return _custrecord_manufacturer_warranty
            End Get
            Set(value As String)
                _custrecord_manufacturer_warranty = value
            End Set
        End Property

        Protected _custrecord_firmware_url As String
        Public Property custrecord_firmware_url As String
            Get
                Return _custrecord_firmware_url
            End Get
            Set(value As String)
                _custrecord_firmware_url = value
            End Set
        End Property

        Protected _custrecord_knowledgebase_url As String
        Public Property custrecord_knowledgebase_url As String
            Get
                Return _custrecord_knowledgebase_url
            End Get
            Set(value As String)
                _custrecord_knowledgebase_url = value
            End Set
        End Property

        Protected _custrecord_partner_portal_url As String
        Public Property custrecord_partner_portal_url As String
            Get
                Return _custrecord_partner_portal_url
            End Get
            Set(value As String)
                _custrecord_partner_portal_url = value
            End Set
        End Property

        Protected _custrecord_resources_url As String
        Public Property custrecord_resources_url As String
            Get
                Return _custrecord_resources_url
            End Get
            Set(value As String)
                _custrecord_resources_url = value
            End Set
        End Property

        Protected _custrecord_forums_url As String
        Public Property custrecord_forums_url As String
            Get
                Return _custrecord_forums_url
            End Get
            Set(value As String)
                _custrecord_forums_url = value
            End Set
        End Property

        ''' <summary>
        ''' Exposed as String but backed by an Integer, so text round-trips through a number: "007"
        ''' is read back as "7", and a non-numeric value throws on set.
        ''' </summary>
        Public Property manufacturer_list_internal_id As String
            Get
                Return _manufacturer_list_internal_id
            End Get
            Set(value As String)
                _manufacturer_list_internal_id = value
            End Set
        End Property
        Protected _manufacturer_list_internal_id As Integer

        ''' <summary>
        ''' Stays Nothing until a search returns at least one record; after that it is the only
        ''' source of results for this instance.
        ''' </summary>
        Protected CacheCustomRecords As Generic.List(Of CustomRecord)
        ''' <summary>
        ''' Overridable so a derived class can replace the search; the result codes match the
        ''' website category search.
        ''' </summary>
        Public Overridable Function getManufacturers(esb As CustomRecordSearchBasic, Optional bBodyFieldsOnly As Boolean = True) As Generic.List(Of CustomRecord)
            Dim cTries As Integer = 0
TryTheOperationAgain:
            Try
                ' Once the cache is filled it is returned before esb or bBodyFieldsOnly are looked
                ' at, so a later call with different criteria still gets the first result. It is
                ' the same list instance, so changes made by a caller show up in later calls.
                If Not IsNothing(CacheCustomRecords) Then
                    Return CacheCustomRecords
                End If

                _NetSuiteConnection.searchPreferences = New RalleBex.com.netsuite.webservices.SearchPreferences
                _NetSuiteConnection.searchPreferences.bodyFieldsOnly = bBodyFieldsOnly

                Dim rRef As New RecordRef
                ' With no id set this is 0, which is sent to the search as the record type.
                rRef.internalId = Me._manufacturer_list_internal_id
                esb.recType = rRef

                Application.DoEvents()
                Dim sr As RalleBex.com.netsuite.webservices.SearchResult = _NetSuiteConnection.RunSearch(esb)
                sr.pageSize = 500
                sr.pageSizeSpecified = True
                Application.DoEvents()
                If sr.status.isSuccess Then

                    Dim records() As RalleBex.com.netsuite.webservices.Record = sr.recordList

                    If Not IsNothing(records) AndAlso records.Length > 0 Then

                        Dim newrecords As List(Of CustomRecord) = records.Select(Of CustomRecord)(Function(e) CType(e, CustomRecord)).ToList()
                        ' Only a non-empty result is cached, so an empty search runs again on the
                        ' next call.
                        CacheCustomRecords = newrecords
                        Return newrecords
                    Else
                        Console.WriteLine("No search results returned")
                        ' An empty list is returned but not cached.
                        Return New List(Of CustomRecord)
                    End If
                Else
                    For Each s As RalleBex.com.netsuite.webservices.StatusDetail In sr.status.statusDetail
                        _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.MinorError, s.message, "")
                    Next
                    Return Nothing

                End If
            Catch ex As Exception
                If cTries > 2 Or clNSErrorHandler.HandleNetsuiteError(ex.Message) = clsNSErrorHandler.NetsuiteErrorHandling.Fail Then
                    _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Unhandled Error", "")
                    Return Nothing
                Else
                    cTries = cTries + 1
                    GoTo TryTheOperationAgain
                End If
            End Try
        End Function

    End Class


    ''' <summary>
    ''' Lists every active classification; the search uses a fixed filter and does not touch the
    ''' connection's search preferences.
    ''' </summary>
    Public Class NetsuiteClassifications
        Inherits NetsuiteTable

        ''' <summary>
        ''' sCriteria does not affect the search filter. Returns Nothing both when there are no hits
        ''' and on failure, so callers cannot tell those cases apart by the result.
        ''' </summary>
        Public Function getItems(sCriteria() As String) As Generic.List(Of Classification)

            Dim cTries As Integer = 0
TryTheOperationAgain:
            Try
                Dim cf As RalleBex.com.netsuite.webservices.ClassificationSearchBasic
                cf = New ClassificationSearchBasic

                ' The filter is isInactive = False. searchValueSpecified must be True, or the
                ' service would treat the field as not set and apply no filter.
                cf.isInactive = New RalleBex.com.netsuite.webservices.SearchBooleanField
                cf.isInactive.searchValue = False
                cf.isInactive.searchValueSpecified = True

                Application.DoEvents()
                Dim sr As RalleBex.com.netsuite.webservices.SearchResult = _NetSuiteConnection.RunSearch(cf)
                Application.DoEvents()
                sr.pageSize = 500
                sr.pageSizeSpecified = True

                If sr.status.isSuccess Then

                    Dim records() As RalleBex.com.netsuite.webservices.Record = sr.recordList

                    If Not IsNothing(records) AndAlso records.Length > 0 Then

                        ' The cast throws for a record that is not a Classification, and that
                        ' exception is handled by the retry logic below.
                        Return records.Select(Of Classification)(Function(r) CType(r, Classification)).ToList
                    Else
                        Console.WriteLine("No search results returned")

                        ' Unlike the custom-record searches, an empty result here yields Nothing
                        ' rather than an empty list.
                        Return Nothing
                    End If
                Else
                    For Each s As RalleBex.com.netsuite.webservices.StatusDetail In sr.status.statusDetail
                        _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.MinorError, s.message, "")
                    Next
                    Return Nothing

                End If
            Catch ex As Exception
                If cTries > 2 Or clNSErrorHandler.HandleNetsuiteError(ex.Message) = clsNSErrorHandler.NetsuiteErrorHandling.Fail Then
                    _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Unhandled Error", "")
                    Return Nothing
                Else
                    cTries = cTries + 1
                    GoTo TryTheOperationAgain
                End If
            End Try

        End Function

    End Class

    ''' <summary>
    ''' Lists every active department, using the same search, cast and retry pattern as the
    ''' classifications.
    ''' </summary>
    Public Class NetsuiteDepartments
        Inherits NetsuiteTable

        ''' <summary>
        ''' sCriteria does not affect the search; Nothing is returned for no hits, for a failed
        ''' status and after the retries run out.
        ''' </summary>
        Public Function getItems(sCriteria() As String) As Generic.List(Of Department)

            Dim cTries As Integer = 0
TryTheOperationAgain:
            Try
                ' Only isInactive is set, so the search returns every active department, with
                ' whatever preferences the connection already holds.
                Dim cf As New RalleBex.com.netsuite.webservices.DepartmentSearchBasic
                cf.isInactive = New RalleBex.com.netsuite.webservices.SearchBooleanField
                cf.isInactive.searchValue = False
                cf.isInactive.searchValueSpecified = True

                Application.DoEvents()
                Dim sr As RalleBex.com.netsuite.webservices.SearchResult = _NetSuiteConnection.RunSearch(cf)
                Application.DoEvents()
                sr.pageSize = 500
                sr.pageSizeSpecified = True

                If sr.status.isSuccess Then

                    Dim records() As RalleBex.com.netsuite.webservices.Record = sr.recordList

                    If Not IsNothing(records) AndAlso records.Length > 0 Then

                        ' The cast throws for a record that is not a Department, and that
                        ' exception is routed to the Catch and may cause the search to run again.
                        Return records.Select(Of Department)(Function(r) CType(r, Department)).ToList
                    Else
                        Console.WriteLine("No search results returned")

                        ' No hits gives Nothing here, the same as the classification search.
                        Return Nothing
                    End If
                Else
                    For Each s As RalleBex.com.netsuite.webservices.StatusDetail In sr.status.statusDetail
                        _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.MinorError, s.message, "")
                    Next
                    Return Nothing

                End If
            Catch ex As Exception
                ' The fourth failure, when cTries is 3, logs the exception and returns Nothing;
                ' earlier failures retry unless the handler returns Fail.
                If cTries > 2 Or clNSErrorHandler.HandleNetsuiteError(ex.Message) = clsNSErrorHandler.NetsuiteErrorHandling.Fail Then
                    _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Unhandled Error", "")
                    Return Nothing
                Else
                    cTries = cTries + 1
                    GoTo TryTheOperationAgain
                End If
            End Try

        End Function


    End Class
End Namespace
