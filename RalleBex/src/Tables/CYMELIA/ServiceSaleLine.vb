' Defines a service sale line with account and amount properties on top of SaleLine, and an
' abstract ServiceSale whose Store can total the lines into a payment before saving. Store runs
' the payment step first and calls the base Store afterwards in every case, so a failed payment
' step is logged but the base Store still runs.
Imports RalleBex.Common
Imports RalleBex.Tables.CYMELIA

Namespace Tables.CYMELIA
''' <summary>
''' One service sale line. It reads CYMELIA.ServiceSaleLines keyed on SaleID and writes
''' Myob.Import_Service_Sales unless other tables are passed.
''' </summary>
Public Class ServiceSaleLine
    Inherits SaleLine

#Region "Properties"

    ''' <summary>
    ''' The fields are Protected, so subclasses can write them directly and bypass the "$" stripping
    ''' that the Amount and IncTaxAmount setters apply.
    ''' </summary>
    Protected _AccountNumber As String
    Public Property AccountNumber() As String
        Get
            Return _AccountNumber
        End Get
        Set(ByVal Value As String)
            _AccountNumber = Value
        End Set
    End Property

    Protected _Amount As String
    Public Property Amount() As String
        Get
            Try
                ' An unset Amount makes Replace throw, and the catch turns that into "". Assigning
                ' Nothing is swallowed and leaves the old value, and IncTaxAmount behaves the same
                ' way.
                Return _Amount.Replace("$", "")
            Catch ex As Exception
                Return ""
            End Try
        End Get
        Set(ByVal Value As String)
            Try
                _Amount = Value.Replace("$", "")
            Catch ex As Exception
            End Try
        End Set
    End Property

    Protected _IncTaxAmount As String
    Public Property IncTaxAmount() As String
        Get
            Try
                Return _IncTaxAmount.Replace("$", "")
            Catch ex As Exception
                Return ""
            End Try
        End Get
        Set(ByVal Value As String)
            Try
                _IncTaxAmount = Value.Replace("$", "")
            Catch ex As Exception
            End Try
        End Set
    End Property

#End Region

    Public Sub New(Optional ByVal sInputTable As String = "CYMELIA.ServiceSaleLines", _
                    Optional ByVal sRecordID As String = "SaleID", _
                    Optional ByVal sOutputTable As String = "Myob.Import_Service_Sales")
        MyBase.New(sInputTable, sRecordID, sOutputTable)
    End Sub

End Class

Public MustInherit Class ServiceSale
    Inherits Sale

    Public Sub New(ByVal sInputTable As String, _
                    ByVal sRecordID As String, _
                    ByVal sOutputTable As String, _
                    ByVal SaleLine As Object)
        MyBase.New(sInputTable, sRecordID, sOutputTable, SaleLine)
    End Sub

    Public Overrides Function Store(Optional ByVal bolUpdateDuplicates As Boolean = False, Optional ByVal SpecifiedKeyValue As String = "", Optional ByVal SaveParent As Boolean = False) As Boolean
        Dim bolOK As Boolean = True

        Try
            If _AddPayment Then
                Dim dblPaymentAmount As Double = 0
                ' Every attached line must be a ServiceSaleLine; any other type throws
                ' InvalidCastException, which the catch below logs.
                For Each oLine As ServiceSaleLine In AttachedLines
                    ' Freight is added while the running total is still 0, normally only on the
                    ' first line: freight 10, freight GST 1 and line totals 110 and 55 give 176.
                    ' If the first line's figures are all 0, the next line's freight is taken
                    ' instead.
                    If dblPaymentAmount = 0 Then dblPaymentAmount = Val(oLine.FreightAmount) + Val(oLine.FreightGSTAmount)
                    ' Val reads only the leading number, so "1,200" counts as 1 and "" as 0.
                    dblPaymentAmount += Val(oLine.IncTaxAmount)
                Next
                DirectCast(AttachedLines(1), ServiceSaleLine).AmountPaid = dblPaymentAmount ' sets the amount paid
            End If

        Catch ex As Exception
            _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Error attaching payment to order")
            bolOK = False
        End Try

        ' This runs even after a payment failure, and the result is True only when both steps
        ' succeeded.
        If Not MyBase.Store(bolUpdateDuplicates, SpecifiedKeyValue, SaveParent) Then bolOK = False
        Return bolOK
    End Function
End Class
End Namespace
