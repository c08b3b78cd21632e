' Reads and writes Splynx finance invoices through the shared SPLynxObject connection and its REST
' admin API. The synchronous GetRecords and SaveRecord start the async GetAllInvoices and
' StoreInvoice and poll them until they finish. Reads send a GET to /finance/invoices with the
' criteria's query appended and deserialize the JSON array into InvoiceObject. Saves map a GESale
' into an InvoiceObject, flatten it into a dictionary and send it as a JSON body. Both paths build
' their call on the connection's single Request object, so createRequest must run before each
' send.
Imports System.Net
Imports Newtonsoft.Json
Imports RestSharp
Imports RalleBex
Imports RalleBex.Tables.GenericEntites

Namespace Splynx.Tables
    Public Class invoice
        Inherits SPLynxObject

        ''' <summary>
        ''' A missing connection, a faulted task and a Nothing result from GetAllInvoices all end in
        ''' Nothing, so callers cannot tell these cases apart.
        ''' </summary>
        Public Overrides Function GetRecords(Optional oCriteria As SPLynxObject.QueryCriteria = Nothing) As Object()
            If IsNothing(_SPLynxConnection) Then Return Nothing
            Dim oTask As Task(Of List(Of InvoiceObject)) = GetAllInvoices(oCriteria)
            ' The loop polls instead of blocking on the task, and DoEvents keeps the message loop
            ' running. Any await continuation posted back to this thread can then run, which a
            ' plain Wait would hold up.
            While Not oTask.IsCompleted
                Task.Delay(100).Wait()
                Application.DoEvents()
            End While
            ' OrElse checks IsFaulted first, because reading Result on a faulted task would
            ' rethrow its exception.
            If oTask.IsFaulted OrElse oTask.Result Is Nothing Then
                Return Nothing
            Else
                Return oTask.Result.ToArray
            End If
        End Function

        ''' <summary>
        ''' Writes go through SaveRecord, which takes the sale to store, so this override only
        ''' reports False.
        ''' </summary>
        Public Overrides Function Store() As Boolean
            Return False
        End Function

        ''' <summary>
        ''' StoreInvoice wraps any failure in an exception, so a faulted task returns False here and
        ''' the message is dropped.
        ''' </summary>
        Public Function SaveRecord(grInvoice As GESale, bNewRecord As Boolean, oParams As GESaleParams, ByRef _LogErrors As clsErrorLogging) As Boolean
            Dim sTask As Task(Of Boolean) = StoreInvoice(grInvoice, oParams)
            While Not sTask.IsCompleted
                Task.Delay(100).Wait()
                Application.DoEvents()
            End While
            If sTask.IsFaulted Then
                Return False
            Else
                Return sTask.Result
            End If
        End Function

        Public Overrides Function RemoveRecords() As Boolean
            Throw New NotImplementedException()
        End Function

#Region "Database Object"
        ''' <summary>
        ''' Newtonsoft maps these public fields by name, so their lowercase names match the Splynx
        ''' JSON keys. Nullable types keep absent values as null instead of 0.
        ''' </summary>
        Public Class InvoiceObject
            Public customer_id As Nullable(Of Integer)
            Public date_created As String
            Public date_payment As String
            Public date_till As String
            Public date_updated As String
            Public id As Nullable(Of Integer)
            Public number As String
            Public payd_from_deposit As Nullable(Of Integer)
            Public payment_id As Nullable(Of Integer)
            Public status As String
            Public items As List(Of sale_item)
            Public Class sale_item
                Public description As String
                Public quantity As Nullable(Of Integer)
                Public unit As Nullable(Of Double)
                Public price As Nullable(Of Double)
                Public tax As Nullable(Of Double)
                Public period_from As String
                Public period_to As String
                Public categoryIdForTransaction As Nullable(Of Integer)
            End Class
        End Class
#End Region

#Region "Table Operations"
        ''' <summary>
        ''' The criteria query is appended straight to the path. A failed createRequest or a non-200
        ''' status returns Nothing. Errors from the send or from deserializing, including ToList on
        ''' a null result, are rethrown with a wrapper message.
        ''' </summary>
        Protected Async Function GetAllInvoices(Optional oCriteria As SPLynxObject.QueryCriteria = Nothing) As Task(Of List(Of InvoiceObject))
            Dim sCriteria As String = ""
            If Not IsNothing(oCriteria) Then sCriteria = oCriteria.getQuery
            Try
                If Not _SPLynxConnection.createRequest("/finance/invoices" & sCriteria, Method.Get, "/api/2.0/admin") Then Return Nothing
                Dim Response As RestResponse = Await _SPLynxConnection.Client.GetAsync(_SPLynxConnection.Request)
                If Response.StatusCode <> HttpStatusCode.OK Then Return Nothing
                Return JsonConvert.DeserializeObject(Of InvoiceObject())(Response.Content).ToList
            Catch ex As Exception
                Throw New Exception("Can't load invoices from SPLynx" & vbNewLine & ex.Message, ex)
            End Try
        End Function


        Protected Async Function StoreInvoice(grSale As GESale, oParams As GESaleParams) As Task(Of Boolean)
            Try
                Dim sId As String = ""
                ' For example, internal_id "42" makes sId "/42" and the path /finance/invoices/42.
                ' A blank id leaves the path at the collection.
                If Trim(grSale.internal_id) <> "" Then sId = "/" & Val(grSale.internal_id)

                ' The body carries the sale's customer, date, number, status and lines. Each line's
                ' tax is its percentage of the exclusive total, as GCSPLynx reads it back.
                Dim oInvoiceObject As New InvoiceObject With {.id = If(Trim(grSale.internal_id) <> "", CInt(grSale.internal_id), New Nullable(Of Integer)), .customer_id = CInt(grSale.customer_entity.internal_id), .date_created = Format(grSale.sale_date, "yyyy-MM-dd"), .number = grSale.document_number, .status = grSale.sale_status,
                    .items = grSale.item_list.ConvertAll(Function(oItem) New InvoiceObject.sale_item With {.description = oItem.item_name, .quantity = oItem.quantity, .price = oItem.tax_exclusive_price, .tax = If(oItem.tax_exclusive_total.GetValueOrDefault <> 0, oItem.tax_amount / oItem.tax_exclusive_total * 100, 0)})}

                ' In the lines built above, a line with tax_amount 15 on a tax_exclusive_total of
                ' 100 gets tax 15, while a zero or empty total gives 0 instead of a division by
                ' zero. The request is prepared here and sent below through PutAsync.
                If Not _SPLynxConnection.createRequest("/finance/invoices" & sId, Method.Post, "/api/2.0/admin") Then Throw New Exception("Can't create Splynx request to save invoice")
                Dim dBody As Dictionary(Of String, Object) = ConvertObjectToDictionary(oInvoiceObject)
                ' ConvertObjectToDictionary turns a list into one text value, so each line goes as its own dictionary.
                dBody("items") = oInvoiceObject.items.ConvertAll(Function(oItem) ConvertObjectToDictionary(oItem))
                ' The body is serialized as JSON, and items goes out as an array of objects.
                _SPLynxConnection.Request.AddJsonBody(dBody)

                Dim oresponse As RestResponse = Await _SPLynxConnection.Client.PutAsync(_SPLynxConnection.Request)
                ' StatusDescription becomes the message, which the catch below wraps again, so
                ' SaveRecord sees a faulted task.
                If Not oresponse.IsSuccessful Then Throw New Exception(oresponse.StatusDescription)

                Return True
            Catch ex As Exception
                Throw New Exception("Can't save invoice in SPLynx" & vbNewLine & ex.Message, ex)
            End Try
        End Function
#End Region
    End Class
End Namespace
