' Describes a NetSuite receive-inbound-shipment record as plain properties and creates it over
' REST. Create serializes the whole object with Newtonsoft.Json, including the receiveitems array
' of nested ReceiveItem lines, and hands the JObject to the inherited RestCreate under the record
' type "receiveinboundshipment".
Imports Newtonsoft.Json.Linq
Namespace Tables.NetsuiteTables
Public Class NetsuiteReceiveInboundShipment
    Inherits NetsuiteTable
    ''' <summary>
    ''' The lowercase property names become the JSON keys unchanged under default serialization.
    ''' </summary>
    Public Property inboundshipmentnumber As String
    Public Property incoterm As Integer?
    Public Property postingperiod As Integer?
    Public Property receivinglocation As Integer?
    Public Property trandate As Date?
    Public Property vendor As NSRecordRef?
    Public Property receiveitems As ReceiveItem()

    Public Function Create() As Boolean

        ' Returns whatever Boolean RestCreate reports. The object is serialized as it stands at
        ' the moment of the call.
        Return RestCreate("receiveinboundshipment", JObject.FromObject(Me))

    End Function

    Public Class ReceiveItem
        Public Property amount As Double?
        Public Property currency As Integer?
        Public Property description As String
        ''' <summary>
        ''' incoterm is a plain Integer, unlike the other numeric fields here. It therefore always
        ''' has a value and is sent as 0 when never set.
        ''' </summary>
        Public Property incoterm As Integer
        Public Property item As NSRecordRef?
        Public Property ownershiptransfer As Integer?
        Public Property porate As Double?
        Public Property purchaseorder As NSRecordRef?
        Public Property quantity As Double?
        Public Property quantityreceived As Double?
        Public Property quantitytobereceived As Double?
        Public Property rate As Double?
        Public Property receiveinboundshipment As NSRecordRef?
        Public Property receiveitem As Boolean?
        Public Property receivinglocation As NSRecordRef?
        Public Property unit As String
        Public Property vendor As String
    End Class

End Class
End Namespace
