Namespace Tables.GenericEntites

    ''' <summary>
    ''' One service line of a purchase: account, description, amounts with and without tax, tax
    ''' amount, tax code and job. The amounts are nullable, so an amount never supplied stays
    ''' distinct from zero.
    ''' </summary>
    Public Class GEPurchaseService
        Inherits GEBase

        ''' <summary>
        ''' Nothing until assigned, so a line that was never numbered stays distinct from a line
        ''' numbered 0. Nothing in this class assigns or checks line numbers, so two lines may carry
        ''' the same value.
        ''' </summary>
        Protected _line_id As Integer?
        ''' <summary>
        ''' The account is kept both as an id and as a number. Nothing here looks one up from the
        ''' other or keeps them in step, so a caller that changes one must also change the other if
        ''' both are read later.
        ''' </summary>
        Protected _account_id As String
        Protected _account_number As String
        ''' <summary>
        ''' Free text with no length or content check. Nothing and an empty string are stored as
        ''' given.
        ''' </summary>
        Protected _service_description As String
        ''' <summary>
        ''' The two amounts and tax_amount are stored independently and never derived from one
        ''' another. Exclusive 100, inclusive 110 and tax 10 agree only because the caller set all
        ''' three. Setting inclusive alone leaves the other two Nothing.
        ''' </summary>
        Protected _tax_exclusive_amount As Double?
        Protected _tax_inclusive_amount As Double?
        ''' <summary>
        ''' The tax code is held as text plus a separate id, not as a GETax object as on GEExpense.
        ''' Both values pass through unchanged and are never checked against each other.
        ''' </summary>
        Protected _tax_code As String
        Protected _tax_code_id As String
        Protected _tax_amount As Double?
        ''' <summary>
        ''' The job is held as an id and a name. As with the account and tax pairs, the class never
        ''' keeps the two in step.
        ''' </summary>
        Protected _job_id As String
        Protected _job As String
        ''' <summary>
        ''' Free-text note carried with the line. It is not used by any other member here.
        ''' </summary>
        Protected _memo As String

        ''' <summary>
        ''' No initialisation, so every field, including the nullable amounts, starts as Nothing.
        ''' </summary>
        Public Sub New()

        End Sub

        ''' <summary>
        ''' Plain pass-through with no range check, so zero or negative line numbers are kept as
        ''' given.
        ''' </summary>
        Public Property line_id As Integer?
            Get
                Return _line_id
            End Get
            Set(value As Integer?)
                _line_id = value
            End Set
        End Property

        ''' <summary>
        ''' Returns and stores the text exactly as given, with no trimming or validation.
        ''' </summary>
        Public Property account_id As String
            Get
                Return _account_id
            End Get
            Set(value As String)
                _account_id = value
            End Set
        End Property

        ''' <summary>
        ''' Independent of account_id. Setting this does not clear or update the id.
        ''' </summary>
        Public Property account_number As String
            Get
                Return _account_number
            End Get
            Set(value As String)
                _account_number = value
            End Set
        End Property

        Public Property service_description As String
            Get
                Return _service_description
            End Get
            Set(value As String)
                _service_description = value
            End Set
        End Property

        ''' <summary>
        ''' Pass-through with no check that this amount is at most tax_inclusive_amount, so
        ''' inconsistent pairs are stored unchanged.
        ''' </summary>
        Public Property tax_exclusive_amount As Double?
            Get
                Return _tax_exclusive_amount
            End Get
            Set(value As Double?)
                _tax_exclusive_amount = value
            End Set
        End Property

        ''' <summary>
        ''' Assigning Nothing clears the value back to unknown, which is not the same as an amount
        ''' of 0.
        ''' </summary>
        Public Property tax_inclusive_amount As Double?
            Get
                Return _tax_inclusive_amount
            End Get
            Set(value As Double?)
                _tax_inclusive_amount = value
            End Set
        End Property

        Public Property tax_code As String
            Get
                Return _tax_code
            End Get
            Set(value As String)
                _tax_code = value
            End Set
        End Property

        ''' <summary>
        ''' Companion to tax_code. Neither setter touches the other field.
        ''' </summary>
        Public Property tax_code_id As String
            Get
                Return _tax_code_id
            End Get
            Set(value As String)
                _tax_code_id = value
            End Set
        End Property

        ''' <summary>
        ''' Exposed here as the same Double? it stores, unlike GEExpense.tax_amount, which turns its
        ''' value into text. Code moving amounts between the two classes must convert.
        ''' </summary>
        Public Property tax_amount As Double?
            Get
                Return _tax_amount
            End Get
            Set(value As Double?)
                _tax_amount = value
            End Set
        End Property

        ''' <summary>
        ''' Companion to job. Neither setter touches the other field.
        ''' </summary>
        Public Property job_id As String
            Get
                Return _job_id
            End Get
            Set(value As String)
                _job_id = value
            End Set
        End Property

        Public Property job As String
            Get
                Return _job
            End Get
            Set(value As String)
                _job = value
            End Set
        End Property

        ''' <summary>
        ''' Stored as given. Nothing is appended to or combined with service_description.
        ''' </summary>
        Public Property memo As String
            Get
                Return _memo
            End Get
            Set(value As String)
                _memo = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Supplier record carried during synchronisation. It matches GECustomerEntity field for field,
    ''' except that it has supplier_email and supplier_terms. It has no credit hold, current
    ''' balance, changecontrol or derived entity_name.
    ''' </summary>
    Public Class GESupplierEntity
        Inherits GEBase

        ''' <summary>
        ''' Identifiers are text here, unlike GEContactEntity and GEAddress, whose ids are plain
        ''' integers.
        ''' </summary>
        Protected _internal_id As String
        ''' <summary>
        ''' Text like internal_id. The class does not require either id to be set, or tie one to the
        ''' other.
        ''' </summary>
        Protected _external_id As String
        ''' <summary>
        ''' Names are stored separately, and this class has no derived display name. Code that needs
        ''' one must combine company_name, first_name and last_name itself.
        ''' </summary>
        Protected _last_name As String
        Protected _first_name As String
        Protected _company_name As String
        ''' <summary>
        ''' Kept as text, so leading zeros such as "007" survive unchanged.
        ''' </summary>
        Protected _entity_number As String
        ''' <summary>
        ''' The currency is kept as a code and a separate id, and the class never reconciles the
        ''' two.
        ''' </summary>
        Protected _currency_code As String
        Protected _currency_code_id As String
        ''' <summary>
        ''' A single address object, Nothing until assigned. The getter returns that same object, so
        ''' editing it through the property changes this supplier.
        ''' </summary>
        Protected _billing_address As GEAddress
        ''' <summary>
        ''' The constructor creates neither list, so shipping_addresses and contacts stay Nothing
        ''' until assigned. Callers must check before iterating.
        ''' </summary>
        Protected _shipping_addresses As List(Of GEAddress)
        ''' <summary>
        ''' Three phone slots and a fax number, stored as text with no format check.
        ''' </summary>
        Protected _phone1 As String
        Protected _phone2 As String
        Protected _phone3 As String
        Protected _fax As String
        ''' <summary>
        ''' Two independent email fields. This slot corresponds to customer_email on
        ''' GECustomerEntity, which code copying between the two classes must map by hand.
        ''' </summary>
        Protected _supplier_email As String
        Protected _billing_email As String
        Protected _website As String
        ''' <summary>
        ''' Elements are GEContactEntity objects, whose ids are plain Integers. Comparing a contact
        ''' id with this entity's text ids therefore needs a conversion in the caller.
        ''' </summary>
        Protected _contacts As List(Of GEContactEntity)
        Protected _notes As String
        ''' <summary>
        ''' A single text value. The class does not split or parse it.
        ''' </summary>
        Protected _identifiers As String
        ''' <summary>
        ''' The three custom lists are nullable integers, while the three custom fields further down
        ''' are text, so the two groups cannot be copied into each other without a conversion.
        ''' </summary>
        Protected _custom_list_1 As Integer?
        Protected _custom_list_2 As Integer?
        Protected _custom_list_3 As Integer?
        Protected _custom_field_1 As String
        Protected _custom_field_2 As String
        Protected _custom_field_3 As String
        ''' <summary>
        ''' The shopper group is held as an id and a name, both text, never checked against each
        ''' other.
        ''' </summary>
        Protected _shopper_group_id As String
        Protected _shopper_group_name As String
        ''' <summary>
        ''' Reference to a GETerms object, Nothing until assigned. The getter returns the held
        ''' object itself.
        ''' </summary>
        Protected _supplier_terms As GETerms
        ''' <summary>
        ''' Stored as text. No level is looked up or applied here.
        ''' </summary>
        Protected _price_level As String
        ''' <summary>
        ''' The main tax code, its id and the tax number are three independent text values.
        ''' </summary>
        Protected _tax_code As String
        Protected _tax_code_id As String
        Protected _tax_number As String

        ''' <summary>
        ''' A separate trio for shipping tax. Nothing copies the main tax code into it, so it stays
        ''' Nothing unless set explicitly.
        ''' </summary>
        Protected _shipping_tax_code As String
        Protected _shipping_tax_code_id As String
        Protected _shipping_tax_number As String

        ''' <summary>
        ''' Payment method name and id, kept apart and not reconciled.
        ''' </summary>
        Protected _payment_method As String
        Protected _payment_method_id As String
        ''' <summary>
        ''' The sales person id is text here but a plain Integer on GEContactEntity.
        ''' </summary>
        Protected _sales_person_name As String
        Protected _sales_person_id As String
        ''' <summary>
        ''' Shipping method name and id, stored independently.
        ''' </summary>
        Protected _shipping_method_name As String
        Protected _shipping_method_id As String
        ''' <summary>
        ''' Nullable, so an unknown credit limit stays distinct from a limit of zero.
        ''' </summary>
        Protected _credit_limit As Double?
        ''' <summary>
        ''' Nullable, so three states are possible: True, False and unknown. A caller reading Value
        ''' must check HasValue first.
        ''' </summary>
        Protected _active As Boolean?
        ''' <summary>
        ''' Plain text, passed through with no fixed set of allowed values enforced.
        ''' </summary>
        Protected _printing_status As String
        ''' <summary>
        ''' Nullable flag. Nothing here ties it to whether company_name or the personal names are
        ''' set.
        ''' </summary>
        Protected _is_individual As Boolean?
        ''' <summary>
        ''' Stored and returned as given. The class never compares or increments it.
        ''' </summary>
        Protected _version As String

        ''' <summary>
        ''' Nullable, so an unknown date stays Nothing instead of the Date default of 1 January
        ''' 0001.
        ''' </summary>
        Protected _createdDateField As Date?
        Protected _modifiedDateField As Date?

        ''' <summary>
        ''' No initialisation: every reference, string and nullable field starts as Nothing.
        ''' </summary>
        Public Sub New()

        End Sub

        ''' <summary>
        ''' Pass-through on the text field, with no conversion, unlike GEExpense.internal_id.
        ''' </summary>
        Public Property internal_id As String
            Get
                Return _internal_id
            End Get
            Set(value As String)
                _internal_id = value
            End Set
        End Property

        ''' <summary>
        ''' Stored as given. Nothing and an empty string are distinct values here.
        ''' </summary>
        Public Property external_id As String
            Get
                Return _external_id
            End Get
            Set(value As String)
                _external_id = value
            End Set
        End Property

        Public Property last_name As String
            Get
                Return _last_name
            End Get
            Set(value As String)
                _last_name = value
            End Set
        End Property

        Public Property first_name As String
            Get
                Return _first_name
            End Get
            Set(value As String)
                _first_name = value
            End Set
        End Property

        Public Property company_name As String
            Get
                Return _company_name
            End Get
            Set(value As String)
                _company_name = value
            End Set
        End Property


        Public Property entity_number As String
            Get
                Return _entity_number
            End Get
            Set(value As String)
                _entity_number = value
            End Set
        End Property


        Public Property currency_code As String
            Get
                Return _currency_code
            End Get
            Set(value As String)
                _currency_code = value
            End Set
        End Property

        Public Property currency_code_id As String
            Get
                Return _currency_code_id
            End Get
            Set(value As String)
                _currency_code_id = value
            End Set
        End Property


        ''' <summary>
        ''' Returns the held GEAddress object itself, so edits through the getter change this
        ''' supplier.
        ''' </summary>
        Public Property billing_address As GEAddress
            Get
                Return _billing_address
            End Get
            Set(value As GEAddress)
                _billing_address = value
            End Set
        End Property

        ''' <summary>
        ''' The getter hands back the held list itself, so adding to or removing from it changes
        ''' this entity.
        ''' </summary>
        Public Property shipping_addresses As List(Of GEAddress)
            Get
                Return _shipping_addresses
            End Get
            Set(value As List(Of GEAddress))
                _shipping_addresses = value
            End Set
        End Property


        Public Property phone1 As String
            Get
                Return _phone1
            End Get
            Set(value As String)
                _phone1 = value
            End Set
        End Property

        Public Property phone2 As String
            Get
                Return _phone2
            End Get
            Set(value As String)
                _phone2 = value
            End Set
        End Property

        Public Property phone3 As String
            Get
                Return _phone3
            End Get
            Set(value As String)
                _phone3 = value
            End Set
        End Property

        Public Property fax As String
            Get
                Return _fax
            End Get
            Set(value As String)
                _fax = value
            End Set
        End Property


        Public Property supplier_email As String
            Get
                Return _supplier_email
            End Get
            Set(value As String)
                _supplier_email = value
            End Set
        End Property

        Public Property billing_email As String
            Get
                Return _billing_email
            End Get
            Set(value As String)
                _billing_email = value
            End Set
        End Property


        Public Property website As String
            Get
                Return _website
            End Get
            Set(value As String)
                _website = value
            End Set
        End Property


        ''' <summary>
        ''' Returns the held list, or Nothing if none was assigned. Adding a contact through the
        ''' getter changes this supplier.
        ''' </summary>
        Public Property contacts As List(Of GEContactEntity)
            Get
                Return _contacts
            End Get
            Set(value As List(Of GEContactEntity))
                _contacts = value
            End Set
        End Property


        Public Property notes As String
            Get
                Return _notes
            End Get
            Set(value As String)
                _notes = value
            End Set
        End Property

        Public Property identifiers As String
            Get
                Return _identifiers
            End Get
            Set(value As String)
                _identifiers = value
            End Set
        End Property

        ''' <summary>
        ''' Nullable pass-through. Assigning Nothing marks the value as unknown, not 0.
        ''' </summary>
        Public Property custom_list_1 As Integer?
            Get
                Return _custom_list_1
            End Get
            Set(value As Integer?)
                _custom_list_1 = value
            End Set
        End Property
        Public Property custom_list_2 As Integer?
            Get
                Return _custom_list_2
            End Get
            Set(value As Integer?)
                _custom_list_2 = value
            End Set
        End Property
        Public Property custom_list_3 As Integer?
            Get
                Return _custom_list_3
            End Get
            Set(value As Integer?)
                _custom_list_3 = value
            End Set
        End Property

        Public Property custom_field_1 As String
            Get
                Return _custom_field_1
            End Get
            Set(value As String)
                _custom_field_1 = value
            End Set
        End Property
        Public Property custom_field_2 As String
            Get
                Return _custom_field_2
            End Get
            Set(value As String)
                _custom_field_2 = value
            End Set
        End Property
        Public Property custom_field_3 As String
            Get
                Return _custom_field_3
            End Get
            Set(value As String)
                _custom_field_3 = value
            End Set
        End Property


        Public Property shopper_group_id As String
            Get
                Return _shopper_group_id
            End Get
            Set(value As String)
                _shopper_group_id = value
            End Set
        End Property
        Public Property shopper_group_name As String
            Get
                Return _shopper_group_name
            End Get
            Set(value As String)
                _shopper_group_name = value
            End Set
        End Property

        ''' <summary>
        ''' Returns the held GETerms object, or Nothing. Replacing it drops the previous reference.
        ''' </summary>
        Public Property supplier_terms As GETerms
            Get
                Return _supplier_terms
            End Get
            Set(value As GETerms)
                _supplier_terms = value
            End Set
        End Property


        Public Property price_level As String
            Get
                Return _price_level
            End Get
            Set(value As String)
                _price_level = value
            End Set
        End Property

        Public Property tax_code As String
            Get
                Return _tax_code
            End Get
            Set(value As String)
                _tax_code = value
            End Set
        End Property
        Public Property tax_code_id As String
            Get
                Return _tax_code_id
            End Get
            Set(value As String)
                _tax_code_id = value
            End Set
        End Property
        Public Property tax_number As String
            Get
                Return _tax_number
            End Get
            Set(value As String)
                _tax_number = value
            End Set
        End Property

        Public Property shipping_tax_code As String
            Get
                Return _shipping_tax_code
            End Get
            Set(value As String)
                _shipping_tax_code = value
            End Set
        End Property

        Public Property shipping_tax_code_id As String
            Get
                Return _shipping_tax_code_id
            End Get
            Set(value As String)
                _shipping_tax_code_id = value
            End Set
        End Property
        Public Property shipping_tax_number As String
            Get
                Return _shipping_tax_number
            End Get
            Set(value As String)
                _shipping_tax_number = value
            End Set
        End Property

        Public Property payment_method As String
            Get
                Return _payment_method
            End Get
            Set(value As String)
                _payment_method = value
            End Set
        End Property
        Public Property payment_method_id As String
            Get
                Return _payment_method_id
            End Get
            Set(value As String)
                _payment_method_id = value
            End Set
        End Property

        Public Property sales_person_name As String
            Get
                Return _sales_person_name
            End Get
            Set(value As String)
                _sales_person_name = value
            End Set
        End Property
        Public Property sales_person_id As String
            Get
                Return _sales_person_id
            End Get
            Set(value As String)
                _sales_person_id = value
            End Set
        End Property

        Public Property shipping_method_name As String
            Get
                Return _shipping_method_name
            End Get
            Set(value As String)
                _shipping_method_name = value
            End Set
        End Property

        Public Property shipping_method_id As String
            Get
                Return _shipping_method_id
            End Get
            Set(value As String)
                _shipping_method_id = value
            End Set
        End Property


        ''' <summary>
        ''' Pass-through with no range check, so a negative limit is stored as given.
        ''' </summary>
        Public Property credit_limit As Double?
            Get
                Return _credit_limit
            End Get
            Set(value As Double?)
                _credit_limit = value
            End Set
        End Property

        ''' <summary>
        ''' Tri-state pass-through. Treating Nothing as False, or the reverse, is left to the
        ''' caller.
        ''' </summary>
        Public Property active As Boolean?
            Get
                Return _active
            End Get
            Set(value As Boolean?)
                _active = value
            End Set
        End Property

        Public Property printing_status As String
            Get
                Return _printing_status
            End Get
            Set(value As String)
                _printing_status = value
            End Set
        End Property

        Public Property is_individual As Boolean?
            Get
                Return _is_individual
            End Get
            Set(value As Boolean?)
                _is_individual = value
            End Set
        End Property

        Public Property version As String
            Get
                Return _version
            End Get
            Set(value As String)
                _version = value
            End Set
        End Property

        ''' <summary>
        ''' Nullable pass-through. This class never sets the date itself, so it stays Nothing unless
        ''' a caller assigns it.
        ''' </summary>
        Public Property createdDateField As Date?
            Get
                Return _createdDateField
            End Get
            Set(value As Date?)
                _createdDateField = value
            End Set
        End Property

        ''' <summary>
        ''' Nullable pass-through. It is not updated automatically when other properties change.
        ''' </summary>
        Public Property modifiedDateField As Date?
            Get
                Return _modifiedDateField
            End Get
            Set(value As Date?)
                _modifiedDateField = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Expense line: account, item, quantity, amounts and totals with and without tax, customer,
    ''' department, location and tax details. internal_id, grossAmt and tax_amount expose a
    ''' different type from the one they store.
    ''' </summary>
    Public Class GEExpense
        Inherits GEBase

        ''' <summary>
        ''' Holds text although the matching property works in Integer?. The internal_id setter
        ''' stores CStr of an integer, so a value written through the property holds only an
        ''' optional minus sign and digits.
        ''' </summary>
        Protected _internal_id As String
        ''' <summary>
        ''' Unlike internal_id, this id is stored and returned as text with no conversion.
        ''' </summary>
        Protected _external_id As String
        ''' <summary>
        ''' Unlike internal_id, this account id is held and exposed as the same nullable integer, so
        ''' Nothing passes through unchanged.
        ''' </summary>
        Protected _account_internal_id As Integer?
        ''' <summary>
        ''' Reference to a GEItem, Nothing until assigned. The getter returns the held object
        ''' itself.
        ''' </summary>
        Protected _item As GEItem

        ''' <summary>
        ''' Amounts and quantity are stored independently. No code here multiplies them, so quantity
        ''' 2 with ex_tax_amount 50 does not set ex_tax_total to 100 by itself.
        ''' </summary>
        Protected _ex_tax_amount As Double?
        Protected _inc_tax_amount As Double?
        Protected _quantity As Double?

        ''' <summary>
        ''' Totals are set by the caller. They are never derived from the amounts and quantity
        ''' above.
        ''' </summary>
        Protected _ex_tax_total As Double?
        Protected _inc_tax_total As Double?

        ''' <summary>
        ''' Reference to a full customer record. The getter returns that same object, so edits
        ''' through it change the customer seen by other holders of the reference.
        ''' </summary>
        Protected _customer_entity As GECustomerEntity
        ''' <summary>
        ''' Department and location ids are nullable integers, so an unset id stays Nothing rather
        ''' than 0.
        ''' </summary>
        Protected _department_internal_id As Integer?

        ''' <summary>
        ''' Written only by the grossAmt setter, which always supplies a Double. Once assigned
        ''' through the property it can no longer return to Nothing.
        ''' </summary>
        Protected _grossAmt As Double?
        ''' <summary>
        ''' Tri-state flag. Nothing means unknown, and callers must check HasValue before reading
        ''' Value.
        ''' </summary>
        Protected _is_billable As Boolean?
        Protected _location_internal_id As Integer?
        Protected _memo As String
        ''' <summary>
        ''' Holds a number although the property works in text. Because CDbl either yields a value
        ''' or throws, a successful assignment through the property always leaves a value here.
        ''' </summary>
        Protected _tax_amount As Double?
        ''' <summary>
        ''' The tax code is a whole GETax object here, whereas GEPurchaseService and the entity
        ''' classes keep their tax_code as text.
        ''' </summary>
        Protected _tax_code As GETax
        ''' <summary>
        ''' Stored independently. Nothing compares it with tax_code.tax_percentage_rate or keeps the
        ''' two in step.
        ''' </summary>
        Protected _tax_rate As Double?

        ''' <summary>
        ''' No initialisation, so the nullable fields start as Nothing, including the two whose
        ''' properties throw when read unset.
        ''' </summary>
        Public Sub New()

        End Sub

        ''' <summary>
        ''' The id is stored as text but exposed as a nullable integer. The getter parses with CInt,
        ''' so a stored value that is not a number throws InvalidCastException.
        ''' </summary>
        Public Property internal_id As Integer?
            Get

                ' An unset field gives an empty Integer? rather than an exception. "42" becomes
                ' 42, and a value outside the Integer range would throw OverflowException from
                ' CInt.
                Return If(_internal_id Is Nothing, New Integer?(), CInt(_internal_id))
            End Get
            Set(value As Integer?)
                ' Reading Value on an empty Nullable throws InvalidOperationException, so Nothing
                ' cannot be assigned here. A value of 42 is stored as "42".
                _internal_id = CStr(value.Value)
            End Set
        End Property

        ''' <summary>
        ''' Text pass-through, independent of internal_id.
        ''' </summary>
        Public Property external_id As String
            Get
                Return _external_id
            End Get
            Set(value As String)
                _external_id = value
            End Set
        End Property


        ''' <summary>
        ''' Nullable pass-through. Assigning Nothing clears the account id.
        ''' </summary>
        Public Property account_internal_id As Integer?
            Get
                Return _account_internal_id
            End Get
            Set(value As Integer?)
                _account_internal_id = value
            End Set
        End Property


        ''' <summary>
        ''' Returns the held GEItem, or Nothing if none was assigned.
        ''' </summary>
        Public Property item As GEItem
            Get
                Return _item
            End Get
            Set(value As GEItem)
                _item = value
            End Set
        End Property

        ''' <summary>
        ''' No check that this is at most inc_tax_amount. Values are kept as given.
        ''' </summary>
        Public Property ex_tax_amount As Double?
            Get
                Return _ex_tax_amount
            End Get
            Set(value As Double?)
                _ex_tax_amount = value
            End Set
        End Property
        Public Property inc_tax_amount As Double?
            Get
                Return _inc_tax_amount
            End Get
            Set(value As Double?)
                _inc_tax_amount = value
            End Set
        End Property
        ''' <summary>
        ''' Pass-through with no range check, so a zero or negative quantity is stored.
        ''' </summary>
        Public Property quantity As Double?
            Get
                Return _quantity
            End Get
            Set(value As Double?)
                _quantity = value
            End Set
        End Property

        ''' <summary>
        ''' Set only by callers. The class never recalculates it when the amounts or quantity
        ''' change.
        ''' </summary>
        Public Property ex_tax_total As Double?
            Get
                Return _ex_tax_total
            End Get
            Set(value As Double?)
                _ex_tax_total = value
            End Set
        End Property
        Public Property inc_tax_total As Double?
            Get
                Return _inc_tax_total
            End Get
            Set(value As Double?)
                _inc_tax_total = value
            End Set
        End Property


        ''' <summary>
        ''' Returns the held customer object itself, or Nothing.
        ''' </summary>
        Public Property customer_entity As GECustomerEntity
            Get
                Return _customer_entity
            End Get
            Set(value As GECustomerEntity)
                _customer_entity = value
            End Set
        End Property

        ''' <summary>
        ''' Nullable pass-through with no range check.
        ''' </summary>
        Public Property department_internal_id As Integer?
            Get
                Return _department_internal_id
            End Get
            Set(value As Integer?)
                _department_internal_id = value
            End Set
        End Property

        ''' <summary>
        ''' Exposed as a plain Double although the field is nullable. Reading before any assignment
        ''' throws InvalidOperationException.
        ''' </summary>
        Public Property grossAmt As Double
            Get
                ' Value on an empty Double? throws InvalidOperationException. Once any Double has
                ' been set it is returned as stored.
                Return _grossAmt.Value
            End Get
            Set(value As Double)
                ' The Double widens implicitly to Double?, so an assigned 0 is a real zero rather
                ' than Nothing.
                _grossAmt = value
            End Set
        End Property

        ''' <summary>
        ''' Nullable pass-through. Nothing stays distinct from False.
        ''' </summary>
        Public Property is_billable As Boolean?
            Get
                Return _is_billable
            End Get
            Set(value As Boolean?)
                _is_billable = value
            End Set
        End Property
        ''' <summary>
        ''' Nullable pass-through. An unset location reads as Nothing.
        ''' </summary>
        Public Property location_internal_id As Integer?
            Get
                Return _location_internal_id
            End Get
            Set(value As Integer?)
                _location_internal_id = value
            End Set
        End Property
        ''' <summary>
        ''' Free text, stored as given.
        ''' </summary>
        Public Property memo As String
            Get
                Return _memo
            End Get
            Set(value As String)
                _memo = value
            End Set
        End Property

        ''' <summary>
        ''' Exposed as text over a nullable Double. Reading before any assignment throws
        ''' InvalidOperationException.
        ''' </summary>
        Public Property tax_amount As String
            Get
                ' CStr formats with the current culture, so 12.5 reads as "12,5" where the decimal
                ' separator is a comma.
                Return CStr(_tax_amount.Value)
            End Get
            Set(value As String)
                ' CDbl parses with the current culture and throws InvalidCastException on text
                ' that is not a number. "12.5" therefore stores 12.5 only where the decimal
                ' separator is a dot.
                _tax_amount = CDbl(value)
            End Set
        End Property
        ''' <summary>
        ''' Returns the held GETax object itself, or Nothing. Editing it through the getter changes
        ''' the tax seen by this expense.
        ''' </summary>
        Public Property tax_code As GETax
            Get
                Return _tax_code
            End Get
            Set(value As GETax)
                _tax_code = value
            End Set
        End Property

        ''' <summary>
        ''' Nullable pass-through with no range check, so any value, including negatives, is stored.
        ''' </summary>
        Public Property tax_rate As Double?
            Get
                Return _tax_rate
            End Get
            Set(value As Double?)
                _tax_rate = value
            End Set
        End Property


    End Class


    ''' <summary>
    ''' Tax code record. Its dates are createdDateField and lastModifiedDateField, while the entity
    ''' classes use modifiedDateField, so mapping code must use the names as they stand here.
    ''' </summary>
    Public Class GETax
        Inherits GEBase

        ''' <summary>
        ''' Ids here carry a Field suffix. Code that copies internal_id or external_id from the
        ''' other classes must map them to these names by hand.
        ''' </summary>
        Protected _internalIdField As String

        ''' <summary>
        ''' Text pass-through, independent of the internal id.
        ''' </summary>
        Protected _externalIdField As String

        ''' <summary>
        ''' The short code is kept separate from the name and the description, and none of the three
        ''' is derived from another.
        ''' </summary>
        Protected _tax_code As String

        ''' <summary>
        ''' Name and description are independent text values.
        ''' </summary>
        Protected _tax_name As String
        Protected _tax_description As String
        ''' <summary>
        ''' Nullable, so a tax code with no rate supplied stays distinct from a zero rate.
        ''' </summary>
        Protected _tax_percentage_rate As Double?
        ''' <summary>
        ''' Held as text, not a number. Any numeric comparison with an amount needs the caller to
        ''' parse it first.
        ''' </summary>
        Protected _tax_threshold As String
        ''' <summary>
        ''' Written only by the tax_code_type setter, whose CInt either yields a value or throws.
        ''' After a successful assignment it therefore never holds Nothing again through the
        ''' property.
        ''' </summary>
        Protected _tax_code_type As Integer?
        ''' <summary>
        ''' Nullable dates, so an unknown creation or change time stays Nothing instead of the Date
        ''' default.
        ''' </summary>
        Protected _createdDateField As Date?
        Protected _lastModifiedDateField As Date?
        ''' <summary>
        ''' Stored and returned as given. The class never compares it.
        ''' </summary>
        Protected _version As String

        ''' <summary>
        ''' No initialisation, so tax_code_type throws if read before it is set.
        ''' </summary>
        Public Sub New()

        End Sub

        ''' <summary>
        ''' Text pass-through. Nothing and an empty string are distinct.
        ''' </summary>
        Public Property internalIdField As String
            Get
                Return _internalIdField
            End Get
            Set(value As String)
                _internalIdField = value
            End Set
        End Property

        Public Property externalIdField As String
            Get
                Return _externalIdField
            End Get
            Set(value As String)
                _externalIdField = value
            End Set
        End Property


        ''' <summary>
        ''' Pass-through. The class does not check the code for uniqueness or format.
        ''' </summary>
        Public Property tax_code As String
            Get
                Return _tax_code
            End Get
            Set(value As String)
                _tax_code = value
            End Set
        End Property

        Public Property tax_name As String
            Get
                Return _tax_name
            End Get
            Set(value As String)
                _tax_name = value
            End Set
        End Property

        Public Property tax_description As String
            Get
                Return _tax_description
            End Get
            Set(value As String)
                _tax_description = value
            End Set
        End Property

        ''' <summary>
        ''' Pass-through with no range check, so negative values or values above 100 are kept as
        ''' given.
        ''' </summary>
        Public Property tax_percentage_rate As Double?
            Get
                Return _tax_percentage_rate
            End Get
            Set(value As Double?)
                _tax_percentage_rate = value
            End Set
        End Property


        ''' <summary>
        ''' Text pass-through. "0" and an empty string are different stored values.
        ''' </summary>
        Public Property tax_threshold As String
            Get
                Return _tax_threshold
            End Get
            Set(value As String)
                _tax_threshold = value
            End Set
        End Property

        ''' <summary>
        ''' Stored as a nullable integer but exposed as text. Reading before any assignment throws
        ''' InvalidOperationException.
        ''' </summary>
        Public Property tax_code_type As String
            Get
                ' Value throws when nothing is set. Otherwise the integer is formatted back, so
                ' assigning "03" reads back as "3".
                Return CStr(_tax_code_type.Value)
            End Get
            Set(value As String)
                ' CInt parses the text, so "3" is stored as 3. Text that is not a number throws
                ' InvalidCastException, and a fractional value is rounded to a whole number rather
                ' than rejected.
                _tax_code_type = CInt(value)
            End Set
        End Property


        ''' <summary>
        ''' Nullable pass-through. Never set automatically.
        ''' </summary>
        Public Property createdDateField As Date?
            Get
                Return _createdDateField
            End Get
            Set(value As Date?)
                _createdDateField = value
            End Set
        End Property

        ''' <summary>
        ''' Nullable pass-through, not updated when other properties change.
        ''' </summary>
        Public Property lastModifiedDateField As Date?
            Get
                Return _lastModifiedDateField
            End Get
            Set(value As Date?)
                _lastModifiedDateField = value
            End Set
        End Property

        ''' <summary>
        ''' Text pass-through, never compared or changed by this class.
        ''' </summary>
        Public Property version As String
            Get
                Return _version
            End Get
            Set(value As String)
                _version = value
            End Set
        End Property
    End Class
    ''' <summary>
    ''' Address attached to a customer, supplier or contact through entity_id and entity_name.
    ''' internal_id and atl are plain Integers, so they read 0 until set, and 0 cannot be told apart
    ''' from not supplied.
    ''' </summary>
    Public Class GEAddress
        Inherits GEBase

        Protected _internal_id As Integer
        ''' <summary>
        ''' The external id stays text while internal_id is an integer, so the two cannot share one
        ''' lookup without a conversion.
        ''' </summary>
        Protected _external_id As String
        ''' <summary>
        ''' Attention name, stored as given. GetAddress does not include it in its text.
        ''' </summary>
        Protected _attn_name As String
        Protected _address_line_1 As String
        Protected _address_line_2 As String
        Protected _address_line_3 As String
        Protected _address_line_4 As String
        ''' <summary>
        ''' Not used by GetAddress, so a building name never reaches the joined address text.
        ''' </summary>
        Protected _building_name As String
        ''' <summary>
        ''' Plain Integer with no range check. Its default of 0 is returned until it is assigned.
        ''' </summary>
        Protected _atl As Integer
        ''' <summary>
        ''' Stored only. GetAddress does not include it.
        ''' </summary>
        Protected _delivery_instructions As String
        ''' <summary>
        ''' When set, the city is the part the post code gets appended to in GetAddress.
        ''' </summary>
        Protected _city_name As String
        ''' <summary>
        ''' The state is held as a name, a code and an id. The class keeps none of the three in
        ''' step, and GetAddress uses none of them.
        ''' </summary>
        Protected _state_name As String
        Protected _state_code As String
        ''' <summary>
        ''' Text backing for the integer state_id property. Before any assignment it is Nothing,
        ''' which CInt reads as 0, so an unset state_id reads 0.
        ''' </summary>
        Protected _state_id As String
        ''' <summary>
        ''' Text, so leading zeros such as "0800" are kept. GetAddress appends it to the preceding
        ''' part with a single space.
        ''' </summary>
        Protected _post_code As String
        ''' <summary>
        ''' Only the country name appears in GetAddress. The code and the id are stored for other
        ''' uses.
        ''' </summary>
        Protected _country_name As String
        Protected _country_code As String
        ''' <summary>
        ''' Text backing for the integer country_id property. As with state_id, an unset field reads
        ''' as 0 through CInt.
        ''' </summary>
        Protected _country_id As String
        ''' <summary>
        ''' Text references to the owning record. No code here checks that they point at an existing
        ''' customer, supplier or contact.
        ''' </summary>
        Protected _entity_id As String
        Protected _entity_name As String

        ''' <summary>
        ''' No initialisation. String fields start as Nothing, and the two Integer fields start as
        ''' 0.
        ''' </summary>
        Public Sub New()

        End Sub

        ''' <summary>
        ''' Plain pass-through. 0 is both the default and a value a caller may assign.
        ''' </summary>
        Public Property internal_id As Integer
            Get
                Return _internal_id
            End Get
            Set(value As Integer)
                _internal_id = value
            End Set
        End Property

        ''' <summary>
        ''' Text pass-through. Nothing links it to the owner's actual id type.
        ''' </summary>
        Public Property entity_id As String
            Get
                Return _entity_id
            End Get
            Set(value As String)
                _entity_id = value
            End Set
        End Property

        ''' <summary>
        ''' A plain stored string here, whereas GECustomerEntity.entity_name is computed on each
        ''' read and typed Object.
        ''' </summary>
        Public Property entity_name As String
            Get
                Return _entity_name
            End Get
            Set(value As String)
                _entity_name = value
            End Set
        End Property

        Public Property external_id As String
            Get
                Return _external_id
            End Get
            Set(value As String)
                _external_id = value
            End Set
        End Property

        Public Property attn_name As String
            Get
                Return _attn_name
            End Get
            Set(value As String)
                _attn_name = value
            End Set
        End Property

        ''' <summary>
        ''' Pass-through. An empty string is kept and later gives an empty line in GetAddress.
        ''' </summary>
        Public Property address_line_1 As String
            Get
                Return _address_line_1
            End Get
            Set(value As String)
                _address_line_1 = value
            End Set
        End Property

        Public Property address_line_2 As String
            Get
                Return _address_line_2
            End Get
            Set(value As String)
                _address_line_2 = value
            End Set
        End Property

        Public Property address_line_3 As String
            Get
                Return _address_line_3
            End Get
            Set(value As String)
                _address_line_3 = value
            End Set
        End Property

        Public Property address_line_4 As String
            Get
                Return _address_line_4
            End Get
            Set(value As String)
                _address_line_4 = value
            End Set
        End Property

        Public Property building_name As String
            Get
                Return _building_name
            End Get
            Set(value As String)
                _building_name = value
            End Set
        End Property


        ''' <summary>
        ''' Plain Integer pass-through, with no range check.
        ''' </summary>
        Public Property atl As Integer
            Get
                Return _atl
            End Get
            Set(value As Integer)
                _atl = value
            End Set
        End Property

        Public Property delivery_instructions As String
            Get
                Return _delivery_instructions
            End Get
            Set(value As String)
                _delivery_instructions = value
            End Set
        End Property

        Public Property city_name As String
            Get
                Return _city_name
            End Get
            Set(value As String)
                _city_name = value
            End Set
        End Property


        Public Property state_name As String
            Get
                Return _state_name
            End Get
            Set(value As String)
                _state_name = value
            End Set
        End Property

        Public Property state_code As String
            Get
                Return _state_code
            End Get
            Set(value As String)
                _state_code = value
            End Set
        End Property


        ''' <summary>
        ''' Held as text but exposed as an integer. 12 is stored as "12" and parsed back with CInt
        ''' on read. A non-numeric string placed in the field by a subclass throws
        ''' InvalidCastException when read.
        ''' </summary>
        Public Property state_id As Integer
            Get
                ' Converts on every read, so a subclass that writes text such as "NSW" into the
                ' field causes the throw on the next read.
                Return CInt(_state_id)
            End Get
            Set(value As Integer)
                ' Any Integer converts cleanly. -5 is stored as "-5" and reads back as -5.
                _state_id = CStr(value)
            End Set
        End Property

        Public Property post_code As String
            Get
                Return _post_code
            End Get
            Set(value As String)
                _post_code = value
            End Set
        End Property

        Public Property country_name As String
            Get
                Return _country_name
            End Get
            Set(value As String)
                _country_name = value
            End Set
        End Property

        Public Property country_code As String
            Get
                Return _country_code
            End Get
            Set(value As String)
                _country_code = value
            End Set
        End Property

        ''' <summary>
        ''' Same text-backed integer as state_id. 61 is stored as "61", and a non-numeric string in
        ''' the field throws InvalidCastException on read.
        ''' </summary>
        Public Property country_id As Integer
            Get
                ' Same conversion as state_id, applied on each read.
                Return CInt(_country_id)
            End Get
            Set(value As Integer)
                ' 61 is stored as "61". The round trip preserves every Integer value.
                _country_id = CStr(value)
            End Set
        End Property

        Public Function GetAddress() As String
            Try

                ' The list order is the output order. Each entry becomes one line after the final
                ' join.
                Dim add_text_array As New List(Of String)
                ' Only Nothing is skipped. An empty string is added, so "" here yields a blank
                ' first line.
                If Not IsNothing(_address_line_1) Then
                    add_text_array.Add(_address_line_1)
                End If
                If Not IsNothing(_address_line_2) Then
                    add_text_array.Add(_address_line_2)
                End If
                ' When set, the city becomes the last part, which is where the post code is
                ' appended.
                If Not IsNothing(_city_name) Then
                    add_text_array.Add(_city_name)
                End If
                ' The post code never gets a line of its own when an earlier part exists.
                If Not IsNothing(_post_code) Then
                    If add_text_array.Count > 0 Then
                        add_text_array(add_text_array.Count - 1) &= " " & _post_code
                    Else
                        ' With no earlier part, the post code becomes the first line on its own.
                        add_text_array.Add(_post_code)
                    End If
                End If
                ' Added last, on its own line, after any post code has been merged.
                If Not IsNothing(_country_name) Then
                    add_text_array.Add(_country_name)
                End If
                ' When every part is Nothing the list is empty, and the join returns an empty
                ' string.
                Return String.Join(vbCrLf, add_text_array.ToArray())

            Catch ex As Exception
                ' Any failure gives an empty string rather than an exception. Callers therefore
                ' cannot tell a failure from an address with no parts.
                Return ""
            End Try
        End Function

    End Class

    ''' <summary>
    ''' Contact person held in the contacts list of a customer or supplier. internal_id, external_id
    ''' and sales_person_id are plain Integers, unlike the text ids on GECustomerEntity and
    ''' GESupplierEntity, and they read 0 until set.
    ''' </summary>
    Public Class GEContactEntity
        Inherits GEBase

        Protected _internal_id As Integer
        Protected _external_id As Integer
        ''' <summary>
        ''' Names are stored separately. Unlike GECustomerEntity, the contact has no derived display
        ''' name.
        ''' </summary>
        Protected _last_name As String
        Protected _first_name As String
        Protected _company_name As String
        ''' <summary>
        ''' Text pass-through, unrelated to the integer ids above.
        ''' </summary>
        Protected _entity_number As String
        ''' <summary>
        ''' Reference to an address, Nothing until assigned. The getter returns the same object.
        ''' </summary>
        Protected _billing_address As GEAddress
        ''' <summary>
        ''' Nothing until assigned. The getter returns the held list, so changes made through it
        ''' change this contact.
        ''' </summary>
        Protected _shipping_addresses As List(Of GEAddress)
        ''' <summary>
        ''' Three phone slots and a fax number, stored as text with no format check.
        ''' </summary>
        Protected _phone1 As String
        Protected _phone2 As String
        Protected _phone3 As String
        Protected _fax As String
        ''' <summary>
        ''' A single email field, unlike the separate customer, supplier and billing emails on the
        ''' entity classes.
        ''' </summary>
        Protected _email As String
        Protected _website As String
        Protected _notes As String
        ''' <summary>
        ''' The sales person name is text while its id below is a plain Integer, and the class never
        ''' reconciles them.
        ''' </summary>
        Protected _sales_person_name As String
        ''' <summary>
        ''' Plain Integer, so it reads 0 until set. The customer and supplier classes hold this id
        ''' as text.
        ''' </summary>
        Protected _sales_person_id As Integer

        ''' <summary>
        ''' No initialisation. Integer fields start at 0, and string and list fields start as
        ''' Nothing.
        ''' </summary>
        Public Sub New()

        End Sub

        ''' <summary>
        ''' Plain Integer pass-through. Assigning 0 looks the same as never assigning.
        ''' </summary>
        Public Property internal_id As Integer
            Get
                Return _internal_id
            End Get
            Set(value As Integer)
                _internal_id = value
            End Set
        End Property

        ''' <summary>
        ''' Unlike external_id on the other classes, this is an Integer, so text ids must be parsed
        ''' before assignment.
        ''' </summary>
        Public Property external_id As Integer
            Get
                Return _external_id
            End Get
            Set(value As Integer)
                _external_id = value
            End Set
        End Property

        Public Property last_name As String
            Get
                Return _last_name
            End Get
            Set(value As String)
                _last_name = value
            End Set
        End Property

        Public Property first_name As String
            Get
                Return _first_name
            End Get
            Set(value As String)
                _first_name = value
            End Set
        End Property

        Public Property company_name As String
            Get
                Return _company_name
            End Get
            Set(value As String)
                _company_name = value
            End Set
        End Property


        Public Property entity_number As String
            Get
                Return _entity_number
            End Get
            Set(value As String)
                _entity_number = value
            End Set
        End Property

        ''' <summary>
        ''' Returns the held address object itself, or Nothing.
        ''' </summary>
        Public Property billing_address As GEAddress
            Get
                Return _billing_address
            End Get
            Set(value As GEAddress)
                _billing_address = value
            End Set
        End Property

        Public Property shipping_addresses As List(Of GEAddress)
            Get
                Return _shipping_addresses
            End Get
            Set(value As List(Of GEAddress))
                _shipping_addresses = value
            End Set
        End Property


        Public Property phone1 As String
            Get
                Return _phone1
            End Get
            Set(value As String)
                _phone1 = value
            End Set
        End Property

        Public Property phone2 As String
            Get
                Return _phone2
            End Get
            Set(value As String)
                _phone2 = value
            End Set
        End Property

        Public Property phone3 As String
            Get
                Return _phone3
            End Get
            Set(value As String)
                _phone3 = value
            End Set
        End Property

        Public Property fax As String
            Get
                Return _fax
            End Get
            Set(value As String)
                _fax = value
            End Set
        End Property


        ''' <summary>
        ''' Text pass-through with no format check.
        ''' </summary>
        Public Property email As String
            Get
                Return _email
            End Get
            Set(value As String)
                _email = value
            End Set
        End Property

        Public Property website As String
            Get
                Return _website
            End Get
            Set(value As String)
                _website = value
            End Set
        End Property

        Public Property notes As String
            Get
                Return _notes
            End Get
            Set(value As String)
                _notes = value
            End Set
        End Property

        Public Property sales_person_name As String
            Get
                Return _sales_person_name
            End Get
            Set(value As String)
                _sales_person_name = value
            End Set
        End Property
        ''' <summary>
        ''' Integer pass-through. 0 means either unset or an assigned 0.
        ''' </summary>
        Public Property sales_person_id As Integer
            Get
                Return _sales_person_id
            End Get
            Set(value As Integer)
                _sales_person_id = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Customer record carried during synchronisation. Compared with GESupplierEntity it adds
    ''' on_credit_hold, current_balance and changecontrol, plus the derived entity_name.
    ''' </summary>
    Public Class GECustomerEntity
        Inherits GEBase

        ''' <summary>
        ''' Text ids, unlike the Integer ids on GEContactEntity and GEAddress.
        ''' </summary>
        Protected _internal_id As String
        Protected _external_id As String
        ''' <summary>
        ''' The last and first names feed entity_name only when company_name is Nothing.
        ''' </summary>
        Protected _last_name As String
        Protected _first_name As String
        ''' <summary>
        ''' Whenever this is not Nothing, it alone becomes entity_name, even if the personal names
        ''' are set.
        ''' </summary>
        Protected _company_name As String
        Protected _entity_number As String
        Protected _currency_code As String
        Protected _currency_code_id As String
        ''' <summary>
        ''' Reference to an address, Nothing until assigned. The getter returns the same object.
        ''' </summary>
        Protected _billing_address As GEAddress
        ''' <summary>
        ''' shipping_addresses and contacts are Nothing until assigned. Their getters return the
        ''' held lists, so changes made through them change this customer.
        ''' </summary>
        Protected _shipping_addresses As List(Of GEAddress)
        Protected _phone1 As String
        Protected _phone2 As String
        Protected _phone3 As String
        Protected _fax As String
        ''' <summary>
        ''' Two independent email fields. This one corresponds to supplier_email on
        ''' GESupplierEntity.
        ''' </summary>
        Protected _customer_email As String
        Protected _billing_email As String
        Protected _website As String
        ''' <summary>
        ''' Elements are GEContactEntity objects with Integer ids, so comparing them with this
        ''' customer's text ids needs a conversion.
        ''' </summary>
        Protected _contacts As List(Of GEContactEntity)
        Protected _notes As String
        Protected _identifiers As String
        ''' <summary>
        ''' Custom lists are nullable integers while custom fields are text, so the two groups
        ''' cannot be copied into each other directly.
        ''' </summary>
        Protected _custom_list_1 As Integer?
        Protected _custom_list_2 As Integer?
        Protected _custom_list_3 As Integer?
        Protected _custom_field_1 As String
        Protected _custom_field_2 As String
        Protected _custom_field_3 As String
        Protected _shopper_group_id As String
        Protected _shopper_group_name As String
        ''' <summary>
        ''' Reference to a GETerms object, Nothing until set, returned as the same object.
        ''' </summary>
        Protected _customer_terms As GETerms
        Protected _price_level As String
        Protected _tax_code As String
        Protected _tax_code_id As String
        ''' <summary>
        ''' The main tax code, its id and the tax number are independent text values.
        ''' </summary>
        Protected _tax_number As String

        ''' <summary>
        ''' A separate shipping tax trio. Nothing fills it from the main tax code.
        ''' </summary>
        Protected _shipping_tax_code As String
        Protected _shipping_tax_code_id As String
        Protected _shipping_tax_number As String

        Protected _payment_method As String
        Protected _payment_method_id As String
        Protected _sales_person_name As String
        ''' <summary>
        ''' Text here, whereas GEContactEntity keeps its sales person id as an Integer.
        ''' </summary>
        Protected _sales_person_id As String
        Protected _shipping_method_name As String
        Protected _shipping_method_id As String
        ''' <summary>
        ''' Never compared with current_balance. A balance of 600 against a limit of 500 leaves
        ''' on_credit_hold exactly as the caller set it.
        ''' </summary>
        Protected _credit_limit As Double?
        ''' <summary>
        ''' Nullable, so an unknown credit-hold state stays distinct from False.
        ''' </summary>
        Protected _on_credit_hold As Boolean?
        ''' <summary>
        ''' Nullable, so an unknown balance stays distinct from a zero balance.
        ''' </summary>
        Protected _current_balance As Double?
        ''' <summary>
        ''' Tri-state flag. Callers must check HasValue before reading Value.
        ''' </summary>
        Protected _active As Boolean?
        Protected _printing_status As String
        Protected _is_individual As Boolean?
        ''' <summary>
        ''' Stored and returned as given, never compared or incremented here.
        ''' </summary>
        Protected _version As String

        ''' <summary>
        ''' Nullable dates, so an unknown time stays Nothing rather than the Date default.
        ''' </summary>
        Protected _createdDateField As Date?
        Protected _modifiedDateField As Date?

        ''' <summary>
        ''' Opaque text that is only stored and returned. No member reads or updates it.
        ''' </summary>
        Protected _changecontrol As String

        ''' <summary>
        ''' No initialisation. With every name field Nothing, entity_name reads Nothing on a fresh
        ''' instance.
        ''' </summary>
        Public Sub New()

        End Sub


        ''' <summary>
        ''' Text pass-through, with no conversion to a number.
        ''' </summary>
        Public Property internal_id As String
            Get
                Return _internal_id
            End Get
            Set(value As String)
                _internal_id = value
            End Set
        End Property

        Public Property external_id As String
            Get
                Return _external_id
            End Get
            Set(value As String)
                _external_id = value
            End Set
        End Property

        Public Property last_name As String
            Get
                Return _last_name
            End Get
            Set(value As String)
                _last_name = value
            End Set
        End Property


        Public Property first_name As String
            Get
                Return _first_name
            End Get
            Set(value As String)
                _first_name = value
            End Set
        End Property

        ''' <summary>
        ''' entity_name is recomputed on every read, so a change here shows in the display name
        ''' immediately.
        ''' </summary>
        Public Property company_name As String
            Get
                Return _company_name
            End Get
            Set(value As String)
                _company_name = value
            End Set
        End Property


        Public Property entity_number As String
            Get
                Return _entity_number
            End Get
            Set(value As String)
                _entity_number = value
            End Set
        End Property


        Public Property currency_code As String
            Get
                Return _currency_code
            End Get
            Set(value As String)
                _currency_code = value
            End Set
        End Property

        Public Property currency_code_id As String
            Get
                Return _currency_code_id
            End Get
            Set(value As String)
                _currency_code_id = value
            End Set
        End Property


        Public Property billing_address As GEAddress
            Get
                Return _billing_address
            End Get
            Set(value As GEAddress)
                _billing_address = value
            End Set
        End Property

        ''' <summary>
        ''' Returns the held list, or Nothing if none was assigned.
        ''' </summary>
        Public Property shipping_addresses As List(Of GEAddress)
            Get
                Return _shipping_addresses
            End Get
            Set(value As List(Of GEAddress))
                _shipping_addresses = value
            End Set
        End Property


        Public Property phone1 As String
            Get
                Return _phone1
            End Get
            Set(value As String)
                _phone1 = value
            End Set
        End Property

        Public Property phone2 As String
            Get
                Return _phone2
            End Get
            Set(value As String)
                _phone2 = value
            End Set
        End Property

        Public Property phone3 As String
            Get
                Return _phone3
            End Get
            Set(value As String)
                _phone3 = value
            End Set
        End Property

        Public Property fax As String
            Get
                Return _fax
            End Get
            Set(value As String)
                _fax = value
            End Set
        End Property


        Public Property customer_email As String
            Get
                Return _customer_email
            End Get
            Set(value As String)
                _customer_email = value
            End Set
        End Property

        Public Property billing_email As String
            Get
                Return _billing_email
            End Get
            Set(value As String)
                _billing_email = value
            End Set
        End Property


        Public Property website As String
            Get
                Return _website
            End Get
            Set(value As String)
                _website = value
            End Set
        End Property


        ''' <summary>
        ''' Returns the held list, or Nothing. Adding a contact through the getter changes this
        ''' customer.
        ''' </summary>
        Public Property contacts As List(Of GEContactEntity)
            Get
                Return _contacts
            End Get
            Set(value As List(Of GEContactEntity))
                _contacts = value
            End Set
        End Property


        Public Property notes As String
            Get
                Return _notes
            End Get
            Set(value As String)
                _notes = value
            End Set
        End Property

        Public Property identifiers As String
            Get
                Return _identifiers
            End Get
            Set(value As String)
                _identifiers = value
            End Set
        End Property

        Public Property custom_list_1 As Integer?
            Get
                Return _custom_list_1
            End Get
            Set(value As Integer?)
                _custom_list_1 = value
            End Set
        End Property
        Public Property custom_list_2 As Integer?
            Get
                Return _custom_list_2
            End Get
            Set(value As Integer?)
                _custom_list_2 = value
            End Set
        End Property
        Public Property custom_list_3 As Integer?
            Get
                Return _custom_list_3
            End Get
            Set(value As Integer?)
                _custom_list_3 = value
            End Set
        End Property

        Public Property custom_field_1 As String
            Get
                Return _custom_field_1
            End Get
            Set(value As String)
                _custom_field_1 = value
            End Set
        End Property
        Public Property custom_field_2 As String
            Get
                Return _custom_field_2
            End Get
            Set(value As String)
                _custom_field_2 = value
            End Set
        End Property
        Public Property custom_field_3 As String
            Get
                Return _custom_field_3
            End Get
            Set(value As String)
                _custom_field_3 = value
            End Set
        End Property


        Public Property shopper_group_id As String
            Get
                Return _shopper_group_id
            End Get
            Set(value As String)
                _shopper_group_id = value
            End Set
        End Property
        Public Property shopper_group_name As String
            Get
                Return _shopper_group_name
            End Get
            Set(value As String)
                _shopper_group_name = value
            End Set
        End Property

        ''' <summary>
        ''' Returns the held GETerms object, or Nothing.
        ''' </summary>
        Public Property customer_terms As GETerms
            Get
                Return _customer_terms
            End Get
            Set(value As GETerms)
                _customer_terms = value
            End Set
        End Property


        Public Property price_level As String
            Get
                Return _price_level
            End Get
            Set(value As String)
                _price_level = value
            End Set
        End Property

        Public Property tax_code As String
            Get
                Return _tax_code
            End Get
            Set(value As String)
                _tax_code = value
            End Set
        End Property
        Public Property tax_code_id As String
            Get
                Return _tax_code_id
            End Get
            Set(value As String)
                _tax_code_id = value
            End Set
        End Property
        Public Property tax_number As String
            Get
                Return _tax_number
            End Get
            Set(value As String)
                _tax_number = value
            End Set
        End Property

        Public Property shipping_tax_code As String
            Get
                Return _shipping_tax_code
            End Get
            Set(value As String)
                _shipping_tax_code = value
            End Set
        End Property

        Public Property shipping_tax_code_id As String
            Get
                Return _shipping_tax_code_id
            End Get
            Set(value As String)
                _shipping_tax_code_id = value
            End Set
        End Property
        Public Property shipping_tax_number As String
            Get
                Return _shipping_tax_number
            End Get
            Set(value As String)
                _shipping_tax_number = value
            End Set
        End Property

        Public Property payment_method As String
            Get
                Return _payment_method
            End Get
            Set(value As String)
                _payment_method = value
            End Set
        End Property
        Public Property payment_method_id As String
            Get
                Return _payment_method_id
            End Get
            Set(value As String)
                _payment_method_id = value
            End Set
        End Property

        Public Property sales_person_name As String
            Get
                Return _sales_person_name
            End Get
            Set(value As String)
                _sales_person_name = value
            End Set
        End Property
        Public Property sales_person_id As String
            Get
                Return _sales_person_id
            End Get
            Set(value As String)
                _sales_person_id = value
            End Set
        End Property

        Public Property shipping_method_name As String
            Get
                Return _shipping_method_name
            End Get
            Set(value As String)
                _shipping_method_name = value
            End Set
        End Property

        Public Property shipping_method_id As String
            Get
                Return _shipping_method_id
            End Get
            Set(value As String)
                _shipping_method_id = value
            End Set
        End Property


        ''' <summary>
        ''' Nullable pass-through with no range check. A negative limit is stored as given.
        ''' </summary>
        Public Property credit_limit As Double?
            Get
                Return _credit_limit
            End Get
            Set(value As Double?)
                _credit_limit = value
            End Set
        End Property


        ''' <summary>
        ''' Set only by callers. The class never derives it from the balance or the limit.
        ''' </summary>
        Public Property on_credit_hold As Boolean?
            Get
                Return _on_credit_hold
            End Get
            Set(value As Boolean?)
                _on_credit_hold = value
            End Set
        End Property

        ''' <summary>
        ''' Nullable pass-through. Negative balances are stored as given.
        ''' </summary>
        Public Property current_balance As Double?
            Get
                Return _current_balance
            End Get
            Set(value As Double?)
                _current_balance = value
            End Set
        End Property


        Public Property active As Boolean?
            Get
                Return _active
            End Get
            Set(value As Boolean?)
                _active = value
            End Set
        End Property

        Public Property printing_status As String
            Get
                Return _printing_status
            End Get
            Set(value As String)
                _printing_status = value
            End Set
        End Property

        Public Property is_individual As Boolean?
            Get
                Return _is_individual
            End Get
            Set(value As Boolean?)
                _is_individual = value
            End Set
        End Property

        Public Property version As String
            Get
                Return _version
            End Get
            Set(value As String)
                _version = value
            End Set
        End Property


        ''' <summary>
        ''' Nullable pass-through, never set automatically.
        ''' </summary>
        Public Property createdDateField As Date?
            Get
                Return _createdDateField
            End Get
            Set(value As Date?)
                _createdDateField = value
            End Set
        End Property

        ''' <summary>
        ''' Nullable pass-through, not updated when other properties change.
        ''' </summary>
        Public Property modifiedDateField As Date?
            Get
                Return _modifiedDateField
            End Get
            Set(value As Date?)
                _modifiedDateField = value
            End Set
        End Property

        ''' <summary>
        ''' Text pass-through, with no format or content check.
        ''' </summary>
        Public Property changecontrol As String
            Get
                Return _changecontrol
            End Get
            Set(value As String)
                _changecontrol = value
            End Set
        End Property

        ''' <summary>
        ''' Display name. It is the company name when that is not Nothing, otherwise first and last
        ''' names joined by a space and trimmed, otherwise Nothing. The property is Overridable, so
        ''' a subclass may replace this rule.
        ''' </summary>
        Public Overridable ReadOnly Property entity_name As Object
            Get
                ' Typed Object, so callers receive either a String or Nothing and must convert
                ' before using it as text.
                Dim s As Object = Nothing
                ' An empty company name is not Nothing, so it still wins over the personal names
                ' and gives an empty display name.
                Select Case IsNothing(Me._company_name)
                    ' Company name present: "Acme" is returned even if first_name is "Ann".
                    Case False
                        s = Me._company_name
                    ' Company name is Nothing, so the result depends on the personal names.
                    Case Else
                        ' Personal names are used when at least one of the two is set.
                        Select Case (IsNothing(Me._last_name) And IsNothing(Me._first_name))
                            ' And evaluates both checks, so this branch is taken when at least one
                            ' name is not Nothing.
                            Case False
                                ' Starts empty so that the concatenations below never operate on
                                ' Nothing.
                                Dim name As String = ""
                                ' With first name "Ann" and last name Nothing, the result is
                                ' "Ann".
                                If Not IsNothing(_first_name) Then
                                    name = _first_name
                                End If
                                If Not IsNothing(_last_name) Then
                                    ' "Ann" and "Lee" give "Ann Lee". The space is added even when
                                    ' name is still empty.
                                    name = name & " " & _last_name
                                End If
                                ' Trim drops the separator when only the last name is set: Nothing
                                ' and "Smith" become " Smith", returned as "Smith". It also strips
                                ' spaces the names themselves carry at either end.
                                s = name.Trim()
                            Case Else
                                ' Every name field is Nothing, so the result is Nothing rather
                                ' than an empty string, and callers must check for it.
                                s = Nothing
                        End Select
                End Select
                ' Nothing is cached. Each read recomputes from the current fields, so a later
                ' change to any name shows at the next read.
                Return s
            End Get
        End Property

    End Class

End Namespace
