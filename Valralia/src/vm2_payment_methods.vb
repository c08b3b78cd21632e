' Maps a row of the prefixed virtuemart_paymentmethods table onto typed properties, keyed by
' virtuemart_paymentmethod_id with payment_name as its name field. The constructor hands the table
' and index names to the Tables.vmTable base. It then sets the transfer fields, leaving source and
' destination mappings as single empty entries. Load converts its numeric id to a string for the
' base Load. getID resolves a payment name to its id through the en_gb language table that sits
' beside the main table.
Imports RalleBex

Public Class VM2_Payment_Methods
    Inherits Tables.vmTable

    ''' <summary>
    ''' Backing fields are Protected, so subclasses can reach them directly without going through
    ''' the properties.
    ''' </summary>
    protected _virtuemart_paymentmethod_id As Integer
    protected _virtuemart_vendor_id As Integer
    protected _payment_jplugin_id As Integer
    protected _payment_element As String
    protected _payment_params As String
    protected _slug As String
    protected _currency_id As Integer
    protected _ordering As String
    protected _published As String
    ''' <summary>
    ''' Creation, modification and lock times are Nullable, so an unset timestamp stays distinct
    ''' from any real date, while the matching _by fields default to 0.
    ''' </summary>
    protected _created_on As Nullable(Of DateTime)
    protected _created_by As Integer
    protected _modified_on As Nullable(Of DateTime)
    protected _modified_by As Integer
    protected _locked_on As Nullable(Of DateTime)
    protected _locked_by As Integer
    protected _external_id As Integer

    Public Property virtuemart_paymentmethod_id As Integer
        Get
            Return _virtuemart_paymentmethod_id
        End Get
        Set(value As Integer)
            _virtuemart_paymentmethod_id = value
        End Set
    End Property

    Public Property virtuemart_vendor_id As Integer
        Get
            Return _virtuemart_vendor_id
        End Get
        Set(value As Integer)
            _virtuemart_vendor_id = value
        End Set
    End Property

    Public Property payment_jplugin_id As Integer
        Get
            Return _payment_jplugin_id
        End Get
        Set(value As Integer)
            _payment_jplugin_id = value
        End Set
    End Property

    Public Property payment_element As String
        Get
            Return _payment_element
        End Get
        Set(value As String)
            _payment_element = value
        End Set
    End Property

    Public Property payment_params As String
        Get
            Return _payment_params
        End Get
        Set(value As String)
            _payment_params = value
        End Set
    End Property

    Public Property slug As String
        Get
            Return _slug
        End Get
        Set(value As String)
            _slug = value
        End Set
    End Property

    Public Property currency_id As Integer
        Get
            Return _currency_id
        End Get
        Set(value As Integer)
            _currency_id = value
        End Set
    End Property

    Public Property ordering As String
        Get
            Return _ordering
        End Get
        Set(value As String)
            _ordering = value
        End Set
    End Property

    Public Property published As String
        Get
            Return _published
        End Get
        Set(value As String)
            _published = value
        End Set
    End Property

    Public Property created_on As Nullable(Of DateTime)
        Get
            Return _created_on
        End Get
        Set(value As Nullable(Of DateTime))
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

    Public Property modified_on As Nullable(Of DateTime)
        Get
            Return _modified_on
        End Get
        Set(value As Nullable(Of DateTime))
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

    Public Property locked_on As Nullable(Of DateTime)
        Get
            Return _locked_on
        End Get
        Set(value As Nullable(Of DateTime))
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

    ''' <summary>
    ''' The base constructor receives the prefixed table name twice, the index column and Nothing.
    ''' _OUTPUT_TABLE copies _INPUT_TABLE, which this class never assigns, so it takes whatever the
    ''' base constructor stored there. _TABLE_NAME already contains virtuemart_, unlike the bare
    ''' table names the VM2 price and category classes use.
    ''' </summary>
    Public Sub New()
        MyBase.New(modTransfer.VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "virtuemart_paymentmethods", "virtuemart_paymentmethod_id", modTransfer.VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "virtuemart_paymentmethods", Nothing)
        _JOOMLA_HEADER = modTransfer.VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix
        _TABLE_HEADER = "virtuemart_"
        _TABLE_NAME = "virtuemart_paymentmethods"
        _OUTPUT_TABLE = _INPUT_TABLE
        _TRANSLATION_FIELDS = ""
        _SRC_MAPPING_FIELDS = New ArrayList
        _SRC_MAPPING_FIELDS.Add("")
        _DEST_MAPPING_FIELDS = New ArrayList
        _DEST_MAPPING_FIELDS.Add("")
        _INDEX_FIELD = "virtuemart_paymentmethod_id"
        _NAME_FIELD = "payment_name"
        _IN_MYOB_FIELD_NAME = ""
    End Sub

    ''' <summary>
    ''' RecordID is turned into text with CStr before reaching the base Load, so 12 becomes "12".
    ''' The UserID argument is dropped and Nothing is passed in its place.
    ''' </summary>
    Public Overloads Sub Load(Optional ByVal RecordID As Double = 0, Optional ByVal UserID As String = "")
        MyBase.Load(CStr(RecordID), Nothing)
    End Sub

    ''' <summary>
    ''' The name is matched exactly against payment_name in the table named _INPUT_TABLE plus
    ''' _en_gb. Backslashes and single quotes are doubled first, so a'b is sent as 'a''b'. When
    ''' several rows share a name, only the first row's id is returned.
    ''' </summary>
    Public Function getID( ByVal sName As String) As Integer
        Try


            Dim sSQL As String = "SELECT * FROM " & SafeName(_INPUT_TABLE & "_en_gb") & " WHERE payment_name = '" & Replace(Replace(sName, "\", "\\"), "'", "''") & "'"

            Dim dt As DataTable = GetDataTable(sSQL)

            If dt.Rows.Count > 0 Then
                Return dt.Rows(0)("virtuemart_paymentmethod_id")
            Else
                ' Zero is returned here when no row matches; a failed query passes its exception
                ' on to the caller.
                Return 0
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function
End Class
