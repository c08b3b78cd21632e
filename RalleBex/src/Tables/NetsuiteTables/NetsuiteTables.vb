' Wraps NetSuite lookups for payment methods, accounts, terms and shipping methods. Each class
' sends its requests through the inherited _NetSuiteConnection and logs failures through
' _LogErrors. Payment and shipping methods come from getSelectValue calls on a body field, and
' their name-to-internal-ID maps are built on first use, kept in protected fields and reused by
' later calls on the same instance. Accounts and terms come from basic searches whose records are
' cast to their typed classes. Every method except GetPaymentMethods retries its Try block from a
' label until clNSErrorHandler reports Fail or three retries are spent.
Imports RalleBex.Common
Imports RalleBex.com.netsuite.webservices

Namespace Tables.NetsuiteTables

    ''' <summary>
    ''' Looks up payment methods either one record at a time with a get call, or as a list from the
    ''' paymentmethod select field, cached by upper-cased name.
    ''' </summary>
    Public Class NetsuitePaymentMethod
        Inherits NetsuiteTable

        ''' <summary>
        ''' Upper-cased, trimmed payment method name mapped to internal ID. It is Nothing until
        ''' GetPaymentMethodList succeeds, and nothing shown here clears or refreshes it afterwards.
        ''' </summary>
        Protected nvcPaymentMethods As System.Collections.Specialized.NameValueCollection

        ''' <summary>
        ''' Reads one paymentMethod record by internal ID, or by name when the ID is blank. Returns
        ''' Nothing when the retries run out or the error handler reports Fail.
        ''' </summary>
        Public Function getPaymentItem(Optional ByVal sInternalID As String = "", Optional ByVal sPaymentMethodName As String = "") As PaymentMethod


            ' Counts retries; it is declared before the label, so jumping back to Suspend keeps
            ' its value.
            Dim sSuspendCode As Integer = 0

Suspend:

            Try

                Dim refInternalID As New RecordRef

                ' A non-blank ID takes precedence, so any name passed with it is ignored. With
                ' both arguments empty, the request carries an empty name.
                If sInternalID.Trim.Length > 0 Then
                    refInternalID.internalId = sInternalID
                Else
                    refInternalID.name = sPaymentMethodName
                End If

                ' typeSpecified must be True for the type value to be sent in the serialized
                ' request.
                refInternalID.type = RecordType.paymentMethod
                refInternalID.typeSpecified = True
                ' A record of another type, or a failed read, ends up in the Catch block through
                ' the exception that follows.
                Dim readResp As ReadResponse = _NetSuiteConnection.RunGet(refInternalID)
                getPaymentItem = readResp.record

            Catch ex As Exception
                Select Case True
                    ' VB's Or evaluates both sides, so HandleNetsuiteError is still called on the
                    ' final attempt. Traced: failures at counter 0, 1 and 2 each retry, and the
                    ' fourth failure, at counter 3, is logged, so there are at most four attempts.
                    Case sSuspendCode > 2 Or clNSErrorHandler.HandleNetsuiteError(ex.Message) = clsNSErrorHandler.NetsuiteErrorHandling.Fail
                        _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Unhandled Error", "")
                        getPaymentItem = Nothing
                        Exit Function
                    Case Else
                        sSuspendCode = sSuspendCode + 1
                        GoTo Suspend
                End Select
            End Try

        End Function

        ''' <summary>
        ''' Returns the raw select-value references for payment methods, or Nothing when NetSuite
        ''' reports failure. Unlike GetPaymentMethodList, it neither caches the result nor logs the
        ''' status details.
        ''' </summary>
        Public Function getItems(ByVal oParams As GENetsuiteParams, ByVal sCriteria() As String, Optional ByVal bBodyFieldsOnly As Boolean = True) As List(Of BaseRef)

            Dim recType As RecordType = RecordType.paymentMethod

            Dim sSuspendCode As Integer = 0
Suspend:
            Try
                Dim selValFieldDesc As New GetSelectValueFieldDescription
                selValFieldDesc.field = "paymentmethod"
                selValFieldDesc.recordType = recType
                selValFieldDesc.recordTypeSpecified = True

                ' Replaces the connection's shared search preferences, so later calls on the same
                ' connection see bodyFieldsOnly False until something resets them.
                _NetSuiteConnection.searchPreferences = New SearchPreferences
                _NetSuiteConnection.searchPreferences.bodyFieldsOnly = False
                ' Application.DoEvents pumps pending Windows Forms messages so the UI stays
                ' responsive around the blocking web call.
                Application.DoEvents()
                ' Page 0 is passed, and only the references in this single response are returned.
                Dim selValRes As GetSelectValueResult = _NetSuiteConnection.RunGetSelectValue(selValFieldDesc, 0)

                Application.DoEvents()

                If selValRes.status.isSuccess Then
                    getItems = selValRes.baseRefList.ToList
                Else
                    getItems = Nothing
                End If


            Catch ex As Exception
                Select Case True
                    Case sSuspendCode > 2 Or clNSErrorHandler.HandleNetsuiteError(ex.Message) = clsNSErrorHandler.NetsuiteErrorHandling.Fail
                        _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Unhandled Error", "")
                        getItems = Nothing
                    Case Else
                        sSuspendCode = sSuspendCode + 1
                        GoTo Suspend
                End Select
            End Try

        End Function

        ''' <summary>
        ''' Returns the cached name-to-ID map, loading it on first call. Any exception yields
        ''' Nothing without a log entry or a retry.
        ''' </summary>
        Public Function GetPaymentMethods(ByVal oParams As GENetsuiteParams) As System.Collections.Specialized.NameValueCollection

            Try
                ' The map is loaded only while the field is Nothing, so once it is filled later
                ' calls make no request.
                If IsNothing(nvcPaymentMethods) Then
                    If GetPaymentMethodList(oParams) = False Then
                        Return Nothing
                    End If
                End If
                Return nvcPaymentMethods
            Catch ex As Exception
                Return Nothing
            End Try
        End Function

        ''' <summary>
        ''' Resolves a payment method name to its internal ID through the cached map, loading the
        ''' map first if needed.
        ''' </summary>
        Public Function getPaymentMethodID(ByVal sPaymentMethodName As String, ByVal oParams As GENetsuiteParams) As String

            Dim sSuspendCode As Integer = 0

Check_Again:

            Try
                If IsNothing(nvcPaymentMethods) Then
                    If GetPaymentMethodList(oParams) = False Then
                        Return Nothing
                    End If
                End If

                ' Guards the case where loading returned True but left the field unset. The shown
                ' loader always creates the map before returning True.
                If IsNothing(nvcPaymentMethods) Then Return Nothing


                ' The key is normalised the same way as in GetPaymentMethodList: " cash " becomes
                ' "CASH". A name with no entry returns Nothing from the NameValueCollection
                ' indexer.
                Return nvcPaymentMethods(sPaymentMethodName.ToUpper.Trim)


            Catch ex As Exception
                Select Case True
                    Case sSuspendCode > 2 Or clNSErrorHandler.HandleNetsuiteError(ex.Message) = clsNSErrorHandler.NetsuiteErrorHandling.Fail
                        _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Unhandled Error", "")
                        getPaymentMethodID = Nothing

                    Case Else
                        sSuspendCode = sSuspendCode + 1
                        GoTo Check_Again
                End Select
            End Try

        End Function

        ''' <summary>
        ''' Fills nvcPaymentMethods from the paymentmethod select field. It returns True only when
        ''' at least one reference came back, and logs each status detail when NetSuite reports
        ''' failure.
        ''' </summary>
        Protected Function GetPaymentMethodList(ByVal oParams As GENetsuiteParams) As Boolean

            Dim recType As RecordType = RecordType.paymentMethod

            Dim sSuspendCode As Integer = 0
Check_Again:

            Try

                Dim selValFieldDesc As New GetSelectValueFieldDescription

                selValFieldDesc.field = "paymentmethod"
                selValFieldDesc.recordType = recType
                selValFieldDesc.recordTypeSpecified = True

                _NetSuiteConnection.searchPreferences = New SearchPreferences
                _NetSuiteConnection.searchPreferences.bodyFieldsOnly = False

                Dim selValRes As GetSelectValueResult = _NetSuiteConnection.RunGetSelectValue(selValFieldDesc, 0)

                If selValRes.status.isSuccess = True Then

                    If Not IsNothing(selValRes.baseRefList) AndAlso selValRes.baseRefList.Count > 0 Then
                        ' The map is created only when absent, so entries are added to any map
                        ' that already exists.
                        If IsNothing(nvcPaymentMethods) Then nvcPaymentMethods = New System.Collections.Specialized.NameValueCollection
                        For Each baseRef In selValRes.baseRefList
                            ' Each BaseRef is treated as a RecordRef to read its name and
                            ' internalId. A reference of another kind throws and goes through the
                            ' retry path.
                            Dim refID As RecordRef = baseRef
                            ' NameValueCollection.Add appends rather than replaces. Two methods
                            ' whose names both normalise to "CASH" leave a single key whose value
                            ' is both IDs joined by a comma.
                            nvcPaymentMethods.Add(refID.name.ToUpper.Trim, refID.internalId)
                        Next
                        Return True
                    Else
                        ' An empty but successful response counts as failure, so callers return
                        ' Nothing and the map stays unset, and the next call queries again.
                        Console.WriteLine("No search results returned")
                        Return False
                    End If

                Else

                    For Each st As StatusDetail In selValRes.status.statusDetail
                        _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MinorError, st.message, "")
                    Next
                    Return False

                End If


            Catch ex As Exception
                Select Case True
                    ' The Fail branch returns False, which getPaymentMethodID turns into Nothing.
                    Case sSuspendCode > 2 Or clNSErrorHandler.HandleNetsuiteError(ex.Message) = clsNSErrorHandler.NetsuiteErrorHandling.Fail
                        _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Unhandled Error", "")
                        Return False
                    Case Else
                        sSuspendCode = sSuspendCode + 1
                        GoTo Check_Again
                End Select

            End Try

        End Function

    End Class

    ''' <summary>
    ''' Lists accounts through an account basic search.
    ''' </summary>
    Public Class NetsuiteAccount
        Inherits NetsuiteTable

        ''' <summary>
        ''' Returns the account records from one search response, or Nothing on no results, failure
        ''' or exhausted retries.
        ''' </summary>
        Public Function getItems(ByVal sCriteria() As String, Optional ByVal bBodyFieldsOnly As Boolean = True) As List(Of Account)

            Dim sSuspendCode As Integer = 0
Suspend:

            ' Declared after the label, so each retry starts with a fresh search object. No
            ' criteria are set, so the search is unfiltered.
            Dim searchAccount As New AccountSearchBasic
            Try

                Application.DoEvents()
                ' Only the records in this first response are read; no further pages are requested
                ' here.
                Dim searchResponse As SearchResult = _NetSuiteConnection.RunSearch(searchAccount)
                Application.DoEvents()
                searchResponse.pageSize = 500
                searchResponse.pageSizeSpecified = True

                Dim arrFoundRecords() As Record

                If searchResponse.status.isSuccess Then

                    arrFoundRecords = searchResponse.recordList
                    If Not IsNothing(arrFoundRecords) AndAlso arrFoundRecords.Length > 0 Then
                        ' DirectCast throws InvalidCastException for any record that is not an
                        ' Account, which sends control to the retry handling.
                        getItems = arrFoundRecords.ToList.Select(Function(e) DirectCast(e, Account)).ToList
                    Else
                        Console.WriteLine("No search results returned")
                        Return Nothing
                    End If
                Else
                    ' Each status detail is logged separately, with no exception object attached.
                    For Each st As StatusDetail In searchResponse.status.statusDetail
                        _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MinorError, st.message, "")
                    Next
                    Return Nothing
                End If

            Catch ex As Exception
                Select Case True
                    Case sSuspendCode > 2 Or clNSErrorHandler.HandleNetsuiteError(ex.Message) = clsNSErrorHandler.NetsuiteErrorHandling.Fail
                        _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Unhandled Error", "")
                        Return Nothing
                    Case Else
                        sSuspendCode = sSuspendCode + 1
                        GoTo Suspend
                End Select
            End Try

        End Function

    End Class

    ''' <summary>
    ''' Lists active payment terms through a term basic search.
    ''' </summary>
    Public Class NetsuiteTerms
        Inherits NetsuiteTable

        ''' <summary>
        ''' Same flow as NetsuiteAccount.getItems, but it filters to active terms and casts the
        ''' results to Term.
        ''' </summary>
        Public Function getItems(ByVal sCriteria() As String, Optional ByVal bBodyFieldsOnly As Boolean = True) As List(Of Term)

            Dim sSuspendCode As Integer = 0
Suspend:

            Try

                Dim csNetSuite As New clsNetSuite

                Dim searchTerm As New TermSearchBasic

                ' Searching isInactive = False limits results to active terms.
                ' searchValueSpecified must be True, or the False value would not be serialized.
                searchTerm.isInactive = New SearchBooleanField()
                searchTerm.isInactive.searchValue = False
                searchTerm.isInactive.searchValueSpecified = True

                Application.DoEvents()

                Dim searchResponse As SearchResult = _NetSuiteConnection.RunSearch(searchTerm)
                searchResponse.pageSize = 500
                searchResponse.pageSizeSpecified = True

                Application.DoEvents()
                Dim arrFoundRecords() As Record

                ' An empty but successful search returns Nothing, the same as a failure, so
                ' callers cannot tell the two apart from the return value.
                If searchResponse.status.isSuccess Then

                    arrFoundRecords = searchResponse.recordList
                    If Not IsNothing(arrFoundRecords) AndAlso arrFoundRecords.Length > 0 Then
                        ' Records that are not Term objects make DirectCast throw, which goes
                        ' through the retry handling.
                        getItems = arrFoundRecords.ToList.Select(Function(e) DirectCast(e, Term)).ToList
                    Else
                        Console.WriteLine("No search results returned")
                        Return Nothing
                    End If
                Else
                    For Each st As StatusDetail In searchResponse.status.statusDetail
                        _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MinorError, st.message, "")
                    Next
                    Return Nothing
                End If

            Catch ex As Exception
                Select Case True
                    Case sSuspendCode > 2 Or clNSErrorHandler.HandleNetsuiteError(ex.Message) = clsNSErrorHandler.NetsuiteErrorHandling.Fail
                        _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Unhandled Error", "")
                        Return Nothing
                    Case Else
                        sSuspendCode = sSuspendCode + 1
                        GoTo Suspend
                End Select
            End Try

        End Function

    End Class


    ''' <summary>
    ''' Resolves shipping methods in two ways: a cached reference array scanned by ID or exact name,
    ''' and a separately cached map keyed by upper-cased name.
    ''' </summary>
    Public Class NetsuiteShippingMethod
        Inherits NetsuiteTable

        ''' <summary>
        ''' Upper-cased, trimmed shipping method name mapped to internal ID. It is filled by
        ''' GetShippingMethodList from the estimate record's shipmethod field.
        ''' </summary>
        Protected nvcShippingMethods As System.Collections.Specialized.NameValueCollection
        ''' <summary>
        ''' Raw shipmethod references from the salesOrder record. Whichever of getShipMethodItem or
        ''' getItems runs first fills it, and both then reuse it.
        ''' </summary>
        Protected refShippingMethods() As BaseRef

        ''' <summary>
        ''' Finds one shipping method reference by internal ID, or by name when no ID is given.
        ''' Returns Nothing when there is no match or a failure occurs.
        ''' </summary>
        Public Function getShipMethodItem(ByVal oParams As GENetsuiteParams, Optional ByVal sInternalID As String = "", Optional ByVal sShippingMethodName As String = "") As RecordRef

            Dim sSuspendCode As Integer = 0
Suspend:
            Try

                Dim recType As RecordType = RecordType.salesOrder

                ' The request runs only while the array is unset. On a failed status it logs the
                ' details and returns without caching anything, so the next call asks again.
                If IsNothing(refShippingMethods) Then

                    Dim selValFieldDesc As New GetSelectValueFieldDescription
                    selValFieldDesc.field = "shipmethod"
                    selValFieldDesc.recordType = recType
                    selValFieldDesc.recordTypeSpecified = True

                    _NetSuiteConnection.searchPreferences = New SearchPreferences
                    _NetSuiteConnection.searchPreferences.bodyFieldsOnly = False

                    Dim selValRes As GetSelectValueResult = _NetSuiteConnection.RunGetSelectValue(selValFieldDesc, 0)

                    If selValRes.status.isSuccess Then
                        refShippingMethods = selValRes.baseRefList
                    Else
                        For Each st As StatusDetail In selValRes.status.statusDetail
                            _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MinorError, st.message, "")
                        Next
                        Return Nothing
                    End If
                End If

                ' If a successful response carried no reference list, this loop throws on Nothing
                ' and the call goes through the retry path.
                For Each baseRef In refShippingMethods
                    Dim sMatch As String
                    Dim refID As RecordRef = baseRef
                    ' Only the ID is compared when one is given; the name argument is then
                    ' ignored. The ID is not trimmed here, unlike in getPaymentItem.
                    If sInternalID.Length > 0 Then
                        sMatch = refID.internalId
                        If sMatch = sInternalID Then
                            getShipMethodItem = refID
                            Exit Function
                        End If
                    Else
                        ' The name comparison is exact, case-sensitive and untrimmed, unlike
                        ' getShippingMethodID. For example, "ground" would not match a method
                        ' named "Ground".
                        sMatch = refID.name
                        If sMatch = sShippingMethodName Then
                            getShipMethodItem = refID
                            Exit Function
                        End If
                    End If
                Next

                ' Reached when no reference matched the ID or name, including the case of an empty
                ' list.
                Return Nothing


            Catch ex As Exception
                Select Case True
                    Case sSuspendCode > 2 Or clNSErrorHandler.HandleNetsuiteError(ex.Message) = clsNSErrorHandler.NetsuiteErrorHandling.Fail
                        _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Unhandled Error", "")
                        getShipMethodItem = Nothing
                    Case Else
                        sSuspendCode = sSuspendCode + 1
                        GoTo Suspend
                End Select
            End Try

        End Function

        ''' <summary>
        ''' Returns the cached shipping method references as a list, fetching them from the
        ''' salesOrder shipmethod field on first use.
        ''' </summary>
        Public Function getItems(ByVal sCriteria() As String, Optional ByVal bBodyFieldsOnly As Boolean = True) As List(Of BaseRef)

            Dim sSuspendCode As Integer = 0

Suspend:

            Try

                Dim recType As RecordType = RecordType.salesOrder

                If IsNothing(refShippingMethods) Then

                    Dim selValFieldDesc As New GetSelectValueFieldDescription
                    selValFieldDesc.field = "shipmethod"
                    selValFieldDesc.recordType = recType
                    selValFieldDesc.recordTypeSpecified = True

                    _NetSuiteConnection.searchPreferences = New SearchPreferences
                    _NetSuiteConnection.searchPreferences.bodyFieldsOnly = False

                    Dim selValRes As GetSelectValueResult = _NetSuiteConnection.RunGetSelectValue(selValFieldDesc, 0)

                    ' A failed status is neither cached nor logged here, and the check below then
                    ' returns Nothing.
                    If selValRes.status.isSuccess Then
                        refShippingMethods = selValRes.baseRefList
                    End If

                End If

                ' A reference list that is already cached is returned with no request at all.
                If Not IsNothing(refShippingMethods) Then
                    getItems = refShippingMethods.ToList
                Else
                    getItems = Nothing
                End If

            Catch ex As Exception
                Select Case True
                    Case sSuspendCode > 2 Or clNSErrorHandler.HandleNetsuiteError(ex.Message) = clsNSErrorHandler.NetsuiteErrorHandling.Fail
                        _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Unhandled Error", "")
                        getItems = Nothing
                        Exit Function
                    Case Else
                        sSuspendCode = sSuspendCode + 1
                        GoTo Suspend
                End Select
            End Try

        End Function

        ''' <summary>
        ''' Returns the name-to-ID shipping map, loading it on first call. Unlike GetPaymentMethods,
        ''' exceptions here go through the retry handling.
        ''' </summary>
        Public Function GetShippingMethods() As System.Collections.Specialized.NameValueCollection

            Dim sSuspendCode As Integer = 0
Suspend:

            Try

                ' A failed load leaves the field Nothing, so the next call tries to load it again.
                If IsNothing(nvcShippingMethods) Then
                    If GetShippingMethodList() = False Then
                        Return Nothing
                    End If
                End If

                Return nvcShippingMethods

            Catch ex As Exception
                Select Case True
                    Case sSuspendCode > 2 Or clNSErrorHandler.HandleNetsuiteError(ex.Message) = clsNSErrorHandler.NetsuiteErrorHandling.Fail
                        _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Unhandled Error", "")
                        GetShippingMethods = Nothing

                    Case Else
                        sSuspendCode = sSuspendCode + 1
                        GoTo Suspend
                End Select
            End Try

        End Function

        ''' <summary>
        ''' Resolves a shipping method name to its internal ID, matching on the trimmed, upper-cased
        ''' name.
        ''' </summary>
        Public Function getShippingMethodID(ByVal sShippingMethodName As String) As String

            Dim sSuspendCode As Integer = 0
Suspend:
            Try

                If IsNothing(nvcShippingMethods) Then
                    If GetShippingMethodList() = False Then
                        Return Nothing
                    End If
                End If

                If IsNothing(nvcShippingMethods) Then Return Nothing

                ' For example, " ground " is looked up as "GROUND". A missing key returns Nothing,
                ' and a name shared by several methods returns their IDs joined by a comma.
                Return nvcShippingMethods(sShippingMethodName.ToUpper.Trim)


            Catch ex As Exception
                Select Case True
                    Case sSuspendCode > 2 Or clNSErrorHandler.HandleNetsuiteError(ex.Message) = clsNSErrorHandler.NetsuiteErrorHandling.Fail
                        _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Unhandled Error", "")
                        getShippingMethodID = Nothing

                    Case Else
                        sSuspendCode = sSuspendCode + 1
                        GoTo Suspend
                End Select
            End Try

        End Function

        ''' <summary>
        ''' Fills nvcShippingMethods from the shipmethod field and returns True only when at least
        ''' one reference came back.
        ''' </summary>
        Protected Function GetShippingMethodList() As Boolean

            ' This map is read from the estimate record's shipmethod field, while the array field
            ' is read from the salesOrder record, so the two caches come from separate requests.
            Dim recType As RecordType = RecordType.estimate
            Dim sSuspendCode As Integer = 0

Suspend:

            Try

                Dim selValFieldDesc As New GetSelectValueFieldDescription

                selValFieldDesc.field = "shipmethod"
                selValFieldDesc.recordType = recType
                selValFieldDesc.recordTypeSpecified = True

                _NetSuiteConnection.searchPreferences = New SearchPreferences
                _NetSuiteConnection.searchPreferences.bodyFieldsOnly = False

                Dim selValRes As GetSelectValueResult = _NetSuiteConnection.RunGetSelectValue(selValFieldDesc, 0)

                If selValRes.status.isSuccess = True Then

                    ' A successful response with no references returns False and leaves the map
                    ' unset.
                    If Not IsNothing(selValRes.baseRefList) AndAlso selValRes.baseRefList.Count > 0 Then
                        If IsNothing(nvcShippingMethods) Then nvcShippingMethods = New System.Collections.Specialized.NameValueCollection
                        For Each baseRef In selValRes.baseRefList
                            Dim refID As RecordRef = baseRef
                            ' Keys are normalised to trimmed upper case so that
                            ' getShippingMethodID can look names up without regard to case or
                            ' spacing.
                            nvcShippingMethods.Add(refID.name.ToUpper.Trim, refID.internalId)
                        Next
                        Return True
                    Else
                        Console.WriteLine("No search results returned")
                        Return False
                    End If

                Else

                    For Each st As StatusDetail In selValRes.status.statusDetail
                        _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MinorError, st.message, "")
                    Next
                    Return False

                End If


            Catch ex As Exception
                Select Case True
                    ' On the fourth failure, or when the handler reports Fail, the method returns
                    ' False, and GetShippingMethods and getShippingMethodID then return Nothing.
                    Case sSuspendCode > 2 Or clNSErrorHandler.HandleNetsuiteError(ex.Message) = clsNSErrorHandler.NetsuiteErrorHandling.Fail
                        _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Unhandled Error", "")
                        GetShippingMethodList = False
                        Exit Function
                    Case Else
                        sSuspendCode = sSuspendCode + 1
                        GoTo Suspend
                End Select

            End Try


        End Function

    End Class

End Namespace
