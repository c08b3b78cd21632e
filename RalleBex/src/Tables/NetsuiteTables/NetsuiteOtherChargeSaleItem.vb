' Finds active items of NetSuite type otherCharge and returns those that come back as
' OtherChargeSaleItem objects. The search runs once, with no paging. An exception restarts it for
' up to four attempts, after which the method logs and returns Nothing.
Imports System.Collections.Generic
Imports RalleBex.com.netsuite.webservices
Namespace Tables.NetsuiteTables
    Public Class NetsuiteOtherChargeSaleItem
        Inherits NetsuiteTable

        Public Function getItems(ByVal sCriteria As String(), Optional bBodyFieldsOnly As Boolean = True) As List(Of OtherChargeSaleItem)

            Dim iRetry As Integer = 0
            Do
                Try

                    Dim rtny As New clsNetSuite


                    ' Two filters combine: item type anyOf the single value otherCharge, and
                    ' isInactive equal to False. The Specified flags must be True or XML
                    ' serialization leaves those values out of the request.
                    Dim rhb As New ItemSearchBasic
                    With rhb
                        Dim mecp As New SearchEnumMultiSelectField
                        mecp.searchValue = New String() {"otherCharge"}
                        mecp.operator = SearchEnumMultiSelectFieldOperator.anyOf
                        mecp.operatorSpecified = True
                        .type = mecp
                        .isInactive = New SearchBooleanField()
                        .isInactive.searchValue = False
                        .isInactive.searchValueSpecified = True
                    End With
                    Application.DoEvents()
                    Dim asl = _NetSuiteConnection.RunSearch(rhb)
                    asl.pageSize = 500
                    asl.pageSizeSpecified = True
                    Application.DoEvents()


                    If asl.status.isSuccess Then
                        Dim res = asl.recordList
                        If Not IsNothing(res) AndAlso res.Length > 0 Then

                            Dim returnedItems As New List(Of OtherChargeSaleItem)

                            For Each r In res
                                ' Records are kept by exact runtime type name, so any record
                                ' returned as a different class, including a subclass, is skipped
                                ' rather than cast.
                                If r.GetType.Name = "OtherChargeSaleItem" Then
                                    returnedItems.Add(CType(r, OtherChargeSaleItem))
                                End If

                            Next
                            ' Can be an empty list when records came back but none had the
                            ' matching type name.
                            Return returnedItems
                        End If
                        Console.WriteLine("No search results returned")
                        ' Nothing here means no records at all, whereas an empty list above means
                        ' records came back but none matched the type.
                        Return Nothing
                    End If
                    ' Each status detail message from a reported failure is logged on its own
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
