' Holds the columns of the English-language VirtueMart manufacturer table, named by the Joomla
' prefix and keyed on virtuemart_manufacturer_id.
Imports RalleBex
Imports RalleBex.Tables

Namespace Virtuemart.V2

    Partial Public Class vm_manufacturer_en_gb
        Inherits vmTable

        Public Property virtuemart_manufacturer_id As Integer?
        Public Property mf_name As String
        Public Property mf_email As String
        Public Property mf_desc As String
        Public Property mf_url As String
        Public Property metadesc As String
        Public Property metakey As String
        Public Property customtitle As String

        Public Property slug As String

        Public Property mf_mac_loc As String
        Public Property mf_subtitle As String

        ''' <summary>
        ''' Stores the given prefix in JOOMLA_TABLE_HEADER after the base table is set up.
        ''' </summary>
        Public Sub New(sTableHeader As String)
            MyBase.New(sTableHeader & "virtuemart_manufacturers_en_gb", "virtuemart_manufacturer_id", sTableHeader & "virtuemart_manufacturers_en_gb")
            JOOMLA_TABLE_HEADER = sTableHeader
        End Sub

        ''' <summary>
        ''' Returns the given manufacturer id unchanged, so the manufacturer id is itself the record
        ''' key here.
        ''' </summary>
        Public Function GetRecordID(iManufacturer As Integer) As Integer
            Try
                Return iManufacturer
            Catch ex As Exception
                Return 0
            End Try
        End Function

    End Class

End Namespace
