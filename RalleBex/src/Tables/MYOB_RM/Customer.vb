' Wraps record classes from Tables.MYOB (customer card, item sale, item sale line, item and tax)
' in five classes whose properties carry lower-case, underscore-style column names, so the same
' record can be read and written under those names. Many properties are pure aliases over
' inherited protected fields, for example phone over _Address1Phone1, while columns with no
' inherited counterpart get their own protected backing field. Each parameterless constructor
' passes fixed strings to its base, and the second string always matches a property of that class
' (customer_id, line_id, stock_id, code). A few properties convert on the way: customer_id and
' tax_id turn text IDs into integers, fromEOM turns a stored payment code into a flag, and surname
' and company work together so that a company name takes precedence.
Namespace Tables.MYOB_RM

    ''' <summary>
    ''' Exposes a customer card under this namespace's names. Address, phone, credit and comment
    ''' columns go to the inherited Address1, credit and comment fields, so a value set here is the
    ''' same value the base class holds. Barcode, grade, status and similar columns live only in
    ''' this class's own fields.
    ''' </summary>
    Public Class Customer

        Inherits Tables.MYOB.CustomerCard

        ''' <summary>
        ''' These fields back only the columns that have no inherited counterpart, and they are
        ''' reached only through the matching properties below.
        ''' </summary>
        Protected _barcode As String
        Protected _grade As String

        Protected _status As String
        Protected _inactive As String

        ''' <summary>
        ''' The date fields are DateTime values, so one that was never set holds DateTime.MinValue
        ''' rather than Nothing.
        ''' </summary>
        Protected _date_modified As DateTime
        Protected _position As String
        Protected _company As String
        Protected _account As String
        ''' <summary>
        ''' The integer IDs here default to 0 until they are assigned, so 0 cannot be told apart
        ''' from an ID that was never set.
        ''' </summary>
        Protected _opened_id As Integer
        Protected _owner_id As Integer
        Protected _abn As String
        Protected _overseas As String
        Protected _external As String
        Protected _date_created As DateTime
        Protected _is_barcode_printed As String
        Protected _document_delivery_type As String
        Protected _group_email_exclusion_id As Integer

        'Maps From MYOB Base class that are different in RM
        'identificationField -> customerId
        Public Property customer_id As Integer
            Get
                ' The inherited _RecordID is text, so the getter converts it with CInt. "42" reads
                ' back as 42, a fractional string such as "7.5" is rounded to a whole number, and
                ' a blank or non-numeric ID throws InvalidCastException.
                Return CInt(Me._RecordID)
            End Get
            Set(value As Integer)
                ' Storing CStr(value) keeps the round trip exact: setting 42 writes "42", which
                ' the getter turns back into 42.
                Me._RecordID = CStr(value)
            End Set
        End Property

        Public Property barcode As String
            Get
                Return Me._barcode
            End Get
            Set(value As String)
                Me._barcode = value
            End Set
        End Property

        Public Property grade As String
            Get
                Return Me._grade
            End Get
            Set(value As String)
                Me._grade = value
            End Set
        End Property

        'notesField -> comments
        Public Property comments As String
            Get
                ' comments shares the inherited _SaleComment field, so text written here is the
                ' same text the base class holds as its sale comment.
                Return Me._SaleComment
            End Get
            Set(value As String)
                Me._SaleComment = value
            End Set
        End Property

        Public Property status As String
            Get
                Return Me._status
            End Get
            Set(value As String)
                Me._status = value
            End Set
        End Property

        ''' <summary>
        ''' custom1 and custom2 go through the inherited UserField1 and UserField2 properties rather
        ''' than through fields, so any logic in those base properties also runs when these are
        ''' used.
        ''' </summary>
        Public Property custom1 As String
            Get
                Return Me.UserField1
            End Get
            Set(value As String)
                Me.UserField1 = value
            End Set
        End Property
        Public Property custom2 As String
            Get
                Return Me.UserField2
            End Get
            Set(value As String)
                Me.UserField2 = value
            End Set
        End Property

        ''' <summary>
        ''' inactive is kept as text in this class's own field. It does not touch any inherited
        ''' inactive flag, so the base card's own setting is unaffected.
        ''' </summary>
        Public Property inactive As String
            Get
                Return Me._inactive
            End Get
            Set(value As String)
                Me._inactive = value
            End Set
        End Property

        Public Property date_modified As DateTime
            Get
                Return Me._date_modified
            End Get
            Set(value As DateTime)
                Me._date_modified = value
            End Set
        End Property

        ''' <summary>
        ''' surname reads as the company when one is set and as _CoLastName otherwise. VB string
        ''' equality treats Nothing as equal to "", so a company that was never assigned also falls
        ''' back to the last name. For example, company "Acme Pty" with surname "Smith" reads back
        ''' as "Acme Pty".
        ''' </summary>
        Public Property surname As String
            Get
                If Me._company = "" Then
                    Return Me._CoLastName
                Else
                    Return Me._company
                End If

            End Get
            Set(value As String)
                ' The setter writes only _CoLastName. While a non-empty company is stored, the
                ' getter keeps returning the company, and a later non-blank company assignment
                ' overwrites what was written here.
                Me._CoLastName = value
            End Set
        End Property

        ''' <summary>
        ''' Setting a given name also fills the first address's contact name, so both hold the same
        ''' text after assignment. Reading takes only _FirstName.
        ''' </summary>
        Public Property given_names As String
            Get
                Return Me._FirstName
            End Get
            Set(value As String)
                Me._FirstName = value
                Me._Address1ContactName = value
            End Set
        End Property

        Public Property position As String
            Get
                Return Me._position
            End Get
            Set(value As String)
                Me._position = value
            End Set
        End Property

        ''' <summary>
        ''' company feeds surname. Setting company after surname replaces the stored last name with
        ''' the company. Setting surname after company changes _CoLastName, but surname still reads
        ''' as the company.
        ''' </summary>
        Public Property company As String
            Get
                Return Me._company
            End Get
            Set(value As String)
                Me._company = value
                ' Trim is called on value directly, so assigning Nothing throws
                ' NullReferenceException. A whitespace-only name such as "  " is stored in
                ' _company but not copied to _CoLastName, and because the surname getter tests
                ' only for an exact "", surname then returns those spaces.
                If value.Trim.Length > 0 Then
                    Me._CoLastName = Me._company
                End If
            End Set
        End Property

        ''' <summary>
        ''' salutation and every address, phone, fax and email property below are aliases over the
        ''' first address (Address1) fields of the base card. None of them touch a second address.
        ''' </summary>
        Public Property salutation As String
            Get
                Return Me._Address1Salutation
            End Get
            Set(value As String)
                Me._Address1Salutation = value
            End Set
        End Property

        ''' <summary>
        ''' account, opened_id and owner_id have no inherited counterpart and are held only in this
        ''' class's fields.
        ''' </summary>
        Public Property account As String
            Get
                Return Me._account
            End Get
            Set(value As String)
                Me._account = value
            End Set
        End Property

        Public Property opened_id As Integer
            Get
                Return Me._opened_id
            End Get
            Set(value As Integer)
                Me._opened_id = value
            End Set
        End Property

        Public Property owner_id As Integer
            Get
                Return Me._owner_id
            End Get
            Set(value As Integer)
                Me._owner_id = value
            End Set
        End Property

        ''' <summary>
        ''' limit and days alias the inherited credit limit and balance-due-days fields and stay as
        ''' text, so any numeric parsing happens in the caller.
        ''' </summary>
        Public Property limit As String
            Get
                Return Me._CreditLimit
            End Get
            Set(value As String)
                Me._CreditLimit = value
            End Set
        End Property

        Public Property days As String
            Get
                Return Me._BalanceDueDays
            End Get
            Set(value As String)
                Me._BalanceDueDays = value
            End Set
        End Property

        ''' <summary>
        ''' fromEOM stores a flag as a code in the inherited _PaymentIsDue: true is written as "4"
        ''' and false as "3", so a set followed by a get returns the value that was set.
        ''' </summary>
        Public Property fromEOM As Boolean
            Get
                ' Any stored code greater than 3 reads as true, so a code of "5" written elsewhere
                ' also reads true. CDbl throws InvalidCastException on an empty or non-numeric
                ' code, so the field must hold a number before this getter runs.
                Return CDbl(Me._PaymentIsDue) > 3
            End Get
            Set(value As Boolean)
                If value Then
                    Me._PaymentIsDue = CStr(4)
                Else
                    Me._PaymentIsDue = CStr(3)
                End If
            End Set
        End Property

        Public Property addr1 As String
            Get
                Return Me._Address1AddressLine1
            End Get
            Set(value As String)
                Me._Address1AddressLine1 = value
            End Set
        End Property

        Public Property addr2 As String
            Get
                Return Me._Address1AddressLine2
            End Get
            Set(value As String)
                Me._Address1AddressLine2 = value
            End Set
        End Property

        Public Property addr3 As String
            Get
                Return Me._Address1AddressLine3
            End Get
            Set(value As String)
                Me._Address1AddressLine3 = value
            End Set
        End Property

        ''' <summary>
        ''' suburb has no field of its own. It is kept in the fourth line of the first address,
        ''' after addr1 to addr3.
        ''' </summary>
        Public Property suburb As String
            Get
                Return Me._Address1AddressLine4
            End Get
            Set(value As String)
                Me._Address1AddressLine4 = value
            End Set
        End Property

        ''' <summary>
        ''' state, postcode and country map one-to-one onto the matching Address1 fields, with no
        ''' validation or formatting.
        ''' </summary>
        Public Property state As String
            Get
                Return Me._Address1State
            End Get
            Set(value As String)
                Me._Address1State = value
            End Set
        End Property

        Public Property postcode As String
            Get
                Return Me._Address1PostCode
            End Get
            Set(value As String)
                Me._Address1PostCode = value
            End Set
        End Property

        Public Property country As String
            Get
                Return Me._Address1Country
            End Get
            Set(value As String)
                Me._Address1Country = value
            End Set
        End Property

        ''' <summary>
        ''' phone uses the first phone slot of the first address.
        ''' </summary>
        Public Property phone As String
            Get
                Return Me._Address1Phone1
            End Get
            Set(value As String)
                Me._Address1Phone1 = value
            End Set
        End Property

        Public Property fax As String
            Get
                Return Me._Address1Fax
            End Get
            Set(value As String)
                Me._Address1Fax = value
            End Set
        End Property

        ''' <summary>
        ''' mobile uses the third phone slot of the first address. The second slot is not exposed by
        ''' this class.
        ''' </summary>
        Public Property mobile As String
            Get
                Return Me._Address1Phone3
            End Get
            Set(value As String)
                Me._Address1Phone3 = value
            End Set
        End Property

        Public Property email As String
            Get
                Return Me._Address1Email
            End Get
            Set(value As String)
                Me._Address1Email = value
            End Set
        End Property

        ''' <summary>
        ''' abn, overseas and external are held as text in this class's own fields and do not touch
        ''' any inherited field.
        ''' </summary>
        Public Property abn As String
            Get
                Return Me._abn
            End Get
            Set(value As String)
                Me._abn = value
            End Set
        End Property

        Public Property overseas As String
            Get
                Return Me._overseas
            End Get
            Set(value As String)
                Me._overseas = value
            End Set
        End Property
        Public Property external As String
            Get
                Return Me._external
            End Get
            Set(value As String)
                Me._external = value
            End Set
        End Property

        ''' <summary>
        ''' date_created and date_modified are this class's own DateTime fields, and nothing here
        ''' sets them automatically.
        ''' </summary>
        Public Property date_created As DateTime
            Get
                Return Me._date_created
            End Get
            Set(value As DateTime)
                Me._date_created = value
            End Set
        End Property

        ''' <summary>
        ''' is_barcode_printed, like inactive and overseas, is a flag kept as text, so whatever
        ''' encoding the data source uses passes through unchanged.
        ''' </summary>
        Public Property is_barcode_printed As String
            Get
                Return Me._is_barcode_printed
            End Get
            Set(value As String)
                Me._is_barcode_printed = value
            End Set
        End Property

        Public Property document_delivery_type As String
            Get
                Return Me._document_delivery_type
            End Get
            Set(value As String)
                Me._document_delivery_type = value
            End Set
        End Property

        ''' <summary>
        ''' group_email_exclusion_id is an integer that defaults to 0.
        ''' </summary>
        Public Property group_email_exclusion_id As Integer
            Get
                Return Me._group_email_exclusion_id
            End Get
            Set(value As Integer)
                Me._group_email_exclusion_id = value
            End Set
        End Property

        ''' <summary>
        ''' The second base argument, "customer_id", matches the property that wraps _RecordID, and
        ''' "Customer" is passed as both the first and the third argument.
        ''' </summary>
        Public Sub New()
            MyBase.New("Customer", "customer_id", "Customer")

        End Sub

    End Class

    ''' <summary>
    ''' Holds a sales order header under its own column names. Unlike Customer, none of its
    ''' properties map onto inherited ItemSale fields, so every value here lives in this class's own
    ''' backing fields.
    ''' </summary>
    Public Class Recent_SalesOrder
        Inherits Tables.MYOB.ItemSale

        ''' <summary>
        ''' The ID and date columns keep their native types; every other column is text.
        ''' </summary>
        Protected _salesorder_id As Integer
        Protected _salesorder_date As DateTime
        Protected _expiry_date As DateTime
        Protected _staff_id As Integer
        Protected _customer_id As Integer
        Protected _transaction As String
        Protected _original_id As Integer
        Protected _custom As String
        Protected _comments As String
        ''' <summary>
        ''' subtotal, discount, rounding, total_ex and total_inc are held as text, so no arithmetic
        ''' or rounding is done on them here.
        ''' </summary>
        Protected _subtotal As String
        Protected _discount As String
        Protected _rounding As String
        Protected _total_ex As String
        Protected _total_inc As String
        Protected _status As String
        Protected _exporte As String

        Public Property salesorder_id As Integer
            Get
                Return Me._salesorder_id
            End Get
            Set(value As Integer)
                Me._salesorder_id = value
            End Set
        End Property

        Public Property salesorder_date As DateTime
            Get
                Return Me._salesorder_date
            End Get
            Set(value As DateTime)
                Me._salesorder_date = value
            End Set
        End Property

        Public Property expiry_date As DateTime
            Get
                Return Me._expiry_date
            End Get
            Set(value As DateTime)
                Me._expiry_date = value
            End Set
        End Property

        Public Property staff_id As Integer
            Get
                Return Me._staff_id
            End Get
            Set(value As Integer)
                Me._staff_id = value
            End Set
        End Property

        ''' <summary>
        ''' customer_id is a plain integer field here, unlike Customer.customer_id, which converts
        ''' the inherited text record ID.
        ''' </summary>
        Public Property customer_id As Integer
            Get
                Return Me._customer_id
            End Get
            Set(value As Integer)
                Me._customer_id = value
            End Set
        End Property

        Public Property [transaction] As String
            Get
                Return Me._transaction
            End Get
            Set(value As String)
                Me._transaction = value
            End Set
        End Property

        Public Property original_id As Integer
            Get
                Return Me._original_id
            End Get
            Set(value As Integer)
                Me._original_id = value
            End Set
        End Property

        Public Property custom As String
            Get
                Return Me._custom
            End Get
            Set(value As String)
                Me._custom = value
            End Set
        End Property

        Public Property comments As String
            Get
                Return Me._comments
            End Get
            Set(value As String)
                Me._comments = value
            End Set
        End Property

        Public Property subtotal As String
            Get
                Return Me._subtotal
            End Get
            Set(value As String)
                Me._subtotal = value
            End Set
        End Property

        Public Property discount As String
            Get
                Return Me._discount
            End Get
            Set(value As String)
                Me._discount = value
            End Set
        End Property

        Public Property rounding As String
            Get
                Return Me._rounding
            End Get
            Set(value As String)
                Me._rounding = value
            End Set
        End Property

        Public Property total_ex As String
            Get
                Return Me._total_ex
            End Get
            Set(value As String)
                Me._total_ex = value
            End Set
        End Property

        Public Property total_inc As String
            Get
                Return Me._total_inc
            End Get
            Set(value As String)
                Me._total_inc = value
            End Set
        End Property

        Public Property status As String
            Get
                Return Me._status
            End Get
            Set(value As String)
                Me._status = value
            End Set
        End Property

        Public Property exporte As String
            Get
                Return Me._exporte
            End Get
            Set(value As String)
                Me._exporte = value
            End Set
        End Property

        ''' <summary>
        ''' Unlike the other classes, this constructor takes all four base arguments from the
        ''' caller, including the SaleLine object, and hands them to ItemSale unchanged.
        ''' </summary>
        Public Sub New(ByVal sInputTable As String, ByVal sRecordID As String, ByVal sOutputTable As String, ByVal SaleLine As Object)
            MyBase.New(sInputTable, sRecordID, sOutputTable, SaleLine)

        End Sub

    End Class

    ''' <summary>
    ''' Holds one order line's columns. As in Recent_SalesOrder, every property has its own backing
    ''' field and none reuses an inherited ItemSaleLine field.
    ''' </summary>
    Public Class RecentSalesOrderLine
        Inherits Tables.MYOB.ItemSaleLine

        Protected _line_id As Integer
        Protected _salesorder_id As Integer
        Protected _stock_id As Integer
        ''' <summary>
        ''' cost_ex, cost_inc, sales_tax, sell_ex, sell_inc, rrp, print_ex and print_inc are kept as
        ''' text, so no tax or price is computed here.
        ''' </summary>
        Protected _cost_ex As String
        Protected _cost_inc As String
        Protected _sales_tax As String
        Protected _sell_ex As String
        Protected _sell_inc As String
        Protected _rrp As String
        Protected _print_ex As String
        Protected _print_inc As String
        ''' <summary>
        ''' parentline_id and orderline_id are integers that default to 0 when unset.
        ''' </summary>
        Protected _parentline_id As Integer
        Protected _package As String
        Protected _status As String
        Protected _orderline_id As Integer
        Protected _unitof_measure As String

        Public Property line_id As Integer
            Get
                Return Me._line_id
            End Get
            Set(value As Integer)
                Me._line_id = value
            End Set
        End Property

        Public Property salesorder_id As Integer
            Get
                Return Me._salesorder_id
            End Get
            Set(value As Integer)
                Me._salesorder_id = value
            End Set
        End Property

        Public Property stock_id As Integer
            Get
                Return Me._stock_id
            End Get
            Set(value As Integer)
                Me._stock_id = value
            End Set
        End Property

        Public Property cost_ex As String
            Get
                Return Me._cost_ex
            End Get
            Set(value As String)
                Me._cost_ex = value
            End Set
        End Property

        Public Property cost_inc As String
            Get
                Return Me._cost_inc
            End Get
            Set(value As String)
                Me._cost_inc = value
            End Set
        End Property

        Public Property sales_tax As String
            Get
                Return Me._sales_tax
            End Get
            Set(value As String)
                Me._sales_tax = value
            End Set
        End Property

        Public Property sell_ex As String
            Get
                Return Me._sell_ex
            End Get
            Set(value As String)
                Me._sell_ex = value
            End Set
        End Property

        Public Property sell_inc As String
            Get
                Return Me._sell_inc
            End Get
            Set(value As String)
                Me._sell_inc = value
            End Set
        End Property

        Public Property rrp As String
            Get
                Return Me._rrp
            End Get
            Set(value As String)
                Me._rrp = value
            End Set
        End Property

        Public Property print_ex As String
            Get
                Return Me._print_ex
            End Get
            Set(value As String)
                Me._print_ex = value
            End Set
        End Property

        Public Property print_inc As String
            Get
                Return Me._print_inc
            End Get
            Set(value As String)
                Me._print_inc = value
            End Set
        End Property

        Public Property parentline_id As Integer
            Get
                Return Me._parentline_id
            End Get
            Set(value As Integer)
                Me._parentline_id = value
            End Set
        End Property

        Public Property package As String
            Get
                Return Me._package
            End Get
            Set(value As String)
                Me._package = value
            End Set
        End Property

        Public Property status As String
            Get
                Return Me._status
            End Get
            Set(value As String)
                Me._status = value
            End Set
        End Property

        Public Property orderline_id As Integer
            Get
                Return Me._orderline_id
            End Get
            Set(value As Integer)
                Me._orderline_id = value
            End Set
        End Property

        Public Property unitof_measure As String
            Get
                Return Me._unitof_measure
            End Get
            Set(value As String)
                Me._unitof_measure = value
            End Set
        End Property

        Public Sub New()
            ' The string passed is "Recent_SalesOrderLine", with an underscore, while the class
            ' name has none. The key argument "line_id" matches the line_id property.
            MyBase.New("Recent_SalesOrderLine", "line_id", "Recent_SalesOrderLine")

        End Sub

    End Class


    ''' <summary>
    ''' Exposes a stock item under this namespace's names over the inherited Item fields. Barcode,
    ''' inactive, Description, longdesc, goods_tax, sales_tax, Sell, unitof_measure and
    ''' picture_file_name are aliases for base fields, and the remaining columns have their own
    ''' fields.
    ''' </summary>
    Public Class Stock
        Inherits Tables.MYOB.Item

        ''' <summary>
        ''' stock_id is this class's own integer field and is not tied to any inherited record ID.
        ''' </summary>
        Protected _stock_id As Integer
        Protected _dept_id As Integer
        'Barcode -> MaybItemBase.ItemNumber 
        Protected _PLU As String
        Protected _custom1 As String
        Protected _custom2 As String
        Protected _sales_prompt As String
        'Inactive -> Use ItemBase.Inactive
        Protected _allow_renaming As String
        Protected _allow_fractions As String
        Protected _package As String

        Protected _tax_components As String
        Protected _print_components As String
        'Description -> Use ItemName
        Protected _longdesc As String
        Protected _cat1 As String
        Protected _cat2 As String
        Protected _cost As String  'wasn't in ItemBase class but is in ItemSale Class with a different data type (double)
        'sales_tax -> Use TaxCodeWhenSold
        'Sell -> Use SellingPrice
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
        'unitof_measure -> use SellUnitMeasure
        Protected _weighted As String
        Protected _external As String

        Public Property stock_id As Integer
            Get
                Return Me._stock_id
            End Get
            Set(value As Integer)
                Me._stock_id = value
            End Set
        End Property

        Public Property dept_id As Integer
            Get
                Return Me._dept_id
            End Get
            Set(value As Integer)
                Me._dept_id = value
            End Set
        End Property

        ''' <summary>
        ''' Barcode is the base's _ItemNumber, so changing either one changes the other.
        ''' </summary>
        Public Property Barcode As String
            Get
                Return Me._ItemNumber 'UPC/EAN/Barcode
            End Get
            Set(value As String)
                Me._ItemNumber = value
            End Set
        End Property

        Public Property PLU As String
            Get
                Return Me._PLU
            End Get
            Set(value As String)
                Me._PLU = value
            End Set
        End Property

        Public Property custom1 As String
            Get
                Return Me._custom1
            End Get
            Set(value As String)
                Me._custom1 = value
            End Set
        End Property

        Public Property custom2 As String
            Get
                Return Me._custom2
            End Get
            Set(value As String)
                Me._custom2 = value
            End Set
        End Property

        Public Property sales_prompt As String
            Get
                Return Me._sales_prompt
            End Get
            Set(value As String)
                Me._sales_prompt = value
            End Set
        End Property

        ''' <summary>
        ''' inactive uses the base's _InactiveItem rather than a field of its own.
        ''' </summary>
        Public Property inactive As String
            Get
                Return Me._InactiveItem
            End Get
            Set(value As String)
                Me._InactiveItem = value
            End Set
        End Property

        Public Property allow_renaming As String
            Get
                Return Me._allow_renaming
            End Get
            Set(value As String)
                Me._allow_renaming = value
            End Set
        End Property

        Public Property allow_fractions As String
            Get
                Return Me._allow_fractions
            End Get
            Set(value As String)
                Me._allow_fractions = value
            End Set
        End Property

        'Missing RM data from WooCommerce
        Public Property package As String
            Get
                Return Me._package
            End Get
            Set(value As String)
                Me._package = value
            End Set
        End Property


        'Missing RM data from WooCommerce
        Public Property tax_components As String
            Get
                Return Me._tax_components
            End Get
            Set(value As String)
                Me._tax_components = value
            End Set
        End Property

        'Missing RM data from WooCommerce
        Public Property print_components As String
            Get
                Return Me._print_components
            End Get
            Set(value As String)
                Me._print_components = value
            End Set
        End Property

        ''' <summary>
        ''' Description overrides the base property and returns the item name, while the base's
        ''' _Description text is exposed as longdesc below. Because this is an override, code that
        ''' reads Description through a base-typed reference also gets the item name.
        ''' </summary>
        Public Overrides Property Description As String
            Get
                Return Me._ItemName
            End Get
            Set(value As String)
                Me._ItemName = value
            End Set
        End Property

        ''' <summary>
        ''' longdesc reads and writes the inherited _Description field, not the overridden
        ''' Description property.
        ''' </summary>
        Public Property longdesc As String
            Get
                Return Me._Description
            End Get
            Set(value As String)
                Me._Description = value
            End Set
        End Property

        Public Property cat1 As String
            Get
                Return Me._cat1
            End Get
            Set(value As String)
                Me._cat1 = value
            End Set
        End Property

        Public Property cat2 As String
            Get
                Return Me._cat2
            End Get
            Set(value As String)
                Me._cat2 = value
            End Set
        End Property

        ''' <summary>
        ''' goods_tax and sales_tax split the two inherited tax codes: goods_tax is the code used
        ''' when bought, and sales_tax is the code used when sold.
        ''' </summary>
        Public Property goods_tax As String
            Get
                Return Me._TaxCodeWhenBought
            End Get
            Set(value As String)
                Me._TaxCodeWhenBought = value
            End Set
        End Property

        Public Property cost As String
            Get
                Return Me._cost
            End Get
            Set(value As String)
                Me._cost = value
            End Set
        End Property

        Public Property sales_tax As String
            Get
                Return Me._TaxCodeWhenSold
            End Get
            Set(value As String)
                Me._TaxCodeWhenSold = value
            End Set
        End Property

        ''' <summary>
        ''' Sell overrides the base property with the inherited _SellingPrice kept as text, so
        ''' callers that use either the base type or this class see the same value.
        ''' </summary>
        Public Overrides Property Sell As String
            Get
                Return Me._SellingPrice
            End Get
            Set(value As String)
                Me._SellingPrice = value
            End Set
        End Property

        ''' <summary>
        ''' quantity, layby_qty, salesorder_qty, static_quantity, order_threshold and order_quantity
        ''' are all stored as text, and none are parsed or summed here.
        ''' </summary>
        Public Property quantity As String
            Get
                Return Me._quantity
            End Get
            Set(value As String)
                Me._quantity = value
            End Set
        End Property

        Public Property layby_qty As String
            Get
                Return Me._layby_qty
            End Get
            Set(value As String)
                Me._layby_qty = value
            End Set
        End Property

        Public Property salesorder_qty As String
            Get
                Return Me._salesorder_qty
            End Get
            Set(value As String)
                Me._salesorder_qty = value
            End Set
        End Property

        Public Property date_created As DateTime
            Get
                Return Me._date_created
            End Get
            Set(value As DateTime)
                Me._date_created = value
            End Set
        End Property

        Public Property track_serial As String
            Get
                Return Me._track_serial
            End Get
            Set(value As String)
                Me._track_serial = value
            End Set
        End Property

        Public Property static_quantity As String
            Get
                Return Me._static_quantity
            End Get
            Set(value As String)
                Me._static_quantity = value
            End Set
        End Property

        Public Property bonus As String
            Get
                Return Me._bonus
            End Get
            Set(value As String)
                Me._bonus = value
            End Set
        End Property

        Public Property order_threshold As String
            Get
                Return Me._order_threshold
            End Get
            Set(value As String)
                Me._order_threshold = value
            End Set
        End Property

        Public Property order_quantity As String
            Get
                Return Me._order_quantity
            End Get
            Set(value As String)
                Me._order_quantity = value
            End Set
        End Property

        ''' <summary>
        ''' supplier_id is an integer that defaults to 0 when unset.
        ''' </summary>
        Public Property supplier_id As Integer
            Get
                Return Me._supplier_id
            End Get
            Set(value As Integer)
                Me._supplier_id = value
            End Set
        End Property

        Public Property date_modified As DateTime
            Get
                Return Me._date_modified
            End Get
            Set(value As DateTime)
                Me._date_modified = value
            End Set
        End Property

        Public Property freight As String
            Get
                Return Me._freight
            End Get
            Set(value As String)
                Me._freight = value
            End Set
        End Property

        Public Property tare_weight As String
            Get
                Return Me._tare_weight
            End Get
            Set(value As String)
                Me._tare_weight = value
            End Set
        End Property

        ''' <summary>
        ''' unitof_measure aliases the inherited selling unit of measure.
        ''' </summary>
        Public Property unitof_measure As String
            Get
                Return Me._SellUnitMeasure
            End Get
            Set(value As String)
                Me._SellUnitMeasure = value
            End Set
        End Property

        Public Property weighted As String
            Get
                Return Me._weighted
            End Get
            Set(value As String)
                Me._weighted = value
            End Set
        End Property

        Public Property external As String
            Get
                Return Me._external
            End Get
            Set(value As String)
                Me._external = value
            End Set
        End Property

        ''' <summary>
        ''' picture_file_name aliases the inherited _ItemPicture field.
        ''' </summary>
        Public Property picture_file_name As String
            Get
                Return Me._ItemPicture
            End Get
            Set(value As String)
                Me._ItemPicture = value
            End Set
        End Property

        ''' <summary>
        ''' The key argument "stock_id" matches the stock_id property.
        ''' </summary>
        Public Sub New()
            MyBase.New("Stock", "stock_id", "Stock")

        End Sub

        ''' <summary>
        ''' This overload takes a numeric ID and forwards it to the base Load as text, with Nothing
        ''' as the second argument. The default 0 becomes "0", 12 becomes "12" and 12.5 becomes
        ''' "12.5".
        ''' </summary>
        Public Overloads Sub Load(Optional ByVal RecordID As Double = 0, Optional ByVal UserID As String = "")
            MyBase.Load(CStr(RecordID), Nothing)
        End Sub

    End Class


    ''' <summary>
    ''' Maps a tax code row onto the inherited Tax fields. Every property except date_modified is an
    ''' alias for a base field, and tax_id converts the base's text ID to an integer.
    ''' </summary>
    Public Class TaxCodes
        Inherits Tables.MYOB.Tax

        Protected _date_modified As DateTime

        ''' <summary>
        ''' code is the property named by the key argument "code" in the constructor.
        ''' </summary>
        Public Property code As String
            Get
                Return Me._taxcode
            End Get
            Set(value As String)
                Me._taxcode = value
            End Set
        End Property

        Public Property export As String
            Get
                Return Me._taxcode
            End Get
            Set(value As String)
                Me._taxcode = value
            End Set
        End Property

        Public Property description As String
            Get
                Return Me._taxcodedescription
            End Get
            Set(value As String)
                Me._taxcodedescription = value
            End Set
        End Property

        ''' <summary>
        ''' percentage stays as text, so a rate such as "10" is never parsed into a number here.
        ''' </summary>
        Public Property percentage As String
            Get
                Return Me._taxpercentagerate
            End Get
            Set(value As String)
                Me._taxpercentagerate = value
            End Set
        End Property

        Public Property tax_type As String
            Get
                Return Me._taxcodetypeid
            End Get
            Set(value As String)
                Me._taxcodetypeid = value
            End Set
        End Property

        ''' <summary>
        ''' sales_ac is the inherited collected-tax account and goods_ac is the inherited paid-tax
        ''' account, both as text.
        ''' </summary>
        Public Property sales_ac As String
            Get
                Return Me._taxcollectedaccountid
            End Get
            Set(value As String)
                Me._taxcollectedaccountid = value
            End Set
        End Property

        Public Property goods_ac As String
            Get
                Return Me._taxpaidaccountid
            End Get
            Set(value As String)
                Me._taxpaidaccountid = value
            End Set
        End Property

        Public Property tax_id As Integer
            Get
                ' CInt converts the stored text, so "5" reads as 5, while a blank or non-numeric
                ' ID throws InvalidCastException. The setter stores CStr(value), so an integer set
                ' here reads back unchanged.
                Return CInt(Me._taxcodeid)
            End Get
            Set(value As Integer)
                Me._taxcodeid = CStr(value)
            End Set
        End Property

        Public Property date_modified As DateTime
            Get
                Return Me._date_modified
            End Get
            Set(value As DateTime)
                Me._date_modified = value
            End Set
        End Property

        Public Sub New()
            MyBase.New("TaxCodes", "code", "TaxCodes")

        End Sub

        ''' <summary>
        ''' Looks a record up by its code string, passing Nothing as the base Load's second
        ''' argument.
        ''' </summary>
        Public Overloads Sub Load(ByVal Code As String)
            MyBase.Load(Code, Nothing)
        End Sub

    End Class

End Namespace
