' Wraps the shop's currency table. The constructor builds the table name from the configured cart
' prefix and fixes the key column. Callers can then read every currency row in key order through
' GetRecords, or look up one currency's key from its three-letter code through getID. Loading a
' single record is handed to the base table class.
Imports RalleBex.Tables
Public Class VM2_Currencies
    Inherits vmTable

    Private _shared As String

    ''' <summary>
    ''' Each currency column is held as text, whatever its database type, while the audit columns
    ''' further down use nullable dates and integers.
    ''' </summary>
    Public Property virtuemart_currency_id() As String
    Public Property virtuemart_vendor_id() As String
    Public Property currency_name() As String
    Public Property currency_code_2() As String
    Public Property currency_code_3() As String
    Public Property currency_numeric_code() As String
    Public Property currency_exchange_rate() As String
    Public Property currency_symbol() As String
    Public Property currency_decimal_place() As String
    Public Property currency_decimal_symbol() As String
    Public Property currency_thousands() As String
    Public Property currency_positive_style() As String
    Public Property currency_negative_style() As String
    Public Property ordering() As String
    Public Property published() As String



    Public Property created_on() As Nullable(Of DateTime)
    Public Property created_by() As Integer
    Public Property modified_on() As Nullable(Of DateTime)
    Public Property modified_by() As Integer
    Public Property locked_on() As Nullable(Of DateTime)
    Public Property locked_by() As Integer

    '    The column order is identical to the order of the table e.g. orders - 'v112_virtuemart_orders'


    Public Sub New()
        ' The base is given its names first, then the fields below are assigned directly. The full
        ' table name is the configured prefix, then "virtuemart_", then "currencies", so a prefix
        ' of "abc_" gives "abc_virtuemart_currencies".
        MyBase.New("currencies", "virtuemart_currency_id", "currencies", Nothing)
        _JOOMLA_HEADER = modTransfer.VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix
        _TABLE_HEADER = "virtuemart_"
        _TABLE_NAME = "currencies"
        _INPUT_TABLE = _JOOMLA_HEADER & _TABLE_HEADER & _TABLE_NAME

        ' Reads and writes target the same table.
        _OUTPUT_TABLE = _INPUT_TABLE
        _INDEX_FIELD = "virtuemart_currency_id"
        _TRANSLATION_FIELDS = ""

        _SRC_MAPPING_FIELDS = New ArrayList
        _SRC_MAPPING_FIELDS.Add("")
        _DEST_MAPPING_FIELDS = New ArrayList
        _DEST_MAPPING_FIELDS.Add("")
        _IN_MYOB_FIELD_NAME = ""
    End Sub


    'Load it from DB. Give null for RecordID if you wish to load it from <_INPUT_FIELD>
    Public Overloads Sub Load(Optional ByVal RecordID As Double = Nothing, Optional ByVal UserID As String = "")
        ' The record id is passed on as text, and when it is omitted it defaults to 0, so the base
        ' receives "0".
        MyBase.Load(CStr(RecordID), Nothing)
    End Sub

    Public Function GetRecords() As ADODB.Recordset
        Dim SQL As String
        ' Returns every row sorted on the key column, with the table and key names passed through
        ' SafeName.
        SQL = "SELECT * FROM " & SafeName(_INPUT_TABLE) & " ORDER BY " & SafeName(_INDEX_FIELD) & ";"
        GetRecords = GetRecordset(SQL, "")
    End Function

    Public Function getID(ByVal sCurrencyCode As String) As Integer
        Try
            Dim SQL As String
            ' Backslashes are doubled and single quotes are doubled before the code is wrapped in
            ' quotes, so A'B is sent as 'A''B'.
            SQL = "SELECT " & SafeName(_INDEX_FIELD) & " AS id FROM " & SafeName(_INPUT_TABLE) & " WHERE currency_code_3 = '" & Replace(Replace(sCurrencyCode, "\", "\\"), "'", "''") & "'"
            Dim rs As ADODB.Recordset = GetRecordset(SQL, "")
            ' Only the first matching row's key is used. No match, or any error from the query or
            ' the CInt conversion, gives 0, so callers must treat 0 as not found.
            If Not rs.EOF Then
                getID = CInt(rs.Fields("id").Value)
            Else
                getID = 0
            End If
        Catch ex As Exception
            getID = 0
        End Try

    End Function
End Class
