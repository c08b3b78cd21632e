' Adapts two base record classes to another set of column names. Stock extends CYMELIA_19.Item:
' many of its properties are aliases that read and write fields declared in the base class, and
' the rest keep their values in fields of their own. TaxCodes does the same for CYMELIA.Tax.
' TaxCodes.GetGenericItems fetches matching records, binds each row into a new TaxCodes instance,
' and converts each instance into a GenericEntites.GETax. Because the aliases share storage with
' the base class, setting an alias such as Barcode changes the same inherited field that the base
' class holds.
Imports System.Data.SqlClient
Imports RalleBex.Tables

Namespace Tables.CYMELIA_RM
    ''' <summary>
    ''' Values with an inherited backing field need no copying between the two classes. Values
    ''' without one exist only in this class's own fields.
    ''' </summary>
    Public Class Stock
        Inherits CYMELIA_19.Item

        ''' <summary>
        ''' These are plain Integer fields with no validation, so they read 0 until something
        ''' assigns them.
        ''' </summary>
        Protected _stock_id As Integer
        Protected _dept_id As Integer

        Public Property stock_id() As Integer
            Get
                stock_id = _stock_id
            End Get
            Set(ByVal Value As Integer)
                _stock_id = Value
            End Set
        End Property
        Public Property dept_id() As Integer
            Get
                dept_id = _dept_id
            End Get
            Set(ByVal Value As Integer)
                _dept_id = Value
            End Set
        End Property

        ''' <summary>
        ''' Barcode has no field of its own; it reads and writes the inherited _ItemNumber.
        ''' </summary>
        Public Property Barcode() As String
            Get
                Barcode = _ItemNumber
            End Get
            Set(ByVal Value As String)
                _ItemNumber = Value
            End Set
        End Property

        ''' <summary>
        ''' These string fields are never initialised here, so they stay Nothing until they are
        ''' assigned.
        ''' </summary>
        Protected _PLU As String
        Protected _custom1 As String
        Protected _custom2 As String
        Protected _sales_prompt As String


        Public Property PLU() As String
            Get
                PLU = _PLU
            End Get
            Set(ByVal Value As String)
                _PLU = Value
            End Set
        End Property
        Public Property custom1() As String
            Get
                custom1 = _custom1
            End Get
            Set(ByVal Value As String)
                _custom1 = Value
            End Set
        End Property
        Public Property custom2() As String
            Get
                custom2 = _custom2
            End Get
            Set(ByVal Value As String)
                _custom2 = Value
            End Set
        End Property
        Public Property sales_prompt() As String
            Get
                sales_prompt = _sales_prompt
            End Get
            Set(ByVal Value As String)
                _sales_prompt = Value
            End Set
        End Property

        ''' <summary>
        ''' inactive reads and writes the inherited _InactiveItem and does no conversion between
        ''' formats.
        ''' </summary>
        Public Property inactive() As String
            Get
                inactive = _InactiveItem
            End Get
            Set(ByVal Value As String)
                _InactiveItem = Value
            End Set
        End Property


        ''' <summary>
        ''' Yes/no-style settings are kept as raw strings. Nothing here parses or checks them, so
        ''' any text is accepted.
        ''' </summary>
        Protected _allow_renaming As String
        Protected _allow_fractions As String
        Protected _package As String
        Protected _tax_components As String
        Protected _print_components As String


        Public Property allow_renaming() As String
            Get
                allow_renaming = _allow_renaming
            End Get
            Set(ByVal Value As String)
                _allow_renaming = Value
            End Set
        End Property
        Public Property allow_fractions() As String
            Get
                allow_fractions = _allow_fractions
            End Get
            Set(ByVal Value As String)
                _allow_fractions = Value
            End Set
        End Property
        Public Property package() As String
            Get
                package = _package
            End Get
            Set(ByVal Value As String)
                _package = Value
            End Set
        End Property
        Public Property tax_components() As String
            Get
                tax_components = _tax_components
            End Get
            Set(ByVal Value As String)
                _tax_components = Value
            End Set
        End Property
        Public Property print_components() As String
            Get
                print_components = _print_components
            End Get
            Set(ByVal Value As String)
                _print_components = Value
            End Set
        End Property


        ''' <summary>
        ''' Overrides the base Description to read and write _ItemName. In this class Description
        ''' therefore means the item name, while longdesc maps to _Description.
        ''' </summary>
        Public Overrides Property Description() As String
            Get
                Description = _ItemName
            End Get
            Set(ByVal Value As String)
                _ItemName = Value
            End Set
        End Property

        Protected _longdesc As String

        ''' <summary>
        ''' longdesc reads and writes the inherited _Description. It is separate from the _ItemName
        ''' field that Description uses.
        ''' </summary>
        Public Property longdesc() As String
            Get
                longdesc = _Description
            End Get
            Set(ByVal Value As String)
                _Description = Value
            End Set
        End Property

        Protected _cat1 As String
        Protected _cat2 As String

        Public Property cat1() As String
            Get
                cat1 = _cat1
            End Get
            Set(ByVal Value As String)
                _cat1 = Value
            End Set
        End Property
        Public Property cat2() As String
            Get
                cat2 = _cat2
            End Get
            Set(ByVal Value As String)
                _cat2 = Value
            End Set
        End Property

        ''' <summary>
        ''' goods_tax reads and writes the inherited _TaxCodeWhenBought. Its counterpart for selling
        ''' is sales_tax, which uses _TaxCodeWhenSold.
        ''' </summary>
        Public Property goods_tax() As String
            Get
                goods_tax = _TaxCodeWhenBought
            End Get
            Set(ByVal Value As String)
                _TaxCodeWhenBought = Value
            End Set
        End Property


        ''' <summary>
        ''' cost lives only in this class. Sell, by contrast, is stored in the inherited
        ''' _SellingPrice.
        ''' </summary>
        Protected _cost As String


        Public Property cost() As String
            Get
                cost = _cost
            End Get
            Set(ByVal Value As String)
                _cost = Value
            End Set
        End Property


        Public Property sales_tax() As String
            Get
                sales_tax = _TaxCodeWhenSold
            End Get
            Set(ByVal Value As String)
                _TaxCodeWhenSold = Value
            End Set
        End Property
        ''' <summary>
        ''' Sell overrides the base member and keeps the price as a string in _SellingPrice. Any
        ''' arithmetic must parse it first.
        ''' </summary>
        Public Overrides Property Sell() As String
            Get
                Sell = _SellingPrice
            End Get
            Set(ByVal Value As String)
                _SellingPrice = Value
            End Set
        End Property


        ''' <summary>
        ''' Quantities, thresholds and weights are all strings, so callers must convert them before
        ''' doing any arithmetic. The DateTime fields default to DateTime.MinValue until assigned,
        ''' and _supplier_id defaults to 0.
        ''' </summary>
        Protected _quantity As String
        Protected _layby_qty As String
        Protected _salesorder_qty As String
        Protected _date_created As DateTime
        Protected _track_serial As String
        Protected _static_quantity As String
        Protected _bonus As String
        Protected _order_threshold As String
        Protected _order_quantity As String
        Protected _supplier_id As Integer
        Protected _date_modified As DateTime
        Protected _freight As String
        Protected _tare_weight As String

        Protected _weighted As String
        Protected _external As String

        Public Property quantity() As String
            Get
                quantity = _quantity
            End Get
            Set(ByVal Value As String)
                _quantity = Value
            End Set
        End Property
        Public Property layby_qty() As String
            Get
                layby_qty = _layby_qty
            End Get
            Set(ByVal Value As String)
                _layby_qty = Value
            End Set
        End Property
        Public Property salesorder_qty() As String
            Get
                salesorder_qty = _salesorder_qty
            End Get
            Set(ByVal Value As String)
                _salesorder_qty = Value
            End Set
        End Property
        Public Property date_created() As DateTime
            Get
                date_created = _date_created
            End Get
            Set(ByVal Value As DateTime)
                _date_created = Value
            End Set
        End Property
        Public Property track_serial() As String
            Get
                track_serial = _track_serial
            End Get
            Set(ByVal Value As String)
                _track_serial = Value
            End Set
        End Property
        Public Property static_quantity() As String
            Get
                static_quantity = _static_quantity
            End Get
            Set(ByVal Value As String)
                _static_quantity = Value
            End Set
        End Property
        Public Property bonus() As String
            Get
                bonus = _bonus
            End Get
            Set(ByVal Value As String)
                _bonus = Value
            End Set
        End Property
        Public Property order_threshold() As String
            Get
                order_threshold = _order_threshold
            End Get
            Set(ByVal Value As String)
                _order_threshold = Value
            End Set
        End Property
        Public Property order_quantity() As String
            Get
                order_quantity = _order_quantity
            End Get
            Set(ByVal Value As String)
                _order_quantity = Value
            End Set
        End Property
        Public Property supplier_id() As Integer
            Get
                supplier_id = _supplier_id
            End Get
            Set(ByVal Value As Integer)
                _supplier_id = Value
            End Set
        End Property
        Public Property date_modified() As DateTime
            Get
                date_modified = _date_modified
            End Get
            Set(ByVal Value As DateTime)
                _date_modified = Value
            End Set
        End Property
        Public Property freight() As String
            Get
                freight = _freight
            End Get
            Set(ByVal Value As String)
                _freight = Value
            End Set
        End Property
        Public Property tare_weight() As String
            Get
                tare_weight = _tare_weight
            End Get
            Set(ByVal Value As String)
                _tare_weight = Value
            End Set
        End Property

        ''' <summary>
        ''' unitof_measure reads and writes the inherited _SellUnitMeasure.
        ''' </summary>
        Public Property unitof_measure() As String
            Get
                unitof_measure = _SellUnitMeasure
            End Get
            Set(ByVal Value As String)
                _SellUnitMeasure = Value
            End Set
        End Property

        Public Property weighted() As String
            Get
                weighted = _weighted
            End Get
            Set(ByVal Value As String)
                _weighted = Value
            End Set
        End Property

        Public Property external() As String
            Get
                external = _external
            End Get
            Set(ByVal Value As String)
                _external = Value
            End Set
        End Property

        ''' <summary>
        ''' picture_file_name reads and writes the inherited _ItemPicture.
        ''' </summary>
        Public Property picture_file_name() As String
            Get
                picture_file_name = _ItemPicture
            End Get
            Set(ByVal Value As String)
                _ItemPicture = Value
            End Set
        End Property

        ''' <summary>
        ''' The body is empty, so the compiler implicitly calls the base class's parameterless
        ''' constructor and every field keeps its default value.
        ''' </summary>
        Public Sub New()

        End Sub

        ''' <summary>
        ''' Shadows hides the base Load only when the object is reached through a Stock reference. A
        ''' call through a base-typed reference runs the base Load instead. RecordID is converted
        ''' with CStr, so 42 becomes "42" and the default 0 becomes "0". A fractional value is
        ''' formatted by the current culture. UserID is ignored, and Nothing is always passed as the
        ''' second argument.
        ''' </summary>
        Public Shadows Sub Load(Optional ByVal RecordID As Double = 0, Optional ByVal UserID As String = "")
            MyBase.Load(CStr(RecordID), Nothing)

        End Sub
    End Class
    ''' <summary>
    ''' Each property is an alias over a field inherited from CYMELIA.Tax, apart from date_modified,
    ''' which is kept here.
    ''' </summary>
    Public Class TaxCodes
        Inherits CYMELIA.Tax

        ''' <summary>
        ''' This field belongs only to this class, so it defaults to DateTime.MinValue until
        ''' assigned.
        ''' </summary>
        Protected _date_modified As DateTime

        ''' <summary>
        ''' code and export both read and write _taxcode, so they can never differ. For example,
        ''' setting export to "A" makes code return "A".
        ''' </summary>
        Public Property code() As String
            Get
                code = _taxcode
            End Get
            Set(ByVal Value As String)
                _taxcode = Value
            End Set
        End Property
        Public Property export() As String
            Get
                export = _taxcode
            End Get
            Set(ByVal Value As String)
                _taxcode = Value
            End Set
        End Property
        Public Property description() As String
            Get
                description = _taxcodedescription
            End Get
            Set(ByVal Value As String)
                _taxcodedescription = Value
            End Set
        End Property
        ''' <summary>
        ''' The rate stays a string here. GetGenericItems turns it into a number with Val.
        ''' </summary>
        Public Property percentage() As String
            Get
                percentage = _taxpercentagerate
            End Get
            Set(ByVal Value As String)
                _taxpercentagerate = Value
            End Set
        End Property
        ''' <summary>
        ''' tax_type reads and writes _taxcodetypeid. sales_ac and goods_ac below map to the
        ''' collected-tax and paid-tax account fields.
        ''' </summary>
        Public Property tax_type() As String
            Get
                tax_type = _taxcodetypeid
            End Get
            Set(ByVal Value As String)
                _taxcodetypeid = Value
            End Set
        End Property
        Public Property sales_ac() As String
            Get
                sales_ac = _taxcollectedaccountid
            End Get
            Set(ByVal Value As String)
                _taxcollectedaccountid = Value
            End Set
        End Property
        Public Property goods_ac() As String
            Get
                goods_ac = _taxpaidaccountid
            End Get
            Set(ByVal Value As String)
                _taxpaidaccountid = Value
            End Set
        End Property
        ''' <summary>
        ''' The getter converts _taxcodeid with CInt, which rounds half to even ("12.5" gives 12,
        ''' "13.5" gives 14) and throws InvalidCastException on non-numeric text. The setter stores
        ''' the decimal text, so 7 becomes "7".
        ''' </summary>
        Public Property tax_id() As Integer
            Get
                tax_id = CInt(_taxcodeid)
            End Get
            Set(ByVal Value As Integer)
                _taxcodeid = CStr(Value)
            End Set
        End Property
        Public Property date_modified() As DateTime
            Get
                date_modified = _date_modified
            End Get
            Set(ByVal Value As DateTime)
                _date_modified = Value
            End Set
        End Property

        ''' <summary>
        ''' Passes fixed strings to the CYMELIA.Tax constructor. As a result, every instance,
        ''' including the one GetGenericItems creates for each row, is set up identically.
        ''' </summary>
        Public Sub New()
            MyBase.New("TaxCodes", "code", "TaxCodes")
        End Sub

        ''' <summary>
        ''' Overloads keeps the base Load overloads callable alongside this one. The code string is
        ''' passed through unchanged, with Nothing as the second argument.
        ''' </summary>
        Public Overloads Sub Load(ByVal Code As String)
            MyBase.Load(Code, Nothing)
        End Sub

        ''' <summary>
        ''' The tax codes matching the criteria as generic taxes; Nothing on failure.
        ''' </summary>
        Public Overrides Function GetGenericItems(oParams As GEParams) As List(Of GenericEntites.GETax)
            ' The Try covers everything, including GetRecords, Bind, CInt and the property reads.
            ' Any exception throws away the partly filled list and returns Nothing. Callers must
            ' therefore tell Nothing (failure) apart from an empty list (no matching rows).
            Try
                Dim oTaxes As New List(Of GenericEntites.GETax)
                ' The criteria and ordering both come from oParams. If oParams is Nothing, the
                ' resulting exception is caught and the function returns Nothing.
                Dim rs As ADODB.Recordset = GetRecords(oParams.getSQLCriteria, oParams.Ordering)
                Do While Not rs.EOF
                    ' A new TaxCodes is created for each row so that values bound from an earlier
                    ' row cannot leak into a later one.
                    Dim oRow As New TaxCodes
                    oRow.Bind(rs)
                    ' description fills both tax_name and tax_description. Val reads only the
                    ' leading numeric part and always uses a period as the decimal separator, so
                    ' "12.5%" gives 12.5 and "abc" gives 0. tax_id passes through CInt, so a
                    ' non-numeric id makes the whole call return Nothing.
                    oTaxes.Add(New GenericEntites.GETax With {.internalIdField = oRow.tax_id, .tax_code = oRow.code, .tax_name = oRow.description, .tax_description = oRow.description, .tax_percentage_rate = Val(oRow.percentage), .tax_code_type = oRow.tax_type})
                    ' Advancing the recordset here is what lets the EOF test eventually end the
                    ' loop. Without this call the first row would be added forever.
                    rs.MoveNext()
                Loop
                Return oTaxes
            Catch ex As Exception
                Return Nothing
            End Try
        End Function

    End Class

End Namespace
