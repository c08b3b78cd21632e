' Abstract base for sale tables that read from MYOB.Sales, passing the input table, record key,
' output table and sale line object to the inherited table class. Subclasses must supply the
' generic sales list and the last invoice number for a header. GetNextInvoiceNumber builds the
' next number from that last one. LoadFromGESale returns False unless a subclass overrides it.
Imports RalleBex.Common
Imports RalleBex.Tables.GenericEntites

Namespace Tables.CYMELIA
    Public MustInherit Class Sale
        Inherits ML_MYOB_Table

#Region "Protected attributes"
        Protected _AddPayment As Boolean = False
#End Region

#Region "Public properties"
        Public Property AddPayment As Boolean
            Get
                Return _AddPayment
            End Get
            Set(value As Boolean)
                _AddPayment = value
            End Set
        End Property
#End Region

#Region "Public methods"
        Sub New(Optional ByVal sInputTable As String = "MYOB.Sales", _
            Optional ByVal sRecordID As String = "SaleID", _
            Optional ByVal sOutputTable As String = "Myob.Import_Item_Sales", _
            Optional SaleLine As Object = Nothing)

            MyBase.New(sInputTable, sRecordID, sOutputTable, SaleLine)
        End Sub

        Overrides Function GetRecords(Optional ByVal strCriteria As String = "", Optional ByVal Ordering As String = "", Optional ByVal MakeSafe As Boolean = True) As ADODB.Recordset
            ' With no ordering given, rows are sorted by the index field, so strCriteria should
            ' hold only what follows the table name, such as a WHERE clause.
            If Ordering = "" Then Ordering = "ORDER BY " & SafeName(_INDEX_FIELD) & " "
            ' The query names MYOB.Sales directly rather than the constructor's input table.
            Return DatabaseFunctions.GetMYOBRecordset("SELECT * FROM MYOB.Sales " & strCriteria & " " & Ordering & ";", 0)
        End Function

        Overridable Function LoadFromGESale(ByVal clGESale As GESale, ByRef _LogErrors As clsErrorLogging) As Boolean
            Return False
        End Function

        Overridable Function GetNextInvoiceNumber(ByVal sHeader As String) As String
            Try
                Dim sInvoiceNo As String = GetLastInvoiceNumber(sHeader)
                ' An empty last number gives an empty result rather than a first number.
                If sInvoiceNo.Trim.Length = 0 Then Return ""

                ' Everything after the header must parse as an integer. Otherwise the catch below
                ' returns an empty result, as a header plus "0000001" may already be in use.
                Dim iLastInvoiceNumber As Integer = CInt(Right(sInvoiceNo, sInvoiceNo.Length - sHeader.Length))
                ' A last number of zero restarts at seven digits, whatever width was stored.
                If iLastInvoiceNumber = 0 Then
                    Return sHeader & "0000001"
                Else
                    ' Keeps the stored width: header "INV" and last "INV0042" give 43 padded to
                    ' four digits, "INV0043"; "INV9999" grows to "INV10000".
                    Return sHeader & CStr(iLastInvoiceNumber + 1).PadLeft(sInvoiceNo.Length - sHeader.Length, "0"c)
                End If
            Catch ex As Exception
                Return ""
            End Try
        End Function
#End Region

#Region "Abstract methods"
        MustOverride Function getGenericSales(ByVal oPArams As GESaleParams) As List(Of GESale)
        ''' <summary>
        ''' Should return the full invoice number, header included, since the caller strips the
        ''' header by length.
        ''' </summary>
        MustOverride Function GetLastInvoiceNumber(ByVal sHeader As String) As String
#End Region

    End Class

End Namespace
