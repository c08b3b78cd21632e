''' <summary>
''' A labelled custom field or list value of an accounting card.
''' </summary>
Public Class LabelValue
    Public Property Value As Object
End Class

''' <summary>
''' One column of a table's schema.
''' </summary>
Public Structure DatabaseField
    Public FieldName As String
    Public FieldType As String
    Public FieldSize As Integer
End Structure

Namespace Tables
''' <summary>
''' Base of the table classes kept by a web service rather than a database connection.
''' </summary>
Public Class GenericDBObject
End Class
End Namespace

''' <summary>
''' Identifies this machine for the licence: the processor id and the MAC address of the first
''' network interface that is up.
''' </summary>
Public Class clsComputerInfo
    Public Function GetProcessorId() As String
        Using oSearcher As New System.Management.ManagementObjectSearcher("SELECT ProcessorId FROM Win32_Processor")
            For Each oProcessor In oSearcher.Get()
                Return CStr(oProcessor("ProcessorId"))
            Next
        End Using
        Return ""
    End Function

    Public Function GetMACAddress() As String
        For Each oInterface In Net.NetworkInformation.NetworkInterface.GetAllNetworkInterfaces()
            If oInterface.OperationalStatus = Net.NetworkInformation.OperationalStatus.Up AndAlso
               oInterface.NetworkInterfaceType <> Net.NetworkInformation.NetworkInterfaceType.Loopback Then
                Return oInterface.GetPhysicalAddress().ToString()
            End If
        Next
        Return ""
    End Function
End Class

''' <summary>
''' Copies every readable property of a TFrom into the writable property of the same name and type
''' on a TTo, e.g. an order line into an invoice line.
''' </summary>
Public Class clsObjectCopier(Of TFrom, TTo)
    Public Function Copy(oFrom As TFrom, oTo As TTo) As Boolean
        Try
            For Each pFrom In GetType(TFrom).GetProperties()
                Dim pTo = GetType(TTo).GetProperty(pFrom.Name)
                If pFrom.CanRead AndAlso pFrom.GetIndexParameters.Length = 0 AndAlso pTo IsNot Nothing AndAlso pTo.CanWrite AndAlso
                   pTo.PropertyType.IsAssignableFrom(pFrom.PropertyType) Then
                    pTo.SetValue(oTo, pFrom.GetValue(oFrom, Nothing), Nothing)
                End If
            Next
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
End Class
