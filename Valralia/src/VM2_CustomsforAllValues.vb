' Wraps the table of values for the customsforall Virtuemart custom field plugin, named from the
' configured table prefix. getNextOrdering finds the ordering a new value should take under one
' custom field. getID maps an external id within a custom field to the local value id, with 0
' meaning not found. Load reads one value row through the base class by its numeric id.
Imports System.Data

Imports ADODB
Imports MYOB.AccountRight.SDK.Services.Contact

Public Class VM2_CustomsforAllValues
    Inherits RalleBex.Tables.vmTable

#Region "Fields"

    'our fields which mappens to our database fields
    Protected _customsforall_value_id As Integer
    Protected _customsforall_value_name As String
    Protected _customsforall_value_label As String
    Protected _virtuemart_custom_id As Integer
    Protected _ordering As Integer
    Protected _parent_customsforall_value_id As Integer
    ''' <summary>
    ''' Nullable so that a value with no price can be told apart from a price of zero.
    ''' </summary>
    Protected _price_value As Nullable(Of Double)
    Protected _external_id As Integer

#End Region

#Region "Properties"

    Public Property customsforall_value_id() As Integer
        Get
            Return _customsforall_value_id
        End Get
        Set(ByVal Value As Integer)
            _customsforall_value_id = Value
        End Set
    End Property
    Public Property customsforall_value_name() As String
        Get
            Return _customsforall_value_name
        End Get
        Set(ByVal Value As String)
            _customsforall_value_name = Value
        End Set
    End Property
    Public Property customsforall_value_label() As String
        Get
            Return _customsforall_value_label
        End Get
        Set(ByVal Value As String)
            _customsforall_value_label = Value
        End Set
    End Property
    Public Property virtuemart_custom_id() As Integer
        Get
            Return _virtuemart_custom_id
        End Get
        Set(ByVal Value As Integer)
            _virtuemart_custom_id = Value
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
    Public Property parent_customsforall_value_id() As Integer
        Get
            Return _parent_customsforall_value_id
        End Get
        Set(ByVal Value As Integer)
            _parent_customsforall_value_id = Value
        End Set
    End Property
    Public Property price_value() As Nullable(Of Double)
        Get
            Return _price_value
        End Get
        Set(ByVal Value As Nullable(Of Double))
            _price_value = Value
        End Set
    End Property
    ''' <summary>
    ''' The property is a String over an Integer field, so a set converts the text ("12" becomes 12)
    ''' and throws for non-numeric input.
    ''' </summary>
    Public Property external_id() As String
        Get
            Return _external_id
        End Get
        Set(ByVal Value As String)
            _external_id = Value
        End Set
    End Property

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' The base constructor gets the prefixed values table for both input and output, with
    ''' customsforall_value_id as its key.
    ''' </summary>
    Public Sub New()

        ' /////////////////////////////////////////////////////////////////////////////
        MyBase.New(modTransfer.VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "virtuemart_custom_plg_customsforall_values",
                   "customsforall_value_id",
                   modTransfer.VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "virtuemart_custom_plg_customsforall_values",
                   Nothing)
        ' /////////////////////////////////////////////////////////////////////////////
        ' defines our joomla header
        _JOOMLA_HEADER = modTransfer.VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix
        _TABLE_HEADER = "virtuemart_"
        _TABLE_NAME = "customsforall_values"
        _OUTPUT_TABLE = _INPUT_TABLE
        _INDEX_FIELD = "customsforall_value_id" 'db key field (normally id)
        ' The value name column acts as the record's name field for the base class.
        _NAME_FIELD = "customsforall_value_name" 'db name field (normally name)
        _IN_MYOB_FIELD_NAME = ""
        _JOOMLA_HEADER = modTransfer.VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix
    End Sub
    ''' <summary>
    ''' The Double id becomes the string key for the base Load; UserID is not used.
    ''' </summary>
    Overloads Sub Load(Optional ByVal RecordID As Double = 0, Optional ByVal UserID As String = "")
        MyBase.Load(CStr(RecordID), Nothing)
    End Sub
    ''' <summary>
    ''' Returns the next ordering for the custom id, one above the current highest. For orderings
    ''' 1, 2 and 5 it returns 6. MAX always yields one row. With no values for the id that row is
    ''' NULL, the conversion throws, and the Catch returns 1.
    ''' </summary>
    Public Function getNextOrdering(iCustomID As Integer) As Integer

        Try
            Dim sSQL As String

            ' The custom id is an Integer, so it is embedded as a plain number without quotes.
            sSQL = "SELECT MAX(ordering) AS LastID FROM " & SafeName(_INPUT_TABLE) & " WHERE virtuemart_custom_id = " & iCustomID & ";"


            Dim oTable As DataTable = GetDataTable(sSQL)

            If oTable.Rows.Count > 0 Then Return (CInt(oTable.Rows(0)("LastID")) + 1)
            Return (1)
        Catch ex As Exception
            Return (1)
        End Try

    End Function
    ''' <summary>
    ''' Finds a value row by the pair of custom field and external id; the first row returned is
    ''' used if several match.
    ''' </summary>
    Public Function getID(iCustomID As Integer, external_id As Integer) As Integer

        Try
            Dim sSQL As String

            ' The table name is used without SafeName here, unlike getNextOrdering.
            sSQL = "SELECT " & _INDEX_FIELD & " FROM " & _INPUT_TABLE & " WHERE virtuemart_custom_id = " & iCustomID & " AND external_id = " & external_id & ";"

            Dim oTable As DataTable = GetDataTable(sSQL)
            If IsNothing(oTable) = False Then
                If oTable.Rows.Count > 0 Then
                    ' The key is read by the configured index field name and converted to Integer
                    ' on return.
                    Return oTable.Rows(0)(_INDEX_FIELD)
                End If
            End If

            Return 0

        Catch ex As Exception
            ' Any failure returns 0, the same as no match.
            Return (0)
        End Try

    End Function

#End Region

End Class
