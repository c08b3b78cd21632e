' Asks the WooCommerce REST service for the groups matching one external id, waiting on the
' asynchronous request while keeping the Windows Forms message loop running; exceptions are logged
' rather than thrown.
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports System.Net

Namespace WooCommerce
Public Class tmpGroup
    Public EndPoint As String = "Group"
End Class
Public Class Group
    Inherits RalleBex.Tables.GenericDBObject

    ''' <summary>
    ''' Must be set before getGroupList runs, since each request object is built on it.
    ''' </summary>
    Public _WooCommerceService As WooCommerceNET.RestAPI
    Protected wc As WooCommerceNET.WooCommerce.v3.WCObject

    Public GroupEntry As Group


    Public Sub New()
    End Sub

    Public Function getGroupList(externalid As Integer,
                   ByRef _LogErrors As RalleBex.clsErrorLogging) As Integer
        Try
            wc = New WooCommerceNET.WooCommerce.v3.WCObject(_WooCommerceService)

            Dim filter = New Dictionary(Of String, String)()

            ' Limits the request to the given id, e.g. 42 becomes include=42.
            filter.Add("include", externalid.ToString())

            Dim customers = wc.Customer.GetAll(Nothing)

            Dim c1 = New WooCommerceNET.Base.WCItem(Of WooCommerceNET.WooCommerce.v3.Customer)(_WooCommerceService)

            Dim wc3 As New WooCommerceNET.Base.WCItem(Of WCGroup)(_WooCommerceService)
            Dim GroupList = wc3.GetAll(filter)

            ' A faulted task also counts as completed, so reading Result then throws into the
            ' Catch.
            While GroupList.IsCompleted = False
                GroupList.Wait(100)
                System.Windows.Forms.Application.DoEvents()
            End While

            For Each groupItem In GroupList.Result

            Next

            Return 0

        Catch ex As Exception
            _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, RalleBex.ErrorSeverity.MinorError, "Unhandled Error", "")
            Return 0
        End Try

    End Function


End Class

End Namespace
