' Moves customer records between a WooCommerce store, reached through the WooCommerceNET REST
' client, and the GECustomerEntity model. It can page through all customers to build entities,
' find a customer id by its external_id meta value, add or update a customer, and set a user's
' role through the WordPress users endpoint. Each method builds a fresh client from the shared
' _WooCommerceService, so that field must be set before any call. Each method then blocks on the
' returned task by polling with Application.DoEvents, which keeps a Windows Forms message loop
' running. Failures are logged to the caller's clsErrorLogging and turned into a plain return
' value of 0, Nothing or False.
Imports System.Windows.Forms
Imports PrisaVel
Imports RalleBex
Imports RalleBex.Tables
Imports RalleBex.Tables.GenericEntites
Imports WooCommerceNET
Imports WooCommerceNET.WooCommerce
Namespace WooCommerce
    ''' <summary>
    ''' Credit hold is stored in WooCommerce as the role "on_hold_customer", and a normal customer
    ''' has the role "customer". getItems reads the role this way, and SaveRecord and UpdateUserRole
    ''' write it the same way.
    ''' </summary>
    Public Class Customer : Inherits GenericDBObject
        ''' <summary>
        ''' Connection settings shared by every method here. Each call wraps them in a new client,
        ''' so changing this field affects the next call.
        ''' </summary>
        Public _WooCommerceService As RestAPI
        ''' <summary>
        ''' Rebuilt at the start of each method. Its value from an earlier call is never reused.
        ''' </summary>
        Protected wc As v3.WCObject
        Public CustomeryEntry As v3.Customer
        ''' <summary>
        ''' Scans the whole customer list one page at a time, so the cost grows with the store size.
        ''' For example, externalid 42 matches a meta value of " 42 " because the value is trimmed,
        ''' but it does not match "042".
        ''' </summary>
        Public Function getInternalID(ByVal externalid As Integer, ByRef _LogErrors As RalleBex.clsErrorLogging) As Integer

            Try

                ' The client is built inside the Try, so a bad connection object is logged and
                ' gives 0 instead of throwing.
                wc = New v3.WCObject(_WooCommerceService)

                Dim QueryParameters As New Dictionary(Of String, String)
                Dim iPage As Integer = 1
                Dim bDone As Boolean = False
                While Not bDone
                    QueryParameters.Clear()
                    QueryParameters.Add("per_page", "100")
                    QueryParameters.Add("page", iPage.ToString)
                    ' The dictionary is cleared and refilled each pass so only the page number
                    ' changes between requests.
                    Dim ItemTask = wc.Customer.GetAll(QueryParameters)

                    ' Wait(100) returns after at most 100 ms. The loop then pumps window messages,
                    ' so the UI stays responsive while the request runs.
                    While Not ItemTask.IsCompleted
                        ItemTask.Wait(100)
                        Application.DoEvents()
                    End While

                    ' Returns the id of the first customer whose external_id meta matches. It
                    ' returns 0 when none is found or when any error occurs.
                    If ItemTask.Result.Count = 0 Then
                        bDone = True
                    Else
                        For Each Item In ItemTask.Result
                            For Each meta In Item.meta_data
                                Dim thiskey = meta.key
                                ' IsNothing is checked before ToString so a missing meta value is
                                ' skipped rather than raising an error.
                                If thiskey = "external_id" AndAlso Not IsNothing(meta.value) AndAlso meta.value.ToString.Trim = externalid.ToString Then
                                    Return Item.id.Value
                                End If
                            Next
                        Next
                        iPage += 1
                    End If
                End While
                Return 0

            Catch ex As Exception
                ' Reading Result on a faulted task throws, so a request failure also ends here and
                ' gives 0. Callers cannot tell a failure from a customer that was not found.
                _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Unhandled Error", "")
                Return 0
            End Try
        End Function
        ''' <summary>
        ''' Returns an empty list when the store has no matching customers. It returns Nothing only
        ''' after an exception has been logged.
        ''' </summary>
        Public Function getItems(ByVal BaseSearchString As Dictionary(Of String, String), ByRef _LogErrors As RalleBex.clsErrorLogging, ByVal oParams As GECustomerParams) As List(Of GECustomerEntity)
            Try

                wc = New v3.WCObject(_WooCommerceService)
                Dim QueryParameters As New Dictionary(Of String, String)
                If IsNothing(BaseSearchString) Then BaseSearchString = New Dictionary(Of String, String)
                ' The caller's filters are copied so that adding paging keys never changes the
                ' dictionary that was passed in. If the caller already supplies "page" or
                ' "per_page", the Add below throws, and the method logs it and returns Nothing.
                QueryParameters = GetBaseSearchString(BaseSearchString)

                Dim iPage As Integer = 1
                QueryParameters.Add("page", iPage.ToString)
                QueryParameters.Add("per_page", 100)

                Dim oReturn As New List(Of GECustomerEntity)
                Dim bDone As Boolean = False
                While Not bDone

                    Dim PageTask = wc.Customer.GetAll(QueryParameters)

                    While Not PageTask.IsCompleted
                        PageTask.Wait(100)
                        Application.DoEvents()
                    End While
                    ' An empty page is the only thing that ends the loop.
                    Dim results As Integer = PageTask.Result.Count
                    If results > 0 Then

                        Dim AllItems = PageTask.Result
                        For Each Item In AllItems
                            Dim NewTransferItem As New GECustomerEntity

                            NewTransferItem.internal_id = Item.id.Value
                            NewTransferItem.first_name = Item.first_name
                            NewTransferItem.last_name = Item.last_name
                            NewTransferItem.company_name = Item.billing.company
                            ' Starts as False and becomes True further down when the billing
                            ' company is missing or blank.
                            NewTransferItem.is_individual = False
                            NewTransferItem.phone1 = Item.billing.phone
                            'woocommerce billing address is really more like an attention address
                            NewTransferItem.billing_address = New GEAddress With {.address_line_1 = Item.billing.address_1, .address_line_2 = Item.billing.address_2, .state_name = Item.billing.state, .city_name = Item.billing.city, .country_name = Item.billing.country, .post_code = Item.billing.postcode}
                            NewTransferItem.billing_email = Item.billing.email
                            With NewTransferItem
                                'manage the internal account if required
                                If Not IsNothing(oParams.Header) Then
                                    If oParams.Header.Trim.Length > 0 Then
                                        ' Builds an entity number that is eight characters long in
                                        ' total. For example, with header "AB" and internal_id
                                        ' 123, Right("0000000123", 6) gives "000123", so the
                                        ' result is "AB000123". A header of exactly eight
                                        ' characters keeps no digits.
                                        .entity_number = oParams.Header.Trim & Right("0000000" & .internal_id, 8 - Len(oParams.Header.Trim))
                                    End If
                                End If
                                ' For any other role, on_credit_hold keeps its default value.
                                If Item.role = "customer" Then
                                    .on_credit_hold = False
                                ElseIf Item.role = "on_hold_customer" Then
                                    .on_credit_hold = True
                                End If
                                If IsNothing(Item.billing.company) Then
                                    .is_individual = True
                                ElseIf Item.billing.company.Trim.Length = 0 Then
                                    .is_individual = True
                                End If

                                .shipping_addresses = New List(Of GEAddress)
                                Dim newaddress As New GEAddress
                                With newaddress
                                    .attn_name = Item.shipping.company
                                    ' attn_name is the shipping company followed by the trimmed
                                    ' full name when a first or last name is given.
                                    If Trim(Item.shipping.first_name & " " & Item.shipping.last_name).Length > 0 Then .attn_name &= " " & Trim(Item.shipping.first_name & " " & Item.shipping.last_name)

                                    'prisavel allows 3 lines of addresses but woocommerce has only two
                                    'if address 1 is nothing but address 2 is not
                                    'move address 2 to address1 shifting all up
                                    Dim aLines As New List(Of String)
                                    ' The first address line is the shipping company when it is
                                    ' non-blank. Otherwise it is the first and last name, but only
                                    ' when both names are present.
                                    If Not IsNothing(Item.shipping.company) Then
                                        If Item.shipping.company.Trim.Length > 0 Then
                                            aLines.Add(Item.shipping.company)
                                        ElseIf Not IsNothing(Item.shipping.first_name) And Not IsNothing(Item.shipping.last_name) Then
                                            ' The product of the two lengths is above zero only
                                            ' when both lengths are non-zero.
                                            If Item.shipping.first_name.Trim.Length * Item.shipping.last_name.Length > 0 Then
                                                aLines.Add(Item.shipping.first_name.Trim & " " & Item.shipping.last_name.Trim)
                                            End If
                                        End If
                                    Else
                                        If Not IsNothing(Item.shipping.first_name) And Not IsNothing(Item.shipping.last_name) Then
                                            If Item.shipping.first_name.Trim.Length * Item.shipping.last_name.Length > 0 Then
                                                aLines.Add(Item.shipping.first_name.Trim & " " & Item.shipping.last_name.Trim)
                                            End If
                                        End If
                                    End If
                                    ' For example, with a blank company, the name "Ann Lee",
                                    ' address_1 "1 Main St" and address_2 "Unit 4", the three
                                    ' lines become "Ann Lee", "1 Main St" and "Unit 4". A missing
                                    ' address_1 lets address_2 move up into its place.
                                    If Not IsNothing(Item.shipping.address_1) Then
                                        aLines.Add(Item.shipping.address_1)
                                    End If
                                    If Not IsNothing(Item.shipping.address_2) Then
                                        aLines.Add(Item.shipping.address_2)
                                    End If
                                    ' The count checks let fewer than three lines fill only the
                                    ' leading slots, and the rest stay unset.
                                    If aLines.Count > 0 Then .address_line_1 = aLines.Item(0)
                                    If aLines.Count > 1 Then .address_line_2 = aLines.Item(1)
                                    If aLines.Count > 2 Then .address_line_3 = aLines.Item(2)

                                    ' The null guards leave the GEAddress defaults in place when
                                    ' WooCommerce omits a field.
                                    If Not IsNothing(Item.shipping.state) Then
                                        .state_name = Item.shipping.state
                                    End If
                                    If Not IsNothing(Item.shipping.city) Then
                                        .city_name = Item.shipping.city
                                    End If
                                    If Not IsNothing(Item.shipping.country) Then
                                        .country_name = Item.shipping.country
                                    End If
                                    If Not IsNothing(Item.shipping.postcode) Then
                                        .post_code = Item.shipping.postcode
                                    End If

                                End With
                                .shipping_addresses.Add(newaddress)

                                'woo commerce does not allow additional information to be displayed

                                For Each meta In Item.meta_data
                                    If Not IsNothing(meta.value) Then
                                        Dim thiskey = meta.key
                                        ' A value of "0" or an empty string is treated as meaning
                                        ' there is no external link, so external_id stays unset.
                                        If thiskey = "external_id" Then
                                            If meta.value <> "0" And meta.value <> "" Then
                                                .external_id = meta.value
                                            End If
                                        ElseIf thiskey = "myob_c_code" Then
                                            ' This runs after the header-based numbering, so a
                                            ' myob_c_code meta value replaces the generated
                                            ' entity_number.
                                            .entity_number = meta.value.ToString.Trim
                                        End If
                                    End If
                                Next

                            End With
                            oReturn.Add(NewTransferItem)
                            Application.DoEvents()
                        Next
                        Application.DoEvents()
                        iPage += 1
                        ' Rebuilding from the copy restores the caller's filters for the next
                        ' request. It also puts the incremented page number in place for that
                        ' request.
                        QueryParameters.Clear()
                        QueryParameters = GetBaseSearchString(BaseSearchString)
                        QueryParameters.Add("per_page", 100)
                        QueryParameters.Add("page", iPage.ToString)
                    Else
                        bDone = True
                    End If

                End While
                Return oReturn

            Catch ex As Exception
                ' Returning Nothing here means any customers collected from earlier pages are
                ' thrown away.
                Call _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.FatalError, "Unhandled Error", "")
                Return Nothing

            End Try
        End Function
        ''' <summary>
        ''' Makes a shallow copy so that paging keys can be added without changing the caller's
        ''' dictionary.
        ''' </summary>
        Private Function GetBaseSearchString(ByVal SearchString As Dictionary(Of String, String)) As Dictionary(Of String, String)
            Dim BaseSearchString As New Dictionary(Of String, String)
            For Each _item In SearchString
                BaseSearchString.Add(_item.Key, _item.Value)
            Next
            Return BaseSearchString
        End Function
        ''' <summary>
        ''' Sends only the first name, last name, the external_id meta value and the role. Other
        ''' entity fields are not written.
        ''' </summary>
        Public Function SaveRecord(ByVal grCustomer As GECustomerEntity, ByVal bNewRecord As Boolean, ByRef _LogErrors As RalleBex.clsErrorLogging) As Boolean
            Try
                wc = New v3.WCObject(_WooCommerceService)
                ' The v3 Customer is built from scratch, so it carries only the properties set
                ' here.
                Dim o As New v3.Customer With {.first_name = grCustomer.first_name, .last_name = grCustomer.last_name}

                'assign the custom meta data if any
                Dim thisMeta As New v2.CustomerMeta
                With thisMeta
                    .key = "external_id"
                    .value = grCustomer.external_id
                End With
                'now add the metadata
                With o
                    ' The meta list is replaced, not merged, and holds the single external_id
                    ' entry.
                    .meta_data = New List(Of v2.CustomerMeta)
                    .meta_data.Add(thisMeta)
                End With
                'role
                'Your website owner can add new roles in Users > Add User. Extensions can also add roles. Example role names are: 

                'subscriber: can read content and manage his/her profile.
                'customer: can browse the shop, and manage his/her profile and purchases.
                'contributor: can draft posts and manage them, but cannot publish or upload.
                'author: can write and upload posts.
                'editor: can publish or manage posts, and manage content created by any user.
                'shop manager: most of the privileges of 'administrator', minus managing WordPress or Plugin Settings.

                o.role = "customer"
                ' Reverses the role mapping used by getItems.
                If grCustomer.on_credit_hold = True Then
                    o.role = "on_hold_customer"
                End If

                ' A positive internal_id always means an update, whatever bNewRecord says. For
                ' example, a call with bNewRecord True and internal_id 17 updates customer 17. A
                ' new record is added only when internal_id is 0 or less.
                If grCustomer.internal_id > 0 Then
                    bNewRecord = False
                    o.id = grCustomer.internal_id
                End If


                Dim SaveItemTask As Task(Of WooCommerceNET.WooCommerce.v3.Customer)
                If bNewRecord Then
                    SaveItemTask = wc.Customer.Add(o)
                Else
                    SaveItemTask = wc.Customer.Update(grCustomer.internal_id, o)
                End If

                ' Task.Wait throws when the task faults, so a failed save can end up in the Catch.
                ' It can also leave the loop with Exception set. Both paths return False.
                While Not SaveItemTask.IsCompleted
                    SaveItemTask.Wait(100)
                    Application.DoEvents()
                End While
                If IsNothing(SaveItemTask.Exception) Then
                    Return True
                Else
                    Return False
                End If

            Catch ex As Exception
                _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.FatalError, "Unhandled Error (Customer: " & grCustomer.entity_number & ")", "")
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Changes only the role, using the WordPress users endpoint rather than the WooCommerce
        ''' customers endpoint. The user is identified by internal_id.
        ''' </summary>
        Public Function UpdateUserRole(ByVal grCustomer As GECustomerEntity, ByRef _LogErrors As RalleBex.clsErrorLogging) As Boolean
            Try

                Dim wp = New Global.WooCommerce.NET.WordPress.v2.WPObject(_WooCommerceService)
                Dim newUsers = New Global.WooCommerce.NET.WordPress.v2.Users()
                newUsers.id = grCustomer.internal_id
                Dim sOnhold As String = "on_hold_customer"
                If grCustomer.on_credit_hold = True Then
                    ' Roles is set to a list with one entry, so the request asks for exactly one
                    ' role for the user.
                    newUsers.roles = New List(Of Object) From {sOnhold}
                Else
                    newUsers.roles = New List(Of Object) From {"customer"}
                End If

                Dim ItemTask = wp.Users.Update(newUsers.id, newUsers)

                While Not ItemTask.IsCompleted
                    ItemTask.Wait(100)
                    Application.DoEvents()
                End While
                ' A completed task with no exception counts as success. The body of the response
                ' is not inspected.
                If IsNothing(ItemTask.Exception) Then
                    Return True
                Else
                    Return False
                End If

            Catch ex As Exception
                ' The entity number is added to the log text so the customer that failed can be
                ' identified.
                _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.FatalError, "Unhandled Error (Customer: " & grCustomer.entity_number & ")", "")
                Return False
            End Try
        End Function

    End Class
End Namespace
