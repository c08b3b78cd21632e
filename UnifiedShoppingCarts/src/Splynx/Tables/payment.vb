' Reads and writes Splynx finance payments the same way as invoices, through the shared
' SPLynxObject connection. GetRecords and SaveRecord poll the async GetAllPayments and
' StorePayment while pumping the message loop. Reads deserialize the GET response from
' /finance/payments into PaymentObject. Saves turn one GEPayment into one request for each sale it
' lists, and each request is sent before the next one is built on the shared Request.
Imports System.Net
Imports Newtonsoft.Json
Imports RestSharp
Imports RalleBex
Imports RalleBex.Tables.GenericEntites

Namespace Splynx.Tables
    Public Class payment
        Inherits SPLynxObject

        ''' <summary>
        ''' Any failure, or a missing connection, gives Nothing, the same as for invoices.
        ''' </summary>
        Public Overrides Function GetRecords(Optional oCriteria As SPLynxObject.QueryCriteria = Nothing) As Object()
            If IsNothing(_SPLynxConnection) Then Return Nothing
            Dim oTask As Task(Of List(Of PaymentObject)) = GetAllPayments(oCriteria)
            While Not oTask.IsCompleted
                Task.Delay(100).Wait()
                Application.DoEvents()
            End While
            ' IsFaulted is tested before Result, because Result rethrows on a faulted task.
            If oTask.IsFaulted OrElse oTask.Result Is Nothing Then
                Return Nothing
            Else
                Return oTask.Result.ToArray
            End If
        End Function

        Public Overrides Function Store() As Boolean
            Return False
        End Function

        ''' <summary>
        ''' StorePayment throws on any failed send, so a faulted task returns False and the reason
        ''' is lost here.
        ''' </summary>
        Public Function SaveRecord(grPayment As GEPayment, bNewRecord As Boolean, oParams As GEParams, ByRef _LogErrors As clsErrorLogging) As Boolean
            Dim sTask As Task(Of Boolean) = StorePayment(grPayment, oParams)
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
        Public Class PaymentObject
            Public customer_id As Nullable(Of Integer)
            ''' <summary>
            ''' The brackets escape the Date keyword, so the field still serializes under the key
            ''' "date".
            ''' </summary>
            Public [date] As String
            Public invoice_id As Nullable(Of Integer)
            Public request_id As Nullable(Of Integer)
            Public transaction_id As Nullable(Of Integer)
            Public id As Nullable(Of Integer)
            Public payment_type As String
            Public receipt_number As String
            Public amount As Nullable(Of Double)
            Public comment As String
            Public field_1 As String
            Public field_2 As String
            Public field_3 As String
            Public field_4 As String
            Public field_5 As String
        End Class
#End Region

#Region "Table Operations"
        ''' <summary>
        ''' A failed createRequest or a non-OK status returns Nothing, and thrown errors are wrapped
        ''' with a payment-specific message.
        ''' </summary>
        Protected Async Function GetAllPayments(Optional oCriteria As SPLynxObject.QueryCriteria = Nothing) As Task(Of List(Of PaymentObject))
            Dim sCriteria As String = ""
            If Not IsNothing(oCriteria) Then sCriteria = oCriteria.getQuery
            Try
                If Not _SPLynxConnection.createRequest("/finance/payments" & sCriteria, Method.Get, "/api/2.0/admin") Then Return Nothing
                Dim Response As RestResponse = Await _SPLynxConnection.Client.GetAsync(_SPLynxConnection.Request)
                If Response.StatusCode <> HttpStatusCode.OK Then Return Nothing
                Return JsonConvert.DeserializeObject(Of PaymentObject())(Response.Content).ToList
            Catch ex As Exception
                Throw New Exception("Can't load payments from SPLynx" & vbNewLine & ex.Message, ex)
            End Try
        End Function


        Protected Async Function StorePayment(grPayment As GEPayment, oParams As GEParams) As Task(Of Boolean)
            Try
                ' This value stays True, because every failure inside the loop leaves through an
                ' exception.
                Dim bSaved As Boolean = True
                Dim sId As String = ""
                ' For example, internal_id "17" makes sId "/17" for the first request only.
                If Trim(grPayment.internal_id) <> "" Then sId = "/" & Val(grPayment.internal_id)

                ' One request goes out per sale, each carrying the amount applied to that sale (the
                ' whole payment_amount when the sale has none). Only the first goes to the payment's
                ' own id; each later sale is a payment record of its own. An empty sale_list sends
                ' nothing and still returns True.
                For Each oSale As GESale In grPayment.sale_list
                    ' The id is set only while sId is non-empty. After the first iteration clears
                    ' sId, later sales go without an id.
                    Dim oPaymentObject As New PaymentObject With {.id = If(sId <> "", CInt(grPayment.internal_id), CType(Nothing, Integer?)), .amount = If(IsNothing(oSale.payment), grPayment.payment_amount, oSale.payment.payment_amount)}
                    With oPaymentObject
                        .date = grPayment.created_date
                        .customer_id = CInt(grPayment.customer_entity.internal_id)
                        ' The invoice id comes from the last seven characters of the sale's
                        ' external_id, so "INV0001234" gives "0001234" and then 1234. A shorter
                        ' string is used whole, and a non-numeric tail makes CInt throw, which the
                        ' catch wraps.
                        .invoice_id = CInt(Microsoft.VisualBasic.Right(oSale.external_id, 7))
                    End With

                    If Not _SPLynxConnection.createRequest("/finance/payments" & sId, Method.Post, "/api/2.0/admin") Then Throw New Exception("Can't create Splynx request to save invoice")
                    _SPLynxConnection.Request.AddJsonBody(ConvertObjectToDictionary(oPaymentObject))

                    Dim oresponse As RestResponse = Await _SPLynxConnection.Client.PutAsync(_SPLynxConnection.Request)
                    ' A failure stops the loop, but requests already sent for earlier sales are
                    ' not undone.
                    If Not oresponse.IsSuccessful Then Throw New Exception(oresponse.StatusDescription)
                    ' Clearing sId sends every later sale to the collection path
                    ' /finance/payments.
                    sId = ""
                Next

                Return bSaved
            Catch ex As Exception
                Throw New Exception("Can't save payment in SPLynx" & vbNewLine & ex.Message, ex)
            End Try
        End Function
#End Region
    End Class
End Namespace
