' Maps one Virtuemart calculation-rule row, and reads or prunes rules in that table. GetTaxRates
' turns every row into a generic tax entity, while getSpecialCalcID and getCurrency each return
' one value from a single query. RemoveOldSpecials deletes per-product special rules that are not
' kept for a listed product, then has vm_calc_categories clear its orphans. Each construction
' stores its table prefix in modVirtuemart.JOOMLA_TABLE_HEADER, module-wide state that the next
' construction overwrites. Product ids are matched as text inside the serialized calc_params
' column, so the SQL depends on the exact form of that string.
Option Strict Off
Option Explicit On

Imports System.Data
Imports RalleBex

Namespace Virtuemart.V2
    ''' <summary>
    ''' One row of the prefixed virtuemart_calcs table; the properties mirror its columns, and
    ''' virtuemart_calc_id is the key handed to the base table class.
    ''' </summary>
    Public Class vm_calcs
        Inherits RalleBex.Tables.vmTable

        '---------------------------
        ' Declarations
        '---------------------------

        Private _virtuemart_calc_id As Integer?
        Private _virtuemart_vendor_id As Integer
        Private _calc_jplugin_id As Integer
        Private _calc_name As String
        Private _calc_descr As String
        Private _calc_kind As String
        Private _calc_value_mathop As String
        Private _calc_value As Double
        Private _calc_currency As Integer
        Private _calc_shopper_published As Integer
        Private _calc_vendor_published As Integer
        Private _publish_up As Date?
        Private _publish_down As Date?
        ''' <summary>
        ''' Kept as text; the for_override property parses it to Integer? on read and converts the
        ''' Integer? back to text on write.
        ''' </summary>
        Private _for_override As String
        Private _has_categories As Integer?

        Private _calc_params As String
        Private _ordering As Integer
        Private _published As Integer?
        Private _created_on As Date?
        Private _created_by As Integer
        Private _modified_on As Date?
        Private _modified_by As Integer
        Private _locked_on As Date?
        Private _locked_by As Integer

        Private _external_id As String

        Public Property virtuemart_calc_id() As Integer?
            Get
                Return _virtuemart_calc_id
            End Get
            Set(ByVal Value As Integer?)
                _virtuemart_calc_id = Value
            End Set
        End Property

        Public Property virtuemart_vendor_id() As Integer
            Get
                Return _virtuemart_vendor_id
            End Get
            Set(ByVal Value As Integer)
                _virtuemart_vendor_id = Value
            End Set
        End Property

        Public Property calc_jplugin_id() As Integer
            Get
                Return _calc_jplugin_id
            End Get
            Set(ByVal Value As Integer)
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

        Public Property calc_value() As Double
            Get
                Return _calc_value
            End Get
            Set(ByVal Value As Double)
                _calc_value = Value
            End Set
        End Property

        Public Property calc_currency() As Integer
            Get
                Return _calc_currency
            End Get
            Set(ByVal Value As Integer)
                _calc_currency = Value
            End Set
        End Property

        Public Property calc_shopper_published() As Integer
            Get
                Return _calc_shopper_published
            End Get
            Set(ByVal Value As Integer)
                _calc_shopper_published = Value
            End Set
        End Property

        Public Property calc_vendor_published() As Integer
            Get
                Return _calc_vendor_published
            End Get
            Set(ByVal Value As Integer)
                _calc_vendor_published = Value
            End Set
        End Property

        Public Property publish_up() As Date?
            Get
                Return _publish_up
            End Get
            Set(ByVal Value As Date?)
                _publish_up = Value
            End Set
        End Property

        Public Property publish_down() As Date?
            Get
                Return _publish_down
            End Get
            Set(ByVal Value As Date?)
                _publish_down = Value
            End Set
        End Property

        Public Property for_override() As Integer?
            Get
                Dim iValue As Integer
                ' Text that does not parse as a whole integer, including an unset or empty value,
                ' reads back as Nothing; "3" reads back as 3.
                If Integer.TryParse(_for_override, iValue) Then Return iValue
                Return Nothing
            End Get
            Set(ByVal Value As Integer?)
                _for_override = Value
            End Set
        End Property

        Public Property has_categories() As Integer?
            Get
                Return _has_categories
            End Get
            Set(ByVal Value As Integer?)
                _has_categories = Value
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

        Public Property ordering() As Integer
            Get
                Return _ordering
            End Get
            Set(ByVal Value As Integer)
                _ordering = Value
            End Set
        End Property

        Public Property published() As Integer?
            Get
                Return _published
            End Get
            Set(ByVal Value As Integer?)
                _published = Value
            End Set
        End Property

        Public Property created_on() As Date?
            Get
                Return _created_on
            End Get
            Set(ByVal Value As Date?)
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

        Public Property modified_on() As Date?
            Get
                Return _modified_on
            End Get
            Set(ByVal Value As Date?)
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

        Public Property locked_on() As Date?
            Get
                Return _locked_on
            End Get
            Set(ByVal Value As Date?)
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

        Public Property external_id() As String
            Get
                Return _external_id
            End Get
            Set(ByVal Value As String)
                _external_id = Value
            End Set
        End Property

        ''' <summary>
        ''' Input and output tables get the same prefixed name, so reads and writes hit one table;
        ''' with prefix "abc_" both become abc_virtuemart_calcs. The prefix also goes into the
        ''' module-wide JOOMLA_TABLE_HEADER, so the instance built last decides what other code
        ''' reads there.
        ''' </summary>
        Public Sub New(sTableHeader As String)
            MyBase.New(sTableHeader & "virtuemart_calcs", "virtuemart_calc_id", sTableHeader & "virtuemart_calcs", Nothing)

            modVirtuemart.JOOMLA_TABLE_HEADER = sTableHeader
        End Sub

        ''' <summary>
        ''' Reads every rule row, of whatever calc_kind, in key order and maps each one to a GETax.
        ''' Any exception, even from a single bad row, makes the whole call return Nothing rather
        ''' than a partial list, so callers must test for Nothing.
        ''' </summary>
        Public Function GetTaxRates() As List(Of RalleBex.Tables.GenericEntites.GETax)
            Try
                Dim sSQL As String = "SELECT * FROM " & SafeName(_INPUT_TABLE) & " ORDER BY " & SafeName(_INDEX_FIELD) & ";"
                Dim oResults As DataTable = GetDataTable(sSQL)
                Dim arRet As New List(Of RalleBex.Tables.GenericEntites.GETax)

                For Each oRow In oResults.Rows
                    Dim grTax As New RalleBex.Tables.GenericEntites.GETax

                    grTax.internalIdField = oRow(_INDEX_FIELD)
                    grTax.tax_name = oRow("calc_name").ToString
                    grTax.tax_description = oRow("calc_descr").ToString
                    ' Val reads the leading number in the value's text, so "21.0000" gives 21 and
                    ' text with no leading digits gives 0.
                    grTax.tax_percentage_rate = Val(oRow("calc_value"))
                    ' A rule linked to no tax code (null external_id) keeps externalIdField unset.
                    If Not IsDBNull(oRow("external_id")) Then grTax.externalIdField = oRow("external_id").ToString

                    ' Dates are set only when IsDate accepts the column value; a null or
                    ' unparseable value leaves the created and modified dates unset.
                    If IsDate(oRow("created_on")) = True Then grTax.createdDateField = DateTime.Parse(oRow("created_on").ToString)
                    If IsDate(oRow("modified_on")) = True Then grTax.lastModifiedDateField = DateTime.Parse(oRow("modified_on").ToString)

                    arRet.Add(grTax)
                Next


                Return arRet
            Catch ex As Exception
                Return Nothing
            End Try
        End Function

        ''' <summary>
        ''' For each product id given, keeps the first special rule whose calc_params names that id
        ''' and deletes every other product_special_calc row. An empty array, or ids with no match,
        ''' delete all of them. Example: ids "12" and "15", finding rule 40 for 12 and nothing for
        ''' 15, give a DELETE with NOT IN (40). Returns False if the delete, the orphan clean-up or
        ''' any step throws.
        ''' </summary>
        Public Function RemoveOldSpecials(sProductIDs() As String) As Boolean
            Try
                Dim bReturn As Boolean = True
                Dim sCalcIDs As String = ""
                Dim sSQL As String = ""

                For Each sProd In sProductIDs
                    ' Backslashes are doubled before single quotes so MySQL reads the id
                    ' literally. The closing double quote in the pattern stops id 12 from matching
                    ' a rule for product 123.
                    sSQL = "SELECT " & _INDEX_FIELD & " AS id FROM " & _OUTPUT_TABLE & " WHERE calc_params LIKE '%product_special_calc%' " & _
                                " AND calc_params LIKE '%virtuemart_product_id=""" & Replace(Replace(sProd, "\", "\\"), "'", "''") & """%' "
                    Dim oResult As DataTable = GetDataTable(sSQL)

                    ' A Nothing result throws here and the Catch returns False. Only Rows(0) is
                    ' kept, so a second rule for the same product is deleted below.
                    If oResult.Rows().Count > 0 Then
                        If sCalcIDs = "" Then
                            sCalcIDs = oResult.Rows(0)("id")
                        Else
                            sCalcIDs = sCalcIDs & "," & oResult.Rows(0)("id")
                        End If
                    End If
                Next

                sSQL = "DELETE FROM " & _OUTPUT_TABLE & " WHERE calc_params LIKE '%product_special_calc%' "
                ' Without kept ids the NOT IN clause is left off entirely, because an empty IN
                ' list is not valid SQL; the delete then removes every special rule.
                If sCalcIDs.Trim <> "" Then
                    sSQL = sSQL & "AND virtuemart_calc_id NOT IN (" & sCalcIDs & ");"
                End If
                bReturn = ExecuteSQL(sSQL, False)

                ' The vm_calc_categories orphan clean-up runs only after a successful delete, and
                ' its result becomes the method's result.
                If bReturn = True Then
                    Dim oCalcCats As New vm_calc_categories(JOOMLA_TABLE_HEADER)
                    oCalcCats._ConnectedDatabase = _ConnectedDatabase
                    bReturn = oCalcCats.RemoveOrphans
                End If

                Return bReturn
            Catch ex As Exception
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Matches the serialized text type="product_special_calc"|virtuemart_product_id="N"|, so
        ''' the two parameters must appear next to each other and in that order. For N = 12, a rule
        ''' for 123 does not match, because the closing quote and pipe must follow the id. Returns
        ''' the first match's id, or 0 for no row, a Nothing result or an error, so 0 cannot be told
        ''' apart from a failure.
        ''' </summary>
        Public Overridable Function getSpecialCalcID(iProductID As Integer) As Integer
            Try
                Dim sSQL As String = "SELECT " & _INDEX_FIELD & " AS id FROM " & SafeName(_INPUT_TABLE) & _
                        "  WHERE calc_params LIKE '%type=""product_special_calc""|virtuemart_product_id=""" & iProductID & """|%'"
                Dim oResult As DataTable = GetDataTable(sSQL)

                If IsNothing(oResult) = False Then
                    If oResult.Rows.Count > 0 Then
                        ' Option Strict Off lets the row's Object value convert to Integer on
                        ' return.
                        Return (oResult.Rows(0)("id"))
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

        Public Function getCurrency() As Integer
            Try
                ' Reads calc_currency from one row only. With no ORDER BY, the database decides
                ' which row that is, so the value stands for every rule only when all rules share
                ' one currency. Returns 0 for no rows, a Nothing result or an error.
                Dim sSQL As String = "SELECT calc_currency FROM " & SafeName(_INPUT_TABLE) & " LIMIT 0, 1;"
                Dim oResult As DataTable = GetDataTable(sSQL)

                If IsNothing(oResult) = False Then
                    If oResult.Rows.Count > 0 Then
                        Return (oResult.Rows(0)("calc_currency"))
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

    End Class
End Namespace
