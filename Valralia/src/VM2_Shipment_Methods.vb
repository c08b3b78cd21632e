' Maps the shipment methods table of the shopping-cart database onto a vmTable subclass whose
' properties mirror its columns. The constructor binds the prefixed table name and key. getID
' resolves a shipment method id from its display name by querying a companion table named with the
' "_en_gb" suffix, which is where shipment_name is read from. Lookups return 0 when nothing
' matches or the query fails.
Imports RalleBex.Tables

''' <summary>
''' Row wrapper for shipment methods. The class has a _shared field but no property for it, unlike
''' the other columns.
''' </summary>
Public Class VM2_Shipment_Methods
    Inherits RalleBex.Tables.vmTable

#Region "Fields"

    Protected _virtuemart_shipmentmethod_id As Integer
    Protected _virtuemart_vendor_id As Integer
    Protected _shipment_jplugin_id As Integer
    Protected _shipment_element As String
    Protected _shipment_params As String
    Protected _slug As String
    Protected _currency_id As Integer
    Protected _ordering As Integer
    Protected _shared As String
    Protected _published As Integer
    Protected _created_on? As Date
    Protected _created_by As Integer
    Protected _modified_on? As Date
    Protected _modified_by As Integer
    Protected _locked_on? As Date
    Protected _locked_by As Integer
    Protected _external_id As Integer

#End Region

#Region "Properties"

    Public Property virtuemart_shipmentmethod_id As Integer
        Get
            Return _virtuemart_shipmentmethod_id
        End Get
        Set(value As Integer)
            _virtuemart_shipmentmethod_id = value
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

    Public Property shipment_jplugin_id As Integer
        Get
            Return _shipment_jplugin_id
        End Get
        Set(value As Integer)
            _shipment_jplugin_id = value
        End Set
    End Property

    Public Property shipment_element As String
        Get
            Return _shipment_element
        End Get
        Set(value As String)
            _shipment_element = value
        End Set
    End Property

    Public Property shipment_params As String
        Get
            Return _shipment_params
        End Get
        Set(value As String)
            _shipment_params = value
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

    Public Property ordering As Integer
        Get
            Return _ordering
        End Get
        Set(value As Integer)
            _ordering = value
        End Set
    End Property


    Public Property published As Integer
        Get
            Return _published
        End Get
        Set(value As Integer)
            _published = value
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

        ' The input and output tables are both the prefix plus "virtuemart_shipmentmethods", keyed
        ' on virtuemart_shipmentmethod_id. The prefix is read only at construction.
        MyBase.New(VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "virtuemart_shipmentmethods", "virtuemart_shipmentmethod_id", VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "virtuemart_shipmentmethods", Nothing)
        _JOOMLA_HEADER = VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix
        _TABLE_HEADER = "virtuemart_"
        _TABLE_NAME = "virtuemart_shipmentmethods"
        _OUTPUT_TABLE = _INPUT_TABLE
        _TRANSLATION_FIELDS = ""
        _SRC_MAPPING_FIELDS = New ArrayList
        _SRC_MAPPING_FIELDS.Add("")
        _DEST_MAPPING_FIELDS = New ArrayList
        _DEST_MAPPING_FIELDS.Add("")
        _INDEX_FIELD = "virtuemart_shipmentmethod_id"
        ' shipment_name is not a column this class holds. getID reads it from the "_en_gb"
        ' companion table.
        _NAME_FIELD = "shipment_name"
        _IN_MYOB_FIELD_NAME = ""
    End Sub

    ''' <summary>
    ''' Passes only RecordID to the base Load. The UserID argument is ignored, and Nothing is always
    ''' sent in its place.
    ''' </summary>
    Public Overloads Sub Load(Optional ByVal RecordID As Double = 0, Optional ByVal UserID As String = "")
        MyBase.Load(RecordID, Nothing)
    End Sub

    ''' <summary>
    ''' Returns the virtuemart_shipmentmethod_id whose shipment_name equals sName exactly as the
    ''' database compares text. Returns 0 when no row matches or the query fails.
    ''' </summary>
    Public Function getID(sName As String) As Integer
        Try
            Dim sSQL As String
            ' The suffix is appended before SafeName is applied, so the whole companion table name
            ' is processed together. Backslashes, then single quotes, are doubled: the name Joe's
            ' becomes 'Joe''s'.
            sSQL = "SELECT * FROM " & Me.SafeName(Me._INPUT_TABLE & "_en_gb") & " WHERE shipment_name = '" & Replace(Replace(sName, "\", "\\"), "'", "''") & "'"
            Dim dt As DataTable = Me.GetDataTable(sSQL)
            If dt.Rows.Count > 0 Then
                ' When several methods share the name, the first returned row wins. The value is
                ' converted implicitly to Integer, and a failed conversion falls into the Catch
                ' and gives 0.
                getID = dt.Rows(0).Item("virtuemart_shipmentmethod_id")
            Else
                getID = 0
            End If
        Catch ex As Exception
            getID = 0
        End Try
    End Function
#End Region
End Class
