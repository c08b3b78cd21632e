Imports RalleBex.Common
Imports RalleBex.com.netsuite.webservices

Namespace Tables.NetsuiteTables
    ''' <summary>
    ''' Base for the NetSuite tables. It holds the connection and the shared error log, and wraps
    ''' each fetch in a bounded retry.
    ''' </summary>
    Public MustInherit Class NetsuiteTable
        Public _NetSuiteConnection As clsUSNetsuiteService
        Protected clNSErrorHandler As New clsNSErrorHandler

        Public ReadOnly Property LogErrors As clsErrorLogging
            Get
                ' Every table logs to the one logger held by DatabaseFunctions.
                Return DatabaseFunctions._LogErrors
            End Get
        End Property

        ''' <summary>
        ''' Reads one record by its reference. A failed status is logged and answered with Nothing;
        ''' an exception is retried up to three times unless the error handler says to fail.
        ''' </summary>
        Public Overridable Function getItem(ByVal nsItem As RecordRef) As Object
            Dim loopProtection As Integer = 0

            While True
                Try
                    Dim retVal As ReadResponse = _NetSuiteConnection.RunGet(nsItem)
                    If retVal.status.isSuccess Then
                        Return retVal.record
                    Else
                        LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Can't get item " & retVal.status.statusDetail(0).message, "")
                    End If
                    Return Nothing
                Catch ex As Exception
                    If loopProtection > 2 Or clNSErrorHandler.HandleNetsuiteError(ex.Message) = clsNSErrorHandler.NetsuiteErrorHandling.Fail Then
                        LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Unhandled Error", "")
                        Return Nothing
                    Else
                        loopProtection += 1
                    End If
                End Try
            End While
            Return Nothing
        End Function

        ''' <summary>
        ''' Runs a saved item search and returns its rows, reading at most iMaxPages pages.
        ''' </summary>
        Public Function getItemsFromSavedSearch(ByVal nsSearch As ItemSearchAdvanced, Optional ByVal iMaxPages As Integer = 100) As SearchRow()
            Return GetSavedSearchRows(nsSearch, iMaxPages)
        End Function

        ''' <summary>
        ''' Runs a saved transaction search and returns its rows, reading at most iMaxPages pages.
        ''' </summary>
        Public Function getTransactionsFromSavedSearch(ByVal nsSearch As TransactionSearchAdvanced, Optional ByVal iMaxPages As Integer = 100) As SearchRow()
            Return GetSavedSearchRows(nsSearch, iMaxPages)
        End Function

        ''' <summary>
        ''' Runs a saved customer search and returns its rows, reading at most iMaxPages pages.
        ''' </summary>
        Public Function getCustomersFromSavedSearch(ByVal nsSearch As CustomerSearchAdvanced, Optional ByVal iMaxPages As Integer = 100) As SearchRow()
            Return GetSavedSearchRows(nsSearch, iMaxPages)
        End Function

        ''' <summary>
        ''' Nothing when the search fails; no rows give an empty array.
        ''' </summary>
        Protected Function GetSavedSearchRows(ByVal nsSearch As SearchRecord, ByVal iMaxPages As Integer) As SearchRow()
            Dim iRetry As Integer = 0
            While True
                Try
                    _NetSuiteConnection.searchPreferences = New SearchPreferences With {.bodyFieldsOnly = False}
                    Application.DoEvents()
                    Dim response As SearchResult = _NetSuiteConnection.RunSearch(nsSearch)
                    If Not response.status.isSuccess Then
                        For Each status As StatusDetail In response.status.statusDetail
                            LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, status.message, "")
                        Next
                        Return Nothing
                    End If

                    Dim lRows As New List(Of SearchRow)
                    Dim iPage As Integer = 1
                    Do
                        If Not IsNothing(response.searchRowList) Then lRows.AddRange(response.searchRowList)
                        If iPage >= response.totalPages Or iPage >= iMaxPages Then Exit Do
                        iPage += 1
                        Application.DoEvents()
                        response = _NetSuiteConnection.RunSearchMoreWithId(response.searchId, iPage)
                        If Not response.status.isSuccess Then Exit Do
                    Loop
                    Return lRows.ToArray
                Catch ex As Exception
                    If iRetry > 2 Or clNSErrorHandler.HandleNetsuiteError(ex.Message) = clsNSErrorHandler.NetsuiteErrorHandling.Fail Then
                        LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Unhandled Error", "")
                        Return Nothing
                    End If
                    iRetry += 1
                End Try
            End While
            Return Nothing
        End Function
    End Class

    ''' <summary>
    ''' The price levels of the account.
    ''' </summary>
    Public Class NetsuitePricingLevel
        Inherits NetsuiteTable

        ''' <summary>
        ''' Reads the price levels; the criterion "isInactive eq False" keeps only active ones.
        ''' Nothing when the search fails or finds none.
        ''' </summary>
        Public Function getItems(ByVal sCriteria() As String, Optional ByVal bBodyFieldsOnly As Boolean = True) As List(Of PriceLevel)
            Dim iRetry As Integer = 0
            While True
                Try
                    Dim searchBasic As New PriceLevelSearchBasic()
                    If Not IsNothing(sCriteria) AndAlso sCriteria.Any(Function(s) s.Replace(" ", "").ToLower = "isinactiveeqfalse") Then
                        searchBasic.isInactive = New SearchBooleanField With {.searchValue = False, .searchValueSpecified = True}
                    End If
                    _NetSuiteConnection.searchPreferences = New SearchPreferences With {.bodyFieldsOnly = bBodyFieldsOnly}
                    Application.DoEvents()
                    Dim response As SearchResult = _NetSuiteConnection.RunSearch(searchBasic)
                    If Not response.status.isSuccess Then
                        For Each status As StatusDetail In response.status.statusDetail
                            LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, status.message, "")
                        Next
                        Return Nothing
                    End If
                    If IsNothing(response.recordList) OrElse response.recordList.Length = 0 Then Return Nothing
                    Return response.recordList.Select(Function(e As Record) DirectCast(e, PriceLevel)).ToList()
                Catch ex As Exception
                    If iRetry > 2 Or clNSErrorHandler.HandleNetsuiteError(ex.Message) = clsNSErrorHandler.NetsuiteErrorHandling.Fail Then
                        LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Unhandled Error", "")
                        Return Nothing
                    End If
                    iRetry += 1
                End Try
            End While
            Return Nothing
        End Function
    End Class
End Namespace
