' Maps service sales onto the shared MYOB table base. The base receives the MYOB.ServiceSaleLines
' table, the InvoiceNumber index field, an import procedure name and a ServiceSaleLine child that
' has its own table, key and procedure. GetRecords is overridden so that it reads
' MYOB.SalesInvoices.
Option Strict On
Option Explicit On

Imports System.Data.SqlClient
Imports MYOB.AccountRight.SDK.Contracts.Version2.Sale
Imports Newtonsoft.Json

Namespace Tables.MYOB_19
Public Class ServiceSale
    Inherits RalleBex.Tables.MYOB.ServiceSale

    Public Sub New()
        MyBase.New("MYOB.ServiceSaleLines", _
                   "InvoiceNumber", _
                   "Myob.Import_Service_Sales", _
                   New ServiceSaleLine("MYOB.ServiceSaleLines", _
                                       "ServiceSaleLineID", _
                                       "MYOB.Import_Service_Sales"))
    End Sub

    Public Overrides Function GetRecords(Optional ByVal strCriteria As String = "", Optional ByVal Ordering As String = "", Optional ByVal MakeSafe As Boolean = True) As ADODB.Recordset
        ' An empty Ordering falls back to the index field given to the base constructor, here
        ' "ORDER BY " plus SafeName of InvoiceNumber. strCriteria is pasted in verbatim, so it
        ' must carry its own WHERE keyword.
        If Ordering = "" Then Ordering = "ORDER BY " & SafeName(_INDEX_FIELD) & " "
        Return RalleBex.Common.DatabaseFunctions.GetMYOBRecordset("SELECT * FROM MYOB.SalesInvoices " & strCriteria & " " & Ordering & ";", 0)
    End Function
End Class
End Namespace
