Imports System.Data
Imports ADODB
''' <summary>
''' Holds one address row of an order. An order can have one row per address_type, and getID looks
''' rows up by that pair.
''' </summary>
Public Class VM2_OrderUserInfo
    Inherits RalleBex.Tables.vmTable

#Region "Fields"

    'our fields which mappens to our database fields
    Protected _virtuemart_order_userinfo_id As Nullable(Of UInteger)
    ''' <summary>
    ''' These ids are Nullable, so an unset id stays Nothing instead of reading as 0.
    ''' </summary>
    Protected _virtuemart_order_id As Nullable(Of Integer)
    Protected _virtuemart_user_id As Nullable(Of Integer)
    ''' <summary>
    ''' getID compares this column with its sAddressType argument, which is "BT" when the caller
    ''' gives none, so a row is found only when this text equals the requested type.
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
    Protected _address_3 As String
    Protected _city As String
    ''' <summary>
    ''' The state and country are held as numeric ids, not as names or codes; a row without them
    ''' keeps Nothing here.
    ''' </summary>
    Protected _virtuemart_state_id As Nullable(Of Integer)
    Protected _virtuemart_country_id As Nullable(Of Integer)
    Protected _zip As String
    Protected _email As String
    Protected _agreed As Integer
    Protected _tos As Integer
    Protected _customer_note As String
    ''' <summary>
    ''' Nullable dates stay Nothing when the row has no value.
    ''' </summary>
    Protected _created_on As Nullable(Of DateTime)
    ''' <summary>
    ''' Plain Integer fields default to 0 when never set.
    ''' </summary>
    Protected _created_by As Integer
    Protected _modified_on As Nullable(Of DateTime)
    Protected _modified_by As Integer
    Protected _locked_on As Nullable(Of DateTime)
    Protected _locked_by As Integer
    Protected _guest_checkout As String
    Protected _guest_checkout_2_DELETED_1404357097 As String
    Protected _Industry As String
    Protected _billing_email_address As String
    Protected _vm_newsletter As String
    Protected _bank_account_holder As String
    Protected _bank_account_nr As String
    Protected _bank_sort_code As String
    Protected _bank_name As String
    Protected _bank_account_type As String
    Protected _bank_iban As String
    Protected _extra_field_1 As String
    Protected _extra_field_2 As String
    Protected _extra_field_3 As String
    Protected _extra_field_4 As String
    Protected _extra_field_5 As String
    Protected _vm_additional_payment_methods As String
    Protected _vm_survey As String
    Protected _primary_user_id As Integer
    Protected _user_info_id As Integer

#End Region

#Region "Properties"

    ''' <summary>
    ''' This key is the only unsigned field. Assigning a negative number raises an overflow error.
    ''' </summary>
    Public Property virtuemart_order_userinfo_id() As Nullable(Of UInteger)
        Get
            Return _virtuemart_order_userinfo_id
        End Get
        Set(ByVal Value As Nullable(Of UInteger))
            _virtuemart_order_userinfo_id = Value
        End Set
    End Property
    ''' <summary>
    ''' A Nothing order id is different from order 0. Code that reads .Value must check HasValue
    ''' first.
    ''' </summary>
    Public Property virtuemart_order_id() As Nullable(Of Integer)
        Get
            Return _virtuemart_order_id
        End Get
        Set(ByVal Value As Nullable(Of Integer))
            _virtuemart_order_id = Value
        End Set
    End Property
    Public Property virtuemart_user_id() As Nullable(Of Integer)
        Get
            Return _virtuemart_user_id
        End Get
        Set(ByVal Value As Nullable(Of Integer))
            _virtuemart_user_id = Value
        End Set
    End Property
    ''' <summary>
    ''' Like every String property in this class, this returns Nothing rather than an empty string
    ''' until a value is assigned, so callers that trim or compare it must allow for Nothing.
    ''' </summary>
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
    Public Property address_3() As String
        Get
            Return _address_3
        End Get
        Set(ByVal Value As String)
            _address_3 = Value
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
    ''' <summary>
    ''' Because this is Nullable(Of Integer), assigning Nothing clears the state, and a caller that
    ''' needs a number must test HasValue before reading .Value.
    ''' </summary>
    Public Property virtuemart_state_id() As Nullable(Of Integer)
        Get
            Return _virtuemart_state_id
        End Get
        Set(ByVal Value As Nullable(Of Integer))
            _virtuemart_state_id = Value
        End Set
    End Property
    Public Property virtuemart_country_id() As Nullable(Of Integer)
        Get
            Return _virtuemart_country_id
        End Get
        Set(ByVal Value As Nullable(Of Integer))
            _virtuemart_country_id = Value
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
    Public Property email() As String
        Get
            Return _email
        End Get
        Set(ByVal Value As String)
            _email = Value
        End Set
    End Property
    ''' <summary>
    ''' Stored as an Integer, not a Boolean, so any whole number is accepted and kept as given;
    ''' nothing here limits it to 0 or 1.
    ''' </summary>
    Public Property agreed() As Integer
        Get
            Return _agreed
        End Get
        Set(ByVal Value As Integer)
            _agreed = Value
        End Set
    End Property
    Public Property tos() As Integer
        Get
            Return _tos
        End Get
        Set(ByVal Value As Integer)
            _tos = Value
        End Set
    End Property
    Public Property customer_note() As String
        Get
            Return _customer_note
        End Get
        Set(ByVal Value As String)
            _customer_note = Value
        End Set
    End Property
    ''' <summary>
    ''' created_on may be Nothing. Callers formatting it must handle that case.
    ''' </summary>
    Public Property created_on() As Nullable(Of DateTime)
        Get
            Return _created_on
        End Get
        Set(ByVal Value As Nullable(Of DateTime))
            _created_on = Value
        End Set
    End Property
    Public Property created_by() As Integer
        Get
            Return _created_by
        End Get
        Set(ByVal Value As Integer)
            _created_by = Value
        End Set
    End Property
    Public Property modified_on() As Nullable(Of DateTime)
        Get
            Return _modified_on
        End Get
        Set(ByVal Value As Nullable(Of DateTime))
            _modified_on = Value
        End Set
    End Property
    Public Property modified_by() As Integer
        Get
            Return _modified_by
        End Get
        Set(ByVal Value As Integer)
            _modified_by = Value
        End Set
    End Property
    Public Property locked_on() As Nullable(Of DateTime)
        Get
            Return _locked_on
        End Get
        Set(ByVal Value As Nullable(Of DateTime))
            _locked_on = Value
        End Set
    End Property
    Public Property locked_by() As Integer
        Get
            Return _locked_by
        End Get
        Set(ByVal Value As Integer)
            _locked_by = Value
        End Set
    End Property
    Public Property guest_checkout() As String
        Get
            Return _guest_checkout
        End Get
        Set(ByVal Value As String)
            _guest_checkout = Value
        End Set
    End Property
    Public Property guest_checkout_2_DELETED_1404357097() As String
        Get
            Return _guest_checkout_2_DELETED_1404357097
        End Get
        Set(ByVal Value As String)
            _guest_checkout_2_DELETED_1404357097 = Value
        End Set
    End Property
    Public Property Industry() As String
        Get
            Return _Industry
        End Get
        Set(ByVal Value As String)
            _Industry = Value
        End Set
    End Property
    Public Property billing_email_address() As String
        Get
            Return _billing_email_address
        End Get
        Set(ByVal Value As String)
            _billing_email_address = Value
        End Set
    End Property
    Public Property vm_newsletter() As String
        Get
            Return _vm_newsletter
        End Get
        Set(ByVal Value As String)
            _vm_newsletter = Value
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
    Public Property bank_account_nr() As String
        Get
            Return _bank_account_nr
        End Get
        Set(ByVal Value As String)
            _bank_account_nr = Value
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
    Public Property bank_name() As String
        Get
            Return _bank_name
        End Get
        Set(ByVal Value As String)
            _bank_name = Value
        End Set
    End Property
    Public Property bank_account_type() As String
        Get
            Return _bank_account_type
        End Get
        Set(ByVal Value As String)
            _bank_account_type = Value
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
    Public Property vm_additional_payment_methods() As String
        Get
            Return _vm_additional_payment_methods
        End Get
        Set(ByVal Value As String)
            _vm_additional_payment_methods = Value
        End Set
    End Property
    Public Property vm_survey() As String
        Get
            Return _vm_survey
        End Get
        Set(ByVal Value As String)
            _vm_survey = Value
        End Set
    End Property
    ''' <summary>
    ''' Unlike virtuemart_user_id, this id and user_info_id are plain Integers, so after loading, a
    ''' missing value and a real 0 look the same.
    ''' </summary>
    Public Property primary_user_id() As Integer
        Get
            Return _primary_user_id
        End Get
        Set(ByVal Value As Integer)
            _primary_user_id = Value
        End Set
    End Property
    Public Property user_info_id() As Integer
        Get
            Return _user_info_id
        End Get
        Set(ByVal Value As Integer)
            _user_info_id = Value
        End Set
    End Property

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' The base receives "id" as its key, but _INDEX_FIELD is set below to
    ''' virtuemart_order_userinfo_id. The queries in this class use that column. The table becomes
    ''' prefix &amp; "virtuemart_order_userinfos", so prefix "abc_" gives
    ''' "abc_virtuemart_order_userinfos".
    ''' </summary>
    Public Sub New()

        ' /////////////////////////////////////////////////////////////////////////////
        MyBase.New("#__virtuemart_order_userinfos", "id", "#__virtuemart_order_userinfos", Nothing)
        ' /////////////////////////////////////////////////////////////////////////////
        ' defines our joomla header
        _JOOMLA_HEADER = modTransfer.VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix
        ' The base constructor received the "#__virtuemart_order_userinfos" name; these parts
        ' rebuild _INPUT_TABLE with the prefix from the connection options, replacing that name
        ' for every query in this class.
        _TABLE_HEADER = "virtuemart_"
        _TABLE_NAME = "order_userinfos"
        ' This must come after the three assignments above, since it joins their current values
        ' into one string.
        _INPUT_TABLE = _JOOMLA_HEADER & _TABLE_HEADER & _TABLE_NAME
        ' The value is copied at this point, so a later change to _INPUT_TABLE does not change
        ' _OUTPUT_TABLE.
        _OUTPUT_TABLE = _INPUT_TABLE
        ' getID selects this column under the alias "id", so the "id" key passed to the base is
        ' not what this class's lookup reads.
        _INDEX_FIELD = "virtuemart_order_userinfo_id" 'db key field (normally id)
        ' Each mapping list starts with a single empty entry, so the source and destination lists
        ' have the same length, one.
        _SRC_MAPPING_FIELDS = New ArrayList
        _SRC_MAPPING_FIELDS.Add("")
        _DEST_MAPPING_FIELDS = New ArrayList

        _DEST_MAPPING_FIELDS.Add("")
        _IN_MYOB_FIELD_NAME = ""
	End Sub
	''' <summary>
	''' The record id is passed to the base as text. UserID is not passed on.
	''' </summary>
	Overloads Sub Load(Optional ByVal RecordID As Double = 0, Optional ByVal UserID As String = "")
		' CStr turns the Double into text, so 42 is passed as "42", while a fractional value keeps
		' its decimal part in the text.
		MyBase.Load(CStr(RecordID), Nothing)
	End Sub

	''' <summary>
	''' Returns the address row id for an order and address type, with "BT" by default. It returns 0
	''' when no row matches, and any failure is passed on to the caller. A Nothing table throws inside
	''' the Try and that error also reaches the caller.
	''' </summary>
	Public Function getID(iOrderID As Integer, Optional sAddressType As String = "BT") As Integer
		Try
			' With order 42 and the default type the query reads "... WHERE address_type = 'BT'
			' AND virtuemart_order_id = 42;", and a type such as O'X is sent as 'O''X'.
			Dim sSQL As String
			' Quotes in the address type are doubled. The order id is an Integer and goes in as a
			' bare number.
			sSQL = "SELECT " & _INDEX_FIELD & " AS id" & " FROM " & SafeName(_INPUT_TABLE) & " WHERE address_type = '" & sAddressType.Replace("'", "''") & "' AND virtuemart_order_id = " & iOrderID & ";"
			' The query returns the key under the alias id, which the row lookup below depends on;
			' changing the alias means changing that lookup too.
			Dim oTable As DataTable = GetDataTable(sSQL)
			' If several rows match, the first returned is used. The stored id is converted
			' implicitly to Integer.
			If oTable.Rows.Count > 0 Then Return (oTable.Rows(0)("id"))
			' Zero means no row matched; a stored id above Integer.MaxValue would fail the
			' implicit conversion above and reach the caller as an exception.
			Return (0)
		Catch ex As Exception
			' A bare Throw passes the original exception on with its stack trace, unlike the
			' custom-values getID, which swallows failures and returns 0.
			Throw
		End Try

	End Function

#End Region

End Class
