' Describes the sub-brand custom record type and searches its records, keeping the first non-empty
' result in memory for the life of the instance. The caller must set SubBrand_list_internal_id
' before searching, because getSubBrands writes it into the search's recType; the constructor
' fills only id. Empty results are not cached, so the next call searches again. Failures return
' Nothing, either after logging the reported errors or after four attempts.
Imports System.Collections.Generic
Imports System.Linq
Imports RalleBex.com.netsuite.webservices

Namespace Tables.NetsuiteTables
    Public Class NetsuiteSubBrand
        Inherits NetsuiteCustomRecord

        Public Sub New()
            _id = "customrecord_landera_sub_brands"
        End Sub

        Private _id As String
        Property id As Object
            Get
                Return _id
            End Get
            Set(ByVal value As Object)
                _id = value
            End Set
        End Property
        ''' <summary>
        ''' Nullable, so Nothing means no parent is set, which is distinct from 0.
        ''' </summary>
        Private _parent As Integer?
        Property parent As Integer?
            Get
                Return _parent
            End Get
            Set(ByVal value As Integer?)
                _parent = value
            End Set
        End Property

        Private _custrecord_item_sub_brand_manufacturer As Integer
        Property custrecord_item_sub_brand_manufacturer As Integer
            Get
                Return _custrecord_item_sub_brand_manufacturer
            End Get
            Set(ByVal value As Integer)
                _custrecord_item_sub_brand_manufacturer = value
            End Set
        End Property

        Private _SubBrand_list_internal_id As Integer
        Property SubBrand_list_internal_id As Integer
            Get
                Return _SubBrand_list_internal_id
            End Get
            Set(ByVal value As Integer)
                _SubBrand_list_internal_id = value
            End Set
        End Property

        ''' <summary>
        ''' Nothing until the first successful search that returns records; Protected so derived
        ''' classes can read or reset it.
        ''' </summary>
        Protected CacheCustomRecords As List(Of CustomRecord)
        Public Overridable Function getSubBrands(ByVal esb As CustomRecordSearchBasic, Optional bBodyFieldsOnly As Boolean = True) As List(Of CustomRecord)
            Dim iRetry As Integer = 0
            Do
                Try
                    ' Once the cache is filled, it is returned without a search, and the esb and
                    ' bBodyFieldsOnly passed to later calls are ignored.
                    If Not IsNothing(CacheCustomRecords) Then
                        Return CacheCustomRecords
                    End If
                    _NetSuiteConnection.searchPreferences = New SearchPreferences
                    _NetSuiteConnection.searchPreferences.bodyFieldsOnly = bBodyFieldsOnly
                    Dim rf As New RecordRef
                    ' If the list id is never set, the Integer stays 0 and the RecordRef gets the
                    ' string "0".
                    rf.internalId = _SubBrand_list_internal_id
                    ' recType is written onto the caller's esb object, so that object carries this
                    ' record type after the call.
                    esb.recType = rf

                    Application.DoEvents()
                    Dim asl = _NetSuiteConnection.RunSearch(esb)
                    asl.pageSize = 500
                    asl.pageSizeSpecified = True
                    Application.DoEvents()
                    If asl.status.isSuccess Then
                        Dim res = asl.recordList
                        If Not IsNothing(res) AndAlso res.Length > 0 Then

                            ' Every record is cast to CustomRecord; a record of another type
                            ' throws, and the exception goes to the retry handler.
                            Dim xl = (From e As Record In res Select CType(e, CustomRecord)).ToList
                            CacheCustomRecords = xl
                            Return xl
                        End If

                        Console.WriteLine("No search results returned")
                        ' An empty list rather than Nothing signals success with no matches, and
                        ' it is not cached.
                        Return New List(Of CustomRecord)
                    End If
                    For Each i In asl.status.statusDetail
                        Common.DatabaseFunctions._LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MinorError, i.message, "")
                    Next
                    Return Nothing
                Catch ex As Exception
                    ' As in the other tables, exceptions with iRetry at 0, 1 and 2 retry and the
                    ' fourth fails. A cached list found on a retry is returned before any new
                    ' search.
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
