' A shipping method of the MYOB ShippingMethods table, keyed by ShippingMethodID, loaded through
' the MYOB_Table base and listed in method-name order.
Namespace Tables.CYMELIA
Public Class ShippingMethod
    Inherits MYOB_Table

    Private _ShippingMethodID As String
    Public Property ShippingMethodID() As String
        Get
            Return _ShippingMethodID
        End Get
        Set(ByVal value As String)
            _ShippingMethodID = value
        End Set
    End Property
    Private _ShippingMethod As String
    Public Property fx() As String
        Get
            Return _ShippingMethod
        End Get
        Set(ByVal value As String)
            _ShippingMethod = value
        End Set
    End Property

    Public Sub New()
        MyBase.New("MYOB.ShippingMethods", "ShippingMethodID", "MYOB.ShippingMethods")
    End Sub
    ''' <summary>
    ''' The Double id is handed to the base as its string form, so 7 loads record "7" and the
    ''' default 0 loads "0"; UserID is not passed on.
    ''' </summary>
    Public Overloads Sub Load(Optional RecordID As Double = 0, Optional UserID As String = "")
        MyBase.Load(CStr(RecordID), Nothing)
    End Sub
    ''' <summary>
    ''' ListNumber is not used; strCriteria goes straight after the table name, so it must be a
    ''' whole clause such as "WHERE ...", or empty.
    ''' </summary>
    Public Overloads Function GetRecords(Optional ListNumber As String = "1", Optional strCriteria As String = "") As ADODB.Recordset
        Return Common.DatabaseFunctions.GetMYOBRecordset("SELECT * FROM " & _INPUT_TABLE & " " & strCriteria & " ORDER BY ShippingMethod;", 0)
    End Function

End Class

End Namespace
