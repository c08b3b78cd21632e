Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Net.Mail
Imports System.Net.Http
Imports System.Reflection

''' <summary>
''' Module members are shared, so every file reads this one header value.
''' </summary>
Friend Module modOsCommerce

#Region "Declarations"
    ''Make sure the table header is the same across all the files. 
    Public OSCOMMERCE_TABLE_HEADER As String = ""

#End Region

End Module
