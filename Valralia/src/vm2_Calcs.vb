' Maps calculation rules (taxes, discounts and similar) and manages the per-product "special"
' rules that carry product_special_calc in calc_params. getSpecialCalcID finds a product's special
' rule by matching text inside calc_params. RemoveOldSpecials keeps one special rule per listed
' product and deletes every other special rule. It then has VM2_Calc_Categories remove category
' links left pointing at deleted calcs, over the same database connection. getCurrency reads a
' currency value from the table.
Imports RalleBex.Tables
Imports PrisaVel.Configuration
Imports IxraVel

Public Class vm2_Calcs
    Inherits vmTable

    ''' <summary>
    ''' The fields mirror table columns one to one. Date columns are Nullable so an unset date can
    ''' stay empty, while several flag-like columns are held as String or Int32 exactly as declared.
    ''' </summary>
    Protected _virtuemart_calc_id As Int32
    Protected _virtuemart_vendor_id As Int32
    Protected _calc_jplugin_id As Int32
    Protected _calc_name As String
    Protected _calc_descr As String
    Protected _calc_kind As String
    Protected _calc_value_mathop As String
    Protected _calc_value As String
    Protected _calc_currency As String
    Protected _calc_shopper_published As String
    Protected _calc_vendor_published As String
    Protected _has_categories As Int32
    Protected _has_manufacturers As Int32
    Protected _has_shopper_groups As Int32
    Protected _has_countries As Int32
    Protected _has_states As Int32
    Protected _publish_up As String
    Protected _publish_down As String
    Protected _for_override As String
    Protected _calc_params As String
    Protected _ordering As Int32
    Protected _shared As String
    Protected _published As Int32
    Protected _created_on As Nullable(Of DateTime)
    Protected _created_by As Int32
    Protected _modified_on As Nullable(Of DateTime)
    Protected _modified_by As Int32
    Protected _locked_on As Nullable(Of DateTime)
    Protected _locked_by As Int32

    Public Property virtuemart_calc_id() As Int32
        Get
            Return _virtuemart_calc_id
        End Get
        Set(ByVal Value As Int32)
            _virtuemart_calc_id = Value
        End Set
    End Property

    Public Property virtuemart_vendor_id() As Int32
        Get
            Return _virtuemart_vendor_id
        End Get
        Set(ByVal Value As Int32)
            _virtuemart_vendor_id = Value
        End Set
    End Property

    Public Property calc_jplugin_id() As Int32
        Get
            Return _calc_jplugin_id
        End Get
        Set(ByVal Value As Int32)
            _calc_jplugin_id = Value
        End Set
    End Property

    Public Property calc_name() As String
        Get
            Return _calc_name
        End Get
        Set(ByVal Value As String)
            _calc_name = Value
        End Set
    End Property

    Public Property calc_descr() As String
        Get
            Return _calc_descr
        End Get
        Set(ByVal Value As String)
            _calc_descr = Value
        End Set
    End Property

    Public Property calc_kind() As String
        Get
            Return _calc_kind
        End Get
        Set(ByVal Value As String)
            _calc_kind = Value
        End Set
    End Property

    Public Property calc_value_mathop() As String
        Get
            Return _calc_value_mathop
        End Get
        Set(ByVal Value As String)
            _calc_value_mathop = Value
        End Set
    End Property

    Public Property calc_value() As String
        Get
            Return _calc_value
        End Get
        Set(ByVal Value As String)
            _calc_value = Value
        End Set
    End Property

    Public Property calc_currency() As String
        Get
            Return _calc_currency
        End Get
        Set(ByVal Value As String)
            _calc_currency = Value
        End Set
    End Property

    Public Property calc_shopper_published() As String
        Get
            Return _calc_shopper_published
        End Get
        Set(ByVal Value As String)
            _calc_shopper_published = Value
        End Set
    End Property

    Public Property calc_vendor_published() As String
        Get
            Return _calc_vendor_published
        End Get
        Set(ByVal Value As String)
            _calc_vendor_published = Value
        End Set
    End Property

    Public Property has_countries() As Int32
        Get
            Return _has_countries
        End Get
        Set(ByVal Value As Int32)
            _has_countries = Value
        End Set
    End Property

    Public Property has_manufacturers() As Int32
        Get
            Return _has_manufacturers
        End Get
        Set(ByVal Value As Int32)
            _has_manufacturers = Value
        End Set
    End Property

    Public Property has_shopper_groups() As Int32
        Get
            Return _has_shopper_groups
        End Get
        Set(ByVal Value As Int32)
            _has_shopper_groups = Value
        End Set
    End Property

    Public Property has_categories() As Int32
        Get
            Return _has_categories
        End Get
        Set(ByVal Value As Int32)
            _has_categories = Value
        End Set
    End Property

    Public Property has_states() As Int32
        Get
            Return _has_states
        End Get
        Set(ByVal Value As Int32)
            _has_states = Value
        End Set
    End Property

    Public Property publish_up() As String
        Get
            Return _publish_up
        End Get
        Set(ByVal Value As String)
            _publish_up = Value
        End Set
    End Property

    Public Property publish_down() As String
        Get
            Return _publish_down
        End Get
        Set(ByVal Value As String)
            _publish_down = Value
        End Set
    End Property

    Public Property for_override() As String
        Get
            Return _for_override
        End Get
        Set(ByVal Value As String)
            _for_override = Value
        End Set
    End Property

    Public Property calc_params() As String
        Get
            Return _calc_params
        End Get
        Set(ByVal Value As String)
            _calc_params = Value
        End Set
    End Property

    Public Property ordering() As Int32
        Get
            Return _ordering
        End Get
        Set(ByVal Value As Int32)
            _ordering = Value
        End Set
    End Property

    Public Property published() As Int32
        Get
            Return _published
        End Get
        Set(ByVal Value As Int32)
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
    Public Property created_by() As Int32
        Get
            Return _created_by
        End Get
        Set(ByVal Value As Int32)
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
    Public Property modified_by() As Int32
        Get
            Return _modified_by
        End Get
        Set(ByVal Value As Int32)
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
    Public Property locked_by() As Int32
        Get
            Return _locked_by
        End Get
        Set(ByVal Value As Int32)
            _locked_by = Value
        End Set
    End Property

    Public Sub New()
        ' As in VM2_Calc_Categories, the base constructor gets unprefixed names and the fields are
        ' then reset to the prefixed table. Those fields are what SafeName(_INPUT_TABLE) and
        ' _OUTPUT_TABLE resolve to in the queries below.
        MyBase.New("virtuemart_calcs", "virtuemart_calc_id", "virtuemart_calcs", Nothing)

        _JOOMLA_HEADER = modTransfer.VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix
        _TABLE_HEADER = "virtuemart_"
        _TABLE_NAME = "calcs"
        _INPUT_TABLE = _JOOMLA_HEADER & _TABLE_HEADER & _TABLE_NAME
        _OUTPUT_TABLE = _INPUT_TABLE
        _INDEX_FIELD = "virtuemart_calc_id"
        _NAME_FIELD = "calc_name"
        _IN_MYOB_FIELD_NAME = ""

    End Sub

    ''' <summary>
    ''' Loads by virtuemart_calc_id; UserID is accepted but not passed on.
    ''' </summary>
    Public Overloads Sub Load(Optional ByVal RecordID As Double = 0, Optional ByVal UserID As String = "")

        'Call load by passing the primary key of this table
        MyBase.Load(RecordID, Nothing)

    End Sub

    Public Function getCurrency() As Integer
        Try
            Dim sSQL As String
            Dim dt As DataTable

            ' With no ORDER BY, the query returns calc_currency from whichever row the database
            ' yields first, converted to Integer. An empty table gives 0, and a NULL or
            ' non-numeric value fails the CType inside the Try and also gives 0.
            sSQL = "SELECT calc_currency FROM " & SafeName(_INPUT_TABLE) & " LIMIT 0, 1;"

            dt = Me.GetDataTable(sSQL)

            If Not IsNothing(dt) Then
                If dt.Rows.Count > 0 Then
                    Return CType(dt.Rows(0).Item("calc_currency"), Integer)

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

    Public Overridable Function getSpecialCalcID(ByVal iProductID As Int32) As Integer

        Try
            Dim sSQL As String
            Dim dt As DataTable

            ' The LIKE pattern requires the type entry immediately followed by the product entry,
            ' each ending in a pipe. For product 12 it matches calc_params containing
            ' type="product_special_calc"|virtuemart_product_id="12"| but not "123". Rows whose
            ' parameters are in a different order are not found here, even though
            ' RemoveOldSpecials would match them.
            sSQL = "SELECT " & _INDEX_FIELD & " AS id FROM " & SafeName(_INPUT_TABLE) & " " & _
                " WHERE calc_params LIKE '%type=""product_special_calc""|virtuemart_product_id=""" & iProductID & """|%'"

            dt = Me.GetDataTable(sSQL)

            If Not IsNothing(dt) Then
                If dt.Rows.Count > 0 Then
                    Return CType(dt.Rows(0).Item("id"), Integer)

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
    ''' sProductIDs lists the products whose special rules must survive. Every other row with
    ''' product_special_calc in calc_params is deleted. The method returns False if the delete, the
    ''' orphan cleanup or anything in between fails.
    ''' </summary>
    Public Function RemoveOldSpecials(ByVal sProductIDs As String()) As Boolean
        Try
            Dim bolCont As Boolean = True
            Dim sINECl As String
            Dim sSQL As String
            Dim sProcID As String

            sINECl = ""
            sSQL = ""

            For Each sProcID In sProductIDs

                ' Backslashes are doubled and single quotes are doubled so the id sits inside the
                ' SQL string literal. The closing double quote in the pattern keeps id "12" from
                ' matching "120".
                sSQL = "SELECT " & _INDEX_FIELD & " AS id FROM " & _OUTPUT_TABLE & " WHERE " & _
                    "calc_params LIKE '%product_special_calc%' " & _
                    " AND calc_params LIKE '%virtuemart_product_id=""" & sProcID.Replace("\", "\\").Replace("'", "''") & """%' "

                Dim dt As DataTable

                dt = Me.GetDataTable(sSQL)

                ' Only the first matching calc per product is added to the keep-list, so any extra
                ' special rules for the same product fall into the delete below. dt is used
                ' without an IsNothing check; a failed query throws and the method returns False.
                If dt.Rows.Count > 0 Then
                    If sINECl = "" Then
                        sINECl = dt.Rows(0).Item("id")
                    Else
                        sINECl = sINECl & "," & dt.Rows(0).Item("id")
                    End If
                End If

            Next


            ' If no listed product had a rule, or the list was empty, the NOT IN clause is left
            ' off and every special rule is deleted. Example: products {"12","15"} where only 12
            ' matches calc 40 gives ... LIKE '%product_special_calc%' AND virtuemart_calc_id NOT
            ' IN (40);.
            sSQL = "DELETE FROM " & _OUTPUT_TABLE & " WHERE calc_params LIKE '%product_special_calc%' "
            If sINECl.Trim <> "" Then
                sSQL = sSQL & "AND virtuemart_calc_id NOT IN (" & sINECl & ");"

            End If

            bolCont = Me.ExecuteSQL(sSQL, False)

            If bolCont Then

                Dim objCatCalcs As VM2_Calc_Categories
                objCatCalcs = New VM2_Calc_Categories
                ' The helper shares this object's connection so the orphan cleanup runs against
                ' the same database right after the delete. It removes category links to calcs
                ' that no longer exist, including the specials just deleted.
                objCatCalcs._ConnectedDatabase = Me._ConnectedDatabase

                bolCont = objCatCalcs.RemoveOrphans
            End If

            ' True only when both the delete and RemoveOrphans reported success.
            Return bolCont
        Catch ex As Exception
            Return False
        End Try
    End Function

End Class
