' Reads and saves Splynx customers for the application. GetRecords and SaveRecord are synchronous
' wrappers: they start the async GetAllCustomers or StoreCustomer, wait for it, and turn any
' failure into Nothing or False. GetAllCustomers fetches the customer list with an optional
' filter. StoreCustomer maps a GECustomerEntity onto a CustomerObject and creates or updates it.
' Both go through the shared connection's createRequest, Client and Request.
Imports RestSharp
Imports RalleBex
Imports RalleBex.Tables.GenericEntites

Namespace Splynx.Tables

    Public Class customer
        Inherits SPLynxObject

        ''' <summary>
        ''' Mirrors the customer JSON so responses deserialize field by field; nullable numbers let
        ''' absent values stay Nothing.
        ''' </summary>
        Public Class CustomerObject
            Public added_by As String
            Public added_by_id As Integer?
            Public billing_email As String
            Public billing_type As String
            Public category As String
            Public city As String
            Public conversion_date As String
            Public date_add As String
            Public email As String
            Public id As Integer?
            Public last_online As String
            Public last_update As String
            Public location_id As Integer?
            Public login As String
            Public name As String
            Public partner_id As Integer?
            Public phone As String
            Public status As String
            Public street_1 As String
            Public street_2 As String
            Public zip_code As String
            Public additional_attributes As customer_attributes
            Public Class customer_attributes
                Public bank_account As String
                Public birthday As String
                Public company_id As String
                Public connected_by As Integer?
                Public contract_id As String
                Public custom_status As String
                Public end_contract As String
                Public management_ip As Integer?
                Public own_router As Integer?
                Public external_id As String

            End Class

        End Class

        Overrides Function GetRecords(Optional oCriteria As QueryCriteria = Nothing) As Object()
            ' Without a connection no request can be built, so Nothing is returned at once.
            If IsNothing(_SPLynxConnection) Then Return Nothing

            Dim task = GetAllCustomers(oCriteria)
            ' Polls every 100 ms while pumping Windows Forms messages. On a UI thread this keeps
            ' the form responsive and lets the awaited continuation, which resumes on that thread,
            ' run instead of deadlocking.
            While Not task.IsCompleted
                System.Threading.Tasks.Task.Delay(100).Wait()
                System.Windows.Forms.Application.DoEvents()
            End While

            ' IsFaulted is tested first because reading Result on a faulted task would rethrow its
            ' exception; a fault and a Nothing list both give Nothing.
            Return If(task.IsFaulted OrElse task.Result Is Nothing, Nothing, task.Result.ToArray())
        End Function


        Overrides Function Store() As Boolean
            'for now we can only get Customers from Splynx

            Return False
        End Function

        Function SaveRecord(grCustomer As GECustomerEntity, bNewRecord As Boolean, oParams As RalleBex.GECustomerParams, ByRef _LogErrors As clsErrorLogging) As Boolean
            ' Uses the same wait loop as GetRecords; a faulted save, such as a rejected HTTP
            ' status, returns False without rethrowing.
            Dim task = StoreCustomer(grCustomer, oParams)
            While Not task.IsCompleted
                System.Threading.Tasks.Task.Delay(100).Wait()
                System.Windows.Forms.Application.DoEvents()
            End While

            Return If(task.IsFaulted, False, task.Result)
        End Function

        Overrides Function RemoveRecords() As Boolean
            Return False
        End Function

        ''' <summary>
        ''' Sends a GET to /customers/customer with the filter query appended, and the body must be
        ''' a JSON array. A non-200 status or a failed request setup gives Nothing. Transport and
        ''' parse errors are rethrown with a customer-specific message.
        ''' </summary>
        Protected Async Function GetAllCustomers(Optional olCriteria As QueryCriteria = Nothing) As System.Threading.Tasks.Task(Of List(Of CustomerObject))

            Dim sQuestion As String = ""
            If Not IsNothing(olCriteria) Then
                sQuestion = olCriteria.getQuery()
            End If

            Try
                If Not _SPLynxConnection.createRequest("/customers/customer" & sQuestion, RestSharp.Method.Get) = True Then Return Nothing

                Dim response = Await _SPLynxConnection.Client.GetAsync(_SPLynxConnection.Request)

                If Not response.StatusCode = System.Net.HttpStatusCode.OK Then
                    Return Nothing

                End If
                Return Newtonsoft.Json.JsonConvert.DeserializeObject(Of CustomerObject())(response.Content).ToList

            Catch ex As System.Exception
                Throw New System.Exception("Can't load customers from SPLynx" & vbCrLf & ex.Message, ex)
            End Try

            Return Nothing

        End Function

        ''' <summary>
        ''' An internal_id of 42 gives the path /customers/customer/42 and a PUT that updates that
        ''' customer; a blank id gives the bare path and a POST that creates one. Only the name,
        ''' phone, billing email, external_id and, when present, the billing address are copied
        ''' over.
        ''' </summary>
        Protected Async Function StoreCustomer(grCustomer As GECustomerEntity, oParams As RalleBex.GECustomerParams) As System.Threading.Tasks.Task(Of Boolean)

            Try

                Dim sQuestion As String = ""
                If Not Trim(grCustomer.internal_id) = "" Then
                    ' Val keeps the leading numeric part of the id, so the path holds a plain
                    ' number.
                    sQuestion = "/" & Val(grCustomer.internal_id)
                End If

                Dim oSplynxCust As New CustomerObject
                With oSplynxCust
                    .id = If(Trim(grCustomer.internal_id) = "", CType(Nothing, Integer?), CInt(grCustomer.internal_id))
                    .name = grCustomer.company_name
                    .phone = grCustomer.phone1
                    .billing_email = grCustomer.billing_email
                    .additional_attributes = New CustomerObject.customer_attributes() With {.external_id = grCustomer.external_id}
                    If Not IsNothing(grCustomer.billing_address) Then
                        .street_1 = grCustomer.billing_address.address_line_1
                        .street_2 = grCustomer.billing_address.address_line_2
                        .city = grCustomer.billing_address.city_name
                        .zip_code = grCustomer.billing_address.post_code
                    End If
                End With

                ' The request is created as POST; the verb actually used is set by the send call
                ' below.
                If Not _SPLynxConnection.createRequest("/customers/customer" & sQuestion, RestSharp.Method.Post) = True Then Throw New System.Exception("Can't create Splynx request to save customer")

                _SPLynxConnection.Request.AddJsonBody(ConvertObjectToDictionary(oSplynxCust))
                Dim response = If(sQuestion = "", Await _SPLynxConnection.Client.PostAsync(_SPLynxConnection.Request), Await _SPLynxConnection.Client.PutAsync(_SPLynxConnection.Request))

                ' Non-success statuses become exceptions so that SaveRecord reports them as False.
                If Not response.IsSuccessful Then
                    Throw New System.Exception(response.StatusDescription)
                End If

                Return True


            Catch ex As System.Exception
                Throw New System.Exception("Can't save customer in SPLynx" & vbCrLf & ex.Message, ex)
            End Try

            Return False

        End Function

    End Class
End Namespace
