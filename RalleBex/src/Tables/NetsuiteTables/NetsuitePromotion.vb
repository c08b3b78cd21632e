' Searches a NetSuite custom record type for promotions and turns each result into a
' PromoCustomRecord. A NetsuitePromotion instance holds the record type's internal id, and
' getPromotions puts that id into the search's recType before running it. Each returned
' CustomRecord's string, date and long custom fields are then copied onto the PromoCustomRecord
' properties whose names match the fields' scriptIds. Failures are logged and return Nothing, and
' exceptions are retried up to three times unless clNSErrorHandler reports Fail.
Imports System.Reflection
Imports RalleBex.com.netsuite.webservices
Imports RalleBex.Common

Namespace Tables.NetsuiteTables
Public Class NetsuitePromotion
    Inherits NetsuiteCustomRecord

    Private _id As String = "customrecord_promotions"
    ''' <summary>
    ''' Internal id of the custom record type to search; getPromotions copies it into esb.recType,
    ''' so it must be set before searching, and it stays 0 until then.
    ''' </summary>
    Private _custrecord_promo_internal_id As Integer

    Public Property id() As String
        Get
            Return _id
        End Get
        Set(ByVal Value As String)
            _id = Value
        End Set
    End Property

    ''' <summary>
    ''' Exposed as Integer? but stored as Integer, so the getter never returns Nothing.
    ''' </summary>
    Public Property custrecord_promo_internal_id() As Integer?
        Get
            Return _custrecord_promo_internal_id
        End Get
        Set(ByVal Value As Integer?)
            _custrecord_promo_internal_id = Value
        End Set
    End Property

    ''' <summary>
    ''' Searches with the given basic criteria against the record type in
    ''' custrecord_promo_internal_id and maps each hit to a PromoCustomRecord. It returns an empty
    ''' list when nothing matches and Nothing on a failed status or after the retries run out.
    ''' </summary>
    Public Function getPromotions(esb As CustomRecordSearchBasic, Optional bBodyFieldsOnly As Boolean = True) As List(Of PromoCustomRecord)

        Dim iRetryCount As Integer = 0
        DoItAgain:

        Try

            _NetSuiteConnection.searchPreferences = New SearchPreferences
            _NetSuiteConnection.searchPreferences.bodyFieldsOnly = bBodyFieldsOnly

            Dim apprRecordRef As New RecordRef
            apprRecordRef.internalId = _custrecord_promo_internal_id

            ' Overwrites any recType the caller has already set on esb.
            esb.recType = apprRecordRef

            System.Windows.Forms.Application.DoEvents()
            Dim _response As SearchResult = _NetSuiteConnection.RunSearch(esb)
            System.Windows.Forms.Application.DoEvents()

            _response.pageSize = 500
            _response.pageSizeSpecified = True

            If _response.status.isSuccess Then

                Dim objRecords() As Record = _response.recordList
                Dim objCustomRecords As List(Of PromoCustomRecord)

                If Not IsNothing(objRecords) AndAlso objRecords.Length > 0 Then

                    objCustomRecords = New List(Of PromoCustomRecord)
                    ' Each record is cast to CustomRecord as it is read; a record of another type
                    ' throws into the outer Catch, and the whole search is retried.
                    For Each objRecord As CustomRecord In objRecords

                        ' internalId and name are copied directly; every other value comes from
                        ' the custom field list below.
                        Dim objClass As New PromoCustomRecord With {.internalId = objRecord.internalId, .name = objRecord.name}

                        For Each objCustomField In objRecord.customFieldList
                            Try
                                ' Fields are matched by their runtime type name, and only string,
                                ' date and long fields are copied; fields of any other type are
                                ' skipped.
                                Select Case objCustomField.GetType.Name
                                    Case New StringCustomFieldRef().GetType.Name
                                        ' CallByName sets the property named by the scriptId; for
                                        ' example, a string field with scriptId
                                        ' custrecord_promo_desc fills custrecord_promo_desc. A
                                        ' scriptId with no matching property throws and is
                                        ' swallowed by the inner Catch, so only that one field is
                                        ' lost.
                                        CallByName(objClass, CType(objCustomField, StringCustomFieldRef).scriptId, CallType.Set, CType(objCustomField, StringCustomFieldRef).value)
                                    Case New DateCustomFieldRef().GetType.Name
                                        CallByName(objClass, CType(objCustomField, DateCustomFieldRef).scriptId, CallType.Set, CType(objCustomField, DateCustomFieldRef).value)
                                    Case New LongCustomFieldRef().GetType.Name
                                        CallByName(objClass, CType(objCustomField, LongCustomFieldRef).scriptId, CallType.Set, CType(objCustomField, LongCustomFieldRef).value)
                                End Select
                            Catch exp As Exception
                            End Try
                        Next

                        objCustomRecords.Add(objClass)
                    Next

                    Return objCustomRecords
                Else
                    Console.WriteLine("No search results returned")
                    Return New List(Of PromoCustomRecord)
                End If
            Else
                For Each detail As StatusDetail In _response.status.statusDetail
                    DatabaseFunctions._LogErrors.AddGenericError(Nothing, Me.GetType.Name, MethodBase.GetCurrentMethod.Name, ErrorSeverity.MinorError, detail.message, "")
                Next

                ' A failed status logs every detail and returns Nothing, unlike the empty list
                ' returned for no matches.
                Return Nothing
            End If

        Catch ex As Exception

            ' At most three retries, because the count is checked before it is incremented; the
            ' handler is still consulted on every exception because Or evaluates both sides.
            If iRetryCount > 2 Or clNSErrorHandler.HandleNetsuiteError(ex.Message) = clsNSErrorHandler.NetsuiteErrorHandling.Fail Then
                DatabaseFunctions._LogErrors.AddGenericError(ex, Me.GetType.Name, MethodBase.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Unhandled Error", "")
                Return Nothing
            Else
                iRetryCount += 1
                GoTo DoItAgain
            End If

        End Try

    End Function

End Class


#Region "Promotion Custom Record Class"
''' <summary>
''' Holds one promotion, with properties named after the custom fields' script ids so that
''' getPromotions can fill them through CallByName; a field whose script id has no property here is
''' never stored.
''' </summary>
Public Class PromoCustomRecord
    Inherits CustomRecord
    Private _name As String

    Private _custrecord_promo_desc As String
    ''' <summary>
    ''' The dates are nullable, so a promotion whose custom field list has no date field leaves them
    ''' as Nothing.
    ''' </summary>
    Private _custrecord_promo_start_date As Nullable(Of Date)
    Private _custrecord_promo_end_date As Nullable(Of Date)
    Private _custrecord_promo_thumbnail As String
    Private _custrecord_promo_image As String
    ''' <summary>
    ''' Filled from a LongCustomFieldRef value, which CallByName converts when it sets this Integer?
    ''' property.
    ''' </summary>
    Private _custrecord_promo_module_id As Integer?
    Private _custrecord_promo_coupon_code As String
    Private _custrecord_promo_html As String

    Public Property custrecord_promo_desc() As String
        Get
            Return _custrecord_promo_desc
        End Get
        Set(ByVal Value As String)
            _custrecord_promo_desc = Value
        End Set
    End Property

    Public Property custrecord_promo_start_date() As Nullable(Of Date)
        Get
            Return _custrecord_promo_start_date
        End Get
        Set(ByVal Value As Nullable(Of Date))
            _custrecord_promo_start_date = Value
        End Set
    End Property

    Public Property custrecord_promo_end_date() As Nullable(Of Date)
        Get
            Return _custrecord_promo_end_date
        End Get
        Set(ByVal Value As Nullable(Of Date))
            _custrecord_promo_end_date = Value
        End Set
    End Property

    Public Property custrecord_promo_thumbnail() As String
        Get
            Return _custrecord_promo_thumbnail
        End Get
        Set(ByVal Value As String)
            _custrecord_promo_thumbnail = Value
        End Set
    End Property

    Public Property custrecord_promo_image() As String
        Get
            Return _custrecord_promo_image
        End Get
        Set(ByVal Value As String)
            _custrecord_promo_image = Value
        End Set
    End Property

    Public Property custrecord_promo_module_id() As Integer?
        Get
            Return _custrecord_promo_module_id
        End Get
        Set(ByVal Value As Integer?)
            _custrecord_promo_module_id = Value
        End Set
    End Property

    Public Property custrecord_promo_coupon_code() As String
        Get
            Return _custrecord_promo_coupon_code
        End Get
        Set(ByVal Value As String)
            _custrecord_promo_coupon_code = Value
        End Set
    End Property

    Public Property custrecord_promo_html() As String
        Get
            Return _custrecord_promo_html
        End Get
        Set(ByVal Value As String)
            _custrecord_promo_html = Value
        End Set
    End Property

End Class
#End Region

End Namespace
