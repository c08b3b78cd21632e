' Maps one row of the shop's userinfos address table, where billing rows carry address_type 'BT'
' and shipping rows 'ST'. It also holds the SQL that links those rows, and the users who own them,
' to remote Customer, Contact and addressbook records. The constructor fixes the table and index
' names on the vmTable base, and every query and update below builds on them. modified_by plus
' created_by works as a change flag: the queries select users with a row where it is above zero,
' and ResetModifiedFlags and SetAddressIDs set both back to 0 once external ids are stored.
' primary_user_id above zero ties a secondary user to a parent user, which drives getSubCards,
' SetAccountCustomer and the merge path (DuplicateResolution, then MergeUserIntoPrimary, then
' MoveAndDuplicateAddresses).
Option Strict Off
Option Explicit On
Imports RalleBex.Tables
Imports RalleBex.com.netsuite.webservices
Imports RalleBex.Tables.NetsuiteTables


''' <summary>
''' An instance holds one loaded row, but most methods run SQL over the whole table through the base
''' helpers GetDataTable, ExecuteSQL and SafeName. Of the instance's own fields, only
''' virtuemart_user_id is read, as a fallback by GetCustomerExternalID and SetCustomerExternalID
''' when they are passed 0.
''' </summary>
Public Class VM2_UserInfo
    Inherits vmTable


    ''' <summary>
    ''' Chooses the lookup branch in getUserInfoID and getUserID. In getUserInfoID, BillingAddress
    ''' selects 'BT' rows, and any other value, CustomerDetails included, falls into the 'ST' branch
    ''' of the internal-id search. In getUserID, only CustomerDetails searches the users table
    ''' first.
    ''' </summary>
    Public Enum AddressType
        BillingAddress
        ShippingAddress
        CustomerDetails
    End Enum

    ''' <summary>
    ''' Key of the row; the constructor names this column as _INDEX_FIELD. SetAddressIDs reads a
    ''' remote address custom field as this id, and getUserInfoID treats a positive insExternalID as
    ''' this id.
    ''' </summary>
    Protected _virtuemart_userinfo_id As System.Nullable(Of UInt32)
    Public Property virtuemart_userinfo_id() As System.Nullable(Of UInt32)
        Get
            virtuemart_userinfo_id = _virtuemart_userinfo_id
        End Get
        Set(ByVal Value As System.Nullable(Of UInt32))
            _virtuemart_userinfo_id = Value

        End Set
    End Property
    ''' <summary>
    ''' Owning user. Several user-level methods fall back to this value when they are given a user
    ''' id of 0.
    ''' </summary>
    Protected _virtuemart_user_id As System.Nullable(Of UInt32)
    Public Property virtuemart_user_id() As System.Nullable(Of UInt32)
        Get
            virtuemart_user_id = _virtuemart_user_id
        End Get
        Set(ByVal Value As System.Nullable(Of UInt32))
            _virtuemart_user_id = Value

        End Set
    End Property
    ''' <summary>
    ''' Compared in SQL against 'BT' for the billing row and 'ST' for shipping rows.
    ''' MoveAndDuplicateAddresses rewrites a moved row to 'ST'.
    ''' </summary>
    Protected _address_type As String
    Public Property address_type() As String
        Get
            address_type = _address_type
        End Get
        Set(ByVal Value As String)
            _address_type = Value

        End Set
    End Property
    Protected _address_type_name As String
    Public Property address_type_name() As String
        Get
            address_type_name = _address_type_name
        End Get
        Set(ByVal Value As String)
            _address_type_name = Value

        End Set
    End Property
    Protected _name As String
    Public Property name() As String
        Get
            name = _name
        End Get
        Set(ByVal Value As String)
            _name = Value

        End Set
    End Property
    Protected _company As String
    Public Property company() As String
        Get
            company = _company
        End Get
        Set(ByVal Value As String)
            _company = Value

        End Set
    End Property
    Protected _title As String
    Public Property title() As String
        Get
            title = _title
        End Get
        Set(ByVal Value As String)
            _title = Value

        End Set
    End Property
    Protected _last_name As String
    Public Property last_name() As String
        Get
            last_name = _last_name
        End Get
        Set(ByVal Value As String)
            _last_name = Value

        End Set
    End Property
    Protected _first_name As String
    Public Property first_name() As String
        Get
            first_name = _first_name
        End Get
        Set(ByVal Value As String)
            _first_name = Value

        End Set
    End Property
    Protected _middle_name As String
    Public Property middle_name() As String
        Get
            middle_name = _middle_name
        End Get
        Set(ByVal Value As String)
            _middle_name = Value

        End Set
    End Property
    Protected _phone_1 As String
    Public Property phone_1() As String
        Get
            phone_1 = _phone_1
        End Get
        Set(ByVal Value As String)
            _phone_1 = Value

        End Set
    End Property
    Protected _phone_2 As String
    Public Property phone_2() As String
        Get
            phone_2 = _phone_2
        End Get
        Set(ByVal Value As String)
            _phone_2 = Value

        End Set
    End Property
    Protected _fax As String
    Public Property fax() As String
        Get
            fax = _fax
        End Get
        Set(ByVal Value As String)
            _fax = Value

        End Set
    End Property
    Protected _address_1 As String
    Public Property address_1() As String
        Get
            address_1 = _address_1
        End Get
        Set(ByVal Value As String)
            _address_1 = Value

        End Set
    End Property
    Protected _address_2 As String
    Public Property address_2() As String
        Get
            address_2 = _address_2
        End Get
        Set(ByVal Value As String)
            _address_2 = Value

        End Set
    End Property
    Protected _address_3 As String
    Public Property address_3() As String
        Get
            address_3 = _address_3
        End Get
        Set(ByVal Value As String)
            _address_3 = Value

        End Set
    End Property
    Protected _building_name As String
    Public Property building_name() As String
        Get
            building_name = _building_name
        End Get
        Set(ByVal Value As String)
            _building_name = Value

        End Set
    End Property
    Protected _city As String
    Public Property city() As String
        Get
            city = _city
        End Get
        Set(ByVal Value As String)
            _city = Value

        End Set
    End Property
    ''' <summary>
    ''' GetAddresses joins the state on both this id and virtuemart_country_id, so a state whose
    ''' country differs from the row's country yields NULL state columns there.
    ''' </summary>
    Protected _virtuemart_state_id As Integer
    Public Property virtuemart_state_id() As Integer
        Get
            virtuemart_state_id = _virtuemart_state_id
        End Get
        Set(ByVal Value As Integer)
            _virtuemart_state_id = Value

        End Set
    End Property
    Protected _virtuemart_country_id As Integer
    Public Property virtuemart_country_id() As Integer
        Get
            virtuemart_country_id = _virtuemart_country_id
        End Get
        Set(ByVal Value As Integer)
            _virtuemart_country_id = Value

        End Set
    End Property
    Protected _zip As String
    Public Property zip() As String
        Get
            zip = _zip
        End Get
        Set(ByVal Value As String)
            _zip = Value

        End Set
    End Property
    Protected _agreed As Integer
    Public Property agreed() As Integer
        Get
            agreed = _agreed
        End Get
        Set(ByVal Value As Integer)
            _agreed = Value

        End Set
    End Property
    Protected _tos As Integer
    Public Property tos() As Integer
        Get
            tos = _tos
        End Get
        Set(ByVal Value As Integer)
            _tos = Value

        End Set
    End Property
    Protected _customer_note As String
    Public Property customer_note() As String
        Get
            customer_note = _customer_note
        End Get
        Set(ByVal Value As String)
            _customer_note = Value

        End Set
    End Property
    Protected _created_on As System.Nullable(Of DateTime)
    Public Property created_on() As System.Nullable(Of DateTime)
        Get
            created_on = _created_on
        End Get
        Set(ByVal Value As System.Nullable(Of DateTime))
            _created_on = Value

        End Set
    End Property
    ''' <summary>
    ''' Summed with modified_by in SQL; a sum above zero marks the row as changed.
    ''' MoveAndDuplicateAddresses sets modified_by to 1 on copies it inserts, so those copies are
    ''' picked up by that test.
    ''' </summary>
    Protected _created_by As Integer
    Public Property created_by() As Integer
        Get
            created_by = _created_by
        End Get
        Set(ByVal Value As Integer)
            _created_by = Value

        End Set
    End Property
    Protected _modified_on As System.Nullable(Of DateTime)
    Public Property modified_on() As System.Nullable(Of DateTime)
        Get
            modified_on = _modified_on
        End Get
        Set(ByVal Value As System.Nullable(Of DateTime))
            _modified_on = Value

        End Set
    End Property
    Protected _modified_by As Integer
    Public Property modified_by() As Integer
        Get
            modified_by = _modified_by
        End Get
        Set(ByVal Value As Integer)
            _modified_by = Value

        End Set
    End Property
    Protected _locked_on As System.Nullable(Of DateTime)
    Public Property locked_on() As System.Nullable(Of DateTime)
        Get
            locked_on = _locked_on
        End Get
        Set(ByVal Value As System.Nullable(Of DateTime))
            _locked_on = Value

        End Set
    End Property
    Protected _locked_by As Integer
    Public Property locked_by() As Integer
        Get
            locked_by = _locked_by
        End Get
        Set(ByVal Value As Integer)
            _locked_by = Value

        End Set
    End Property
    ''' <summary>
    ''' The constructor names this column as _IN_MYOB_FIELD_NAME for the base class.
    ''' </summary>
    Protected _extra_field_5 As String
    Public Property extra_field_5() As String
        Get
            extra_field_5 = _extra_field_5
        End Get
        Set(ByVal Value As String)
            _extra_field_5 = Value

        End Set
    End Property
    Protected _guest_checkout As String
    Public Property guest_checkout() As String
        Get
            guest_checkout = _guest_checkout
        End Get
        Set(ByVal Value As String)
            _guest_checkout = Value

        End Set
    End Property
    Protected _Industry As String
    Public Property Industry() As String
        Get
            Industry = _Industry
        End Get
        Set(ByVal Value As String)
            _Industry = Value

        End Set
    End Property
    Protected _billing_email_address As String
    Public Property billing_email_address() As String
        Get
            billing_email_address = _billing_email_address
        End Get
        Set(ByVal Value As String)
            _billing_email_address = Value

        End Set
    End Property
    Protected _vm_newsletter As String
    Public Property vm_newsletter() As String
        Get
            vm_newsletter = _vm_newsletter
        End Get
        Set(ByVal Value As String)
            _vm_newsletter = Value

        End Set
    End Property
    Protected _bank_account_holder As String
    Public Property bank_account_holder() As String
        Get
            bank_account_holder = _bank_account_holder
        End Get
        Set(ByVal Value As String)
            _bank_account_holder = Value

        End Set
    End Property
    Protected _bank_account_nr As String
    Public Property bank_account_nr() As String
        Get
            bank_account_nr = _bank_account_nr
        End Get
        Set(ByVal Value As String)
            _bank_account_nr = Value

        End Set
    End Property
    Protected _bank_sort_code As String
    Public Property bank_sort_code() As String
        Get
            bank_sort_code = _bank_sort_code
        End Get
        Set(ByVal Value As String)
            _bank_sort_code = Value

        End Set
    End Property
    Protected _bank_name As String
    Public Property bank_name() As String
        Get
            bank_name = _bank_name
        End Get
        Set(ByVal Value As String)
            _bank_name = Value

        End Set
    End Property
    Protected _bank_account_type As String
    Public Property bank_account_type() As String
        Get
            bank_account_type = _bank_account_type
        End Get
        Set(ByVal Value As String)
            _bank_account_type = Value

        End Set
    End Property
    Protected _bank_iban As String
    Public Property bank_iban() As String
        Get
            bank_iban = _bank_iban
        End Get
        Set(ByVal Value As String)
            _bank_iban = Value

        End Set
    End Property
    Protected _extra_field_1 As String
    Public Property extra_field_1() As String
        Get
            extra_field_1 = _extra_field_1
        End Get
        Set(ByVal Value As String)
            _extra_field_1 = Value

        End Set
    End Property
    Protected _extra_field_2 As String
    Public Property extra_field_2() As String
        Get
            extra_field_2 = _extra_field_2
        End Get
        Set(ByVal Value As String)
            _extra_field_2 = Value

        End Set
    End Property
    Protected _extra_field_3 As String
    Public Property extra_field_3() As String
        Get
            extra_field_3 = _extra_field_3
        End Get
        Set(ByVal Value As String)
            _extra_field_3 = Value

        End Set
    End Property
    Protected _extra_field_4 As String
    Public Property extra_field_4() As String
        Get
            extra_field_4 = _extra_field_4
        End Get
        Set(ByVal Value As String)
            _extra_field_4 = Value

        End Set
    End Property
    Protected _vm_additional_payment_methods As String
    Public Property vm_additional_payment_methods() As String
        Get
            vm_additional_payment_methods = _vm_additional_payment_methods
        End Get
        Set(ByVal Value As String)
            _vm_additional_payment_methods = Value
        End Set
    End Property
    Protected _vm_survey As String
    Public Property vm_survey() As String
        Get
            vm_survey = _vm_survey
        End Get
        Set(ByVal Value As String)
            _vm_survey = Value
        End Set
    End Property

    ''' <summary>
    ''' Zero marks a top-level user; a positive value names the parent user whose billing details
    ''' MergeUserIntoPrimary copies onto this row. SetNewPrimaryUser writes 0 here, not NULL, for a
    ''' new parent.
    ''' </summary>
    Protected _primary_user_id As System.Nullable(Of UInt32)
    Public Property primary_user_id() As System.Nullable(Of UInt32)
        Get
            primary_user_id = _primary_user_id
        End Get
        Set(ByVal Value As System.Nullable(Of UInt32))
            _primary_user_id = Value

        End Set
    End Property

    ''' <summary>
    ''' MoveAndDuplicateAddresses blanks this column when it moves a secondary user's row onto the
    ''' primary user.
    ''' </summary>
    Protected _user_info_id As String
    Public Property user_info_id() As String
        Get
            user_info_id = _user_info_id
        End Get
        Set(ByVal Value As String)
            _user_info_id = Value

        End Set
    End Property
    ''' <summary>
    ''' Backed by the field behind the SQL column external_id. getUserInfoID writes an internal id
    ''' into that column, and ResetModifiedFlags writes -1 into it.
    ''' </summary>
    Protected _external_id As System.Nullable(Of UInt32)
    Public Property old_external_id() As System.Nullable(Of UInt32)
        Get
            old_external_id = _external_id
        End Get
        Set(ByVal Value As System.Nullable(Of UInt32))
            _external_id = Value

        End Set
    End Property
    ''' <summary>
    ''' Id of the remote customer addressbook entry for this row; 0 means none. The value is set by
    ''' SetAddressIDs and SetNewPrimaryUser, and matched by getUserInfoID, getUserID and
    ''' RemoveOldAddresses.
    ''' </summary>
    Protected _ns_cust_address_external_id As System.Nullable(Of UInt32)
    Public Property ns_cust_address_external_id() As System.Nullable(Of UInt32)
        Get
            ns_cust_address_external_id = _ns_cust_address_external_id
        End Get
        Set(ByVal Value As System.Nullable(Of UInt32))
            _ns_cust_address_external_id = Value
        End Set
    End Property
    ''' <summary>
    ''' Contact-side counterpart of ns_cust_address_external_id. getSubCards exposes it as
    ''' address_external_id, and RemoveOldAddresses filters on it for non-customer records.
    ''' </summary>
    Protected _ns_contact_address_external_id As System.Nullable(Of UInt32)
    Public Property ns_contact_address_external_id() As System.Nullable(Of UInt32)
        Get
            ns_contact_address_external_id = _ns_contact_address_external_id
        End Get
        Set(ByVal Value As System.Nullable(Of UInt32))
            _ns_contact_address_external_id = Value
        End Set
    End Property

    ''' <summary>
    ''' The names passed to MyBase.New are replaced at once by the With block. From then on all SQL
    ''' uses _INPUT_TABLE, _OUTPUT_TABLE and _INDEX_FIELD as set here.
    ''' </summary>
    Public Sub New()
        MyBase.New(VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt().table_prefix & "vm_user_info", "user_info_id", VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt().table_prefix & "vm_user_info", Nothing)
        With Me
            _JOOMLA_HEADER = VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt().table_prefix
            _TABLE_HEADER = "virtuemart_"
            _TABLE_NAME = "userinfos"
            ' With a table prefix of "jos_", input and output tables both become
            ' "jos_virtuemart_userinfos". _JOOMLA_HEADER keeps the bare prefix, which
            ' SetNewPrimaryUser uses to reach the users table.
            _INPUT_TABLE = _JOOMLA_HEADER & _TABLE_HEADER & _TABLE_NAME
            _OUTPUT_TABLE = _INPUT_TABLE
            _INDEX_FIELD = "virtuemart_userinfo_id"
            _TRANSLATION_FIELDS = ""

            ' Both mapping lists hold a single empty entry rather than being left as Nothing.
            _SRC_MAPPING_FIELDS = New ArrayList
            _SRC_MAPPING_FIELDS.Add("")

            _DEST_MAPPING_FIELDS = New ArrayList
            _DEST_MAPPING_FIELDS.Add("")
            _IN_MYOB_FIELD_NAME = "extra_field_5"
        End With
    End Sub

    ''' <summary>
    ''' When RecordID keeps its default "0", UserID is resolved to that user's 'BT' row before
    ''' loading. Given an explicit RecordID, the UserID argument is ignored.
    ''' </summary>
    Public Overloads Sub Load(Optional ByVal RecordID As String = "0", Optional ByVal UserID As String = "")
        If RecordID = "0" Then
            ' Takes the first billing row of the user. UserID passes through clCommon.MYSQLText
            ' and is compared as quoted text.
            Dim data As DataTable = GetDataTable("Select " & SafeName(_INDEX_FIELD) & " FROM " & SafeName(_INPUT_TABLE) & " WHERE virtuemart_user_id = '" & clCommon.MYSQLText(UserID) & "' AND address_type = 'BT'")
            ' With no billing row for the user, nothing is loaded and the instance keeps whatever
            ' values it already held.
            If data.Rows.Count = 0 Then Exit Sub
            RecordID = data.Rows(0).Item(0).ToString
        End If
        MyBase.Load(RecordID, Nothing)
    End Sub
    ''' <summary>
    ''' Returns an empty string on both paths, so the base class receives no extra search criteria
    ''' from this table.
    ''' </summary>
    Public Overrides Function getSearchCriteria() As String
        Try
            Return ""
        Catch ex As Exception
            Return ""
        End Try
    End Function


    ''' <summary>
    ''' Builds the export query with one row per billing ('BT') address. Each row is joined to its
    ''' country and state names, the owning user's email and external ids, and the user's first
    ''' shipping address. strCriteria is appended after a fixed condition, so a caller's criteria
    ''' must begin with a connective such as "AND". With MakeSafe False, only the main FROM table is
    ''' left without SafeName; the shipping subquery passes its table through SafeName either way.
    ''' </summary>
    Public Overrides Function getQuery(Optional ByVal strCriteria As String = "", Optional ByVal Ordering As String = "", Optional ByVal MakeSafe As Boolean = True) As String
        Dim TP As String = VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix
        Dim InternalIDs As String = ""
        ' Ordering must be a full clause including "ORDER BY"; the default orders by
        ' virtuemart_userinfo_id.
        If Ordering = "" Then
            Ordering = "ORDER BY " & SafeName(_INDEX_FIELD)
        End If

        ' The configured order statuses are a comma list. "C,S" becomes "'C','S'," in the loop,
        ' and that string goes through clCommon.Chop before it is placed inside IN (...).
        Dim sOrderStatuses As String = VALRALIA_OPTIONS.ShoppingCart.Current.Sales.order_status
        Dim sStatuses() As String = sOrderStatuses.Split(",")
        sOrderStatuses = ""
        For Each sStatus As String In sStatuses
            sOrderStatuses &= "'" & sStatus & "',"
        Next
        sOrderStatuses = clCommon.Chop(sOrderStatuses)

        ' With no caller criteria, only users who have at least one order in a configured status
        ' are exported.
        Dim OnlyValraliaCusts As String = "AND Billing.virtuemart_user_id IN (SELECT DISTINCT virtuemart_user_id from " & SafeName(TP & _TABLE_HEADER & "orders") & " WHERE order_status IN (" & sOrderStatuses & "))"
        ' Any non-blank caller criteria drop the order-status filter entirely, so targeted lookups
        ' also find users without qualifying orders.
        If Trim(strCriteria) <> "" Then
            OnlyValraliaCusts = ""
        End If
        ' UseTable is shared by the FROM clause and by the user-selection subquery built next.
        Dim UseTable As String = _INPUT_TABLE
        If MakeSafe Then
            UseTable = SafeName(_INPUT_TABLE)
        End If

        ' Selects users having some row that is either flagged changed or still has no address
        ' external ids, and that is either top-level or not a billing row. For example, a
        ' secondary user (primary_user_id 7) whose only row is a flagged billing row fails the
        ' second test and is left out; getSubCards handles such users instead.
        strCriteria = " Billing.virtuemart_user_id IN (SELECT DISTINCT virtuemart_user_id FROM " & UseTable & " WHERE ((modified_by + created_by) > 0 OR (ns_cust_address_external_id + ns_contact_address_external_id) = 0) AND (primary_user_id = 0 OR address_type <> 'BT')) " & strCriteria

        ' address_external_id repeats Billing.ns_cust_address_external_id. top_user_id is the
        ' parent id when primary_user_id is positive and the user's own id otherwise. ShippingInfo
        ' keeps, per user, only the 'ST' row with the lowest virtuemart_userinfo_id and joins it
        ' with USING(virtuemart_user_id), so a user without shipping rows gets NULL shipping
        ' columns.
        getQuery = "SELECT DISTINCT *, Billing.ns_cust_address_external_id AS address_external_id, " & _
                   "IF(Billing.primary_user_id > 0, Billing.primary_user_id, Billing.virtuemart_user_id) AS top_user_id " & _
                   "FROM " & UseTable & " AS Billing " & _
                   "LEFT JOIN (SELECT virtuemart_country_id, country_name as country FROM " & TP & "virtuemart_countries) AS Country " & _
                   "ON Billing.virtuemart_country_id = Country.virtuemart_country_id " & _
                   "LEFT JOIN (SELECT virtuemart_state_id, state_name as state FROM " & TP & "virtuemart_states) AS State " & _
                   "ON Billing.virtuemart_state_id = State.virtuemart_state_id " & _
                   "LEFT JOIN (SELECT id AS user_id, email AS user_email, ns_cust_external_id, ns_contact_external_id, ns_cust_external_id AS user_external_id FROM " & _
                   TP & "users) AS Users " & _
                   "ON Billing.virtuemart_user_id = Users.user_id " & _
                   "LEFT JOIN (SELECT virtuemart_user_id, address_1 as shipping_1, address_2 as shipping_2, city as shipping_city, state_name as shipping_state, Ship.modified_by, Ship.created_by, country_name AS shipping_country, zip AS shipping_zip " & _
                   "FROM " & SafeName(_INPUT_TABLE) & " AS Ship " & _
                   " LEFT JOIN " & TP & "virtuemart_states AS States ON Ship.virtuemart_state_id = States.virtuemart_state_id " & _
                   " LEFT JOIN " & TP & "virtuemart_countries AS Countries ON Ship.virtuemart_country_id = Countries.virtuemart_country_id " & _
                   " WHERE address_type = 'ST' AND Ship." & _INDEX_FIELD & " IN (SELECT MIN(" & _INDEX_FIELD & ") FROM " & SafeName(_INPUT_TABLE) & " WHERE address_type = 'ST' GROUP BY virtuemart_user_id)) AS ShippingInfo USING(virtuemart_user_id) " & _
                   "WHERE (" & strCriteria & ") AND address_type = 'BT' " & _
                   InternalIDs & " " & _
                   OnlyValraliaCusts & " " & _
                   Ordering & ";"
    End Function

    ''' <summary>
    ''' Lists the billing rows of secondary users whose parent has a row with
    ''' ns_cust_address_external_id above zero, limited to secondaries with a row flagged changed.
    ''' The external-id columns come from the contact side here: address_external_id is
    ''' ns_contact_address_external_id and user_external_id is ns_contact_external_id. Returns
    ''' Nothing instead of throwing on any error, so callers must check for Nothing.
    ''' </summary>
    Function getSubCards() As DataTable
        Try
            Dim TP As String = VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix

            ' primary_user_id <> virtuemart_user_id keeps out a user who is set as its own parent.
            ' The results are ordered by user, then address type, then row id.
            Dim sSQL As String = "SELECT *, Address.ns_contact_address_external_id AS address_external_id FROM " & SafeName(_INPUT_TABLE) & " AS Address " & _
                    "LEFT JOIN (SELECT virtuemart_country_id, country_name as country FROM " & TP & "virtuemart_countries) AS Country " & _
                    "ON Address.virtuemart_country_id = Country.virtuemart_country_id " & _
                    "LEFT JOIN (SELECT virtuemart_state_id, state_name as state FROM " & TP & "virtuemart_states) AS State " & _
                    "ON Address.virtuemart_state_id = State.virtuemart_state_id " & _
                    "LEFT JOIN (SELECT id AS user_id, email AS user_email, ns_contact_external_id AS user_external_id FROM " & TP & "users) AS Users " & _
                    "ON Address.virtuemart_user_id = Users.user_id " & _
                    "WHERE primary_user_id IN (SELECT virtuemart_user_id FROM " & _INPUT_TABLE & " WHERE ns_cust_address_external_id > 0) " & _
                    "AND primary_user_id > 0 " & _
                    "AND primary_user_id <> virtuemart_user_id " & _
                    "AND address_type = 'BT' " & _
                    "AND virtuemart_user_id IN (SELECT virtuemart_user_id FROM " & SafeName(_INPUT_TABLE) & " WHERE ((modified_by + created_by) > 0)) " & _
                    "ORDER BY virtuemart_user_id, address_type, " & _INDEX_FIELD & ";"
            Return GetDataTable(sSQL)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Clears the change flag on rows that already carry an address external id, for one row or for
    ''' one user. With both arguments 0, no SQL runs and True is returned.
    ''' </summary>
    Public Function ResetModifiedFlags(Optional iUserInfoID As Integer = 0, Optional iUserID As Integer = 0) As Boolean
        Try
            Dim ThisOK As Boolean = True
            ' Rows with neither address external id are excluded, so rows still waiting for an id
            ' keep their change flag.
            Dim sCriteria As String = " WHERE (ns_cust_address_external_id + ns_contact_address_external_id) > 0 "
            ' Select Case True runs only the first true case. Given iUserInfoID 12 and iUserID 5,
            ' the flag reset is limited to row 12, but the second update below still runs for user
            ' 5 because iUserID is positive.
            Select Case True
                Case iUserInfoID > 0
                    sCriteria &= " AND virtuemart_userinfo_id = " & iUserInfoID & " "
                Case iUserID > 0
                    sCriteria &= " AND virtuemart_user_id = " & iUserID & " "
            End Select
            If iUserID + iUserInfoID > 0 Then
                Dim sSQL As String
                sSQL = "UPDATE " & SafeName(_OUTPUT_TABLE) & " SET modified_by = 0, created_by = 0 " & sCriteria
                ThisOK = ExecuteSQL(sSQL, False)

                ' After a successful reset for a user, that user's secondary rows that have no
                ' address external ids and no change flag get external_id -1. A failure of this
                ' update makes the method return False.
                If ThisOK And iUserID > 0 Then
                    sSQL = "UPDATE " & SafeName(_OUTPUT_TABLE) & " SET external_id = -1 WHERE virtuemart_user_id = " & iUserID & " AND modified_by = 0 AND created_by = 0 and primary_user_id > 0 AND (ns_cust_address_external_id + ns_contact_address_external_id) = 0 "
                    ThisOK = ExecuteSQL(sSQL, False)
                End If
            End If
            Return ThisOK
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Returns the user's own rows plus the non-billing rows of users whose parent is iUserId, each
    ''' with state, country and a FullName taken from the owner's billing row. Returns Nothing on
    ''' any error.
    ''' </summary>
    Public Function GetAddresses(ByVal iUserId As Integer, Optional ByVal sCriteria As String = "") As DataTable
        Try
            Dim TP As String = VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix

            ' SQL binds AND tighter than OR. The address_type test therefore applies only to the
            ' secondary users' rows, and all of the user's own rows, billing included, are kept.
            ' sCriteria follows the closing parenthesis and needs a leading "AND". CONCAT_WS skips
            ' NULL name parts. Ordering by address_type puts 'BT' before 'ST'.
            Dim sSQL As String = "SELECT U.*, Usr.name AS FullName, States.*, Countries.* FROM " & SafeName(_INPUT_TABLE) & " AS U " & _
                                 " LEFT JOIN " & TP & "virtuemart_states AS States ON U.virtuemart_state_id = States.virtuemart_state_id" & _
                                 " And States.virtuemart_country_id = U.virtuemart_country_id " & _
                                 " LEFT JOIN " & TP & "virtuemart_countries AS Countries ON U.virtuemart_country_id = Countries.virtuemart_country_id " & _
                                 " LEFT JOIN (SELECT virtuemart_user_id, CONCAT_WS(' ', first_name, last_name) as name FROM " & SafeName(_INPUT_TABLE) & " WHERE address_type = 'BT') AS Usr" & _
                                 " ON Usr.virtuemart_user_id = U.virtuemart_user_id " & _
                                 " WHERE (U.virtuemart_user_id = " & iUserId & " " & _
                                 " OR U.virtuemart_user_id IN (SELECT virtuemart_user_id FROM " & SafeName(_INPUT_TABLE) & " WHERE primary_user_id = " & iUserId & ") AND address_type <> 'BT' ) " & sCriteria & _
                                 " ORDER BY address_type, virtuemart_userinfo_id"

            Return GetDataTable(sSQL)

        Catch ex As Exception
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Resolves a local address row id in three stages, returning the first hit: a direct row id,
    ''' then a match on either address external id column, then the owner's email. Returns 0 when
    ''' nothing matches or any step throws.
    ''' </summary>
    Public Function getUserInfoID(ByVal AddressTypeValue As VM2_UserInfo.AddressType, ByVal insInternalID As Integer, ByVal sEmail As String, ByVal insExternalID As Integer) As Integer
        Try
            Dim sSQL As String = ""
            Dim data As DataTable
            ' A positive insExternalID is treated as a virtuemart_userinfo_id and is accepted only
            ' if that row still exists.
            If insExternalID > 0 Then
                sSQL = "SELECT " & _INDEX_FIELD & " AS id FROM " & _INPUT_TABLE & " WHERE " & _INDEX_FIELD & " = " & insExternalID & ";"
                data = GetDataTable(sSQL)
                If data.Rows.Count > 0 Then
                    Return CType(data.Rows(0).Item("id"), Integer)
                End If
            End If

            ' Only BillingAddress searches 'BT' rows; ShippingAddress and CustomerDetails both
            ' search 'ST' rows. Either address external id column may hold insInternalID.
            sSQL = "SELECT " & _INDEX_FIELD & " AS id FROM " & SafeName(_INPUT_TABLE) & " "
            If insInternalID > 0 Then

                If AddressTypeValue = AddressType.BillingAddress Then
                    sSQL &= "WHERE (ns_cust_address_external_id = " & insInternalID & " OR ns_contact_address_external_id = " & insInternalID & ") AND address_type = 'BT';"
                Else
                    sSQL &= "WHERE (ns_cust_address_external_id = " & insInternalID & " OR ns_contact_address_external_id = " & insInternalID & ") AND address_type = 'ST';"
                End If
                data = GetDataTable(sSQL)
                If data.Rows.Count > 0 Then
                    Return CType(data.Rows(0).Item("id"), Integer)
                End If
            End If
            ' Reached when no earlier stage matched. With a blank email the method returns 0.
            If sEmail.Trim.Length > 0 Then

                ' For shipping, only 'ST' rows with no address external ids qualify, so rows
                ' already linked elsewhere are not claimed again. Other types take the user's
                ' billing row.
                If AddressTypeValue = AddressType.ShippingAddress Then
                    sSQL = "SELECT " & _INDEX_FIELD & " AS id FROM " & _INPUT_TABLE & " WHERE virtuemart_user_id IN " & _
                           "(SELECT id FROM " & VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "users WHERE email = '" & clCommon.MYSQLText(sEmail) & "') AND address_type = 'ST' AND (ns_cust_address_external_id + ns_contact_address_external_id) = 0 "
                Else
                    sSQL = "SELECT " & _INDEX_FIELD & " AS id FROM " & _INPUT_TABLE & " WHERE virtuemart_user_id IN " & _
                           "(SELECT id FROM " & VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "users WHERE email = '" & clCommon.MYSQLText(sEmail) & "') AND address_type = 'BT'"
                End If

                data = GetDataTable(sSQL)
                If data.Rows.Count > 0 Then
                    ' The matched row's external_id column is set to insInternalID, which can be 0
                    ' when only the email was given. The id is returned whether or not this update
                    ' succeeds.
                    sSQL = "UPDATE " & SafeName(_OUTPUT_TABLE) & " SET external_id = " & insInternalID & " WHERE " & _INDEX_FIELD & " = " & data.Rows(0).Item("id") & ";"
                    ExecuteSQL(sSQL, False)
                    Return CType(data.Rows(0).Item("id"), Integer)
                Else
                    Return 0
                End If
            End If


            Return 0
        Catch ex As Exception
            Return 0
        End Try

    End Function
    ''' <summary>
    ''' Returns the first billing row id of the user, or 0 when there is none, the table comes back
    ''' Nothing, or an error occurs.
    ''' </summary>
    Public Function GetBillingAddressUserInfoID(iUserID As Integer) As Integer
        Dim sSQL As String
        Try
            sSQL = "SELECT " & _INDEX_FIELD & " AS id FROM " & _INPUT_TABLE & " WHERE virtuemart_user_id = " & iUserID & " AND address_type = 'BT' "
            Dim data As DataTable = GetDataTable(sSQL)
            If Not IsNothing(data) Then
                If data.Rows.Count > 0 Then
                    Return CType(data.Rows(0).Item("id"), Integer)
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
    ''' <summary>
    ''' Resolves a local user id. For CustomerDetails it searches the users table by external id.
    ''' For other types it searches the address table's external id columns. Email is the last
    ''' resort. Returns 0 when nothing is found or on any error.
    ''' </summary>
    Public Function getUserID(ByVal AddressTypeValue As VM2_UserInfo.AddressType, ByVal insCustInternalID As Integer, ByVal sEmail As String, ByVal insContactInternalID As Integer) As Integer
        Try
            Dim sSQL As String = ""
            ' The customer id takes priority over the contact id whenever both are given.
            If AddressTypeValue = AddressType.CustomerDetails And insCustInternalID + insContactInternalID > 0 Then
                sSQL = "SELECT id FROM " & VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "users "
                If insCustInternalID > 0 Then
                    ' The ids are compared as quoted text. A customer match also needs the user to
                    ' own some row with primary_user_id <= 0, which keeps secondary users from
                    ' matching a parent's customer id.
                    sSQL &= " WHERE ns_cust_external_id = '" & insCustInternalID & "' AND id IN (select virtuemart_user_id FROM " & VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "virtuemart_userinfos WHERE primary_user_id <= 0) "
                Else
                    sSQL &= " WHERE ns_contact_external_id = '" & insContactInternalID & "'"
                End If
                Dim data As DataTable = GetDataTable(sSQL)
                If data.Rows.Count > 0 Then
                    Return CType(data.Rows(0).Item("id"), Integer)
                Else
                    ' When CustomerDetails finds no user, the jump skips the address-table search
                    ' and goes straight to the email fallback.
                    GoTo ExitTry
                End If
            End If

            Dim sIDField As String = "virtuemart_user_id"
            sSQL = "SELECT " & sIDField & " AS id FROM " & SafeName(_INPUT_TABLE) & " "

            ' No address_type filter is applied, so the owner of the first row carrying that
            ' address id is returned.
            If insCustInternalID + insContactInternalID > 0 Then
                If insCustInternalID > 0 Then
                    sSQL &= "WHERE ns_cust_address_external_id = " & insCustInternalID & " ;"
                Else
                    sSQL &= "WHERE ns_contact_address_external_id = " & insContactInternalID & " ;"
                End If
                Dim data As DataTable = GetDataTable(sSQL)
                If data.Rows.Count > 0 Then
                    Return CType(data.Rows(0).Item("id"), Integer)
                End If
            End If
ExitTry:
            ' Takes the first user whose email equals sEmail; the email is passed through
            ' clCommon.MYSQLText.
            If sEmail.Trim.Length > 0 Then
                sSQL = "SELECT id FROM " & VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "users WHERE email = '" & clCommon.MYSQLText(sEmail) & "'"
                Dim data As DataTable = GetDataTable(sSQL)
                If data.Rows.Count > 0 Then
                    Return CType(data.Rows(0).Item("id"), Integer)
                Else
                    Return 0
                End If
            End If

            Return 0
        Catch ex As Exception
            Return 0
        End Try

    End Function

    ''' <summary>
    ''' Returns the external_id of a shopper group linked to the user, taking the first row when the
    ''' user is in several groups with one set. Val on the text gives 0 for a non-numeric value.
    ''' </summary>
    Public Function getShopperGroupID(ByVal iUser As Integer) As Integer
        Dim sSQL As String
        Try
            ' Because the WHERE clause tests virtuemart_user_id from the link table, only groups
            ' that actually have a link row for the user are returned.
            sSQL = "SELECT SG.virtuemart_shoppergroup_id, external_id " & _
                   " FROM " & VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "virtuemart_shoppergroups AS SG  " & _
                   " LEFT JOIN " & VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "virtuemart_vmuser_shoppergroups AS VUSG ON SG.virtuemart_shoppergroup_id = VUSG.virtuemart_shoppergroup_id " & _
                   " WHERE virtuemart_user_id = " & iUser & " AND external_id > 0;"
            Dim data As DataTable = GetDataTable(sSQL)
            If data.Rows.Count > 0 Then
                Return Val(data.Rows(0).Item("external_id").ToString)
            Else
                Return 0
            End If
        Catch ex As Exception
            Return 0
        End Try


    End Function

    ''' <summary>
    ''' True only when a link row ties the user to the shopper group configured as
    ''' account_shoppergroup_id. Errors read as False.
    ''' </summary>
    Public Function IsAccountCustomer(ByVal iUser As Integer) As Boolean
        Dim sSQL As String
        Try
            Dim iShopperGroupID As Integer = VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetCustomerOpt.account_shoppergroup_id

            sSQL = "SELECT id " & _
                   " FROM " & VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "virtuemart_vmuser_shoppergroups AS VUSG " & _
                   " WHERE virtuemart_user_id = " & iUser & " AND virtuemart_shoppergroup_id = " & iShopperGroupID & ";"
            Dim data As DataTable = GetDataTable(sSQL)
            If data.Rows.Count > 0 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Brings the user's membership in the account shopper group to the wanted state, then repeats
    ''' the same for every secondary user whose billing row names iUser as parent. Returns False
    ''' when any of these steps fails.
    ''' </summary>
    Public Function SetAccountCustomer(ByVal iUser As Integer, ByVal isAccountCust As Boolean) As Boolean
        Dim sSQL As String

        Try
            ' User 0 is treated as nothing to do and reported as success.
            If iUser = 0 Then Return True
            sSQL = ""
            Dim ThisOK As Boolean = True
            Dim iShopperGroupID As Integer = VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetCustomerOpt.account_shoppergroup_id
            ' The current membership decides the SQL: an INSERT only when joining, a DELETE only
            ' when leaving. When the state already matches, no SQL runs.
            Dim isCurrentlyAccountCust As Boolean = IsAccountCustomer(iUser)

            If isAccountCust Then
                If Not isCurrentlyAccountCust Then
                    sSQL = "INSERT INTO " & VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "virtuemart_vmuser_shoppergroups (virtuemart_user_id, virtuemart_shoppergroup_id) VALUES (" & iUser & ", " & iShopperGroupID & ")"
                End If
            Else
                If isCurrentlyAccountCust Then
                    sSQL = "DELETE FROM " & VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "virtuemart_vmuser_shoppergroups WHERE virtuemart_user_id = " & iUser & " AND virtuemart_shoppergroup_id = " & iShopperGroupID & ";"
                End If
            End If

            If sSQL <> "" Then
                ThisOK = ExecuteSQL(sSQL, False)
            Else
                ThisOK = True
            End If
            ' Children are processed only after the parent's own change succeeds.
            ' virtuemart_user_id <> iUser keeps a user that names itself as parent from recursing
            ' into itself. A failing child sets ThisOK False, but the remaining children are still
            ' processed.
            If ThisOK = True AndAlso iUser > 0 Then
                Dim data As DataTable
                data = GetDataTable("SELECT DISTINCT virtuemart_user_id FROM " & SafeName(_INPUT_TABLE) & " WHERE primary_user_id = " & iUser & " AND virtuemart_user_id <> " & iUser & " AND address_type = 'BT';")
                For Each row As DataRow In data.Rows
                    If SetAccountCustomer(row("virtuemart_user_id"), isAccountCust) = False Then ThisOK = False
                Next
            End If
            Return ThisOK
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Reads the customer or contact external id stored on the users table row. Returns 0 for no
    ''' user, an unknown user, a non-numeric value or an error.
    ''' </summary>
    Public Function GetCustomerExternalID(ByVal iUserID As Integer, ByVal isContact As Boolean) As Integer
        Dim sSQL As String
        Try
            ' An argument of 0 falls back to the loaded record's owner.
            If iUserID = 0 Then
                iUserID = virtuemart_user_id
            End If
            If iUserID > 0 Then
                sSQL = ""
                If Not isContact Then
                    sSQL = "SELECT ns_cust_external_id AS external_id FROM " & VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "users WHERE id = " & iUserID & ";"
                Else
                    sSQL = "SELECT ns_contact_external_id AS external_id FROM " & VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "users WHERE id = " & iUserID & ";"
                End If
                Dim data As DataTable = GetDataTable(sSQL)
                If data.Rows.Count > 0 Then
                    Return Val(data.Rows(0).Item("external_id").ToString)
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
    ''' <summary>
    ''' Writes external ids onto the users table row. In contact mode both the customer and contact
    ''' ids are written; otherwise only the customer id is written and iExternalContactID is
    ''' ignored. Returns False when no user id can be found.
    ''' </summary>
    Public Function SetCustomerExternalID(ByVal iExternalCustomerID As Integer, ByVal iExternalContactID As Integer, ByVal isContact As Boolean, Optional ByVal iUserID As Integer = 0) As Boolean
        Dim sSQL As String
        Dim ThisOK As Boolean
        Try
            If iUserID = 0 Then
                iUserID = virtuemart_user_id
            End If
            If iUserID > 0 Then
                sSQL = ""
                ' The result is the outcome of the single UPDATE.
                If Not isContact Then
                    sSQL = "UPDATE " & VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "users SET ns_cust_external_id = " & iExternalCustomerID & " WHERE id = " & iUserID & ";"
                Else
                    sSQL = "UPDATE " & VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "users SET ns_cust_external_id = " & iExternalCustomerID & ", ns_contact_external_id = " & iExternalContactID & " WHERE id = " & iUserID & ";"
                End If
                ThisOK = ExecuteSQL(sSQL, False)
                Return ThisOK
            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Copies remote addressbook ids from a Customer onto the local rows they came from, and clears
    ''' the change flag on those rows. Each entry's "custrecord_external_id" custom field holds the
    ''' local virtuemart_userinfo_id. The NSContact argument is not read.
    ''' </summary>
    Public Function SetAddressIDs(ByVal NSCustomer As RalleBex.com.netsuite.webservices.Customer, ByVal NSContact As RalleBex.com.netsuite.webservices.Contact) As Boolean
        Dim ThisOK As Boolean = True
        Dim UpdateString As String = ""
        Try
            Dim lUserID As Integer = 0
            If Not IsNothing(NSCustomer) Then
                ' Under Option Strict Off, the last six characters of the customer's externalId
                ' are converted to the local user id; an externalId ending in "000123" gives user
                ' 123. Non-numeric text throws, and the catch below turns that into a False
                ' result.
                lUserID = Microsoft.VisualBasic.Right(NSCustomer.externalId, 6)
                If Not IsNothing(NSCustomer.addressbookList) Then
                    ' Entries without a custom field list are skipped.
                    For Each keyAddress As CustomerAddressbook In NSCustomer.addressbookList.addressbook
                        If Not IsNothing(keyAddress.addressbookAddress.customFieldList) Then
                            For Each keycustomfield As CustomFieldRef In keyAddress.addressbookAddress.customFieldList
                                ' Only the first "custrecord_external_id" field of each entry is
                                ' used, because Exit For follows it. A field that is not a
                                ' StringCustomFieldRef makes the cast throw, which ends the whole
                                ' call with False.
                                If keycustomfield.scriptId = "custrecord_external_id" Then
                                    Dim lAddressID As Long
                                    ' Entries whose addressbook internalId is not numeric are
                                    ' skipped.
                                    If Long.TryParse(keyAddress.internalId, lAddressID) Then
                                        If UpdateString = "" Then
                                            ' Each pair is packed as "<SET clause>,<local row
                                            ' id>", with pairs separated by "|". Addressbook id
                                            ' 9876 with field value "45" gives
                                            ' "ns_cust_address_external_id = 9876,45".
                                            UpdateString = "ns_cust_address_external_id = " & lAddressID & "," & Val(CType(keycustomfield, StringCustomFieldRef).value)
                                        Else
                                            UpdateString &= "|ns_cust_address_external_id = " & lAddressID & "," & Val(CType(keycustomfield, StringCustomFieldRef).value)
                                        End If
                                    End If
                                    Exit For
                                End If
                            Next
                        End If
                    Next
                End If
            End If

            'Now Update the addresses with the external IDs
            If UpdateString.Trim.Length > 0 Then
                'This should update all the addresses
                For Each sAddress As String In UpdateString.Split("|")
                    ' Splitting the pair above gives the SET fragment "ns_cust_address_external_id
                    ' = 9876" and the row id 45, so the row with virtuemart_userinfo_id 45 gets
                    ' that id and a cleared change flag. A failing update sets ThisOK False, and
                    ' the loop goes on to the remaining pairs.
                    Dim sPosition() As String = sAddress.Split(",")
                    Dim sSQL As String = "UPDATE " & _OUTPUT_TABLE & " SET modified_by = 0, created_by = 0, " & sPosition(0) & " WHERE virtuemart_userinfo_id = " & Val(sPosition(1)) & ";"
                    If Not ExecuteSQL(sSQL, False) Then
                        ThisOK = False
                    End If
                Next
            Else
                ' With no usable pairs, every row of the user has its flag cleared instead.
                ' lUserID is 0 when no customer was passed.
                Dim sSQL As String = "UPDATE " & _OUTPUT_TABLE & " SET modified_by = 0, created_by = 0 WHERE virtuemart_user_id = " & lUserID & ";"
                If Not ExecuteSQL(sSQL, False) Then
                    ThisOK = False
                End If
            End If
            Return ThisOK
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Deletes a user's non-billing rows whose external id, from the customer or contact column as
    ''' chosen, is no longer in sRemainingAddresses. Returns True without deleting when the cleaned
    ''' list is empty or iUserID is 0.
    ''' </summary>
    Public Function RemoveOldAddresses(ByVal iUserID As Integer, ByVal sRemainingAddresses As String, ByVal bRecordTypeCustomer As Boolean) As Boolean
        Dim sSQL As String
        Try
            ' Normalising the list makes " 12, x,34" become "12,34" before it is placed in the
            ' SQL.
            sRemainingAddresses = ToIdList(sRemainingAddresses)
            ' The product is 0 when either the list is empty or the user id is 0, so a single test
            ' covers both.
            If sRemainingAddresses.Length * iUserID = 0 Then Return True
            sSQL = ""
            ' Because 0 is always part of the NOT IN list, rows never linked to a remote address
            ' are kept. A NULL id makes NOT IN evaluate to unknown, so such rows are kept as well.
            If bRecordTypeCustomer Then
                sSQL = "DELETE FROM " & _OUTPUT_TABLE & " WHERE virtuemart_user_id = " & iUserID & " And ns_cust_address_external_id Not IN (0, " & sRemainingAddresses & ") And address_type <> 'BT'"
            Else
                sSQL = "DELETE FROM " & _OUTPUT_TABLE & " WHERE virtuemart_user_id = " & iUserID & " AND ns_contact_address_external_id NOT IN (0, " & sRemainingAddresses & ") And address_type <> 'BT'"
            End If
            Return ExecuteSQL(sSQL, False)
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Keeps only the comma-separated tokens that parse as Long, and writes them back in canonical
    ''' form. "007, a, 3" becomes "7,3", and an input with no numeric tokens gives an empty string.
    ''' </summary>
    Private Shared Function ToIdList(ByVal sIds As String) As String
        Dim ids As New System.Collections.Generic.List(Of String)
        For Each sId As String In sIds.Split(","c)
            Dim lId As Long
            If Long.TryParse(sId.Trim, lId) Then ids.Add(CStr(lId))
        Next
        Return String.Join(",", ids)
    End Function
    ''' <summary>
    ''' Finds local users other than the primary who own rows carrying any of this Customer's
    ''' addressbook ids, and merges each one into the primary. Missing data returns True early.
    ''' Failures, including a missing primary, are thrown as an exception with the cause as inner
    ''' exception rather than returned as False.
    ''' </summary>
    Public Function DuplicateResolution(NSCustRecord As Customer, ByRef NetSuite_Connection As RalleBex.com.netsuite.webservices.NetSuiteService) As Boolean
        Try

            ' Records without an externalId are not checked for duplicates.
            If IsNothing(NSCustRecord.externalId) Then Return True
            Dim ThisOK As Boolean = True

            'This handles existing customers mixed in from other sources that may need to be merged in.
            Dim sAddresses As String = ""
            Dim iPrimaryID As Integer

            If IsNothing(NSCustRecord.addressbookList) OrElse IsNothing(NSCustRecord.addressbookList.addressbook) Then Return True
            ' Collects the numeric addressbook ids into a comma list such as "101,205"; an entry
            ' whose internalId is not numeric is skipped.
            For Each address As RalleBex.com.netsuite.webservices.CustomerAddressbook In NSCustRecord.addressbookList.addressbook
                Dim lAddressID As Long
                If Not Long.TryParse(address.internalId, lAddressID) Then Continue For
                If sAddresses = "" Then
                    sAddresses = CStr(lAddressID)
                Else
                    sAddresses = sAddresses & "," & lAddressID
                End If
            Next
            If sAddresses = "" Then Return True

            ' The helper table shares this instance's database connection.
            Dim tempUserTable As New JoomlaUser With {._ConnectedDatabase = _ConnectedDatabase}

            ' The primary is the user whose ns_cust_external_id equals the Customer's internalId.
            iPrimaryID = tempUserTable.GetIDByField(NSCustRecord.internalId, "ns_cust_external_id")

            ' This exception is caught by the handler below and rethrown, wrapped, as the
            ' unhandled merge error.
            If iPrimaryID = 0 Then
                Throw New Exception("Can't find the primary user's id")

            End If
            Dim sSQL As String = "SELECT DISTINCT virtuemart_user_id FROM `" & VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "virtuemart_userinfos` " & _
                                                    " WHERE ns_cust_address_external_id IN (" & sAddresses & ") " & _
                                                    "AND virtuemart_user_id <> " & iPrimaryID & " "
            Dim data As DataTable = GetDataTable(sSQL)
            If data.Rows.Count > 0 Then
                For Each sRow As Object In data.Rows
                    If sRow.Item("virtuemart_user_id") <> iPrimaryID Then
                        ' MergeUserIntoPrimary either returns True or throws in the shown code, so
                        ' an error in any single merge ends the loop through the catch below.
                        If MergeUserIntoPrimary(iPrimaryID, sRow.Item("virtuemart_user_id"), NetSuite_Connection) = False Then ThisOK = False
                    End If
                Next
            End If

            Return ThisOK


        Catch ex As Exception
            Throw New Exception("Unhandled error merging secondary user record in into Primary", ex)
        End Try

    End Function

    ''' <summary>
    ''' Moves the parent role from iOldUserID to iNewUserID. It repoints children, swaps the
    ''' customer external id between the two users, and moves the customer address id onto the new
    ''' parent's billing row. The six updates run in order, and a failure throws, which the catch
    ''' turns into False. Nothing here rolls back the updates that already ran.
    ''' </summary>
    Public Function SetNewPrimaryUser(ByVal iNewUserID As Integer,
                                      ByVal iOldUserID As Integer,
                                      ByVal sCustInternalID As String,
                                      ByVal iCustAddressID As Integer) As Boolean
        Try
            Dim sSQL As String
            ' Every row owned by, or parented to, the old user now names the new user as parent.
            ' This includes the old user's own rows and, when the new user was a child of the old
            ' one, the new user's rows too.
            sSQL = "UPDATE " & SafeName(_OUTPUT_TABLE) & " " & _
                   " SET primary_user_id = " & iNewUserID & " " & _
                   " WHERE " & iOldUserID & " IN (primary_user_id, virtuemart_user_id);"
            If Not ExecuteSQL(sSQL, False) Then Throw New Exception("Unable to set the primary user ids from existing users to the new primary user")

            ' The old user's customer id is cleared before it is given to the new user, so the two
            ' users never share it after this step.
            sSQL = "UPDATE " & SafeName(_JOOMLA_HEADER & "users") & " " & _
                   " SET ns_cust_external_id = 0 " & _
                   " WHERE id = " & iOldUserID & ";"
            If Not ExecuteSQL(sSQL, False) Then Throw New Exception("Unable to reset the external id on the old primary user")

            ' Here the customer id is written as quoted text, passed through clCommon.MYSQLText.
            sSQL = "UPDATE " & SafeName(_JOOMLA_HEADER & "users") & " " & _
                   " SET ns_cust_external_id = '" & clCommon.MYSQLText(sCustInternalID) & "' " & _
                   " WHERE id = " & iNewUserID & ";"
            If Not ExecuteSQL(sSQL, False) Then Throw New Exception("Unable to set the external id on the new primary user")

            ' The address id is removed from whichever rows held it before it is placed on the new
            ' parent's billing row at the end.
            sSQL = "UPDATE " & SafeName(_OUTPUT_TABLE) & " " & _
                   " SET ns_cust_address_external_id = 0 " & _
                   " WHERE ns_cust_address_external_id = " & iCustAddressID & ";"
            If Not ExecuteSQL(sSQL, False) Then Throw New Exception("Unable to reset the external id on the old primary user address")

            ' This has to come after the first update, which also set the new primary's rows to
            ' point at itself. 0 is used here, not NULL.
            sSQL = "UPDATE " & SafeName(_OUTPUT_TABLE) & " " & _
                   " SET primary_user_id = 0 " & _
                   " WHERE virtuemart_user_id = " & iNewUserID & ";"
            If Not ExecuteSQL(sSQL, False) Then Throw New Exception("Unable To remove the primary user id off the new parent")

            ' Only the new user's billing row receives the address id; its shipping rows are left
            ' as they are.
            sSQL = "UPDATE " & SafeName(_OUTPUT_TABLE) & " " & _
                   " SET ns_cust_address_external_id = " & iCustAddressID & " " & _
                   " WHERE virtuemart_user_id = " & iNewUserID & " AND address_type = 'BT';"
            If Not ExecuteSQL(sSQL, False) Then Throw New Exception("Unable To Set the external id On the New primary user address")

            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Folds a secondary user into the primary. It relinks the secondary to its remote contact,
    ''' moves its orders and order userinfos, moves and duplicates its address rows, then refreshes
    ''' the billing details of all of the primary's children. It returns True or throws a wrapped
    ''' exception.
    ''' </summary>
    Public Function MergeUserIntoPrimary(iPrimaryUserID As Integer, iSecondaryUserID As Integer, ByRef NetSuite_Connection As NetSuiteService) As Boolean
        Dim sSQL As String = ""
        Try

            'this should
            '   clear out the duplicate internal id in NS, 
            '   move the sales to the primary user
            '   copy the billing details


            'first Clear out the billing duplicate id
            '* reset the duplicate internal id in NS (contact) and reset the internal id
            '* move the sales to the primary user
            '* Move the address record to the primary user ID

            Dim NSSearchComparison As New RalleBex.com.netsuite.webservices.ContactSearchBasic
            ' The contact is searched by externalId with anyOf over a single value.
            NSSearchComparison.externalId = New RalleBex.com.netsuite.webservices.SearchMultiSelectField
            NSSearchComparison.externalId.[operator] = RalleBex.com.netsuite.webservices.SearchMultiSelectFieldOperator.anyOf
            NSSearchComparison.externalId.operatorSpecified = True

            Dim NsContactID As New RalleBex.com.netsuite.webservices.RecordRef
            ' The id is left-padded with six zeros, then the rightmost seven characters are kept.
            ' User 42 gives "SUBCONTACT_0000042". An id of seven or more digits keeps only its
            ' last seven digits.
            NsContactID.externalId = "SUBCONTACT_" & Strings.Right("000000" & iSecondaryUserID, 7)
            NSSearchComparison.externalId.searchValue = New RalleBex.com.netsuite.webservices.RecordRef() {NsContactID}
            Dim NSContactTable As New NetsuiteContact
            NSContactTable._NetSuiteConnection = NetSuite_Connection
            Dim NSContact As Contact = NSContactTable.getContactItem(NSSearchComparison)
            Dim lContactID As Long
            ' With a numeric contact internalId, the secondary user loses its customer id and
            ' takes the contact id. A missing contact, or a contact id that is not numeric, aborts
            ' the merge before any orders are moved.
            If Not IsNothing(NSContact) AndAlso Long.TryParse(NSContact.internalId, lContactID) Then
                sSQL = "UPDATE " & VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "users " & _
                        "Set ns_cust_external_id = 0, ns_contact_external_id = " & lContactID & " WHERE id = " & iSecondaryUserID & ";"

                If Not ExecuteSQL(sSQL, False) Then Throw New Exception("Unable To reset the external id On the secondary user")

            Else
                Throw New Exception("Unable To load the contact record")
            End If

            'NB This isn't in a transaction, so these results could vary - nothing we can really do about it though.
            '* Move the Orders to the primary user (may not be transferred so no sense checking for old order &/or rows affected
            'Will need to update the order data after the sales transfer though
            sSQL = "UPDATE " & VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "virtuemart_orders " & _
                        "Set virtuemart_user_id = " & iPrimaryUserID & " WHERE virtuemart_user_id = " & iSecondaryUserID
            If Not ExecuteSQL(sSQL, False) Then Throw New Exception("Unable To move existing orders To primary")

            ' Order userinfo rows follow the orders to the primary user.
            sSQL = "UPDATE " & VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "virtuemart_order_userinfos " & _
                        "Set virtuemart_user_id = " & iPrimaryUserID & " WHERE virtuemart_user_id = " & iSecondaryUserID
            If Not ExecuteSQL(sSQL, False) Then Throw New Exception("Unable To move existing order userinfos To primary")

            ' Its Boolean result is not checked here; failures there surface as exceptions, which
            ' the catch below wraps.
            MoveAndDuplicateAddresses(iPrimaryUserID, iSecondaryUserID)

            'Now copy the primary's billing address to other secondary addresses that were removed in the prior step
            sSQL = "UPDATE " & _OUTPUT_TABLE & " AS su " & _
                       "JOIN  (SELECT * FROM " & _INPUT_TABLE & " WHERE virtuemart_user_id = " & iPrimaryUserID & " AND address_type = 'BT') AS pu " & _
                       " ON su.primary_user_id = pu.virtuemart_user_id AND su.address_type = 'BT' " & _
                       " SET su.company = pu.company, su.phone_1 = pu.phone_1, su.phone_2 = pu.phone_2, su.fax = pu.fax, " & _
                       " su.address_1 = pu.address_1, su.address_2 = pu.address_2, su.address_3 = pu.address_3, su.city = pu.city, " & _
                       " su.virtuemart_state_id = pu.virtuemart_state_id, su.virtuemart_country_id = pu.virtuemart_country_id, su.zip = pu.zip, su.billing_email_address = pu.billing_email_address  "
            ' The JOIN matches every billing row whose primary_user_id is the primary user, not
            ' only the merged user's row. So all children get the primary's company, phones, fax,
            ' address, state, country, zip and billing email, while names are kept.
            If Not ExecuteSQL(sSQL, False) Then Throw New Exception("Unable to copy primary address information to secondary address")

            Return True

        Catch ex As Exception
            Throw New Exception("Unhandled error merging user record in into Primary", ex)
        End Try

    End Function

    ''' <summary>
    ''' For each row of the secondary user, a copy is inserted that stays with the secondary user
    ''' but points at the primary as parent and is flagged changed. The original row is then handed
    ''' to the primary as a shipping address. Any failure is thrown as one exception carrying both
    ''' user ids.
    ''' </summary>
    Protected Function MoveAndDuplicateAddresses(iPrimaryUserID As Integer, iSecondaryUserID As Integer) As Boolean
        Dim addFields As String
        Dim addValues As String
        Try
            ' The column list is read from this result, so every column the table has is
            ' considered for the copy.
            Dim sSQL As String = "SELECT * FROM " & _INPUT_TABLE & " WHERE virtuemart_user_id = " & iSecondaryUserID & ";"
            Dim userAddresses As DataTable = GetDataTable(sSQL)
            For Each userAddress As DataRow In userAddresses.Rows
                addValues = ""
                addFields = ""
                For Each userField As DataColumn In userAddresses.Columns
                    Dim sValue As String = ""
                    Select Case userField.ColumnName.Trim.ToLower
                        ' The key and all external id columns are left out. The database therefore
                        ' fills them for the new copy, and the copy carries no remote links.
                        Case "virtuemart_userinfo_id", "id", "external_id", "ns_cust_address_external_id", "ns_contact_address_external_id"
                            'Do nothing
                        Case "primary_user_id"
                            ' The copy is linked to the primary as a child.
                            sValue = iPrimaryUserID
                        ' Setting modified_by to 1 makes the copy pass the changed-row test used
                        ' by getQuery and getSubCards.
                        Case "modified_by"
                            sValue = 1
                        Case Else
                            ' Values whose text parses as a date are converted with
                            ' clCommon.MYSQLDateTime; all others are quoted after
                            ' clCommon.MYSQLText.
                            If IsDate(userAddress.Item(userField.ColumnName).ToString) Then
                                sValue = "'" & clCommon.MYSQLDateTime(userAddress.Item(userField.ColumnName).ToString) & "'"
                            Else
                                ' When MYSQLText throws, sValue stays empty and the column is left
                                ' out of the INSERT, so it takes its database default.
                                Try
                                    sValue = "'" & clCommon.MYSQLText(userAddress.Item(userField.ColumnName)) & "'"
                                Catch ex As Exception

                                End Try
                            End If

                    End Select
                    ' Columns and values are appended in the same order, so the two lists stay
                    ' aligned position by position.
                    If sValue <> "" Then
                        If addFields = "" Then
                            addFields = SafeName(userField.ColumnName)
                        Else
                            addFields &= "," & SafeName(userField.ColumnName)
                        End If
                        If addValues = "" Then
                            addValues = sValue
                        Else
                            addValues &= "," & sValue
                        End If
                    End If
                Next

                ' The insert runs before the update, so the copy exists before the original row is
                ' moved. An insert failure throws before the original changes owner.
                If addFields.Trim.Length > 0 Then
                    sSQL = "INSERT INTO " & SafeName(Me._OUTPUT_TABLE) & "(" & addFields & ") VALUES (" & addValues & ");"
                    If Not ExecuteSQL(sSQL, False) Then
                        Throw New Exception("Can't generate new billing address for secondary user")
                    End If
                    ' The original row keeps its key and external ids but now belongs to the
                    ' primary as an 'ST' row with a blank user_info_id.
                    sSQL = "UPDATE " & Me._OUTPUT_TABLE & " SET virtuemart_user_id = " & iPrimaryUserID & ", user_info_id = '', address_type = 'ST' " & _
                           " WHERE virtuemart_userinfo_id = " & userAddress.Item("virtuemart_userinfo_id") & ";"
                    If Not ExecuteSQL(sSQL, False) Then
                        Throw New Exception("Unable to move final shipping address to primary")
                    End If
                Else
                    Throw New Exception("Trouble reading columns for address")
                End If
            Next

        Catch ex As Exception
            Throw New Exception("Unable to move addresses for merged customer (PID: " & iPrimaryUserID & ", SID: " & iSecondaryUserID & ")")
        End Try
    End Function

    ''' <summary>
    ''' Verifies that every positive primary_user_id names an existing user. It returns True when
    ''' all do and throws otherwise.
    ''' </summary>
    Public Function CheckValidChildren() As Boolean

        Try
            ' Rows with primary_user_id of 0 or less are not checked.
            Dim sSQL As String = "SELECT * FROM " & _INPUT_TABLE & " WHERE primary_user_id > 0 AND primary_user_id NOT IN (SELECT id FROM " & VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "users)"
            Dim data As DataTable = GetDataTable(sSQL)
            If data.Rows.Count > 0 Then
                Dim invalidChildren As String = ""
                ' One id is listed per offending row, so a user with several such rows appears
                ' more than once.
                For Each child As DataRow In data.Rows
                    If invalidChildren = "" Then
                        invalidChildren = child.Item("virtuemart_user_id")
                    Else
                        invalidChildren &= "," & child.Item("virtuemart_user_id")
                    End If
                Next
                ' This exception is caught by the handler below and rethrown as the unhandled
                ' error, with this message kept as the inner exception.
                Throw New Exception("The following child users refer to parents who do not exist. (" & invalidChildren & "). Cannot continue")
            Else
                Return True
            End If

        Catch ex As Exception
            Throw New Exception("Unhandled error checking valid children", ex)
        End Try
    End Function
End Class
