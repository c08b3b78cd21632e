' Maps three VirtueMart tables, whose names start with a prefix passed to each constructor, onto
' MYSQL_Table-based classes and adds lookups on them. The shopper-group class fills two
' dictionaries from one query the first time either lookup needs them, then answers from memory.
' The order-userinfo class turns joined address rows into one address per order. The vendor class
' reads an id or currency from the first vendor row. Lookup failures come back as -1, and a failed
' address query comes back as Nothing.
Imports System.Data.Odbc
Imports RalleBex.Enumerations
Imports RalleBex.Tables
Imports RalleBex.Tables.GenericEntites
Imports RalleBex.Filters
Imports RalleBex.Classes
Imports RalleBex
Imports System.Net.Mail

Namespace Virtuemart.V2
Public Class vm_shoppergroup
  Inherits MYSQL_Table

  Property virtuemart_shoppergroup_id As Nullable(Of Integer)
  Property virtuemart_vendor_id As Nullable(Of Integer)
  Property shopper_group_name As String
  Property shopper_group_desc As String
  Property custom_price_display As Nullable(Of Integer)
  Property price_display As String
  Property is_default As Nullable(Of Boolean)
  Property sgrp_additional As Nullable(Of Integer)
  Property ordering As Nullable(Of Integer)
  Property is_shared As Nullable(Of Boolean)
  Property published As Nullable(Of Integer)
  Property created_on As Nullable(Of Date)
  Property created_by As Nullable(Of Integer)
  Property modified_on As Nullable(Of Date)
  Property modified_by As Nullable(Of Integer)
  Property locked_on As Nullable(Of Date)
  Property locked_by As Nullable(Of Integer)
  Property external_id As Nullable(Of Integer)


  Public Sub New(ByVal sTableHeader As String)
    MyBase.New(sTableHeader & "virtuemart_shoppergroups", "virtuemart_shoppergroup_id", sTableHeader & "virtuemart_shoppergroups")
    JOOMLA_TABLE_HEADER = sTableHeader

  End Sub

  ''' <summary>
  ''' Keyed by the upper-cased, trimmed group name, or by the MYOB= tag in the description when
  ''' there is one. Stays Nothing until LoadShopperGroups succeeds.
  ''' </summary>
  Public ShopperGroupMap As Dictionary(Of String, Integer) = Nothing
  ''' <summary>
  ''' Keyed by the upper-cased, trimmed external_id. A DBNull external_id becomes an empty key, and
  ''' only the first such row is kept.
  ''' </summary>
  Public ShopperGroupIDMap As Dictionary(Of String, Integer) = Nothing

  ''' <summary>
  ''' Stored keys are upper-cased and trimmed, but the key is looked up exactly as passed, so it
  ''' only matches in that form. A blank argument skips every Return and yields the Integer default
  ''' 0. Nothing throws and yields -1.
  ''' </summary>
  Public Function getID(sExternal_id As String) As Integer
    Try
      If sExternal_id.Trim.Length > 0 Then
        If IsNothing(ShopperGroupIDMap) Then
          If Not LoadShopperGroups() Then Return -1
        End If
        If ShopperGroupIDMap.ContainsKey(sExternal_id) Then
          Return ShopperGroupIDMap(sExternal_id)
        Else
          Return -1
        End If
      End If
    Catch ex As Exception
      Return -1
    End Try
  End Function

  ''' <summary>
  ''' Two names are answered before any load: "SPECIAL" gives 99999, and the configured default
  ''' price level gives 0. Both are compared case-insensitively and after trimming. Any other name
  ''' is looked up upper-cased and trimmed, giving -1 when absent, when loading fails, or when the
  ''' name or oParams is Nothing.
  ''' </summary>
  Public Overridable Function GetShopperGroupID(ByVal sShopperGroupName As String, ByVal oParams As GEParams) As Integer
    Try
      If sShopperGroupName.ToUpper.Trim = "SPECIAL" Then Return 99999
      If sShopperGroupName.ToUpper.Trim = oParams.DefaultPriceLevelName.ToUpper.Trim Then Return 0
      If IsNothing(ShopperGroupMap) Then
        If Not LoadShopperGroups() Then Return -1
      End If
      If Not ShopperGroupMap.ContainsKey(sShopperGroupName.ToString.ToUpper.Trim) Then Return -1
      Return ShopperGroupMap(sShopperGroupName.ToString.ToUpper.Trim)

    Catch ex As Exception
      Return -1
    End Try
  End Function

  ''' <summary>
  ''' Returns False on an empty table and leaves both maps Nothing, so the next lookup retries the
  ''' query.
  ''' </summary>
  Protected Function LoadShopperGroups() As Boolean
    Try
      Dim SQL As String = "SELECT " & _INDEX_FIELD & " AS id, shopper_group_name AS `name`, `shopper_group_desc` AS `desc`, external_id" &
                          " FROM " & SafeName(_INPUT_TABLE) & "virtuemart_shoppergroups" &
                          " ORDER BY shopper_group_name;"
      Dim dt As DataTable = GetDataTable(SQL)
      If dt.Rows.Count > 0 Then
        ShopperGroupMap = New Dictionary(Of String, Integer)
        ShopperGroupIDMap = New Dictionary(Of String, Integer)
        For Each dr As DataRow In dt.Rows
          Dim sKey As String = dr("name").ToString.ToUpper.Trim
          ' A MYOB= tag in the description overrides the name as key. For example, "Retail;
          ' myob=Level B; x" is upper-cased, split after MYOB= into "LEVEL B; X", then cut at the
          ' first ';' to give "LEVEL B".
          If dr("desc").ToString.ToUpper.Contains("MYOB=") Then
            Dim sKeys As String() = dr("desc").ToString.ToUpper.Trim.Split(New String() {"MYOB="}, StringSplitOptions.None)
            If sKeys.Count > 1 Then
              sKey = sKeys(1).Split(";"c)(0).Trim
            End If
          End If
          ' Rows arrive ordered by name, so when two rows share a key the alphabetically first
          ' group keeps it.
          If Not ShopperGroupMap.ContainsKey(sKey) Then ShopperGroupMap.Add(sKey, CInt(dr("id")))
          If Not ShopperGroupIDMap.ContainsKey(dr("external_id").ToString.ToUpper.Trim) Then ShopperGroupIDMap.Add(dr("external_id").ToString.ToUpper.Trim, CInt(dr("id")))
        Next
      Else
        Return False
      End If
      Return True
    Catch ex As Exception
      Return False
    End Try
  End Function

End Class

Public Class vm_order_userinfo
  Inherits vmTable

  Property virtuemart_userinfo_id As Nullable(Of UInteger)
  Property virtuemart_user_id As UInteger
  Property address_type As String
  Property address_type_name As String
  Property name As String
  Property company As String
  Property title As String
  Property last_name As String
  Property first_name As String
  Property middle_name As String
  Property phone_1 As String
  Property phone_2 As String
  Property fax As String
  Property address_1 As String
  Property address_2 As String
  Property address_3 As String
  Property building_name As String
  Property city As String
  Property virtuemart_state_id As Integer
  Property virtuemart_country_id As Nullable(Of Integer)
  Property zip As String
  Property agreed As Integer
  Property tos As Integer
  Property customer_note As String
  Property atl As Integer
  Property delivery_instructions As String
  Property created_on As Date
  Property created_by As Integer
  Property modified_on As Date
  Property modified_by As Integer
  Property locked_on As Date
  Property locked_by As Integer
  Property extra_field_5 As String
  Property guest_checkout As String
  Property Industry As String
  Property billing_email_address As String
  Property vm_newsletter As String
  Property bank_account_holder As String
  Property bank_account_nr As String
  Property bank_sort_code As String
  Property bank_name As String
  Property bank_account_type As String
  Property bank_iban As String
  Property extra_field_1 As String
  Property extra_field_2 As String
  Property extra_field_3 As String
  Property extra_field_4 As String
  Property vm_additional_payment_methods As String
  Property vm_survey As String
  Property primary_user_id As Nullable(Of UInteger)
  Property user_info_id As String
  Property external_id As String
  Property ns_cust_address_external_id As String
  Property ns_contact_address_external_id As String

  Public Sub New(ByVal sTableHeader As String)
    MyBase.New(sTableHeader & "virtuemart_order_userinfos", "virtuemart_order_userinfo_id", sTableHeader & "virtuemart_order_userinfos")
    JOOMLA_TABLE_HEADER = sTableHeader
  End Sub

  ''' <summary>
  ''' Returns one address per order id, and orders with no rows are left out. An empty array
  ''' produces "IN ()", which the query rejects, so the result is Nothing.
  ''' </summary>
  Public Function GetShippingAddresses(ByVal iOrderID() As Integer) As Dictionary(Of Integer, GEAddress)
    Try
      ' Within an order, rows are sorted by address_type and then by userinfo id, so "BT" rows
      ' come before "ST" rows.
      Dim SQL As String = "SELECT * FROM " & SafeName(_INPUT_TABLE) & " AS U " &
                          " LEFT JOIN " & JOOMLA_TABLE_HEADER & "virtuemart_states AS States ON U.virtuemart_state_id = States.virtuemart_state_id And States.virtuemart_country_id = U.virtuemart_country_id " &
                          " LEFT JOIN " & JOOMLA_TABLE_HEADER & "virtuemart_countries AS Countries ON U.virtuemart_country_id = Countries.virtuemart_country_id " &
                          " WHERE virtuemart_order_id IN (" & String.Join(",", iOrderID) & ") " &
                          " ORDER BY virtuemart_order_id, address_type, virtuemart_order_userinfo_id"
      Dim dt As DataTable = GetDataTable(SQL)


      Dim oReturns As New Dictionary(Of Integer, GEAddress)

      For Each dr As DataRow In dt.Rows
        ' The first row of an order always creates its entry, and every ST row replaces it. With
        ' BT then ST, the ST address wins. With several ST rows, the one with the highest userinfo
        ' id wins. An order with no ST row keeps its first row.
        If dr("address_type") = "ST" Or Not oReturns.ContainsKey(CInt(dr("virtuemart_order_id"))) Then
          Dim oAddr As New GEVMOrderAddress
          oAddr.LoadDataRow(dr)
          ' A company becomes the entity, with the joined first and last name as attention.
          ' Without a company the person's name is the entity, unless both parts are empty.
          If dr("company").ToString.Length > 0 Then
            oAddr.entity_name = CStr(dr("company"))
            oAddr.attn_name = Trim(dr("first_name").ToString & " " & dr("last_name").ToString)
          Else
            If dr("first_name").ToString.Length + dr("last_name").ToString.Length > 0 Then
              oAddr.entity_name = Trim(dr("first_name").ToString & " " & dr("last_name").ToString)
            End If
          End If
          If oReturns.ContainsKey(CInt(dr("virtuemart_order_id"))) Then
            oReturns(CInt(dr("virtuemart_order_id"))) = oAddr
          Else
            oReturns.Add(CInt(dr("virtuemart_order_id")), oAddr)
          End If
        End If
      Next
      Return oReturns
    Catch ex As Exception
      Return Nothing
    End Try
  End Function

End Class


Public Class vm_vendor
  Inherits MYSQL_Table

  Property virtuemart_vendor_id As Nullable(Of Integer)
  Property vendor_name As String
  Property vendor_currency As Nullable(Of Integer)
  Property vendor_accepted_currencies As String
  Property vendor_params As String
  Property metarobot As String
  Property metaauthor As String
  Property created_on As Nullable(Of Date)
  Property created_by As Nullable(Of Integer)
  Property modified_on As Nullable(Of Date)
  Property modified_by As Nullable(Of Integer)
  Property locked_on As Nullable(Of Date)
  Property locked_by As Nullable(Of Integer)

  Public Sub New(ByVal sTableHeader As String)
    MyBase.New(sTableHeader & "virtuemart_vendors", "virtuemart_vendor_id", sTableHeader & "virtuemart_vendors")
    JOOMLA_TABLE_HEADER = sTableHeader
  End Sub

  ''' <summary>
  ''' Reads the first row of an unfiltered, unordered select, so with several vendors the database's
  ''' row order decides the result. Returns -1 when the table is empty or the read fails.
  ''' </summary>
  Public Function getDefaultVendorID() As Integer
    Try
      Dim SQL As String = "SELECT " & SafeName(_INDEX_FIELD) & " AS id FROM " & SafeName(_INPUT_TABLE) & ";"
      Dim dt As DataTable = GetDataTable(SQL)
      If dt.Rows.Count > 0 Then
        Return CInt(Val(dt.Rows(0).Item("id")))
      Else
        Return -1
      End If

    Catch ex As Exception
      Return -1
    End Try
  End Function

  Public Function getVendorCurrency(Optional ByVal iVendorID As Integer = 0) As Integer
    Try
      Dim sWHERE As String = ""
      ' Zero or a negative id leaves out the WHERE clause, so the currency comes from whichever
      ' vendor row is returned first.
      If iVendorID > 0 Then sWHERE = " WHERE " & SafeName(_INDEX_FIELD) & " = " & iVendorID
      Dim SQL As String = "SELECT vendor_currency FROM " & SafeName(_INPUT_TABLE) & " " & sWHERE
      Dim dt As DataTable = GetDataTable(SQL)
      ' -1 means no matching row or a failed query.
      If dt.Rows.Count > 0 Then
        Return CInt(Val(dt.Rows(0).Item("vendor_currency")))
      Else
        Return -1
      End If

    Catch ex As Exception
      Return -1
    End Try
  End Function
End Class
End Namespace
