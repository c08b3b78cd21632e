' Maps a set of user, group and vendor tables of the shopping-cart database onto vmTable
' subclasses, whose properties mirror the table columns. Every table name is built from the cart
' connection's table prefix when an instance is constructed. The query helpers build SQL text, run
' it through GetDataTable or ExecuteSQL, and return 0, Nothing or False when a query fails, except
' SetSubCardPricing, which rethrows. SetSubCardPricing aligns shopper-group memberships in two
' passes. First it removes default-group rows from users who also belong to a group with an
' external_id. Then it gives each non-primary billing user the qualifying group of its primary
' user.
Imports System.Web
Imports PrisaVel.clsAppEventLog
Imports PrisaVel.clsLibraryEventArgs
Imports RalleBex.Tables

Imports RalleBex.clsConnector
Imports RalleBex.clsConnector.DatabaseProductConstants
Imports RalleBex.clsConnector.ConnectionParams

''' <summary>
''' Row wrapper for the user-to-group map table, with one user_id and one group_id per row.
''' </summary>
Public Class VM2_User_Group_Map
    Inherits vmTable

#Region "Fields"
    Protected _user_id As Integer
    Protected _group_id As Integer

#End Region
#Region "Properties"
    Public Property user_id As Integer
        Get
            Return _user_id
        End Get
        Set(value As Integer)
            _user_id = value
        End Set
    End Property

    Public Property group_id As Integer
        Get
            Return _group_id
        End Get
        Set(value As Integer)
            _group_id = value
        End Set
    End Property
#End Region

#Region "Construction/Destruction"

    Public Sub New()
        ' The prefix is read once, here. Changing the connection option later does not retarget an
        ' instance that already exists.
        MyBase.New(VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "user_usergroup_map", "id", VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "user_usergroup_map", Nothing)
        _JOOMLA_HEADER = VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix
        _TABLE_NAME = "user_usergroup_map"
        ' Input and output are the same table, so records are read from and written back to one
        ' place.
        _OUTPUT_TABLE = _INPUT_TABLE
        _TRANSLATION_FIELDS = ""
        ' Each mapping list gets a single empty-string entry rather than staying empty, and the
        ' translation field string is empty. This pattern repeats in the other constructors.
        _SRC_MAPPING_FIELDS = New ArrayList
        _SRC_MAPPING_FIELDS.Add("")
        _DEST_MAPPING_FIELDS = New ArrayList
        _DEST_MAPPING_FIELDS.Add("")
        ' The key column handed to the base constructor is "id", while _INDEX_FIELD names user_id
        ' and _NAME_FIELD names group_id.
        _INDEX_FIELD = "user_id"
        _NAME_FIELD = "group_id"
        _IN_MYOB_FIELD_NAME = ""
    End Sub

#End Region

End Class

''' <summary>
''' Row wrapper for the vendors table. It adds one query that reads the vendor currency.
''' </summary>
Public Class VM2_Vendors
    Inherits RalleBex.Tables.vmTable

#Region "Fields"

    Protected _virtuemart_vendor_id As Integer
    Protected _vendor_name As String
    Protected _vendor_currency As Integer
    Protected _vendor_accepted_currencies As String
    Protected _vendor_params As String
    Protected _metarobot As String
    Protected _metaauthor As String
    ''' <summary>
    ''' Nullable dates let a missing timestamp stay unset instead of defaulting to Date.MinValue.
    ''' </summary>
    Protected _created_on? As Date
    Protected _created_by As Integer
    Protected _modified_on? As Date
    Protected _modified_by As Integer
    Protected _locked_on? As Date
    Protected _locked_by As Integer

#End Region

#Region "Properties"

    Public Property virtuemart_vendor_id As Integer
        Get
            Return _virtuemart_vendor_id
        End Get
        Set(value As Integer)
            _virtuemart_vendor_id = value
        End Set
    End Property

    Public Property vendor_name As String
        Get
            Return _vendor_name
        End Get
        Set(value As String)
            _vendor_name = value
        End Set
    End Property

    Public Property vendor_currency As Integer
        Get
            Return _vendor_currency
        End Get
        Set(value As Integer)
            _vendor_currency = value
        End Set
    End Property

    Public Property vendor_accepted_currencies As String
        Get
            Return _vendor_accepted_currencies
        End Get
        Set(value As String)
            _vendor_accepted_currencies = value
        End Set
    End Property

    Public Property vendor_params As String
        Get
            Return _vendor_params
        End Get
        Set(value As String)
            _vendor_params = value
        End Set
    End Property

    Public Property metarobot As String
        Get
            Return _metarobot
        End Get
        Set(value As String)
            _metarobot = value
        End Set
    End Property

    Public Property metaauthor As String
        Get
            Return _metaauthor
        End Get
        Set(value As String)
            _metaauthor = value
        End Set
    End Property

    Public Property created_on As Date?
        Get
            Return _created_on
        End Get
        Set(value? As Date)
            _created_on = value
        End Set
    End Property

    Public Property created_by As Integer
        Get
            Return _created_by
        End Get
        Set(value As Integer)
            _created_by = value
        End Set
    End Property

    Public Property modified_on As Date?
        Get
            Return _modified_on
        End Get
        Set(value? As Date)
            _modified_on = value
        End Set
    End Property

    Public Property modified_by As Integer
        Get
            Return _modified_by
        End Get
        Set(value As Integer)
            _modified_by = value
        End Set
    End Property

    Public Property locked_on As Date?
        Get
            Return _locked_on
        End Get
        Set(value? As Date)
            _locked_on = value
        End Set
    End Property

    Public Property locked_by As Integer
        Get
            Return _locked_by
        End Get
        Set(value As Integer)
            _locked_by = value
        End Set
    End Property

#End Region

#Region "Construction/Destruction"

    Public Sub New()
        ' The physical table is the prefix plus "virtuemart_vendors", keyed on
        ' virtuemart_vendor_id, and it is used for both input and output.
        MyBase.New(VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "virtuemart_vendors", "virtuemart_vendor_id", VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "virtuemart_vendors", Nothing)
        _JOOMLA_HEADER = VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix
        _TABLE_HEADER = "virtuemart_"
        _TABLE_NAME = "vendors"
        _OUTPUT_TABLE = _INPUT_TABLE
        _TRANSLATION_FIELDS = ""
        _SRC_MAPPING_FIELDS = New ArrayList
        _SRC_MAPPING_FIELDS.Add("")
        _DEST_MAPPING_FIELDS = New ArrayList
        _DEST_MAPPING_FIELDS.Add("")
        _INDEX_FIELD = "virtuemart_vendor_id"
        _NAME_FIELD = "vendor_name"
        _IN_MYOB_FIELD_NAME = ""
    End Sub

    ''' <summary>
    ''' Returns the vendor_currency of the first row the vendors table yields. It returns 0 when the
    ''' table has no rows or the query fails.
    ''' </summary>
    Public Function getDefaultCurrencyID() As Integer
        Try
            Dim sSQL As String
            ' The query has no WHERE or ORDER BY. With several vendor rows, whichever row the
            ' database returns first supplies the value.
            sSQL = "SELECT vendor_currency FROM " & SafeName(_INPUT_TABLE) & " "
            Dim dt As DataTable
            dt = GetDataTable(sSQL)
            If dt.Rows.Count > 0 Then
                ' The column value is converted implicitly to Integer. A DBNull or non-numeric
                ' value throws here and is caught, so the result becomes 0.
                getDefaultCurrencyID = dt.Rows(0).Item("vendor_currency")
            Else
                getDefaultCurrencyID = 0
            End If
        Catch ex As Exception
            getDefaultCurrencyID = 0
        End Try
    End Function
#End Region

End Class

''' <summary>
''' Row wrapper for the user groups table, keyed on id with title as its name field.
''' </summary>
Public Class VM2_User_Group
    Inherits vmTable

#Region "Fields"
    Protected _id As Integer
    Protected _parent_id As Integer
    Protected _lft As Integer
    Protected _rgt As Integer
    Protected _title As String

#End Region
#Region "Properties"
    Public Property id As Integer
        Get
            Return _id
        End Get
        Set(value As Integer)
            _id = value
        End Set
    End Property

    Public Property parent_id As Integer
        Get
            Return _parent_id
        End Get
        Set(value As Integer)
            _parent_id = value
        End Set
    End Property

    Public Property lft As Integer
        Get
            Return _lft
        End Get
        Set(value As Integer)
            _lft = value
        End Set
    End Property

    Public Property rgt As Integer
        Get
            Return _rgt
        End Get
        Set(value As Integer)
            _rgt = value
        End Set
    End Property

    Public Property title As String
        Get
            Return _title
        End Get
        Set(value As String)
            _title = value
        End Set
    End Property
#End Region

#Region "Construction/Destruction"

    Public Sub New()
        MyBase.New(VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "usergroups", "id", VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "usergroups", Nothing)
        _JOOMLA_HEADER = VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix
        _TABLE_NAME = "usergroups"
        _OUTPUT_TABLE = _INPUT_TABLE
        _TRANSLATION_FIELDS = ""
        _SRC_MAPPING_FIELDS = New ArrayList
        _SRC_MAPPING_FIELDS.Add("")
        _DEST_MAPPING_FIELDS = New ArrayList
        _DEST_MAPPING_FIELDS.Add("")
        _INDEX_FIELD = "id"
        _NAME_FIELD = "title"
        _IN_MYOB_FIELD_NAME = ""
    End Sub

    ''' <summary>
    ''' Shadows the base Load. Only RecordID is passed on, and UserID is accepted but ignored
    ''' because the base call always receives Nothing.
    ''' </summary>
    Public Overloads Sub Load(Optional ByVal RecordID As Double = 0, Optional ByVal UserID As String = "")
        MyBase.Load(RecordID, Nothing)
    End Sub
#End Region

End Class

''' <summary>
''' Row wrapper for user field values, with helpers that write and read the external_id column.
''' </summary>
Public Class VM2_VMUserFieldValue
    Inherits RalleBex.Tables.vmTable
#Region "Fields"
    Protected _virtuemart_userfield_value_id As Integer
    Protected _virtuemart_userfield_id As Integer
    Protected _fieldtitle As String
    Protected _fieldvalue As String
    Protected _sys As String
    Protected _ordering As Integer
    Protected _created_on? As Date
    Protected _created_by As Integer
    Protected _modified_on? As Date
    Protected _modified_by As Integer
    Protected _locked_on? As Date
    Protected _locked_by As Integer
    Protected _external_id As Integer
#End Region
#Region "Properties"
    Public Property virtuemart_userfield_value_id As Integer
        Get
            Return _virtuemart_userfield_value_id
        End Get
        Set(value As Integer)
            _virtuemart_userfield_value_id = value
        End Set
    End Property

    Public Property virtuemart_userfield_id As Integer
        Get
            Return _virtuemart_userfield_id
        End Get
        Set(value As Integer)
            _virtuemart_userfield_id = value
        End Set
    End Property

    Public Property fieldtitle As String
        Get
            Return _fieldtitle
        End Get
        Set(value As String)
            _fieldtitle = value
        End Set
    End Property

    Public Property fieldvalue As String
        Get
            Return _fieldvalue
        End Get
        Set(value As String)
            _fieldvalue = value
        End Set
    End Property

    Public Property sys As String
        Get
            Return _sys
        End Get
        Set(value As String)
            _sys = value
        End Set
    End Property

    Public Property ordering As Integer
        Get
            Return _ordering
        End Get
        Set(value As Integer)
            _ordering = value
        End Set
    End Property

    Public Property created_on As Date?
        Get
            Return _created_on
        End Get
        Set(value? As Date)
            _created_on = value
        End Set
    End Property

    Public Property created_by As Integer
        Get
            Return _created_by
        End Get
        Set(value As Integer)
            _created_by = value
        End Set
    End Property

    Public Property modified_on As Date?
        Get
            Return _modified_on
        End Get
        Set(value? As Date)
            _modified_on = value
        End Set
    End Property

    Public Property modified_by As Integer
        Get
            Return _modified_by
        End Get
        Set(value As Integer)
            _modified_by = value
        End Set
    End Property

    Public Property locked_on As Date?
        Get
            Return _locked_on
        End Get
        Set(value? As Date)
            _locked_on = value
        End Set
    End Property

    Public Property locked_by As Integer
        Get
            Return _locked_by
        End Get
        Set(value As Integer)
            _locked_by = value
        End Set
    End Property

    Public Property external_id As Integer
        Get
            Return _external_id
        End Get
        Set(value As Integer)
            _external_id = value
        End Set
    End Property

#End Region
#Region "Construction/Destruction"

    Public Sub New()

        ' Only the base constructor runs. None of the _INDEX_FIELD, _NAME_FIELD or mapping
        ' settings made in the sibling constructors are set, so they keep whatever values the base
        ' class gives them.
        MyBase.New(VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "virtuemart_userfield_values", "virtuemart_userfield_value_id", VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "virtuemart_userfield_values", Nothing)

    End Sub
    Public Overloads Sub Load(Optional ByVal RecordID As Double = 0, Optional ByVal UserID As String = "")
        MyBase.Load(RecordID, Nothing)
    End Sub
#End Region

    ''' <summary>
    ''' Writes sExternalID into the external_id column of the row with the given value id. Returns
    ''' ExecuteSQL's result, or False if building or running the statement throws.
    ''' </summary>
    Public Overridable Function setExternalID(ByVal iVirtuemartUserfieldValueId As Integer, ByVal sExternalID As String) As Boolean
        Try
            Dim sSQL As String
            ' Backslashes are doubled first, then single quotes are doubled, before the text is
            ' placed in quotes. For example, the input O'Brien\x becomes 'O''Brien\\x'. The
            ' integer id goes into the statement unquoted.
            sSQL = "UPDATE " & SafeName(_OUTPUT_TABLE) & " SET external_id = '" & Replace(Replace(sExternalID, "\", "\\"), "'", "''") & "' WHERE virtuemart_userfield_value_id = " & iVirtuemartUserfieldValueId & ";"
            setExternalID = ExecuteSQL(sSQL, False)
        Catch ex As Exception
            setExternalID = False
        End Try
    End Function

    ''' <summary>
    ''' Looks up fieldvalue by external_id. It returns the first match as a string, or Nothing when
    ''' there is no match or the query fails.
    ''' </summary>
    Public Overridable Function getFieldValueByExternalID(ByVal iVirtuemartUserfieldValueId As Integer, ByVal sExternalID As String) As String
        Try
            Dim sSQL As String
            ' The integer argument is compared with the virtuemart_userfield_id column, not with
            ' virtuemart_userfield_value_id. So it narrows the search to one field definition.
            sSQL = "SELECT fieldvalue FROM " & SafeName(_INPUT_TABLE) & " WHERE `external_id` = '" & Replace(Replace(sExternalID, "\", "\\"), "'", "''") & "' AND virtuemart_userfield_id = " & iVirtuemartUserfieldValueId & ";"
            Dim dt As DataTable
            dt = GetDataTable(sSQL)
            If dt.Rows.Count > 0 Then
                getFieldValueByExternalID = dt.Rows(0).Item("fieldvalue").ToString
            Else
                ' Callers must check for Nothing. An empty string is a real stored value and is
                ' different from "not found".
                getFieldValueByExternalID = Nothing
            End If

        Catch ex As Exception
            getFieldValueByExternalID = Nothing
        End Try
    End Function
End Class

''' <summary>
''' Row wrapper for the cart's per-user table, holding the vendor link, payment and shipment method
''' ids, perms and audit columns.
''' </summary>
Public Class VM2_VMUser
    Inherits RalleBex.Tables.vmTable
#Region "Fields"
    ''' <summary>
    ''' Nullable unsigned ids let a new record leave the user and vendor ids unset.
    ''' </summary>
    Protected _virtuemart_user_id? As UInteger
    Protected _virtuemart_vendor_id? As UInteger
    Protected _user_is_vendor As String
    Protected _customer_number As String
    Protected _virtuemart_paymentmethod_id As Integer
    Protected _virtuemart_shipmentmethod_id As Integer
    Protected _perms As String
    Protected _agreed As Integer
    Protected _created_on? As Date
    Protected _created_by As Integer
    Protected _modified_on? As Date
    Protected _modified_by As Integer
    Protected _locked_on? As Date
    Protected _locked_by As Integer
#End Region
#Region "Properties"
    Public Property virtuemart_user_id As UInteger?
        Get
            Return _virtuemart_user_id
        End Get
        Set(value? As UInteger)
            _virtuemart_user_id = value
        End Set
    End Property

    Public Property virtuemart_vendor_id As UInteger?
        Get
            Return _virtuemart_vendor_id
        End Get
        Set(value? As UInteger)
            _virtuemart_vendor_id = value
        End Set
    End Property

    Public Property user_is_vendor As Integer
        Get
            Return _user_is_vendor
        End Get
        Set(value As Integer)
            _user_is_vendor = value
        End Set
    End Property

    Public Property customer_number As String
        Get
            Return _customer_number
        End Get
        Set(value As String)
            _customer_number = value
        End Set
    End Property

    Public Property virtuemart_paymentmethod_id As Integer
        Get
            Return _virtuemart_paymentmethod_id
        End Get
        Set(value As Integer)
            _virtuemart_paymentmethod_id = value
        End Set
    End Property

    Public Property virtuemart_shipmentmethod_id As Integer
        Get
            Return _virtuemart_shipmentmethod_id
        End Get
        Set(value As Integer)
            _virtuemart_shipmentmethod_id = value
        End Set
    End Property

    Public Property perms As String
        Get
            Return _perms
        End Get
        Set(value As String)
            _perms = value
        End Set
    End Property

    Public Property agreed As Integer
        Get
            Return _agreed
        End Get
        Set(value As Integer)
            _agreed = value
        End Set
    End Property

    Public Property created_on As Date?
        Get
            Return _created_on
        End Get
        Set(value? As Date)
            _created_on = value
        End Set
    End Property

    Public Property created_by As Integer
        Get
            Return _created_by
        End Get
        Set(value As Integer)
            _created_by = value
        End Set
    End Property

    Public Property modified_on As Date?
        Get
            Return _modified_on
        End Get
        Set(value? As Date)
            _modified_on = value
        End Set
    End Property

    Public Property modified_by As Integer
        Get
            Return _modified_by
        End Get
        Set(value As Integer)
            _modified_by = value
        End Set
    End Property

    Public Property locked_on As Date?
        Get
            Return _locked_on
        End Get
        Set(value? As Date)
            _locked_on = value
        End Set
    End Property

    Public Property locked_by As Integer
        Get
            Return _locked_by
        End Get
        Set(value As Integer)
            _locked_by = value
        End Set
    End Property

#End Region
#Region "Construction/Destruction"

    Public Sub New()

        ' The key column handed to the base constructor is "id", while _INDEX_FIELD and
        ' _NAME_FIELD both name virtuemart_user_id. _TABLE_NAME here keeps the "virtuemart_" part
        ' that _TABLE_HEADER also holds.
        MyBase.New(VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "virtuemart_vmusers", "id", VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "virtuemart_vmusers", Nothing)
        _JOOMLA_HEADER = VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix
        _TABLE_HEADER = "virtuemart_"
        _TABLE_NAME = "virtuemart_vmusers"
        _OUTPUT_TABLE = _INPUT_TABLE
        _TRANSLATION_FIELDS = ""
        _SRC_MAPPING_FIELDS = New ArrayList
        _SRC_MAPPING_FIELDS.Add("")
        _DEST_MAPPING_FIELDS = New ArrayList
        _DEST_MAPPING_FIELDS.Add("")
        _INDEX_FIELD = "virtuemart_user_id"
        _NAME_FIELD = "virtuemart_user_id"
        _IN_MYOB_FIELD_NAME = ""
    End Sub
    ''' <summary>
    ''' Same pass-through as the other Load overloads: RecordID goes to the base, and UserID is
    ''' dropped.
    ''' </summary>
    Public Overloads Sub Load(Optional ByVal RecordID As Double = 0, Optional ByVal UserID As String = "")
        MyBase.Load(RecordID, Nothing)
    End Sub
#End Region
End Class

''' <summary>
''' Row wrapper for user-to-shopper-group membership rows. It adds lookups, bulk removal and the
''' sub-card group alignment.
''' </summary>
Public Class VM2_VMUser_Shopper_Group
    Inherits RalleBex.Tables.vmTable
#Region "Fields"

    ''' <summary>
    ''' All three ids are nullable. SetSubCardPricing depends on this, because it leaves id unset
    ''' when a membership row must be created rather than reused.
    ''' </summary>
    Protected _id? As UInteger
    Protected _virtuemart_user_id? As UInteger
    Protected _virtuemart_shoppergroup_id? As UInteger

#End Region
#Region "Properties"
    Public Property id As UInteger?
        Get
            Return _id
        End Get
        Set(value? As UInteger)
            _id = value
        End Set
    End Property

    Public Property virtuemart_user_id As UInteger?
        Get
            Return _virtuemart_user_id
        End Get
        Set(value? As UInteger)
            _virtuemart_user_id = value
        End Set
    End Property

    Public Property virtuemart_shoppergroup_id As UInteger?
        Get
            Return _virtuemart_shoppergroup_id
        End Get
        Set(value? As UInteger)
            _virtuemart_shoppergroup_id = value
        End Set
    End Property

#End Region
#Region "Construction/Destruction"

    Public Sub New()
        MyBase.New(VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "virtuemart_vmuser_shoppergroups", "id", VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "virtuemart_vmuser_shoppergroups", Nothing)
        _JOOMLA_HEADER = VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix
        _TABLE_HEADER = "virtuemart_"
        _TABLE_NAME = "vmuser_shoppergroups"
        _OUTPUT_TABLE = _INPUT_TABLE
        _TRANSLATION_FIELDS = ""
        _SRC_MAPPING_FIELDS = New ArrayList
        _SRC_MAPPING_FIELDS.Add("")
        _DEST_MAPPING_FIELDS = New ArrayList
        _DEST_MAPPING_FIELDS.Add("")
        _INDEX_FIELD = "id"
        _NAME_FIELD = "virtuemart_user_id"
        _IN_MYOB_FIELD_NAME = ""
    End Sub

    Public Overloads Sub Load(Optional ByVal RecordID As Double = 0, Optional ByVal UserID As String = "")
        MyBase.Load(RecordID, Nothing)
    End Sub

#End Region

    ''' <summary>
    ''' Returns the membership row id for one user in one shopper group.
    ''' </summary>
    Public Function getID(ByVal iVirtuemartUserID As Integer, ByVal iVirtuemartShopperGroupID As Integer) As Integer
        Try
            Dim sSQL As String
            sSQL = "SELECT " & _INDEX_FIELD & " AS id FROM " & SafeName(_INPUT_TABLE) & " WHERE virtuemart_user_id = " & iVirtuemartUserID & " AND virtuemart_shoppergroup_id = " & iVirtuemartShopperGroupID & ";"
            Dim dt As DataTable
            dt = GetDataTable(sSQL)

            ' When nothing matches, Rows(0) throws, and the Catch turns that into 0. The same
            ' happens when the id text is not numeric. Val keeps only the leading numeric part, so
            ' the text "15" gives 15.
            getID = Val(dt.Rows(0).Item("id").ToString)

        Catch ex As Exception
            getID = 0
        End Try
    End Function

    ''' <summary>
    ''' Returns the membership row id, not the shopper group id, of the user's first membership in a
    ''' group that has external_id &gt; 0 or is marked default.
    ''' </summary>
    Public Function getPrimaryGroupID(ByVal iVirtuemartUserID As Integer) As Integer
        Try
            Dim sSQL As String
            ' `default` is backquoted because it is a reserved word in MySQL. Without an ORDER BY,
            ' a user in several qualifying groups gets whichever row comes back first.
            sSQL = "SELECT " & _INDEX_FIELD & " AS id FROM " & SafeName(_INPUT_TABLE) & " WHERE virtuemart_user_id = " & iVirtuemartUserID & "  AND virtuemart_shoppergroup_id IN (SELECT virtuemart_shoppergroup_id FROM " & VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "virtuemart_shoppergroups WHERE external_id > 0 OR `default` = 1) "
            Dim dt As DataTable
            dt = GetDataTable(sSQL)

            ' With no rows, nothing is assigned, so the function returns its Integer default, 0.
            ' That is the same value the Catch returns.
            If dt.Rows.Count > 0 Then
                getPrimaryGroupID = Val(dt.Rows(0).Item("id").ToString)
            End If
        Catch ex As Exception
            getPrimaryGroupID = 0
        End Try
    End Function

    ''' <summary>
    ''' Deletes every membership the user has in groups with external_id &gt; 0. Memberships in
    ''' default groups are left in place. Returns ExecuteSQL's result, or False on an exception.
    ''' </summary>
    Public Function RemoveNSPricing(ByVal iVirtuemartUserID As Integer) As Boolean
        Try
            Dim sSQL As String
            ' Unlike getPrimaryGroupID, this subquery leaves out `default` = 1, so only
            ' external-id groups are affected.
            sSQL = "DELETE FROM " & SafeName(_INPUT_TABLE) & " WHERE virtuemart_user_id = " & iVirtuemartUserID & "  AND virtuemart_shoppergroup_id IN (SELECT virtuemart_shoppergroup_id FROM " & VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "virtuemart_shoppergroups WHERE external_id > 0) "
            RemoveNSPricing = Me.ExecuteSQL(sSQL, False)
        Catch ex As Exception
            RemoveNSPricing = False
        End Try
    End Function

    ''' <summary>
    ''' Aplies the NS/EA split pricing to VM sub-user groups.
    ''' </summary>
    ''' <remarks>This simply takes the NS/EA data at the parent-account level, and applies it 
    ''' any group in VM which has been set to be a sub-card.
    '''Promo-codes has already been exported for both of these groups, and will 'read' NS/EA
    ''' pricing from the primary group
    ''' </remarks>
    Public Function SetSubCardPricing() As Boolean
        Try
            ' Stays True unless an exception escapes. Any failure leaves the method through the
            ' rethrow below.
            SetSubCardPricing = True

            Dim vgM As New VM2_VMUser_Shopper_Group

            Dim sSQL As String

            'remove all pricing which has no relation to the paretn card.
            'A sub user can not have NS or EA pricing apart from the ParentGroup
            'And the PArent Group
            sSQL = "SELECT id FROM " & Me.SafeName(Me._INPUT_TABLE) & "  " &
                    "WHERE virtuemart_shoppergroup_id IN (SELECT virtuemart_shoppergroup_id FROM " & VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "virtuemart_shoppergroups WHERE `default` = 1) " &
                    " AND virtuemart_user_id IN (SELECT virtuemart_user_id FROM " & Me.SafeName(Me._INPUT_TABLE) & " WHERE virtuemart_shoppergroup_id IN (SELECT virtuemart_shoppergroup_id FROM " & VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "virtuemart_shoppergroups WHERE `external_id` > 0)) "

            ' The first pass selects default-group memberships that belong to users who also have
            ' an external-id group. Those rows are removed one at a time below, so each such user
            ' keeps only the external-id membership.
            Dim dt As DataTable = GetDataTable(sSQL)

            For Each r As DataRow In dt.Rows
                vgM = New VM2_VMUser_Shopper_Group
                ' Each fresh instance reuses this object's database connection, so its Load and
                ' Remove run against the same database as the query that found the row.
                vgM._ConnectedDatabase = _ConnectedDatabase
                ' The id text is converted implicitly to the Double RecordID parameter.
                vgM.Load(r.Item("id").ToString, Nothing)
                vgM.Remove()
            Next

            ' The second query takes billing ('BT') user-info rows whose primary_user_id is set
            ' and is not the user itself. It pairs each one with the primary user's qualifying
            ' group (CorrectGroup) and with the user's own qualifying membership, if any. It keeps
            ' only pairs where the groups differ or the user has no such membership. Example: user
            ' 12 has primary user 5, user 5 is in group 7, and user 12 has membership row 40 in
            ' group 3. That yields CorrectGroup 7, subuser_id 40 and OldSubUserGroup 3.
            sSQL = "SELECT UI.virtuemart_user_id, UI.primary_user_id, ParentGroup.virtuemart_shoppergroup_id AS CorrectGroup, SubUserGroup.id AS subuser_id, SubUserGroup.virtuemart_shoppergroup_id AS OldSubUserGroup  " &
                    "FROM " & VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "virtuemart_userinfos AS UI  " &
                    "JOIN " & Me.SafeName(Me._INPUT_TABLE) & " AS ParentGroup ON ParentGroup.virtuemart_user_id = UI.primary_user_id AND ParentGroup.virtuemart_shoppergroup_id IN (SELECT virtuemart_shoppergroup_id FROM " & VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "virtuemart_shoppergroups WHERE external_id > 0 OR `default` = 1)  " &
                    "LEFT JOIN " & Me.SafeName(Me._INPUT_TABLE) & " AS SubUserGroup ON SubUserGroup.virtuemart_user_id = UI.virtuemart_user_id AND SubUserGroup.virtuemart_shoppergroup_id IN (SELECT virtuemart_shoppergroup_id FROM " & VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "virtuemart_shoppergroups WHERE external_id > 0 OR `default` = 1)  " &
                    "WHERE address_type = 'BT' AND primary_user_id > 0 AND UI.primary_user_id <> UI.virtuemart_user_id AND (ParentGroup.virtuemart_shoppergroup_id <> SubUserGroup.virtuemart_shoppergroup_id OR SubUserGroup.virtuemart_shoppergroup_id IS NULL) "


            'get users who are NOT the primary user, but HAVE a subuser account set their BT details to their Parent user.
            'this date can be in their BT nd ST address. (ie. the address is the same, but people can have different details for x reason.


            dt = GetDataTable(sSQL)


            ' Each result row is written through a fresh record that carries the user id and the
            ' parent's group. A primary user in two qualifying groups produces two rows for the
            ' same sub user, and they are stored one after the other.
            For Each r As DataRow In dt.Rows
                vgM = New VM2_VMUser_Shopper_Group
                vgM._ConnectedDatabase = _ConnectedDatabase
                vgM.virtuemart_user_id = CUInt(r.Item("virtuemart_user_id").ToString)
                vgM.virtuemart_shoppergroup_id = CUInt(r.Item("CorrectGroup").ToString)

                ' A sub user with no qualifying membership gets NULL from the LEFT JOIN. ToString
                ' turns that into "", and Val("") is 0, so id stays unset. In the example above,
                ' id becomes 40, and the stored row then holds user 12 with group 7.
                If Val(r.Item("subuser_id").ToString) > 0 Then
                    vgM.id = CUInt(r.Item("subuser_id").ToString)
                End If

                ' A failed Store is turned into an exception so the loop stops at the first
                ' failing user. The catch below then wraps it again.
                If Not vgM.Store(True, "", False) Then
                    Throw New Exception("Error setting SubCardPricing, maybe user " & r.Item("virtuemart_user_id").ToString & " is in more than one group?")
                End If
                SetSubCardPricing = True
                ' Processes pending UI messages between rows, so a long run does not freeze the
                ' application window.
                Application.DoEvents()
            Next
        Catch ex As Exception
            ' Every failure is rethrown, so callers must catch exceptions. This function never
            ' returns False. The new message is the prefix joined directly to the original message
            ' with no separator. The original exception is passed on as the inner exception.
            Throw New Exception("Error setting SubCardPricing" & ex.Message, ex)
        End Try
    End Function
End Class
