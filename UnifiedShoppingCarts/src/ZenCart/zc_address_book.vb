' Maps the prefixed address_book table onto a MYSQL_Table with one property per column; the
' customer loader reads every row through it.
Imports RalleBex
Imports RalleBex.Tables
Imports RalleBex.Tables.GenericEntites

Namespace ZenCart
Public Class zc_address_book
    Inherits MYSQL_Table

#Region "    Field Definitions"
    Public Property address_book_id As Integer?
    Public Property customers_id As Integer?
    Public Property entry_gender As String
    Public Property entry_company As String
    Public Property entry_firstname As String
    Public Property entry_lastname As String
    Public Property entry_street_address As String
    Public Property entry_suburb As String
    Public Property entry_postcode As String
    Public Property entry_city As String
    Public Property entry_state As String
    Public Property entry_country_id As Integer?
    Public Property entry_zone_id As Integer?
#End Region

    Public Sub New(sTableHeader As String)

        ' The prefix is prepended to the table name, so a header of "zen_" gives
        ' "zen_address_book".
        MyBase.New($"{sTableHeader}address_book", "address_book_id", sTableHeader & "address_book", Nothing)

        ' Stores the prefix where the customer loaders read it back.
        ZENCART_TABLE_HEADER = sTableHeader

    End Sub


End Class
End Namespace
