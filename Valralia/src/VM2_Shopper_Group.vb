Imports RalleBex.Tables
''' <summary>
''' Maps one row of the prefixed virtuemart_shoppergroups table onto properties and adds lookups
''' that link users, pricing level names and shopper groups. The constructor fixes the table and key
''' names that Load and GetRecords use. GetMatchingShopperGroups turns a list of group names into a
''' list of group ids. GetChildUsers widens a list of user ids. GetMainShopperGroupForUser finds the
''' name of a user's lowest-numbered group. The lookups open no state of their own; each query runs
''' against whatever database the base table is connected to.
''' </summary>
Public Class VM2_Shopper_Group
    Inherits vmTable
    'TABLE STRUCTURE FOR Joomla25_virtuemart_shoppergroups
    'id                                 int(11)                                       NULL		
    'virtuemart_shoppergroup_id         int(1) unsigned   Auto_Increment  Primary Key NOT NULL		
    'virtuemart_vendor_id               int(1) unsigned                         NOT NULL		
    'shopper_group_name                 varchar(255)                                  NULL		
    'shopper_group_desc                 varchar(255)                                  NULL		
    'custom_price_display               tinyint(1) unsigned                     NOT NULL		
    'price_display                      varchar(255)                            NOT NULL		
    'sgrp_additional                    text                                          NULL		
    'ordering	                        int(2)                                  NOT NULL		
    'published	                        tinyint(1)                              NOT NULL		
    'created_on	                        datetime                                NOT NULL		
    'created_by	                        int(1)                                  NOT NULL		
    'modified_on                        datetime                                NOT NULL		
    'modified_by	                    int(1)                                  NOT NULL		
    'locked_on	                        datetime                                NOT NULL		
    'locked_by	                        int(1)                                  NOT NULL		

    Protected _virtuemart_shoppergroup_id As Integer
    Protected _virtuemart_vendor_id As Integer
    Protected _shopper_group_name As String
    Protected _shopper_group_desc As String
    Protected _custom_price_display As String
    Protected _price_display As String
    Protected _sgrp_additional As String
    Protected _ordering As Integer
    Protected _published As Integer
    Protected _created_on As Nullable(Of Date)
    Protected _created_by As Integer
    Protected _modified_on As Nullable(Of Date)
    Protected _modified_by As Integer
    Protected _locked_on As Nullable(Of Date)
    Protected _locked_by As Integer

    Property virtuemart_shoppergroup_id As Integer
        Get
            Return _virtuemart_shoppergroup_id
        End Get
        Set(value As Integer)
            _virtuemart_shoppergroup_id = value
        End Set
    End Property

    Property virtuemart_vendor_id As Integer
        Get
            Return _virtuemart_vendor_id
        End Get
        Set(value As Integer)
            _virtuemart_vendor_id = value
        End Set
    End Property

    Property shopper_group_name As String
        Get
            Return _shopper_group_name
        End Get
        Set(value As String)
            _shopper_group_name = value
        End Set
    End Property

    Property shopper_group_desc As String
        Get
            Return _shopper_group_desc
        End Get
        Set(value As String)
            _shopper_group_desc = value
        End Set
    End Property

    Property custom_price_display As String
        Get
            Return _custom_price_display
        End Get
        Set(value As String)
            _custom_price_display = value
        End Set
    End Property

    Property price_display As String
        Get
            Return _price_display
        End Get
        Set(value As String)
            _price_display = value
        End Set
    End Property

    Property sgrp_additional As String
        Get
            Return _sgrp_additional
        End Get
        Set(value As String)
            _sgrp_additional = value
        End Set
    End Property

    Property ordering As Integer
        Get
            Return _ordering
        End Get
        Set(value As Integer)
            _ordering = value
        End Set
    End Property

    Property published As Integer
        Get
            Return _published
        End Get
        Set(value As Integer)
            _published = value
        End Set
    End Property

    Property created_on As Nullable(Of Date)
        Get
            Return _created_on
        End Get
        Set(value As Nullable(Of Date))
            _created_on = value
        End Set
    End Property

    Property created_by As Integer
        Get
            Return _created_by
        End Get
        Set(value As Integer)
            _created_by = value
        End Set
    End Property

    Property modified_on As Nullable(Of Date)
        Get
            Return _modified_on
        End Get
        Set(value As Nullable(Of Date))
            _modified_on = value
        End Set
    End Property

    Property modified_by As Integer
        Get
            Return _modified_by
        End Get
        Set(value As Integer)
            _modified_by = value
        End Set
    End Property

    Property locked_on As Nullable(Of Date)
        Get
            Return _locked_on
        End Get
        Set(value As Nullable(Of Date))
            _locked_on = value
        End Set
    End Property

    Property locked_by As Integer
        Get
            Return _locked_by
        End Get
        Set(value As Integer)
            _locked_by = value
        End Set
    End Property

    ''' <summary>
    ''' Reads and writes go to the same table, since the output table is set equal to the input
    ''' table. The index field virtuemart_shoppergroup_id is both the key passed to the base
    ''' constructor and the column GetRecords sorts on.
    ''' </summary>
    Sub New()
        'virtuemart_shoppergroups

        MyBase.New(VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "virtuemart_shoppergroups", "virtuemart_shoppergroup_id", VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "virtuemart_shoppergroups", Nothing)
        _JOOMLA_HEADER = VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix
        _TABLE_HEADER = "virtuemart_"
        _TABLE_NAME = "shoppergroups"
        _OUTPUT_TABLE = _INPUT_TABLE
        _TRANSLATION_FIELDS = ""
        _SRC_MAPPING_FIELDS = New ArrayList From {""}
        _DEST_MAPPING_FIELDS = New ArrayList From {""}
        _INDEX_FIELD = "virtuemart_shoppergroup_id"
        _NAME_FIELD = "shopper_group_name"
        _IN_MYOB_FIELD_NAME = ""

    End Sub

    ''' <summary>
    ''' Shadows hides the base Load rather than overriding it, so a call through a base-typed
    ''' reference runs the base version. The numeric RecordID is passed on as text, so 12 becomes
    ''' "12". UserID is ignored and Nothing is passed in its place.
    ''' </summary>
    Public Shadows Sub Load(Optional RecordID As Double = 0, Optional UserID As String = "")
        MyBase.Load(CStr(RecordID), Nothing)
    End Sub

    ''' <summary>
    ''' Like Load, this shadows the base method. Callers holding this exact type get every group, in
    ''' ascending order of virtuemart_shoppergroup_id.
    ''' </summary>
    Public Shadows Function GetRecords() As ADODB.Recordset
        Dim query As String
        query = "SELECT * FROM " & SafeName(_INPUT_TABLE) & " ORDER BY " & SafeName(_INDEX_FIELD) & ";"
        Return GetRecordset(query, "")
    End Function

    Public Function GetMatchingShopperGroups(sPricingLevelNames As String) As String
        Try
            ' sPricingLevelNames is inserted into IN (...) as it is, so it must already be a
            ' quoted, comma-separated SQL list such as 'GOLD','TRADE'. Groups flagged default = 1
            ' are always included. The single result row holds the matching ids joined by ", ",
            ' for example "1, 4".
            Dim sQuery As String = "SELECT GROUP_CONCAT(`virtuemart_shoppergroup_id` SEPARATOR ', ') AS matching_groups FROM " & SafeName(_INPUT_TABLE) & " WHERE `shopper_group_name` IN (" & sPricingLevelNames & ") OR `default` = 1;"
            Dim drGroups As DataTable = GetDataTable(sQuery)
            Return drGroups.Rows(0)("matching_groups").ToString

        Catch ex As Exception
            ' On any error the caller gets "0", the id of a single group, instead of an exception.
            Return "0"
        End Try
    End Function

    ''' <summary>
    ''' The parameter has no declared type, so it arrives as an Object holding a comma-separated id
    ''' list. It comes back as that list plus the ids of its direct children. For example, "7"
    ''' becomes "7,12,15" when users 12 and 15 name 7 as their primary user. The query runs once, so
    ''' children of those children are not added.
    ''' </summary>
    Public Function GetChildUsers(sListToCheck) As String
        Try
            Dim sQuery As String = "SELECT virtuemart_user_id, primary_user_id FROM " & VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "virtuemart_userinfos WHERE primary_user_id IN (" & sListToCheck & ") AND virtuemart_user_id <> primary_user_id " _
                & "AND primary_user_id IS NOT NULL AND primary_user_id > 0 "
            Dim drChildren As DataTable = GetDataTable(sQuery)

            For Each row As DataRow In drChildren.Rows
                ' This repeats the SQL filter primary_user_id > 0. Each returned row therefore
                ' passes, and the user id is appended after a comma.
                If Val(Trim(row("primary_user_id").ToString)) > 0 Then
                    'it's a child. Add to the list:
                    sListToCheck &= "," & Val(row("virtuemart_user_id").ToString).ToString.Trim
                End If
            Next

        Catch ex As Exception
            ' Unlike the other lookups here, errors are rethrown to the caller and are not turned
            ' into a default value.
            Throw
        End Try

        Return CStr(sListToCheck)

    End Function

    Public Function GetMainShopperGroupForUser(iUserID As Integer) As String
        Try
            ' The subquery takes the smallest group id among the user's memberships. A user with
            ' no memberships makes MIN return NULL, which matches no row, so the method returns
            ' "".
            Dim sQuery As String = "SELECT * FROM " & _INPUT_TABLE & " WHERE virtuemart_shoppergroup_id IN (SELECT MIN(virtuemart_shoppergroup_id) as mingroup FROM " & VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "virtuemart_vmuser_shoppergroups AS sg WHERE virtuemart_user_id = " & iUserID & ");"
            Dim drGroup As DataTable = GetDataTable(sQuery)
            If drGroup.Rows.Count > 0 Then

                ' When the lowest group is flagged default, the result is "" just as it is for a
                ' user with no group. A caller cannot tell these two cases apart.
                If drGroup.Rows(0)("default") = 0 Then
                    Return drGroup.Rows(0)("shopper_group_name").ToString.Trim
                Else
                    Return ""
                End If
            Else
                Return ""
            End If

        Catch ex As Exception
            Return ""
        End Try
    End Function
End Class
