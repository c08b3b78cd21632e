' Reads customers from a WooCommerce store through the WooCommerceNET v2 client and maps them into
' GECustomerEntity records. It also looks up a customer's store id by an "external_id" metadata
' value, and adds or updates a product category from a GEDepartment. Each public method builds a
' fresh WCObject from _WooCommerceService, so that field must be set before any call. Every remote
' call returns a Task that is polled in 100 ms waits with Application.DoEvents, so the caller
' blocks while the UI keeps pumping messages. Exceptions caught in each method are logged to the
' passed clsErrorLogging and turned into a 0, Nothing or False result.
Imports System.Collections.Generic
Imports System.Linq
Imports WooCommerceNET
Imports WooCommerceNET.WooCommerce.v2
Imports System.Threading.Tasks
Imports System.Reflection
Imports RalleBex.Tables.GenericEntites

Namespace Tables.WooCommerce
Public Class Customer
    Inherits GenericDBObject
    ''' <summary>
    ''' Connection settings for the store; every method wraps them in a new WCObject, so this must
    ''' be assigned first.
    ''' </summary>
    Public _WooCommerceService As RestAPI
    ''' <summary>
    ''' Replaced on every method call, so it only ever holds the client of the most recent call.
    ''' </summary>
    Protected wc As WCObject
    Public CustomeryEntry As WooCommerceNET.WooCommerce.v2.Customer

    ''' <summary>
    ''' Pages through the customers and returns the id of the first one whose "external_id" meta
    ''' matches, 0 when none is found, and 0 on any exception after logging it.
    ''' </summary>
    Public Function getInternalID(externalid As Integer, ByRef _LogErrors As clsErrorLogging) As Integer

        Try
            wc = New WCObject(_WooCommerceService)
            Dim parms As Dictionary(Of String, String) = New Dictionary(Of String, String)
            Dim iPage As Integer = 1
            Do
                ' Both keys are reassigned on each pass, so the same dictionary asks for page 1,
                ' 2, 3 and so on, at 100 customers a page.
                parms("per_page") = "100"
                parms("page") = iPage.ToString
                Dim result4 As Task(Of List(Of WooCommerceNET.WooCommerce.v2.Customer)) = wc.Customer.GetAll(parms)

                ' Polling instead of a single blocking Wait lets DoEvents run; a faulted task also
                ' ends this loop, and reading Result then throws into the Catch.
                While Not result4.IsCompleted
                    result4.Wait(100)
                    Application.DoEvents()
                End While
                ' An empty page means every customer has been checked, so the search falls through
                ' to return 0.
                If result4.Result.Count = 0 Then Exit Do

                For Each rEntry In result4.Result
                    For Each mEntry In rEntry.meta_data
                        ' The value is trimmed and compared as text, so a stored " 42 " matches
                        ' externalid 42; the first match in page order wins.
                        If mEntry.key = "external_id" AndAlso Not IsNothing(mEntry.value) AndAlso mEntry.value.ToString.Trim = externalid.ToString Then
                            Return rEntry.id.Value
                        End If
                    Next
                Next
                iPage += 1
            Loop

            Return 0

        Catch ex As Exception
            _LogErrors.AddGenericError(ex, Me.GetType.Name, MethodBase.GetCurrentMethod.Name,
                                       ErrorSeverity.MinorError, "Unhandled Error", "")
            Return 0

        End Try

    End Function

    Public Function getItems(ByRef _LogErrors As clsErrorLogging) As List(Of GECustomerEntity)
        Try

            wc = New WCObject(_WooCommerceService)
            Dim parms As Dictionary(Of String, String) = New Dictionary(Of String, String)
            Dim iPage As Integer = 1
            ' Only the page number is sent, so the page size is the store's default; paging stops
            ' at the first empty page.
            parms.Add("page", iPage.ToString)

            Dim bAllDone = False
            Dim returnv As New List(Of GECustomerEntity)
            Do Until bAllDone
                Dim result4 As Task(Of List(Of WooCommerceNET.WooCommerce.v2.Customer)) = wc.Customer.GetAll(parms)

                While Not result4.IsCompleted
                    result4.Wait(100)
                    Application.DoEvents()
                End While
                If result4.Result.Count > 0 Then

                    Dim custList As List(Of WooCommerceNET.WooCommerce.v2.Customer) = result4.Result

                    For Each customerEntry In custList
                        Dim newCustomer As New GECustomerEntity
                        newCustomer.internal_id = customerEntry.id.Value
                        newCustomer.first_name = customerEntry.first_name
                        newCustomer.last_name = customerEntry.last_name
                        newCustomer.billing_address = New GEAddress
                        With newCustomer.billing_address
                            ' The company is read from the billing block but stored on the
                            ' customer itself, not on the billing address.
                            newCustomer.company_name = customerEntry.billing.company
                            .address_line_1 = customerEntry.billing.address_1
                            .address_line_2 = customerEntry.billing.address_2
                            .state_name = customerEntry.billing.state
                            .country_name = customerEntry.billing.country
                            .post_code = customerEntry.billing.postcode

                        End With

                        newCustomer.billing_email = customerEntry.billing.email

                        ' Each customer gets exactly one shipping address, built from the store's
                        ' single shipping block.
                        newCustomer.shipping_addresses = New List(Of GEAddress)
                        Dim newShippingAddress As New GEAddress
                        With newShippingAddress
                            .attn_name = customerEntry.shipping.company
                            ' Company "X", first "Ann", last "Lee" gives "X Ann Lee". A blank
                            ' or missing first or last name is simply skipped.
                            If Trim(customerEntry.shipping.first_name & " " & customerEntry.shipping.last_name).Length > 0 Then
                                .attn_name &= " " & Trim(customerEntry.shipping.first_name & " " & customerEntry.shipping.last_name)
                            End If
                            .address_line_1 = customerEntry.shipping.address_1
                            .address_line_2 = customerEntry.shipping.address_2
                            .state_name = customerEntry.shipping.state
                            .country_name = customerEntry.shipping.country
                            .post_code = customerEntry.shipping.postcode


                        End With

                        newCustomer.shipping_addresses.Add(newShippingAddress)

                        ' If several "external_id" entries exist, the last one wins; a value CInt
                        ' cannot convert throws, and the method then returns Nothing instead of
                        ' the customers gathered so far.
                        For Each metaEntry In customerEntry.meta_data
                            Select Case metaEntry.key
                                Case "external_id"
                                    newCustomer.external_id = CInt(metaEntry.value)

                                Case Else


                            End Select
                        Next


                        returnv.Add(newCustomer)
                        Application.DoEvents()
                    Next
                    Application.DoEvents()
                    iPage += 1
                    ' The dictionary is emptied and refilled so the next request carries only the
                    ' next page number.
                    parms.Clear()
                    parms.Add("page", iPage.ToString)
                Else
                    bAllDone = True
                End If
            Loop

            Return returnv

        Catch ex As Exception
            _LogErrors.AddGenericError(ex, Me.GetType.Name, MethodBase.GetCurrentMethod.Name,
                                       ErrorSeverity.MinorError, "Unhandled Error", "")
            ' Callers must handle Nothing here, which differs from the empty list returned when
            ' the store has no customers.
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Maps a GEDepartment onto a WooCommerce product category, adding it when bNewRecord is True
    ''' and otherwise updating the category whose id comes from externalIdField.
    ''' </summary>
    Public Function SaveRecord(grDepartment As GEDepartment, bNewRecord As Boolean, ByRef _LogErrors As clsErrorLogging) As Boolean
        Try
            wc = New WCObject(_WooCommerceService)

            Dim ocategory As New ProductCategory
            ocategory.slug = grDepartment.slug
            ocategory.name = grDepartment.displayNameField
            ' CInt throws on a non-numeric internalIdField; the Catch logs it with the
            ' department's display name and returns False.
            ocategory.id = CInt(grDepartment.internalIdField)
            Dim updatedcategory As Task(Of ProductCategory)

            If bNewRecord Then
                updatedcategory = wc.Category.Add(ocategory, Nothing)
            Else
                ' The update targets the id from externalIdField, while the body sent carries
                ' internalIdField as its id.
                updatedcategory = wc.Category.Update(CInt(grDepartment.externalIdField), ocategory, Nothing)
            End If

            While Not updatedcategory.IsCompleted
                updatedcategory.Wait(100)
                Application.DoEvents()
            End While

            ' A faulted task yields False without being logged, because its exception is read here
            ' rather than rethrown into the Catch.
            If IsNothing(updatedcategory.Exception) Then
                Return True
            Else
                Return False

            End If

        Catch ex As Exception
            _LogErrors.AddGenericError(ex, Me.GetType.Name, MethodBase.GetCurrentMethod.Name,
                                ErrorSeverity.MinorError, "Unhandled Error (Department: " & grDepartment.displayNameField & ")", "")
            Return False

        End Try

    End Function

End Class
End Namespace
