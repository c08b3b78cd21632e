' Maps the prefixed countries table, with status kept as text; the customer loader reads every row
' through it to turn country ids into names.
Imports RalleBex
Imports RalleBex.Tables
Imports RalleBex.Tables.GenericEntites


Namespace ZenCart
Partial Public Class zc_country
    Inherits MYSQL_Table
    Private _status As String

#Region "    Field Definitions"
    Public Property countries_id As Integer?
    Public Property countries_name As String
    Public Property countries_iso_code_2 As String
    Public Property countries_iso_code_3 As String
    Public Property address_format_id As Integer?
    Public Property status() As String
        Get
            Return _status
        End Get
        Set(ByVal Value As String)
            _status = CBool(Value)
        End Set
    End Property
#End Region


    Public Sub New(sTableHeader As String)

        ' With a header of "zen_" the table becomes "zen_countries", keyed on countries_id.
        MyBase.New($"{sTableHeader}countries", "countries_id", sTableHeader & "countries", Nothing)

        modOpencart.OPENCART_TABLE_HEADER = sTableHeader

    End Sub


End Class
End Namespace
