' Maps the gw_manufacturers_extra_links table, whose rows pair an alias with a value for one
' manufacturer, and adds a lookup of a row's key by manufacturer and alias.
Imports RalleBex.Tables

Namespace Virtuemart.V2

    Public Class gw_manufacturers_extra_links   'Record CAN BE UPDATED/INSERTED/DELETED

        Inherits vmTable

        Public Property extra_links_id As Integer? ' p_k UNIQUE(pk, n, ai)
        Public Property virtuemart_manufacturer_id As Integer?
        Public Property field_alias As String
        Public Property field_value As String

        Public Sub New(sTableHeader As String)
            MyBase.New(sTableHeader & "gw_manufacturers_extra_links", "extra_links_id", sTableHeader & "gw_manufacturers_extra_links", Nothing)
            JOOMLA_TABLE_HEADER = sTableHeader
        End Sub

        ''' <summary>
        ''' Returns the key of the first row for the manufacturer and alias. It returns 0 when no
        ''' row matches, the table is Nothing, or anything throws, including a NULL key that cannot
        ''' convert to Integer.
        ''' </summary>
        Public Function GetRecordID(iManufacturer As Integer, sFieldAlias As String) As Integer
            Try
                ' The alias goes through clCommon.MYSQLText inside single quotes and the
                ' manufacturer is an Integer; the key field name is inserted as is, without
                ' SafeName.
                Dim SQL As String = "SELECT " & _INDEX_FIELD & " AS id FROM " & SafeName(_INPUT_TABLE) & " WHERE `virtuemart_manufacturer_id` = " & iManufacturer & " AND `field_alias` = '" & clCommon.MYSQLText(sFieldAlias) & "';"
                Dim dt As Data.DataTable = GetDataTable(SQL)
                If Not IsNothing(dt) Then
                    If dt.Rows.Count > 0 Then
                        Return dt.Rows(0)("id")
                    Else
                        Return 0
                    End If
                Else
                    Return 0
                End If
            Catch ex As Exception
                Return 0
            End Try
        End Function

    End Class

End Namespace
