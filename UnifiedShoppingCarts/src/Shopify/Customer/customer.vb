' Reads and creates Shopify customers through ShopifySharp's CustomerService, using the URL and
' token held in the inherited _ShopifyConnection. GetRecords and SaveRecord start the async
' GetAllCustomers or StoreCustomer and block on them, polling every 100 ms while
' Application.DoEvents pumps the Windows message loop so the UI stays responsive. A faulted task
' reaches the caller as Nothing or False rather than as an exception.
Imports System.Collections.Generic
Imports System.Windows.Forms
Imports RalleBex
Imports ShopifySharp
Imports ShopifySharp.Filters
Imports ShopifySharp.Lists
Imports System.Threading

Namespace Shopify.Customer
    Public Class customer
        Inherits ShopifyObject

        Public Overrides Function GetRecords(Optional dicCriteria As Dictionary(Of String, String) = Nothing) As Object()

            If IsNothing(_ShopifyConnection) Then
                Return Nothing
            Else

                Dim oCriteria As New CustomerListFilter()
                If Not IsNothing(dicCriteria) Then
                    For Each param In dicCriteria
                        ' Keys are matched case-insensitively, and any key other than "ids" is
                        ' ignored; a value such as "5,7" becomes the id filter {5, 7}.
                        Select Case param.Key.ToLower
                            Case "ids"
                                oCriteria.Ids = param.Value.Split(",").Select(Function(item) CLng(item))
                        End Select
                    Next
                End If
                Dim result = GetAllCustomers(oCriteria)

                ' This loop polls instead of awaiting, so the call does not return until the fetch
                ' finishes; other UI events are still processed during the wait.
                Do While Not result.IsCompleted
                    Task.Delay(100).Wait()
                    Application.DoEvents()
                Loop
                If result.IsFaulted Then
                    Return Nothing
                Else
                    Return result.Result.ToArray
                End If
            End If

        End Function

        Public Overrides Function Store() As Boolean
            Return Nothing
        End Function

        Function SaveRecord(grCustomer As RalleBex.Tables.GenericEntites.GECustomerEntity, bNewRecord As Boolean, oParams As RalleBex.GECustomerParams, ByRef _LogErrors As RalleBex.clsErrorLogging) As Boolean
            ' StoreCustomer rethrows errors raised while it builds the customer, which faults the
            ' task, so both mapping failures and API failures end as False here.
            Dim result = StoreCustomer(grCustomer, oParams)
            Do While Not result.IsCompleted
                Task.Delay(100).Wait()
                Application.DoEvents()
            Loop
            If result.IsFaulted Then
                Return False
            Else
                Return result.Result
            End If
        End Function

        Public Overrides Function RemoveRecords() As Boolean
            Throw New NotImplementedException()
        End Function

        Protected Async Function GetAllCustomers(Optional oCriteria As CustomerListFilter = Nothing) As System.Threading.Tasks.Task(Of List(Of ShopifySharp.Customer))

            If IsNothing(oCriteria) Then
                oCriteria = New CustomerListFilter()
            End If

            Dim service = New ShopifySharp.CustomerService(
       _ShopifyConnection.api_url, _ShopifyConnection.token)
            Try
                ' Stays at 1 if the count call faults, so exactly one page is still requested.
                Dim iTotalRecords As Integer = 1
                Dim customercount = service.CountAsync()
                Do While Not customercount.IsCompleted
                    Await Task.Delay(100)
                    Application.DoEvents()
                Loop
                If customercount.IsFaulted Then
                Else
                    iTotalRecords = customercount.Result
                End If

                Dim lsCustomers As List(Of ShopifySharp.Customer) = New List(Of ShopifySharp.Customer)
                Dim iBatch As Integer = 250
                ' Ceiling division: 600 customers give 600 \ 250 = 2, plus one for the remainder
                ' of 100, so 3 pages. 500 customers give exactly 2 pages, and a count of 0 gives
                ' no pages and an empty list.
                Dim iRounds As Integer = If(iTotalRecords Mod iBatch > 0, (iTotalRecords \ iBatch) + 1, iTotalRecords \ iBatch)
                Dim iTotalPages As Integer = iRounds
                oCriteria.Limit = iBatch
                ' After each page, oPageFilter is replaced by the next-page filter built from that
                ' page's result with the same 250 limit. It becomes Nothing once no further page
                ' exists, which ends the loop early.
                Dim oPageFilter As ListFilter(Of ShopifySharp.Customer) = oCriteria
                For minorCount = 1 To iTotalPages

                    ' Each page asks for up to 250 customers, the batch size set as the filter
                    ' Limit.
                    Dim Customers = service.ListAsync(oPageFilter, Nothing)
                    Do While Not Customers.IsCompleted
                        Await Task.Delay(100)
                        Application.DoEvents()
                    Loop
                    Dim ienCustomers
                    If Customers.IsFaulted Then
                        ' A failed page shows a message box and discards every customer gathered
                        ' so far.
                        MsgBox(Customers.Exception.Message)
                        Return Nothing
                    Else
                        ienCustomers = Customers.Result.Items
                        oPageFilter = Customers.Result.GetNextPageFilter(iBatch)
                    End If
                    lsCustomers.AddRange(ienCustomers)
                    If IsNothing(oPageFilter) Then
                        Exit For
                    End If

                Next
                Return lsCustomers
            Catch ex As Exception
                ' Rewraps the error with the same message, so the returned task faults and the
                ' callers' IsFaulted checks see it.
                Throw New Exception(ex.Message, ex)
            End Try
        End Function


        Protected Async Function StoreCustomer(grCustomer As RalleBex.Tables.GenericEntites.GECustomerEntity, oParams As GECustomerParams) As System.Threading.Tasks.Task(Of Boolean)
            Dim service As ShopifySharp.CustomerService
            Dim newCustomer As ShopifySharp.Customer
            Try
                service = New ShopifySharp.CustomerService(
                                           _ShopifyConnection.api_url, _ShopifyConnection.token)

                ' The billing address is always placed first, followed by each shipping address in
                ' order.
                Dim lsAddresses = New List(Of ShopifySharp.Address) From {New ShopifySharp.Address() With {.Address1 = grCustomer.billing_address.address_line_1,
                     .Address2 = grCustomer.billing_address.address_line_2,
                     .City = grCustomer.billing_address.city_name,
                     .CountryCode = grCustomer.billing_address.country_code,
                     .Country = grCustomer.billing_address.country_name,
                     .Zip = grCustomer.billing_address.post_code,
                     .Company = grCustomer.billing_address.entity_name}
                }
                For Each address In grCustomer.shipping_addresses
                    lsAddresses.Add(New ShopifySharp.Address() With {.Address1 = address.address_line_1,
                         .Address2 = address.address_line_2,
                         .City = address.city_name,
                         .CountryCode = address.country_code,
                         .Country = address.country_name,
                         .Zip = address.post_code,
                         .Company = address.entity_name}
                        )
                Next
                Dim adresses As IEnumerable(Of ShopifySharp.Address) = lsAddresses
                newCustomer = New ShopifySharp.Customer() With {
                .Id = grCustomer.external_id,
                .FirstName = grCustomer.first_name,
                .LastName = grCustomer.last_name,
                .Email = grCustomer.customer_email,
                .CreatedAt = grCustomer.createdDateField,
                .Addresses = adresses
                }
            Catch ex As Exception
                Throw New Exception(ex.Message, ex)
            End Try
            Try

                Dim createResponse = service.CreateAsync(newCustomer)
                Do While Not createResponse.IsCompleted
                    Await Task.Delay(100)
                    Application.DoEvents()
                Loop
                ' Only reports whether the create call faulted; the customer record returned by
                ' the API is not kept.
                Return Not createResponse.IsFaulted
            Catch ex As Exception
                Return False
            End Try

        End Function
    End Class

End Namespace
