Imports ADODB
Imports MYOB.AccountRight.SDK.Services.Contact

''' <summary>
''' Holds one row of the order history table, which records status changes against an order.
''' </summary>
Public Class VM2_OrderHistories
	Inherits RalleBex.Tables.vmTable

#Region "Fields"

	'our fields which maps to our database fields
	Protected _virtuemart_order_history_id As Integer
	Protected _virtuemart_order_id As Integer
	Protected _order_status_code As String
	Protected _customer_notified As Integer
	Protected _comments As String
	Protected _published As Integer
	''' <summary>
	''' Nullable, so a missing timestamp is held as Nothing rather than a default date; the modified
	''' and locked times below work the same way.
	''' </summary>
	Protected _created_on As Nullable(Of DateTime)
	Protected _created_by As Integer
	Protected _modified_on As Nullable(Of DateTime)
	Protected _modified_by As Integer
	Protected _locked_on As Nullable(Of DateTime)
	Protected _locked_by As Integer

#End Region

#Region "Properties"

	''' <summary>
	''' Each property below only reads or writes its backing field, with no checks or conversion, so
	''' any value set is kept exactly as given.
	''' </summary>
	Public Property virtuemart_order_history_id() As Integer
		Get
			Return _virtuemart_order_history_id
		End Get
		Set(ByVal Value As Integer)
			_virtuemart_order_history_id = Value
		End Set
	End Property
	Public Property virtuemart_order_id() As Integer
		Get
			Return _virtuemart_order_id
		End Get
		Set(ByVal Value As Integer)
			_virtuemart_order_id = Value
		End Set
	End Property
	Public Property order_status_code() As String
		Get
			Return _order_status_code
		End Get
		Set(ByVal Value As String)
			_order_status_code = Value
		End Set
	End Property
	Public Property customer_notified() As Integer
		Get
			Return _customer_notified
		End Get
		Set(ByVal Value As Integer)
			_customer_notified = Value
		End Set
	End Property
	Public Property comments() As String
		Get
			Return _comments
		End Get
		Set(ByVal Value As String)
			_comments = Value
		End Set
	End Property
	Public Property published() As Integer
		Get
			Return _published
		End Get
		Set(ByVal Value As Integer)
			_published = Value
		End Set
	End Property
	''' <summary>
	''' Callers must test HasValue before reading Value, because reading Value on an unset date
	''' throws.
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

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' The "#__" name passed to the base is replaced below by the configured prefix. For prefix
    ''' "abc_" queries go to "abc_virtuemart_order_histories".
    ''' </summary>
    Public Sub New()

        ' /////////////////////////////////////////////////////////////////////////////
        MyBase.New("#__virtuemart_order_histories", "virtuemart_order_history_id", "#__virtuemart_order_histories", Nothing)
        ' /////////////////////////////////////////////////////////////////////////////
        ' defines our joomla header
        _JOOMLA_HEADER = modTransfer.VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix
        _TABLE_HEADER = "virtuemart_"
        _TABLE_NAME = "order_histories"
        ' The prefix is read once, when the object is built, so a prefix changed in the options
        ' afterwards does not reach an instance that already exists.
        _INPUT_TABLE = _JOOMLA_HEADER & _TABLE_HEADER & _TABLE_NAME
        ' Input and output name the same table, so rows are read from and written back to one
        ' place.
        _OUTPUT_TABLE = _INPUT_TABLE
        ' This is the same key column given to the base constructor above; the two must stay in
        ' step if the key column ever changes.
        _INDEX_FIELD = "virtuemart_order_history_id" 'db key field (normally id)
        ' Each mapping list starts with a single empty-string entry, so it holds one item rather
        ' than none.
        _SRC_MAPPING_FIELDS = New ArrayList
        _SRC_MAPPING_FIELDS.Add("")
        _DEST_MAPPING_FIELDS = New ArrayList
        _DEST_MAPPING_FIELDS.Add("")
        ' Empty, like the single mapping entries above.
        _IN_MYOB_FIELD_NAME = ""
    End Sub
    ''' <summary>
    ''' The record id is passed to the base as text. UserID is not passed on.
    ''' </summary>
    Overloads Sub Load(Optional ByVal RecordID As Double = 0, Optional ByVal UserID As String = "")
		' CStr formats the Double using the current culture: the default 0 gives "0", 42 gives
		' "42", and 42.5 gives "42.5" or "42,5" depending on the decimal separator.
		MyBase.Load(CStr(RecordID), Nothing)
	End Sub

#End Region

End Class
