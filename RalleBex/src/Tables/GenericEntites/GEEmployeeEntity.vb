' Holds one party record for an employee-style entity: identifiers, names, company, currency, a
' billing address, a list of shipping addresses, phone, fax, email and web details, contacts,
' notes, custom slots, an individual flag, a version and created/modified stamps. Every property
' is a plain get/set over a protected field, so values pass through exactly as assigned. Nullable
' fields use Nothing for "not supplied". No constructor is declared, so the lists start empty of
' any object until a caller assigns them.
Namespace Tables.GenericEntites
Public Class GEEmployeeEntity
    Inherits GEBase
    ''' <summary>
    ''' Both ids are free strings, and nothing here checks that either is set or unique.
    ''' </summary>
    Protected _internal_id As String
    Protected _external_id As String
    Protected _last_name As String
    Protected _first_name As String
    Protected _company_name As String
    Protected _entity_number As String
    Protected _currency_code As String
    ''' <summary>
    ''' currency_code_id is a String here, whereas GEPurchase keeps its currency_code_id as Int32?,
    ''' so copying between the two needs a conversion.
    ''' </summary>
    Protected _currency_code_id As String
    Protected _billing_address As GEAddress
    ''' <summary>
    ''' With no constructor, this list and _contacts start as Nothing, so a caller must assign a
    ''' list before adding entries. The getter hands back the same list object, so additions made
    ''' through it change this entity.
    ''' </summary>
    Protected _shipping_addresses As List(Of GEAddress)
    Protected _phone1 As String
    Protected _phone2 As String
    Protected _phone3 As String
    Protected _fax As String
    Protected _contact_email As String
    Protected _website As String
    Protected _contacts As List(Of GEContactEntity)
    Protected _notes As String
    Protected _identifiers As String
    ''' <summary>
    ''' The three custom list slots are nullable integers and the three custom field slots are plain
    ''' strings; Nothing marks a slot that was never filled, kept apart from 0 or an empty string.
    ''' </summary>
    Protected _custom_list_1 As Int32?
    Protected _custom_list_2 As Int32?
    Protected _custom_list_3 As Int32?
    Protected _custom_field_1 As String
    Protected _custom_field_2 As String
    Protected _custom_field_3 As String
    Protected _active As Boolean?
    ''' <summary>
    ''' Nullable so that "not supplied" stays distinct from an explicit False.
    ''' </summary>
    Protected _is_individual As Boolean?
    Protected _version As String
    ''' <summary>
    ''' Nullable stamps let an entity built without dates keep Nothing rather than Date's default
    ''' value.
    ''' </summary>
    Protected _createdDateField As Date?
    Protected _modifiedDateField As Date?

    ''' <summary>
    ''' Each property below returns or stores its field directly, with no trimming, defaulting or
    ''' validation, so Nothing assigned is Nothing returned.
    ''' </summary>
    Public Property internal_id() As String
        Get
            Return Me._internal_id
        End Get
        Set(ByVal Value As String)
            Me._internal_id = Value
        End Set
    End Property

    Public Property external_id() As String
        Get
            Return Me._external_id
        End Get
        Set(ByVal Value As String)
            Me._external_id = Value
        End Set
    End Property

    Public Property last_name() As String
        Get
            Return Me._last_name
        End Get
        Set(ByVal Value As String)
            Me._last_name = Value
        End Set
    End Property

    Public Property first_name() As String
        Get
            Return Me._first_name
        End Get
        Set(ByVal Value As String)
            Me._first_name = Value
        End Set
    End Property

    Public Property company_name() As String
        Get
            Return Me._company_name
        End Get
        Set(ByVal Value As String)
            Me._company_name = Value
        End Set
    End Property

    Public Property entity_number() As String
        Get
            Return Me._entity_number
        End Get
        Set(ByVal Value As String)
            Me._entity_number = Value
        End Set
    End Property

    Public Property currency_code() As String
        Get
            Return Me._currency_code
        End Get
        Set(ByVal Value As String)
            Me._currency_code = Value
        End Set
    End Property

    Public Property currency_code_id() As String
        Get
            Return Me._currency_code_id
        End Get
        Set(ByVal Value As String)
            Me._currency_code_id = Value
        End Set
    End Property

    Public Property billing_address() As GEAddress
        Get
            Return Me._billing_address
        End Get
        Set(ByVal Value As GEAddress)
            Me._billing_address = Value
        End Set
    End Property

    ''' <summary>
    ''' Assigning replaces the list reference outright; it does not merge with or copy the previous
    ''' list.
    ''' </summary>
    Public Property shipping_addresses() As List(Of GEAddress)
        Get
            Return Me._shipping_addresses
        End Get
        Set(ByVal Value As List(Of GEAddress))
            Me._shipping_addresses = Value
        End Set
    End Property

    Public Property phone1() As String
        Get
            Return Me._phone1
        End Get
        Set(ByVal Value As String)
            Me._phone1 = Value
        End Set
    End Property

    Public Property phone2() As String
        Get
            Return Me._phone2
        End Get
        Set(ByVal Value As String)
            Me._phone2 = Value
        End Set
    End Property

    Public Property phone3() As String
        Get
            Return Me._phone3
        End Get
        Set(ByVal Value As String)
            Me._phone3 = Value
        End Set
    End Property

    Public Property fax() As String
        Get
            Return Me._fax
        End Get
        Set(ByVal Value As String)
            Me._fax = Value
        End Set
    End Property

    Public Property contact_email() As String
        Get
            Return Me._contact_email
        End Get
        Set(ByVal Value As String)
            Me._contact_email = Value
        End Set
    End Property

    Public Property website() As String
        Get
            Return Me._website
        End Get
        Set(ByVal Value As String)
            Me._website = Value
        End Set
    End Property

    Public Property contacts() As List(Of GEContactEntity)
        Get
            Return Me._contacts
        End Get
        Set(ByVal Value As List(Of GEContactEntity))
            ' Replaces the whole contacts list reference, the same way shipping_addresses does.
            Me._contacts = Value
        End Set
    End Property

    Public Property notes() As String
        Get
            Return Me._notes
        End Get
        Set(ByVal Value As String)
            Me._notes = Value
        End Set
    End Property

    Public Property identifiers() As String
        Get
            Return Me._identifiers
        End Get
        Set(ByVal Value As String)
            Me._identifiers = Value
        End Set
    End Property


    Public Property custom_list_1() As Int32?
        Get
            Return Me._custom_list_1
        End Get
        Set(ByVal Value As Int32?)
            Me._custom_list_1 = Value
        End Set
    End Property

    Public Property custom_list_2() As Int32?
        Get
            Return Me._custom_list_2
        End Get
        Set(ByVal Value As Int32?)
            Me._custom_list_2 = Value
        End Set
    End Property

    Public Property custom_list_3() As Int32?
        Get
            Return Me._custom_list_3
        End Get
        Set(ByVal Value As Int32?)
            Me._custom_list_3 = Value
        End Set
    End Property

    Public Property custom_field_1() As String
        Get
            Return Me._custom_field_1
        End Get
        Set(ByVal Value As String)
            Me._custom_field_1 = Value
        End Set
    End Property

    Public Property custom_field_2() As String
        Get
            Return Me._custom_field_2
        End Get
        Set(ByVal Value As String)
            Me._custom_field_2 = Value
        End Set
    End Property

    Public Property custom_field_3() As String
        Get
            Return Me._custom_field_3
        End Get
        Set(ByVal Value As String)
            Me._custom_field_3 = Value
        End Set
    End Property

    Public Property is_individual() As Boolean?
        Get
            Return Me._is_individual
        End Get
        Set(ByVal Value As Boolean?)
            Me._is_individual = Value
        End Set
    End Property


    Public Property version() As String
        Get
            Return Me._version
        End Get
        Set(ByVal Value As String)
            Me._version = Value
        End Set
    End Property


    Public Property createdDateField() As Date?
        Get
            Return Me._createdDateField
        End Get
        Set(ByVal Value As Date?)
            Me._createdDateField = Value
        End Set
    End Property


    Public Property modifiedDateField() As Date?
        Get
            Return Me._modifiedDateField
        End Get
        Set(ByVal Value As Date?)
            Me._modifiedDateField = Value
        End Set
    End Property

End Class
End Namespace
