' Holds a contact record and converts it into the generic customer entity GECustomerEntity.
' ToGECustomer copies identity, name and email fields, then walks the Addresses list in order and
' turns each entry into a GEAddress through Addresses.ConvertToGEAddress. The first converted
' address becomes the billing address and every later one goes to a shipping list. Phone entries
' are carried on the contact but are not used by the conversion.
Imports RalleBex.Tables.GenericEntites

Namespace Tables.XeroTables
Partial Public Class Contact
    Inherits XeroTable
    Public Property ContactID As Nullable(Of Guid)
    Public Property ContactNumber As String
    Public Property AccountNumber As String
    Public Property ContactStatus As Object
    Public Property Name As String
    Public Property FirstName As String
    Public Property LastName As String
    Public Property EmailAddress As String
    Public Property SkypeUserName As String
    Public Property BankAccountDetails As String
    Public Property TaxNumber As String
    Public Property AccountsReceivableTaxType As String
    Public Property AccountsPayableTaxType As String
    Public Property Addresses As List(Of Addresses)
    Public Property Phones As List(Of Phones)
    Public Property IsSupplier As Nullable(Of Boolean)
    Public Property IsCustomer As Nullable(Of Boolean)
    Public Property DefaultCurrency As String
    Public Property UpdatedDateUTC As Nullable(Of Date)
    Public Property ContactPersons As Object
    Public Property XeroNetworkKey As Object
    Public Property SalesDefaultAccountCode As String
    Public Property PurchasesDefaultAccountCode As String
    Public Property SalesTrackingCategories As Object
    Public Property PurchasesTrackingCategories As Object
    Public Property TrackingCategoryName As String
    Public Property TrackingOptionName As String
    Public Property PaymentTerms As Object
    Public Property ContactGroups As Object
    Public Property Website As String
    Public Property BrandingTheme As Object
    Public Property BatchPayments As Object
    Public Property Discount As Nullable(Of Decimal)
    Public Property Balances As Object
    Public Property HasAttachments As Nullable(Of Boolean)


    ''' <summary>
    ''' Builds a new GECustomerEntity on every call and leaves this contact unchanged.
    ''' </summary>
    Public Function ToGECustomer() As GECustomerEntity
        Try
            Dim instancia As New GECustomerEntity()
            With instancia
                ' When ContactID has no value, Nullable.ToString returns an empty string rather
                ' than throwing.
                .internal_id = Me.ContactID.ToString
                .entity_number = Me.AccountNumber
                .first_name = Me.FirstName
                .last_name = Me.LastName
                .company_name = Me.Name
                .external_id = Me.externalid
                .customer_email = Me.EmailAddress
                If Not IsNothing(Me.Addresses) Then
                    For Each _address In Me.Addresses
                        ' Only list order decides the role; AddressType is ignored. With three
                        ' addresses, the first becomes billing and the other two become shipping.
                        ' If a conversion returns Nothing, billing stays empty and the next
                        ' address is tried as billing again.
                        If IsNothing(.billing_address) Then
                            .billing_address = _address.ConvertToGEAddress
                        Else
                            ' The shipping list is created on first use, so it stays Nothing when
                            ' the contact has zero or one address.
                            If IsNothing(.shipping_addresses) Then
                                .shipping_addresses = New List(Of GEAddress)
                            End If
                            .shipping_addresses.Add(_address.ConvertToGEAddress)
                        End If
                    Next
                End If

            End With
            Return instancia
        Catch ex As Exception
            ' Any exception during mapping discards the fields already copied and returns an empty
            ' entity, so callers never receive Nothing here.
            Return New GECustomerEntity
        End Try
    End Function

End Class

Public Class Addresses
    Public Property AddressType As String
    Public Property AddressLine1 As String
    Public Property AddressLine2 As String
    Public Property AddressLine3 As String
    Public Property AddressLine4 As String
    Public Property City As String
    Public Property Region As String
    Public Property PostalCode As String
    Public Property Country As String
    Public Property AttentionTo As String


    ''' <summary>
    ''' Copies only the fields that are not Nothing, so missing parts keep whatever defaults
    ''' GEAddress gives them; AddressType is not copied.
    ''' </summary>
    Public Function ConvertToGEAddress() As GEAddress
        Try
            Dim ADD As New GEAddress

            If Not IsNothing(Me.AddressLine1) Then
                ADD.address_line_1 = Me.AddressLine1
            End If
            If Not IsNothing(Me.AddressLine2) Then
                ADD.address_line_2 = Me.AddressLine2
            End If
            If Not IsNothing(Me.AddressLine3) Then
                ADD.address_line_3 = Me.AddressLine3
            End If
            If Not IsNothing(Me.AddressLine4) Then
                ADD.address_line_4 = Me.AddressLine4
            End If
            If Not IsNothing(Me.City) Then
                ADD.city_name = Me.City
            End If
            If Not IsNothing(Me.PostalCode) Then
                ADD.post_code = Me.PostalCode
            End If
            If Not IsNothing(Me.AttentionTo) Then
                ADD.attn_name = Me.AttentionTo
            End If
            ' Region maps to state_name and AttentionTo maps to attn_name; the target names differ
            ' from the source names.
            If Not IsNothing(Me.Region) Then
                ADD.state_name = Me.Region
            End If
            If Not IsNothing(Me.Country) Then
                ADD.country_name = Me.Country
            End If
            Return ADD
        Catch ex As Exception
            ' On failure this returns Nothing instead of a partial address, which ToGECustomer
            ' then treats as a missing billing address.
            Return Nothing
        End Try
    End Function
End Class

''' <summary>
''' Phone data stays on the contact only; no mapping method reads it.
''' </summary>
Public Class Phones
    Public Property PhoneType As String
    Public Property PhoneNumber As String
    Public Property PhoneAreaCode As String
    Public Property PhoneCountryCode As String
End Class
End Namespace
