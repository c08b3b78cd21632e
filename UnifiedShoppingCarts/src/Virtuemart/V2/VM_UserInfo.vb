Imports System.Data
Imports RalleBex
Imports RalleBex.Tables
Imports RalleBex.Tables.GenericEntites

Namespace Virtuemart.V2
''' <summary>
''' VirtueMart user address table. The constructor switches the table to the prefixed
''' virtuemart_userinfos and its own index field.
''' </summary>
Public Class VM_UserInfo
    Inherits vmTable

    ''' <summary>
    ''' The constructor makes this the index field, in place of the user_info_id given to the base
    ''' constructor.
    ''' </summary>
    Public Property virtuemart_userinfo_id As Nullable(Of UInt32)

    ''' <summary>
    ''' LoadAddresses filters and sorts on this column, and uses it as the entity id when
    ''' primary_user_id is null or not positive.
    ''' </summary>
    Public Property virtuemart_user_id As Nullable(Of UInt32)

    ''' <summary>
    ''' LoadAddresses sorts by this after the user id, so the first address type in sort order comes
    ''' first for each user, and vm_user.getAddresses takes the first address as billing.
    ''' </summary>
    Public Property address_type As String

    Public Property address_type_name As String

    Public Property name As String

    Public Property company As String

    Public Property title As String

    Public Property last_name As String

    Public Property first_name As String

    Public Property middle_name As String

    Public Property phone_1 As String

    Public Property phone_2 As String

    Public Property fax As String

    Public Property address_1 As String

    Public Property address_2 As String

    Public Property address_3 As String

    Public Property city As String

    Public Property virtuemart_state_id As Nullable(Of Integer)

    Public Property virtuemart_country_id As Nullable(Of Integer)

    Public Property zip As String

    Public Property agreed As Nullable(Of Integer)

    Public Property tos As Nullable(Of Integer)

    Public Property customer_note As String

    Public Property created_on As Nullable(Of Date)

    Public Property created_by As Nullable(Of Integer)

    Public Property modified_on As Nullable(Of Date)

    Public Property modified_by As Nullable(Of Integer)

    Public Property locked_on As Nullable(Of Date)

    Public Property locked_by As Nullable(Of Integer)

    Public Property extra_field_5 As String

    Public Property guest_checkout As String

    Public Property Industry As String

    Public Property billing_email_address As String

    Public Property vm_newsletter As String

    Public Property bank_account_holder As String

    Public Property bank_account_nr As String

    Public Property bank_sort_code As String

    Public Property bank_name As String

    Public Property bank_account_type As String

    Public Property bank_iban As String

    Public Property extra_field_1 As String

    Public Property extra_field_2 As String

    Public Property extra_field_3 As String

    Public Property extra_field_4 As String

    Public Property vm_additional_payment_methods As String

    Public Property vm_survey As String

    ''' <summary>
    ''' When positive, LoadAddresses files the address under this user instead of
    ''' virtuemart_user_id.
    ''' </summary>
    Public Property primary_user_id As Nullable(Of UInt32)

    Public Property user_info_id As String

    Public Property external_id As String

    Public Property ns_cust_address_external_id As String

    Public Property ns_contact_address_external_id As String

    ''' <summary>
    ''' sTableHeader is the Joomla table prefix and is put before each table name. Example: a prefix
    ''' "abc_" gives the table "abc_virtuemart_userinfos".
    ''' </summary>
    Public Sub New(ByVal sTableHeader As String)
        MyBase.New(sTableHeader & "vm_user_info", "user_info_id", sTableHeader & "vm_user_info", Nothing)
        ' Kept so the input table name below can be built from the prefix.
        _JOOMLA_HEADER = sTableHeader
        _TABLE_HEADER = "virtuemart_"
        _TABLE_NAME = "userinfos"

        ' Set after the base constructor so the prefixed userinfos name replaces the vm_user_info
        ' name passed to it.
        _INPUT_TABLE = _JOOMLA_HEADER & _TABLE_HEADER & _TABLE_NAME
        ' Reads and writes go to the same prefixed table.
        _OUTPUT_TABLE = _INPUT_TABLE
        ' Key operations of the base table use this column rather than the user_info_id passed
        ' above.
        _INDEX_FIELD = "virtuemart_userinfo_id"
    End Sub


    ''' <summary>
    ''' Loads addresses with their state and country joined in. A null customer loads every user's
    ''' addresses. Returns Nothing if anything throws.
    ''' </summary>
    Public Function LoadAddresses(ByRef clCustomer As GEVMCustomer, oParams As GECustomerParams) As List(Of GEAddress)
        Try
            Dim lstAddresses As New List(Of GEAddress)
            If Not IsNothing(clCustomer) Then
                ' Adds to oParams.Criteria in place, so the caller's params keep this filter
                ' afterwards.
                oParams.Criteria.Add("virtuemart_user_id = " & clCustomer.internal_id)
            End If

            ' The state join matches on both state and country ids, so a state row attaches only
            ' when its country matches the address. Both joins are LEFT, so an address with no
            ' matching state or country is still returned. Sorting by virtuemart_user_id keeps
            ' each user's rows together, which the grouping in vm_user.getAddresses depends on.
            Dim strSQL As String = "SELECT * FROM " & SafeName(_INPUT_TABLE) & " AS U " _
                                           & " LEFT JOIN " & JOOMLA_TABLE_HEADER & "virtuemart_states AS States ON U.virtuemart_state_id = States.virtuemart_state_id And States.virtuemart_country_id = U.virtuemart_country_id " _
                                           & " LEFT JOIN " & JOOMLA_TABLE_HEADER & "virtuemart_countries AS Countries ON U.virtuemart_country_id = Countries.virtuemart_country_id " _
                                           & " " & oParams.getSQLCriteria _
                                           & " ORDER BY U.virtuemart_user_id, address_type, virtuemart_userinfo_id"

            ' Runs the query on the connection this table was given; an error here falls to the
            ' Catch and yields Nothing.
            Dim dtAddresses = GetDataTable(strSQL)

            For Each rowAddress As DataRow In dtAddresses.Rows
                Dim clAddress As New GEVMCustomerAddress
                ' Rows that LoadDataRow rejects are left out without any notice.
                If clAddress.LoadDataRow(rowAddress) Then
                    ' An address with a primary_user_id is attributed to that user, so it groups
                    ' under the primary account. Example: a row with virtuemart_user_id 12 and
                    ' primary_user_id 4 gets entity_id 4.
                    If Not IsDBNull(rowAddress("primary_user_id")) AndAlso rowAddress("primary_user_id") > 0 Then
                        ' The conversion from the row value to entity_id is implicit.
                        clAddress.entity_id = rowAddress("primary_user_id")
                    Else
                        clAddress.entity_id = rowAddress("virtuemart_user_id")
                    End If
                    lstAddresses.Add(clAddress)
                End If
            Next


            ' An empty list means the query matched no rows.
            Return lstAddresses
        Catch ex As Exception
            ' Callers can tell a failure from an empty result only by Nothing.
            Return Nothing
        End Try
    End Function

End Class
End Namespace
