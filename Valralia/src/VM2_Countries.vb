' Wraps the Virtuemart countries table and turns a country name into its virtuemart_country_id.
' The constructor passes fixed table names to the base class, then rebuilds the input and output
' tables from the configured Virtuemart prefix. getID then queries that table. It matches either
' the plain country name or a compact form with a leading underscore and no spaces. The three date
' fields are nullable so that empty date columns can be held.
Imports System.Data
Imports ADODB
Imports MYOB.AccountRight.SDK.Services.Contact

Public Class VM2_Countries
	Inherits RalleBex.Tables.vmTable

#Region "Fields"
    'our fields which mappens to our database fields
    Protected _virtuemart_country_id As Integer
    ''' <summary>
    ''' Public fields map one to one onto the country table columns, and each has a pass-through
    ''' property below.
    ''' </summary>
    Protected _virtuemart_worldzone_id As Integer
    Protected _country_name As String
    Protected _country_3_code As String
    Protected _country_2_code As String
    Protected _ordering As Integer
    Protected _published As Integer
    ''' <summary>
    ''' Nullable so that a NULL creation date in the database can be kept as no value rather than a
    ''' default date.
    ''' </summary>
    Protected _created_on As Nullable(Of DateTime)
    Protected _created_by As Integer
    Protected _modified_on As Nullable(Of DateTime)
    Protected _modified_by As Integer
    Protected _locked_on As Nullable(Of DateTime)
    Protected _locked_by As Integer


#End Region

#Region "Properties"

    Public Property virtuemart_country_id() As Integer
        Get
            Return _virtuemart_country_id
        End Get
        Set(ByVal Value As Integer)
            _virtuemart_country_id = Value
        End Set
    End Property
    Public Property virtuemart_worldzone_id() As Integer
        Get
            Return _virtuemart_worldzone_id
        End Get
        Set(ByVal Value As Integer)
            _virtuemart_worldzone_id = Value
        End Set
    End Property
    Public Property country_name() As String
        Get
            Return _country_name
        End Get
        Set(ByVal Value As String)
            _country_name = Value
        End Set
    End Property
    Public Property country_3_code() As String
        Get
            Return _country_3_code
        End Get
        Set(ByVal Value As String)
            _country_3_code = Value
        End Set
    End Property
    Public Property country_2_code() As String
        Get
            Return _country_2_code
        End Get
        Set(ByVal Value As String)
            _country_2_code = Value
        End Set
    End Property
    Public Property ordering() As Integer
        Get
            Return _ordering
        End Get
        Set(ByVal Value As Integer)
            _ordering = Value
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

    Public Sub New()

        ' ////////////////////////////////////////////////////////////////////////////
        MyBase.New("jos_virtuemart_countries", "virtuemart_country_id", "jos_virtuemart_countries", Nothing)
        ' ////////////////////////////////////////////////////////////////////////////
        _JOOMLA_HEADER = modTransfer.VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix
        _TABLE_HEADER = "virtuemart_"
        _TABLE_NAME = "countries"
        _INPUT_TABLE = _JOOMLA_HEADER & _TABLE_HEADER & _TABLE_NAME
        _OUTPUT_TABLE = _INPUT_TABLE
        _INDEX_FIELD = "virtuemart_country_id" 'db key field (normally id)
        _TRANSLATION_FIELDS = ""
        _SRC_MAPPING_FIELDS = New ArrayList
        _SRC_MAPPING_FIELDS.Add("")
        _DEST_MAPPING_FIELDS = New ArrayList
        _DEST_MAPPING_FIELDS.Add("")
        _IN_MYOB_FIELD_NAME = ""
    End Sub
    ''' <summary>
    ''' Returns 0 both when no country matches and when anything fails, so callers cannot tell the
    ''' two apart.
    ''' </summary>
    Public Function getID(Optional sName As String = "",
                          Optional sNSName As String = "") As Integer
        Try
            Dim sSQL As String

            ' The index field goes in unwrapped, while the table name goes through SafeName.
            sSQL = "SELECT " & _INDEX_FIELD & " AS id" & " FROM " & SafeName(_INPUT_TABLE) & " "

            ' A non-blank sName takes priority; sNSName is used only when sName is blank or only
            ' spaces.
            If sName.Trim.Length > 0 Then
                ' Backslashes and quotes are doubled before embedding, and LOWER on both sides
                ' makes the match case-insensitive, so "france" finds "France".
                sSQL = sSQL & "WHERE LOWER(country_name) = LOWER('" & sName.Trim.Replace("\", "\\").Replace("'", "''") & "')"
            Else
                ' The stored name gets a leading underscore and loses its spaces before
                ' comparison, so "New Zealand" becomes "_NewZealand" and matches sNSName
                ' "_newzealand"; with both arguments empty the right side is '' and no row can
                ' match, giving 0.
                sSQL = sSQL & "WHERE LOWER(REPLACE(CONCAT('_', country_name), ' ', '')) = LOWER('" & sNSName.Trim.Replace("\", "\\").Replace("'", "''") & "')"
            End If

            Dim oTable As DataTable = GetDataTable(sSQL)
            ' Val turns the id into a number; if the query gave Nothing, reading Rows throws and
            ' the Catch returns 0.
            If oTable.Rows.Count > 0 Then Return Val(oTable.Rows(0)("id"))
            Return 0
        Catch ex As Exception
            Return 0
        End Try
    End Function

#End Region
End Class
