' Abstract base for record classes, giving them a shared error logger, read-only internal and
' external identifiers, and two retrieval methods that call through the _XeroConnection service.
' Each retrieval method loops and retries only when the call throws and the error handler does not
' answer Fail. It gives up once the retry counter passes two. A result that fails without throwing
' is logged once, and the method returns Nothing.
Imports RalleBex.Tables.GenericEntites
Namespace Tables.XeroTables
    Public MustInherit Class XeroTable
        ''' <summary>
        ''' Must be assigned before getItem or getInvoices is called, because both methods
        ''' dereference it inside their Try.
        ''' </summary>
        Public _XeroConnection As clsUSXeroService
        Public ReadOnly Property LogErrors As clsErrorLogging
            Get
                Return Common.DatabaseFunctions._LogErrors
            End Get
        End Property
        Private _externalid As String

        Private _internalid As String
        Public ReadOnly Property externalid As String
            Get
                Return _externalid
            End Get
        End Property
        Public ReadOnly Property internalid As String
            Get
                Return _internalid
            End Get
        End Property

        Public Overridable Function getItem(ByVal nsItem As com.netsuite.webservices.RecordRef)
            Dim retVal As Object = Nothing
            Dim loopProtection As Integer = 0

            ' Exceptions seen while loopProtection is 0, 1 and 2 each bump the counter, so a
            ' fourth throwing call, seen at 3, is logged and returns Nothing: at most four
            ' attempts in all. Or evaluates both operands, so the handler is consulted even on
            ' that last pass.
            While 1
                Try
                    retVal = _XeroConnection.getItems()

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

        End Function

        Public Overridable Function getInvoices() As List(Of GESale)
            Dim retVal As List(Of GESale) = Nothing
            Dim loopProtection As Integer = 0

            While 1
                Try
                    retVal = _XeroConnection.getInvoices()

                    ' A Nothing result is not retried: it is logged as a major error and Nothing
                    ' is returned at once.
                    If Not IsNothing(retVal) Then
                        Return retVal
                    Else
                        LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MajorError, "Can't get sales", "")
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

        End Function

    End Class


End Namespace
