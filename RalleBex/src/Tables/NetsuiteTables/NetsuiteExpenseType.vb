' Loads every active expense category from NetSuite in one search and returns them as
' ExpenseCategory objects, or Nothing when there are none or the search fails. Each path inside
' the Try returns, so the loop repeats only after an exception, for at most four attempts.
Imports System.Collections.Generic
Imports System.Linq
Imports RalleBex.com.netsuite.webservices

Namespace Tables.NetsuiteTables
    Public Class NetsuiteExpenseType
        Inherits NetsuiteTable

        Public Function getItems(ByVal sCriteria As String(), Optional bBodyFieldsOnly As Boolean = True) As List(Of ExpenseCategory)

            Dim iRetry As Integer = 0
            Do
                Try

                    Dim rtny As New clsNetSuite


                    Dim rhb As New ExpenseCategorySearchBasic With {.isInactive = New SearchBooleanField With {.searchValue = False, .searchValueSpecified = True}}

                    Application.DoEvents()
                    Dim asl = _NetSuiteConnection.RunSearch(rhb)
                    asl.pageSize = 500
                    asl.pageSizeSpecified = True
                    Application.DoEvents()

                    If asl.status.isSuccess Then
                        Dim res = asl.recordList
                        If Not IsNothing(res) AndAlso res.Length > 0 Then
                            ' Every record is cast to ExpenseCategory. A record of another type
                            ' throws InvalidCastException, which goes to the retry handler below.
                            Return (From e As Record In res Select CType(e, ExpenseCategory)).ToList
                        End If
                        Console.WriteLine("No search results returned")
                        ' No matches gives Nothing, the same value as a failure, so callers cannot
                        ' tell the two apart from the result.
                        Return Nothing
                    End If
                    ' On a reported failure, each status detail message is logged separately
                    ' before returning Nothing.
                    For Each i In asl.status.statusDetail
                        Common.DatabaseFunctions._LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MinorError, i.message, "")
                    Next
                    Return Nothing
                Catch ex As Exception
                    If iRetry > 2 Or ModTransfer.clNSErrorHandler.HandleNetsuiteError(ex.Message) = clsNSErrorHandler.NetsuiteErrorHandling.Fail Then
                        Common.DatabaseFunctions._LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Unhandled Error", "")
                        Return Nothing
                    Else
                        iRetry = iRetry + 1
                    End If

                End Try
            Loop
        End Function

    End Class
End Namespace
