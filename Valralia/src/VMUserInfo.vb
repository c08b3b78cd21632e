#Region "Imports"

Imports System
Imports RalleBex
#End Region

''' <summary>
''' Maps the prefixed vm_user_info table, where each user has address rows by type. The queries here
''' read 'BT' rows as billing and 'ST' rows as shipping. extra_field_5 is named as the MYOB flag
''' field.
''' </summary>
Public Class VMUserInfo
    Inherits Tables.vmTable

    ''' <summary>
    ''' Every column is held as a raw String, so ids, dates and bank details pass to and from the
    ''' base layer as text, with no parsing or checks in any setter.
    ''' </summary>
    Protected _user_info_id As String
    Protected _user_id As String
    ''' <summary>
    ''' The queries in this class read only the values 'BT' and 'ST'. A row with any other address
    ''' type is never found by the user-id lookup in Load and never appears in getQuery, as billing
    ''' or as shipping.
    ''' </summary>
    Protected _address_type As String
    Protected _address_type_name As String
    Protected _company As String
    Protected _title As String
    Protected _last_name As String
    Protected _first_name As String
    Protected _middle_name As String
    Protected _phone_1 As String
    Protected _phone_2 As String
    Protected _fax As String
    Protected _address_1 As String
    Protected _address_2 As String
    Protected _city As String
    Protected _state As String
    Protected _country As String
    Protected _zip As String
    Protected _user_email As String
    Protected _extra_field_1 As String
    Protected _extra_field_2 As String
    Protected _extra_field_3 As String
    Protected _extra_field_4 As String
    ''' <summary>
    ''' getQuery leaves out a billing row whose extra_field_5 is exactly 'Y'. A NULL, empty or any
    ''' other value keeps the row in.
    ''' </summary>
    Protected _extra_field_5 As String
    Protected _cdate As String
    Protected _mdate As String
    Protected _perms As String
    Protected _bank_account_nr As String
    Protected _bank_name As String
    Protected _bank_sort_code As String
    Protected _bank_iban As String
    Protected _bank_account_holder As String
    Protected _bank_account_type As String

    Public Property user_info_id() As String
        Get
            Return _user_info_id
        End Get
        Set(ByVal Value As String)
            _user_info_id = Value
        End Set
    End Property

    Public Property user_id() As String
        Get
            Return _user_id
        End Get
        Set(ByVal Value As String)
            _user_id = Value
        End Set
    End Property

    Public Property address_type() As String
        Get
            Return _address_type
        End Get
        Set(ByVal Value As String)
            _address_type = Value
        End Set
    End Property

    Public Property address_type_name() As String
        Get
            Return _address_type_name
        End Get
        Set(ByVal Value As String)
            _address_type_name = Value
        End Set
    End Property

    Public Property company() As String
        Get
            Return _company
        End Get
        Set(ByVal Value As String)
            _company = Value
        End Set
    End Property

    Public Property title() As String
        Get
            Return _title
        End Get
        Set(ByVal Value As String)
            _title = Value
        End Set
    End Property

    Public Property last_name() As String
        Get
            Return _last_name
        End Get
        Set(ByVal Value As String)
            _last_name = Value
        End Set
    End Property

    Public Property first_name() As String
        Get
            Return _first_name
        End Get
        Set(ByVal Value As String)
            _first_name = Value
        End Set
    End Property

    Public Property middle_name() As String
        Get
            Return _middle_name
        End Get
        Set(ByVal Value As String)
            _middle_name = Value
        End Set
    End Property

    Public Property phone_1() As String
        Get
            Return _phone_1
        End Get
        Set(ByVal Value As String)
            _phone_1 = Value
        End Set
    End Property

    Public Property phone_2() As String
        Get
            Return _phone_2
        End Get
        Set(ByVal Value As String)
            _phone_2 = Value
        End Set
    End Property

    Public Property fax() As String
        Get
            Return _fax
        End Get
        Set(ByVal Value As String)
            _fax = Value
        End Set
    End Property

    Public Property address_1() As String
        Get
            Return _address_1
        End Get
        Set(ByVal Value As String)
            _address_1 = Value
        End Set
    End Property

    Public Property address_2() As String
        Get
            Return _address_2
        End Get
        Set(ByVal Value As String)
            _address_2 = Value
        End Set
    End Property

    Public Property city() As String
        Get
            Return _city
        End Get
        Set(ByVal Value As String)
            _city = Value
        End Set
    End Property

    Public Property state() As String
        Get
            Return _state
        End Get
        Set(ByVal Value As String)
            _state = Value
        End Set
    End Property

    Public Property country() As String
        Get
            Return _country
        End Get
        Set(ByVal Value As String)
            _country = Value
        End Set
    End Property

    Public Property zip() As String
        Get
            Return _zip
        End Get
        Set(ByVal Value As String)
            _zip = Value
        End Set
    End Property

    Public Property user_email() As String
        Get
            Return _user_email
        End Get
        Set(ByVal Value As String)
            _user_email = Value
        End Set
    End Property

    Public Property extra_field_1() As String
        Get
            Return _extra_field_1
        End Get
        Set(ByVal Value As String)
            _extra_field_1 = Value
        End Set
    End Property

    Public Property extra_field_2() As String
        Get
            Return _extra_field_2
        End Get
        Set(ByVal Value As String)
            _extra_field_2 = Value
        End Set
    End Property

    Public Property extra_field_3() As String
        Get
            Return _extra_field_3
        End Get
        Set(ByVal Value As String)
            _extra_field_3 = Value
        End Set
    End Property

    Public Property extra_field_4() As String
        Get
            Return _extra_field_4
        End Get
        Set(ByVal Value As String)
            _extra_field_4 = Value
        End Set
    End Property

    Public Property extra_field_5() As String
        Get
            Return _extra_field_5
        End Get
        Set(ByVal Value As String)
            _extra_field_5 = Value
        End Set
    End Property

    ''' <summary>
    ''' The property is named c_date, not cdate. The constructor's translation string and mapping
    ''' lists tie the cdate column to it, so renaming either side means changing the other as well.
    ''' </summary>
    Public Overridable Property c_date() As String
        Get
            Return _cdate
        End Get
        Set(ByVal Value As String)
            _cdate = Value
        End Set
    End Property

    Public Overridable Property mdate() As String
        Get
            Return _mdate
        End Get
        Set(ByVal Value As String)
            _mdate = Value
        End Set
    End Property

    Public Property perms() As String
        Get
            Return _perms
        End Get
        Set(ByVal Value As String)
            _perms = Value
        End Set
    End Property

    Public Property bank_account_nr() As String
        Get
            Return _bank_account_nr
        End Get
        Set(ByVal Value As String)
            _bank_account_nr = Value
        End Set
    End Property

    Public Property bank_name() As String
        Get
            Return _bank_name
        End Get
        Set(ByVal Value As String)
            _bank_name = Value
        End Set
    End Property

    Public Property bank_sort_code() As String
        Get
            Return _bank_sort_code
        End Get
        Set(ByVal Value As String)
            _bank_sort_code = Value
        End Set
    End Property

    Public Property bank_iban() As String
        Get
            Return _bank_iban
        End Get
        Set(ByVal Value As String)
            _bank_iban = Value
        End Set
    End Property

    Public Property bank_account_holder() As String
        Get
            Return _bank_account_holder
        End Get
        Set(ByVal Value As String)
            _bank_account_holder = Value
        End Set
    End Property
    Public Overridable Property bank_account_type() As String
        Get
            Return _bank_account_type
        End Get
        Set(ByVal Value As String)
            _bank_account_type = Value
        End Set
    End Property
    Public Sub New()
        ' Input and output both name the same prefixed table, with user_info_id as the key. The
        ' prefix is read once here, so an instance keeps the prefix that was configured when it
        ' was built.
        MyBase.New(VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "vm_user_info", "user_info_id", VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "vm_user_info")
        ' You should declare the translation fields here.  They are a string,
        ' comma-delimited, with the source database field in the front, followed by
        ' the destination field, Access-style.
        _TRANSLATION_FIELDS = ", cdate As c_date"
        ' Here we edit the mapping fields.  The default in the underlying layer is the same name.
        _SRC_MAPPING_FIELDS = New ArrayList
        ' The source and destination lists each get one entry, cdate and c_date in the same
        ' position, matching the translation string above. Any further mapping needs an entry in
        ' both lists.
        _SRC_MAPPING_FIELDS.Add("cdate")
        _DEST_MAPPING_FIELDS = New ArrayList
        _DEST_MAPPING_FIELDS.Add("c_date")
        ' The index is user_id, not the user_info_id key given to the base, so default ordering
        ' and lookups go by user.
        _INDEX_FIELD = "user_id"
        ' getQuery filters on this same column with <> 'Y', so the flag named here and the export
        ' filter stay on one field.
        _IN_MYOB_FIELD_NAME = "extra_field_5"
        ' Only the prefix is stored here. getQuery builds the orders table name straight from the
        ' connection options, not from this field.
        Me._JOOMLA_HEADER = VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix
    End Sub

    ''' <summary>
    ''' A RecordID of "0" means the record is looked up by UserID, reading that user's billing
    ''' ('BT') row. A UserID of Nothing is treated as empty.
    ''' </summary>
    Public Overridable Overloads Sub Load(Optional ByVal RecordID As String = "0", Optional ByVal UserID As String = "")
        ' This is a string comparison, so values such as "00" or " 0" skip the user lookup and go
        ' to MyBase.Load as given.
        If RecordID = "0" Then
            Dim rs As ADODB.Recordset
            ' The selected column is _INDEX_FIELD, which is user_id in this class, so the value
            ' later passed to MyBase.Load is the user id read back from the billing row. The user
            ' id is escaped by doubling backslashes and then quotes, so 12'3 becomes '12''3'. The
            ' query has no ORDER BY or LIMIT, so if a user has several 'BT' rows, the first one
            ' returned is used.
            rs = _ConnectedDatabase.GetRecordset("SELECT " & SafeName(_INDEX_FIELD) & " FROM " & SafeName(_INPUT_TABLE) & " WHERE user_id = '" & If(UserID, "").Replace("\", "\\").Replace("'", "''") & "' AND address_type = 'BT'")
            Try
                ' With no billing row the sub returns without calling MyBase.Load, so the object
                ' keeps whatever values it held before. The Finally block still closes the
                ' recordset.
                If rs.EOF Then Exit Sub
                RecordID = rs.Fields(0).Value
            Finally
                ' This runs on every path out of the Try, including the early Exit Sub and any
                ' exception from reading the field. There is no Catch, so such an exception still
                ' reaches the caller.
                rs.Close()
            End Try
        End If
        ' For any RecordID other than "0", the lookup is skipped and the string is passed through
        ' unchanged.
        MyBase.Load(RecordID)
    End Sub

    ''' <summary>
    ''' Builds one row per billing address, with the user's shipping address joined in as shipping_
    ''' columns. It includes only users who have an order in one of the configured statuses and
    ''' whose extra_field_5 is not 'Y'.
    ''' </summary>
    Public Overrides Function getQuery(Optional ByVal strCriteria As String = "", Optional ByVal Ordering As String = "", Optional ByVal MakeSafe As Boolean = True) As String
        Dim sSQL As String

        ' This holds an extra WHERE fragment, not a name. It stays empty unless the column check
        ' below finds primary_user_id, so nothing is appended for schemas without that column.
        Dim firstName As String = ""
        ' primary_user_id exists only in some schemas. When it does, rows are kept only if
        ' primary_user_id is 0 or equals their own user_id.
        Dim sColumnSQL As String = "SHOW columns from " & _INPUT_TABLE & " WHERE field = 'primary_user_id'"
        ' The check runs on every call, adding one extra query each time getQuery builds SQL. Any
        ' returned row means the column exists.
        If Me.GetDataTable(sColumnSQL).Rows.Count > 0 Then
            ' The fragment starts with AND and is padded with spaces, so it can sit between the
            ' 'BT' test and the following AND without running words together.
            firstName = " AND (Billing.primary_user_id = 0 OR Billing.primary_user_id = Billing.user_id) "
        End If

        ' USING(user_id) merges the Billing and ShippingInfo user_id columns into one, so ordering
        ' by the bare user_id index field is not ambiguous even though both sides carry that
        ' column.
        If Ordering = "" Then
            Ordering = "ORDER BY " & Me._FIELD_HEADER_START & _INDEX_FIELD & Me._FIELD_HEADER_END
        End If


        ' The configured statuses are comma-separated and each one is quoted for the IN list:
        ' "C,P" becomes 'C','P'. Spaces are kept, so "C, P" yields ' P'.
        Dim sStatus As String = VALRALIA_OPTIONS.ShoppingCart.Current.Sales.order_status
        ' An empty setting splits into one empty element and yields the list '', so only orders
        ' with an empty status would match.
        Dim sStatusArray() As String = sStatus.Split(",")
        sStatus = ""
        For Each sValue As String In sStatusArray
            ' Each value is escaped the same way as the user id in Load before it is quoted.
            sStatus &= "'" & sValue.Replace("\", "\\").Replace("'", "''") & "',"

        Next
        ' The loop leaves a comma after the last quoted value, and Chop is used to remove it:
        ' 'C','P', becomes 'C','P'.
        sStatus = clCommon.Chop(sStatus)


        ' extra_field_5 and address_type are unqualified in the WHERE clause but resolve to
        ' Billing, because ShippingInfo exposes only user_id and the shipping_ aliases. Adding
        ' either column to that subquery would make them ambiguous. SELECT * returns Billing's own
        ' columns together with the shipping_ columns.
        If MakeSafe = True Then
            ' The LEFT JOIN keeps users who have no 'ST' row, leaving their shipping columns NULL.
            ' A user with several 'ST' rows appears once per shipping row. The two branches differ
            ' only in whether the Billing table name goes through SafeName.
            sSQL = "SELECT * " _
                 & "FROM " & _INPUT_TABLE & " AS Billing LEFT JOIN " _
                 & "(SELECT user_id, address_1 as shipping_1, address_2 as shipping_2, " _
                 & "city as shipping_city, state as shipping_state, country AS shipping_country, " _
                 & "zip AS shipping_zip, first_name AS shipping_first_name, last_name as shipping_last_name, " _
                 & "company as shipping_company " _
                 & "FROM " & SafeName(_INPUT_TABLE) & " WHERE address_type = 'ST') AS ShippingInfo USING(user_id) " _
                 & "WHERE (extra_field_5 <> 'Y' OR extra_field_5 IS NULL) AND address_type = 'BT' " & firstName _
                 & "AND Billing.user_id IN (SELECT DISTINCT user_id from " & VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "vm_orders WHERE order_status IN (" & sStatus & ")) " _
                 & Ordering & ";"
        Else
            sSQL = "SELECT * " _
                & "FROM " & SafeName(_INPUT_TABLE) & " AS Billing LEFT JOIN " _
                & "(SELECT user_id, address_1 as shipping_1, address_2 as shipping_2, " _
                & "city as shipping_city, state as shipping_state, country AS shipping_country, " _
                & "zip AS shipping_zip, first_name AS shipping_first_name, last_name as shipping_last_name, " _
                & "company as shipping_company " _
                & "FROM " & SafeName(_INPUT_TABLE) & " WHERE address_type = 'ST') AS ShippingInfo USING(user_id) " _
                & "WHERE (extra_field_5 <> 'Y' OR extra_field_5 IS NULL) AND address_type = 'BT' " & firstName _
                & "AND Billing.user_id IN (SELECT DISTINCT user_id from " & VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "vm_orders WHERE order_status IN (" & sStatus & ")) " _
                & Ordering & ";"
        End If

        ' Only the SQL text is returned, and the caller runs it. Ordering is appended as given
        ' after the WHERE clause, so a custom value must carry its own ORDER BY keyword, as the
        ' default does.
        Return sSQL
    End Function
End Class
