' Moves employee cards between the MYOB AccountRight employee service, this class's own properties
' and the generic GEEmployeeEntity shape. Each server call follows the same order: build an
' EmployeeService, set bMYOBBrivodexStillRunning, start the request with the shared completion and
' error callbacks, call ProcessMYOBBrivodexOutput, and only when it returns True read the result
' from oMYOBBrivodexObject. Because that result field is shared, each response has to be read
' before the next request on the same instance. Load and Store copy properties with matching names
' by reflection, and Store then builds addresses, custom fields and identifiers before it inserts
' or updates. ConvertToGenericEmployee and ConvertToGenericAddress turn SDK records into generic
' entities, and LoadFromGEEmployee and LoadAddressFromGE write generic entities back into the
' numbered address properties that Store reads.
Imports CardAddress = MYOB.AccountRight.SDK.Contracts.Version2.Contact.Address
Imports MYOB.AccountRight.SDK.Contracts
Imports RalleBex.Tables.MYOB
Imports MYOB.AccountRight.SDK.Services
Imports MYOB.AccountRight.SDK.Contracts.Version2
Imports System.Reflection
Imports RalleBex.Tables.GenericEntites

Namespace Tables.CYMELIA_Brivodex
''' <summary>
''' Each Shadows member below hides the base member of the same name, so code that holds this object
''' through a RalleBex.Tables.CYMELIA.EmployeeCard reference reaches the base member, not these.
''' </summary>
Public Class EmployeeCard
    Inherits RalleBex.Tables.CYMELIA.EmployeeCard
    Shadows Property CompanyName() As String
        Get
            Return _CompanyName
        End Get
        Set(ByVal Value As String)
            _CompanyName = Value
        End Set
    End Property
    ''' <summary>
    ''' LastName has no backing field of its own: it reads and writes _CoLastName, which is not
    ''' declared in this class.
    ''' </summary>
    Shadows Property LastName() As String
        Get
            Return _CoLastName
        End Get
        Set(ByVal Value As String)
            _CoLastName = Value
        End Set
    End Property
    Shadows Property IsIndividual() As Boolean
        Get
            Return _IsIndividual
        End Get
        Set(ByVal value As Boolean)
            Try
                _IsIndividual = value
            Catch ex As Exception

            End Try
        End Set
    End Property
    ''' <summary>
    ''' DisplayID is backed by _CardID, which is not declared in this class, so it carries the same
    ''' name as the SDK Employee property that Load copies in by reflection.
    ''' </summary>
    Shadows Property DisplayID() As String
        Get
            Return _CardID
        End Get
        Set(ByVal Value As String)
            _CardID = Value
        End Set
    End Property
    Shadows Property IsActive() As Boolean
        Get
            Return _IsActive
        End Get
        Set(ByVal value As Boolean)
            _IsActive = value
        End Set
    End Property
    ''' <summary>
    ''' Holds the SDK address records as they were copied in by Load; Store builds its outgoing
    ''' addresses from the numbered AddressN properties instead.
    ''' </summary>
    Shadows Property Addresses() As CardAddress()
        Get
            Return _Addresses
        End Get
        Set(ByVal Value As CardAddress())
            _Addresses = Value
        End Set
    End Property
    Shadows Property CustomList1() As LabelValue
        Get
            Return _CustomList1
        End Get
        Set(ByVal Value As LabelValue)
            _CustomList1 = Value
        End Set
    End Property
    Shadows Property CustomList2() As LabelValue
        Get
            Return _CustomList2
        End Get
        Set(ByVal Value As LabelValue)
            _CustomList2 = Value
        End Set
    End Property
    Shadows Property CustomList3() As LabelValue
        Get
            Return _CustomList3
        End Get
        Set(ByVal Value As LabelValue)
            _CustomList3 = Value
        End Set
    End Property
    Shadows Property CustomField1() As LabelValue
        Get
            Return _CustomField1
        End Get
        Set(ByVal Value As LabelValue)
            _CustomField1 = Value
        End Set
    End Property
    Shadows Property CustomField2() As LabelValue
        Get
            Return _CustomField2
        End Get
        Set(ByVal Value As LabelValue)
            _CustomField2 = Value
        End Set
    End Property
    Shadows Property CustomField3() As LabelValue
        Get
            Return _CustomField3
        End Get
        Set(ByVal Value As LabelValue)
            _CustomField3 = Value
        End Set
    End Property
    Shadows Property SellingDetails() As SellingDetails
        Get
            Return _SellingDetails
        End Get
        Set(ByVal Value As SellingDetails)
            _SellingDetails = Value
        End Set
    End Property
    Shadows Property paymentDetails() As PaymentDetails
        Get
            Return _paymentDetails
        End Get
        Set(ByVal Value As PaymentDetails)
            _paymentDetails = Value
        End Set
    End Property
    Shadows Property LastModified() As Date
        Get
            Return _LastModified
        End Get
        Set(ByVal Value As Date)
            _LastModified = Value
        End Set
    End Property
    Shadows Property PhotoURI() As String
        Get
            Return _PhotoURI
        End Get
        Set(ByVal Value As String)
            _PhotoURI = Value
        End Set
    End Property
    Shadows Property URI() As String
        Get
            Return _URI
        End Get
        Set(ByVal Value As String)
            _URI = Value
        End Set
    End Property
    ''' <summary>
    ''' Store sends RowVersion only when UId is set. LoadFromGEEmployee fills it from the entity's
    ''' version, or from the server when that version is missing.
    ''' </summary>
    Shadows Property RowVersion() As String
        Get
            Return _RowVersion
        End Get
        Set(ByVal Value As String)
            _RowVersion = Value
        End Set
    End Property
    ''' <summary>
    ''' UId is a GUID kept as text. Store treats Nothing, "" or "0" as a new record and inserts it.
    ''' </summary>
    Shadows Property UId() As String
        Get
            Return _UId
        End Get
        Set(ByVal Value As String)
            _UId = Value
        End Set
    End Property
    Shadows Property _TaxCodeList() As List(Of GETax)
        Get
            Return __TaxCodeList
        End Get
        Set(ByVal Value As List(Of GETax))
            __TaxCodeList = Value
        End Set
    End Property

    'extra variables
    Protected Shadows _CompanyName As String
    ''' <summary>
    ''' Backing fields for the shadowed properties above; Shadows keeps any base fields of the same
    ''' names separate, so base-class code goes on using its own copies.
    ''' </summary>
    Protected Shadows _IsIndividual As Boolean
    Protected Shadows _IsActive As Boolean
    Shadows _Addresses() As CardAddress
    Shadows _CustomList1 As LabelValue
    Shadows _CustomList2 As LabelValue
    Shadows _CustomList3 As LabelValue
    Shadows _CustomField1 As LabelValue
    Shadows _CustomField2 As LabelValue
    Shadows _CustomField3 As LabelValue
    Shadows _SellingDetails As SellingDetails
    Shadows _paymentDetails As PaymentDetails
    Shadows _LastModified As Date
    Shadows _PhotoURI As String
    Shadows _URI As String
    Shadows _RowVersion As String
    Shadows _UId As String
    Shadows __TaxCodeList As List(Of GETax)

    ''' <summary>
    ''' The three optional table and index names go unchanged to the base constructor.
    ''' </summary>
    Public Sub New(Optional ByVal InputTable As String = "MYOB.Category", Optional ByVal IndexField As String = "AccountNumber", Optional ByVal OutputTable As String = "MYOB.Import_Categories")
        MyBase.New(InputTable, IndexField, OutputTable)
    End Sub

    ''' <summary>
    ''' Loads the single employee whose DisplayID equals CardID and copies its readable properties
    ''' onto this object by name. Returns False when there is no match, more than one match, or a
    ''' failed request.
    ''' </summary>
    Public Overrides Function Load(ByVal strIndex As String, Optional ByVal ExtraParams() As String = Nothing) As Boolean
        Try
            Dim hxCustomerService As MYOB.AccountRight.SDK.Services.Contact.EmployeeService
            ' A company file served from localhost is opened with the configuration alone; any
            ' other host also gets the OAuth key service.
            If _ConnectedDatabase._company_file.Uri.Host = "localhost" Then
                hxCustomerService = New MYOB.AccountRight.SDK.Services.Contact.EmployeeService(_ConnectedDatabase._configuration)
            Else
                hxCustomerService = New MYOB.AccountRight.SDK.Services.Contact.EmployeeService(_ConnectedDatabase._configuration, Nothing, _ConnectedDatabase._oAuthKeyService)
            End If
            bMYOBBrivodexStillRunning = True
            ' Single quotes are doubled for the OData literal, so a CardID of O'Neil becomes the
            ' filter DisplayID eq 'O''Neil'; a Nothing CardID becomes an empty literal.
            hxCustomerService.GetRange(_ConnectedDatabase._company_file, "$filter=DisplayID eq '" & If(CardID, "").Replace("'", "''") & "'", _ConnectedDatabase._credentials, AddressOf MYOBHuxleyonGetComplete, AddressOf MYOBBrivodexOnError, Nothing)
            If Not ProcessMYOBBrivodexOutput(Me.GetType.Name, MethodInfo.GetCurrentMethod.Name, "DisplayID: " & CardID, __LogErrors.LogEntries) Then Return False
            Dim pc As MYOB.AccountRight.SDK.Contracts.Version2.PagedCollection(Of MYOB.AccountRight.SDK.Contracts.Version2.Contact.Employee) = oMYOBBrivodexObject
            ' Only an exact single match is accepted; zero or several matching cards both return
            ' False.
            If pc.Count = 1 Then

                Dim clCustomer As MYOB.AccountRight.SDK.Contracts.Version2.Contact.Employee = pc.Items(0)

                ' Each property is copied separately, so a property this class lacks or cannot set
                ' only drops that one value, and the loop goes on.
                For Each pInfo As System.Reflection.PropertyInfo In clCustomer.GetType.GetProperties
                    If pInfo.CanRead Then
                        Try
                            CallByName(Me, pInfo.Name, CallType.Set, CallByName(clCustomer, pInfo.Name, CallType.Get))
                        Catch ex2 As Exception
                        End Try
                    End If
                Next
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Fills the identity and name fields from the generic employee that has this record ID. A
    ''' value that is not a GUID, or a lookup that returns Nothing, throws and is caught, giving
    ''' False.
    ''' </summary>
    Public Overloads Function LoadRecordByRecordID(ByVal sRecordID As String) As Boolean
        Try
            If IsNothing(sRecordID) Then Return False
            Dim clGEEmployee As GEEmployeeEntity = Me.getGenericEmployee(Guid.Parse(sRecordID), New GEEmployeeParams)
            ' If the returned internal_id differs, the method ends without a Return, so the
            ' Boolean result is False.
            If clGEEmployee.internal_id = sRecordID Then
                With clGEEmployee
                    Me.UId = .internal_id
                    Me.RowVersion = .version
                    Me.LastName = .last_name
                    Me.FirstName = .first_name
                    Me.DisplayID = .entity_number
                    Me.CompanyName = .company_name

                End With
                Return True
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Fetches one employee by UID and converts it with oParams. Returns Nothing when the request
    ''' fails, when no object comes back, or on any exception.
    ''' </summary>
    Public Overloads Function getGenericEmployee(ByVal gRecordID As Guid, oParams As GEEmployeeParams) As GEEmployeeEntity
        Try
            Dim hxEmployeeService As MYOB.AccountRight.SDK.Services.Contact.EmployeeService
            If _ConnectedDatabase._company_file.Uri.Host = "localhost" Then
                hxEmployeeService = New MYOB.AccountRight.SDK.Services.Contact.EmployeeService(_ConnectedDatabase._configuration)
            Else
                hxEmployeeService = New MYOB.AccountRight.SDK.Services.Contact.EmployeeService(_ConnectedDatabase._configuration, Nothing, _ConnectedDatabase._oAuthKeyService)
            End If
            bMYOBBrivodexStillRunning = True

            hxEmployeeService.Get(_ConnectedDatabase._company_file, gRecordID, _ConnectedDatabase._credentials, AddressOf MYOBHuxleyonGetComplete, AddressOf MYOBBrivodexOnError, Nothing)

            If ProcessMYOBBrivodexOutput(Me.GetType.Name, MethodInfo.GetCurrentMethod.Name, "DisplayID: " & DisplayID, __LogErrors.LogEntries) = False Then
                getGenericEmployee = Nothing
                Exit Function
            End If
            Application.DoEvents()

            ' A request that reports success but leaves oMYOBBrivodexObject empty is treated as
            ' not found.
            If IsNothing(oMYOBBrivodexObject) Then
                getGenericEmployee = Nothing
                Exit Function
            End If
            Application.DoEvents()

            getGenericEmployee = ConvertToGenericEmployee(oMYOBBrivodexObject, oParams)
        Catch ex As Exception
            getGenericEmployee = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Returns the raw first page of employees for sCriteria. Only one request is made, so at most
    ''' 500 employees come back, and Nothing is returned on failure.
    ''' </summary>
    Public Overrides Function GetDataObjects(Optional sCriteria As String = "", Optional sOrdering As String = "") As PagedCollection(Of MYOB.AccountRight.SDK.Contracts.Version2.Contact.Employee)
        Try
            Dim iSkip As Integer = 0
            Dim sSkip As String = ""
            Dim hxEmployeeService As MYOB.AccountRight.SDK.Services.Contact.EmployeeService
            If _ConnectedDatabase._company_file.Uri.Host = "localhost" Then
                hxEmployeeService = New MYOB.AccountRight.SDK.Services.Contact.EmployeeService(_ConnectedDatabase._configuration)
            Else
                hxEmployeeService = New MYOB.AccountRight.SDK.Services.Contact.EmployeeService(_ConnectedDatabase._configuration, Nothing, _ConnectedDatabase._oAuthKeyService)
            End If

            bMYOBBrivodexStillRunning = True
            ' With no criteria the paging options start the query string with "?", for example
            ' ?$skip=0&$top=500; otherwise they are appended with "&", so a non-empty sCriteria
            ' must already contain the "?".
            If sCriteria = "" Then
                sSkip = "?$skip=" & iSkip & "&$top=500"
            Else
                sSkip = "&$skip=" & iSkip & "&$top=500"
            End If
            hxEmployeeService.GetRange(_ConnectedDatabase._company_file, sCriteria & sSkip, _ConnectedDatabase._credentials, AddressOf MYOBHuxleyonGetComplete, AddressOf MYOBBrivodexOnError, Nothing)
            If ProcessMYOBBrivodexOutput(Me.GetType.Name, MethodInfo.GetCurrentMethod.Name, "DisplayID: " & DisplayID, __LogErrors.LogEntries) = False Then
                GetDataObjects = Nothing
                Exit Function
            End If
            GetDataObjects = oMYOBBrivodexObject

        Catch ex As Exception
            __LogErrors.AddGenericError(ex, Me.GetType.Name, MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Unhandled Error")
            GetDataObjects = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Reads all matching employees in pages of 1000 ordered by DisplayID and converts each one to
    ''' a GEEmployeeEntity. Returns Nothing on a failed request or after repeated empty results, and
    ''' an empty list when the total count is over 8000.
    ''' </summary>
    Public Overridable Function GetGenericEmployees(ByVal oParams As GEEmployeeParams) As List(Of GEEmployeeEntity)
        Try

            Dim clEmployeeList As New List(Of GEEmployeeEntity)
            Dim iSkip As Integer = 0
            Dim sSkip As String = ""
            Dim EmployeeErrorsOnLoad As Integer = 0
            Dim hxEmployeeService As MYOB.AccountRight.SDK.Services.Contact.EmployeeService
            If _ConnectedDatabase._company_file.Uri.Host = "localhost" Then
                hxEmployeeService = New MYOB.AccountRight.SDK.Services.Contact.EmployeeService(_ConnectedDatabase._configuration)
            Else
                hxEmployeeService = New MYOB.AccountRight.SDK.Services.Contact.EmployeeService(_ConnectedDatabase._configuration, Nothing, _ConnectedDatabase._oAuthKeyService)
            End If
            ' With no criteria a single DisplayID ne '*None' condition is added; this changes the
            ' caller's oParams as well.
            If oParams.Criteria.Count = 0 Then oParams.Criteria.Add("DisplayID ne '*None'")
            Do
                ' Same "?" versus "&" rule as GetDataObjects, with ordering added so that skip and
                ' top page through a stable order.
                If oParams.GetBrivodexCriteria = "" Then
                    sSkip = "?$orderby=DisplayID" & "&$skip=" & iSkip & "&$top=1000"
                Else
                    sSkip = "&$orderby=DisplayID" & "&$skip=" & iSkip & "&$top=1000"
                End If
                bMYOBBrivodexStillRunning = True
                ' The result field is cleared first, so a page left over from an earlier call
                ' cannot be taken for this response.
                oMYOBBrivodexObject = Nothing
                Application.DoEvents()

                hxEmployeeService.GetRange(_ConnectedDatabase._company_file, oParams.GetBrivodexCriteria & sSkip, _ConnectedDatabase._credentials, AddressOf MYOBHuxleyonGetComplete, AddressOf MYOBBrivodexOnError, Nothing)
                Application.DoEvents()

                If ProcessMYOBBrivodexOutput(Me.GetType.Name, MethodInfo.GetCurrentMethod.Name, "DisplayID: " & DisplayID, __LogErrors.LogEntries) = False Then
                    GetGenericEmployees = Nothing
                    Exit Function
                End If
                Application.DoEvents()

                ' An empty result gets one more check after wait(2). If it is still empty, the
                ' same page is requested again, and the third empty result in a row
                ' (EmployeeErrorsOnLoad reaching 3) returns Nothing.
                If IsNothing(oMYOBBrivodexObject) Then
                    wait(2)
                    Application.DoEvents()
                    If IsNothing(oMYOBBrivodexObject) Then
                        EmployeeErrorsOnLoad += 1
                        If EmployeeErrorsOnLoad < 3 Then Continue Do
                        GetGenericEmployees = Nothing
                        Exit Function
                    End If

                End If

                Dim pc As MYOB.AccountRight.SDK.Contracts.Version2.PagedCollection(Of MYOB.AccountRight.SDK.Contracts.Version2.Contact.Employee) = oMYOBBrivodexObject
                For Each hxEmployee As MYOB.AccountRight.SDK.Contracts.Version2.Contact.Employee In pc.Items
                    Dim clEmployee As GEEmployeeEntity = ConvertToGenericEmployee(hxEmployee, oParams)
                    clEmployeeList.Add(clEmployee)
                Next
                ' pc.Count is used as the total number of matches, not the page size. Above 8000
                ' the items gathered so far are dropped and an empty list is returned.
                If pc.Count > 8000 Then
                    Return New List(Of GEEmployeeEntity)
                End If
                ' Example: a total of 2500 gives skips 0, 1000 and 2000, and then 2500 > 3000
                ' fails and the loop ends after three requests. Each page that succeeds resets the
                ' empty-result counter.
                If iSkip < pc.Count And pc.Count > (1000 + iSkip) Then
                    iSkip += 1000
                    EmployeeErrorsOnLoad = 0
                Else
                    Exit Do
                End If
            Loop
            iSkip = 0
            Return clEmployeeList
        Catch ex As Exception
            __LogErrors.AddGenericError(ex, Me.GetType.Name, MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Unhandled Error")
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Maps an SDK employee to the generic entity; when GetIDsOnly is set only the ID, number and
    ''' version are filled. Returns Nothing if any step throws.
    ''' </summary>
    Protected Overridable Function ConvertToGenericEmployee(clMYOBEmployee As MYOB.AccountRight.SDK.Contracts.Version2.Contact.Employee, oParams As GEEmployeeParams) As GEEmployeeEntity
        Try

            Dim clGEEmployee As New GEEmployeeEntity
            If oParams.GetIDsOnly Then
                clGEEmployee.internal_id = clMYOBEmployee.UID.ToString
                clGEEmployee.entity_number = clMYOBEmployee.DisplayID
                clGEEmployee.version = clMYOBEmployee.RowVersion
                Return clGEEmployee
            End If

            With clGEEmployee
                .internal_id = clMYOBEmployee.UID.ToString
                .entity_number = clMYOBEmployee.DisplayID
                .is_individual = clMYOBEmployee.IsIndividual
                .contacts = New List(Of GEContactEntity)
                Dim clContact As New GEContactEntity
                ' The first address supplies both the contact person and the entity-level phone,
                ' fax and email.
                If Not IsNothing(clMYOBEmployee.Addresses) AndAlso clMYOBEmployee.Addresses.Count > 0 Then
                    If Not IsNothing(clMYOBEmployee.Addresses(0).ContactName) Then
                        ' The last space-separated word becomes the last name and everything
                        ' before it the first name. For "Mary Ann Smith" (14 characters) the last
                        ' name is "Smith", and Left takes 14-5=9 characters, giving "Mary Ann". A
                        ' single word such as "Cher" leaves last_name Nothing, Len gives 0, and
                        ' the whole name becomes first_name.
                        Dim words As String() = clMYOBEmployee.Addresses(0).ContactName.Split(New Char() {" "c})
                        If words.Count > 1 Then clContact.last_name = words(words.Count - 1).Trim
                        clContact.first_name = (Left(clMYOBEmployee.Addresses(0).ContactName, Len(clMYOBEmployee.Addresses(0).ContactName) - Len(clContact.last_name))).Trim
                        .contacts.Add(clContact)
                    End If
                    .phone1 = clMYOBEmployee.Addresses(0).Phone1
                    .phone2 = clMYOBEmployee.Addresses(0).Phone2
                    .phone3 = clMYOBEmployee.Addresses(0).Phone3
                    .fax = clMYOBEmployee.Addresses(0).Fax
                    .contact_email = clMYOBEmployee.Addresses(0).Email
                End If
                ' Individuals carry first and last names, while companies carry only company_name.
                If clMYOBEmployee.IsIndividual Then
                    .first_name = clMYOBEmployee.FirstName
                    .last_name = clMYOBEmployee.LastName
                Else
                    .company_name = clMYOBEmployee.CompanyName
                End If
                .shipping_addresses = New List(Of GEAddress)
                ' Address 0 always becomes billing_address, even when it converts to Nothing.
                ' Later addresses become shipping addresses only when they convert to a
                ' non-Nothing value.
                If Not IsNothing(clMYOBEmployee.Addresses) Then
                    For i As Integer = 0 To clMYOBEmployee.Addresses.Count - 1
                        If i = 0 Then
                            .billing_address = ConvertToGenericAddress(clMYOBEmployee.Addresses(i))
                        Else
                            Dim clShippingAddress As GEAddress = ConvertToGenericAddress(clMYOBEmployee.Addresses(i))
                            If Not IsNothing(clShippingAddress) Then .shipping_addresses.Add(clShippingAddress)

                        End If
                    Next
                End If
                ' Custom fields are only copied when present, as the text from the LabelValue's
                ' ToString.
                If Not IsNothing(clMYOBEmployee.CustomField1) Then .custom_field_1 = clMYOBEmployee.CustomField1.ToString
                If Not IsNothing(clMYOBEmployee.CustomField2) Then .custom_field_2 = clMYOBEmployee.CustomField2.ToString
                If Not IsNothing(clMYOBEmployee.CustomField3) Then .custom_field_3 = clMYOBEmployee.CustomField3.ToString
            End With

            Return clGEEmployee
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Converts one SDK address, or returns Nothing when Street is empty. In VB a Nothing Street
    ''' also compares equal to "", so it returns Nothing too.
    ''' </summary>
    Protected Overridable Function ConvertToGenericAddress(clAddress As MYOB.AccountRight.SDK.Contracts.Version2.Contact.Address) As GEAddress
        Try
            If clAddress.Street <> "" Then
                Return New GEAddress With {.address_line_1 = clAddress.Street, .city_name = clAddress.City, .state_name = clAddress.State, .post_code = clAddress.PostCode, .country_name = clAddress.Country, .attn_name = clAddress.ContactName}
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Sets a new DisplayID on the employee identified by sInternalID. A value that is not a GUID
    ''' throws, is logged and returns False.
    ''' </summary>
    Public Overridable Function SetCardID(ByVal sInternalID As String, sCardID As String) As Boolean
        Try
            Dim hxCustomerService As MYOB.AccountRight.SDK.Services.Contact.EmployeeService
            If _ConnectedDatabase._company_file.Uri.Host = "localhost" Then
                hxCustomerService = New MYOB.AccountRight.SDK.Services.Contact.EmployeeService(_ConnectedDatabase._configuration)
            Else
                hxCustomerService = New MYOB.AccountRight.SDK.Services.Contact.EmployeeService(_ConnectedDatabase._configuration, Nothing, _ConnectedDatabase._oAuthKeyService)
            End If

            Dim hxCustomer As New MYOB.AccountRight.SDK.Contracts.Version2.Contact.Employee
            hxCustomer.UID = Guid.Parse(sInternalID)
            hxCustomer.DisplayID = sCardID
            ' Only UID and DisplayID are filled on the Employee that is sent.
            hxCustomerService.Update(_ConnectedDatabase._company_file, hxCustomer, _ConnectedDatabase._credentials, AddressOf MYOBHuxleyonSaveComplete, AddressOf MYOBBrivodexOnError)
            Return ProcessMYOBBrivodexOutput(Me.GetType.Name, MethodInfo.GetCurrentMethod.Name, "DisplayID: " & DisplayID, __LogErrors.LogEntries)
        Catch ex As Exception
            __LogErrors.AddGenericError(ex, Me.GetType.Name, MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Unhandled Error")
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Builds an SDK Employee from this object and inserts it when UId is empty, or updates it
    ''' otherwise. The result is the outcome of ProcessMYOBBrivodexOutput, or False after a logged
    ''' exception.
    ''' </summary>
    Public Overrides Function Store(Optional bolUpdateDuplicates As Boolean = False, Optional SpecifiedKeyValue As String = "", Optional SaveParent As Boolean = False) As Boolean

        Try

            Dim hxEmployeeService As MYOB.AccountRight.SDK.Services.Contact.EmployeeService
            If _ConnectedDatabase._company_file.Uri.Host = "localhost" Then
                hxEmployeeService = New MYOB.AccountRight.SDK.Services.Contact.EmployeeService(_ConnectedDatabase._configuration)
            Else
                hxEmployeeService = New MYOB.AccountRight.SDK.Services.Contact.EmployeeService(_ConnectedDatabase._configuration, Nothing, _ConnectedDatabase._oAuthKeyService)
            End If
            Dim clEmployee As New MYOB.AccountRight.SDK.Contracts.Version2.Contact.Employee
            With clEmployee
                ' Starts from a reflection copy of every property with a matching name; the
                ' explicit assignments below then take precedence over the copied values.
                For Each pInfo As System.Reflection.PropertyInfo In clEmployee.GetType.GetProperties
                    If pInfo.CanRead Then
                        Try
                            CallByName(clEmployee, pInfo.Name, CallType.Set, CallByName(Me, pInfo.Name, CallType.Get))
                        Catch exIntializeInput As Exception

                        End Try
                    End If
                Next
                Try
                    ' A UId that is not a GUID throws inside this Try and is ignored, so UID and
                    ' RowVersion keep whatever the reflection copy left.
                    If Not IsNothing(UId) Then
                        .UID = Guid.Parse(UId)
                        .RowVersion = RowVersion
                    Else
                        .UID = Nothing
                    End If
                Catch ex2 As Exception

                End Try
                ' For individuals the last name and for companies the company name both come from
                ' CoLastName. The company name is cut to its first 50 characters.
                If IsIndividual Then
                    .FirstName = FirstName
                    .LastName = CoLastName
                    .IsIndividual = True
                Else
                    .CompanyName = Left(CoLastName, 50)
                    .IsIndividual = False
                End If
                .Notes = Notes
                .DisplayID = CardID
                Dim arrAddresses(5) As MYOB.AccountRight.SDK.Contracts.Version2.Contact.Address
                For iAddresses As Integer = 1 To 5
                    arrAddresses(iAddresses - 1) = New MYOB.AccountRight.SDK.Contracts.Version2.Contact.Address
                    If Convert.ToString(CallByName(Me, "Address" & iAddresses & "AddressLine1", CallType.Get)).Trim.Length > 0 Then
                        arrAddresses(iAddresses - 1).Street = Convert.ToString(CallByName(Me, "Address" & iAddresses & "AddressLine1", CallType.Get))
                        Dim strAddress2 As String = Convert.ToString(CallByName(Me, "Address" & iAddresses & "AddressLine2", CallType.Get))
                        ' A non-blank second line is joined to Street after a newline.
                        If strAddress2.Trim.Length > 0 Then arrAddresses(iAddresses - 1).Street &= vbNewLine & strAddress2
                        arrAddresses(iAddresses - 1).State = Convert.ToString(CallByName(Me, "Address" & iAddresses & "State", CallType.Get))
                        arrAddresses(iAddresses - 1).City = Convert.ToString(CallByName(Me, "Address" & iAddresses & "City", CallType.Get))
                        arrAddresses(iAddresses - 1).PostCode = Convert.ToString(CallByName(Me, "Address" & iAddresses & "Postcode", CallType.Get))
                        arrAddresses(iAddresses - 1).Salutation = Convert.ToString(CallByName(Me, "Address" & iAddresses & "Salutation", CallType.Get))
                        arrAddresses(iAddresses - 1).City = Convert.ToString(CallByName(Me, "Address" & iAddresses & "City", CallType.Get))
                        arrAddresses(iAddresses - 1).Email = Convert.ToString(CallByName(Me, "Address" & iAddresses & "Email", CallType.Get))
                        arrAddresses(iAddresses - 1).Website = Convert.ToString(CallByName(Me, "Address" & iAddresses & "Website", CallType.Get))
                        arrAddresses(iAddresses - 1).Phone1 = Convert.ToString(CallByName(Me, "Address" & iAddresses & "Phone1", CallType.Get))
                        arrAddresses(iAddresses - 1).Phone2 = Convert.ToString(CallByName(Me, "Address" & iAddresses & "Phone2", CallType.Get))
                        arrAddresses(iAddresses - 1).Phone3 = Convert.ToString(CallByName(Me, "Address" & iAddresses & "Phone3", CallType.Get))
                        ' Location records the slot number 1 to 5 that the address came from.
                        arrAddresses(iAddresses - 1).Location = iAddresses
                    Else
                        arrAddresses(iAddresses - 1) = Nothing
                    End If
                Next
                Dim ne() As MYOB.AccountRight.SDK.Contracts.Version2.Contact.Address
                ' Keeps the slots that come before the first empty slot among slots 2 to 5.
                ' Example: slots 1, 2 and 4 filled, index 2 is Nothing, so ne = {slot 1, slot 2}
                ' and slot 4 is not sent.
                Select Case True
                    Case arrAddresses(1) Is Nothing
                        Try
                            ne = {arrAddresses(0)}
                        Catch ex2 As Exception
                            ne = Nothing

                        End Try
                    Case arrAddresses(2) Is Nothing
                        ne = {arrAddresses(0), arrAddresses(1)}
                    Case arrAddresses(3) Is Nothing
                        ne = {arrAddresses(0), arrAddresses(1), arrAddresses(2)}
                    Case arrAddresses(4) Is Nothing
                        ne = {arrAddresses(0), arrAddresses(1), arrAddresses(2), arrAddresses(3)}
                    Case Else
                        ne = {arrAddresses(0), arrAddresses(1), arrAddresses(2), arrAddresses(3), arrAddresses(4)}
                End Select
                ' When slot 1 is empty, ne holds only Nothing and Addresses is left as the
                ' reflection copy set it.
                If Not IsNothing(ne(0)) Then .Addresses = ne
                ' These assignments write Value on the LabelValue objects that the reflection copy
                ' placed on clEmployee, turning each value into text.
                If Not IsNothing(CustomField1) Then .CustomField1.Value = Convert.ToString(CustomField1.Value)
                If Not IsNothing(CustomField2) Then .CustomField2.Value = Convert.ToString(CustomField2.Value)
                If Not IsNothing(CustomField3) Then .CustomField3.Value = Convert.ToString(CustomField3.Value)
                If Not IsNothing(CustomList1) Then .CustomList1.Value = Convert.ToString(CustomList1.Value)
                If Not IsNothing(CustomList2) Then .CustomList2.Value = Convert.ToString(CustomList2.Value)
                If Not IsNothing(CustomList3) Then .CustomList3.Value = Convert.ToString(CustomList3.Value)
                ' Identifiers is a comma-separated string. For example, "A,B" becomes two
                ' Identifier records with the values A and B, and spaces are not trimmed.
                If Not IsNothing(Identifiers) Then
                    Dim arrIdentifiers As New List(Of Identifier)
                    Dim arrStrItem As String() = Identifiers.Split({","c})
                    For Each strItem As String In arrStrItem
                        Dim hxIdentifier As New Identifier
                        hxIdentifier.Value = strItem
                        arrIdentifiers.Add(hxIdentifier)
                    Next
                    .Identifiers = arrIdentifiers.ToArray
                End If
            End With

            Dim bolInsert As Boolean = False
            If IsNothing(UId) Then
                bolInsert = True
            ElseIf UId.ToString = "" Or UId.ToString = "0" Then
                bolInsert = True
            End If
            bMYOBBrivodexStillRunning = True
            If bolInsert Then
                hxEmployeeService.Insert(_ConnectedDatabase._company_file, clEmployee, _ConnectedDatabase._credentials, AddressOf MYOBHuxleyonSaveComplete, AddressOf MYOBBrivodexOnError)
            Else
                hxEmployeeService.Update(_ConnectedDatabase._company_file, clEmployee, _ConnectedDatabase._credentials, AddressOf MYOBHuxleyonSaveComplete, AddressOf MYOBBrivodexOnError)
            End If

            Return ProcessMYOBBrivodexOutput(Me.GetType.Name, MethodInfo.GetCurrentMethod.Name, "DisplayID: " & DisplayID, __LogErrors.LogEntries)


        Catch ex As Exception
            __LogErrors.AddGenericError(ex, Me.GetType.Name, MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Unhandled Error")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Maps the delivery letters E to 2, P to 1 and B to 3. Any other text gives 0, and the match
    ''' is case-sensitive, so "e" also gives 0.
    ''' </summary>
    Protected Function getInvoiceDelivery(ByVal sInvoiceDelivery As String) As Integer
        Select Case sInvoiceDelivery
            Case "E" : Return 2
            Case "P" : Return 1
            Case "B" : Return 3
            Case Else : Return 0
        End Select
    End Function
    ''' <summary>
    ''' Copies a generic employee into this object; only non-Nothing entity values overwrite
    ''' existing properties. Returns False if any step throws.
    ''' </summary>
    Public Overridable Function LoadFromGEEmployee(clGEEmployee As GEEmployeeEntity) As Boolean
        Try
            With clGEEmployee
                Dim idGuid As Guid
                ' UId is taken only when internal_id parses as a GUID. A missing version is then
                ' fetched from the server through GetRowVersion, which makes a request.
                If Not IsNothing(.internal_id) AndAlso Guid.TryParse(.internal_id, idGuid) Then
                    Me.UId = .internal_id
                    If IsNothing(.version) Then
                        Me.RowVersion = Me.GetRowVersion(Guid.Parse(Me.UId))
                    Else
                        Me.RowVersion = .version
                    End If
                End If
                If Not IsNothing(.entity_number) Then Me.DisplayID = .entity_number
                ' When is_individual is given it decides between company name and person names.
                ' Company names go to both CompanyName and CoLastName because Store reads
                ' CoLastName.
                If Not IsNothing(.is_individual) Then
                    Me.IsIndividual = .is_individual
                    If Not .is_individual Then
                        If Not IsNothing(.company_name) Then CompanyName = .company_name
                        If Not IsNothing(.company_name) Then CoLastName = .company_name
                    Else
                        If Not IsNothing(.first_name) Then FirstName = .first_name
                        If Not IsNothing(.last_name) Then LastName = .last_name
                    End If
                Else
                    ' When is_individual is not given, a blank company_name means an individual. A
                    ' Nothing company_name throws at Trim, so the method returns False.
                    Me.IsIndividual = .company_name.Trim.Length = 0
                    If Not IsNothing(.first_name) Then FirstName = .first_name
                    If Not IsNothing(.last_name) Then LastName = .last_name
                    If Not Me.IsIndividual Then Me.CompanyName = .company_name
                    If Not Me.IsIndividual Then CoLastName = .company_name
                End If
                If Not IsNothing(.custom_field_1) Then
                    If IsNothing(Me.CustomField1) Then Me.CustomField1 = New LabelValue
                    Me.CustomField1.Value = .custom_field_1
                End If
                If Not IsNothing(.custom_field_2) Then
                    If IsNothing(Me.CustomField2) Then Me.CustomField2 = New LabelValue
                    Me.CustomField2.Value = .custom_field_2
                End If
                If Not IsNothing(.custom_field_3) Then
                    If IsNothing(Me.CustomField3) Then Me.CustomField3 = New LabelValue
                    Me.CustomField3.Value = .custom_field_3
                End If
                ' The billing address and the entity-level phones, fax and email go to slot 1, and
                ' shipping addresses take slots 2, 3 and so on in list order.
                Me.LoadAddressFromGE(.billing_address, 1)
                If Not IsNothing(.phone1) Then Me.Address1Phone1 = .phone1
                If Not IsNothing(.phone2) Then Me.Address1Phone2 = .phone2
                If Not IsNothing(.phone3) Then Me.Address1Phone3 = .phone3
                If Not IsNothing(.fax) Then Me.Address1Fax = .fax
                If Not IsNothing(.contact_email) Then Me.Address1Email = .contact_email
                If Not IsNothing(.shipping_addresses) Then
                    Dim iAddressCount As Integer = 1
                    For Each sAdd As GEAddress In .shipping_addresses
                        iAddressCount += 1
                        Me.LoadAddressFromGE(sAdd, iAddressCount)
                    Next
                End If
                Dim clContact As New GEContactEntity
                If Not IsNothing(.identifiers) Then
                    Me.Identifiers = .identifiers
                End If

            End With
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Fetches just the current RowVersion of one employee. A failed request returns CStr(False),
    ''' the text "False", and an exception returns "".
    ''' </summary>
    Public Overridable Function GetRowVersion(ByVal sRecordID As Guid) As String
        Try
            If IsNothing(sRecordID) Then Return CStr(False)
            Dim hxEmployeeService As MYOB.AccountRight.SDK.Services.Contact.EmployeeService
            If _ConnectedDatabase._company_file.Uri.Host = "localhost" Then
                hxEmployeeService = New MYOB.AccountRight.SDK.Services.Contact.EmployeeService(_ConnectedDatabase._configuration)
            Else
                hxEmployeeService = New MYOB.AccountRight.SDK.Services.Contact.EmployeeService(_ConnectedDatabase._configuration, Nothing, _ConnectedDatabase._oAuthKeyService)
            End If
            bMYOBBrivodexStillRunning = True
            hxEmployeeService.Get(_ConnectedDatabase._company_file, sRecordID, _ConnectedDatabase._credentials, AddressOf MYOBHuxleyonGetComplete, AddressOf MYOBBrivodexOnError, Nothing)

            If ProcessMYOBBrivodexOutput(Me.GetType.Name, MethodInfo.GetCurrentMethod.Name, "DisplayID: " & DisplayID, __LogErrors.LogEntries) = False Then
                Return CStr(False)
            End If
            Dim clEmployee As MYOB.AccountRight.SDK.Contracts.Version2.Contact.Employee = oMYOBBrivodexObject
            ' oMYOBBrivodexObject is cast to a single Employee here, because Get returns one
            ' record rather than a paged collection.
            Return clEmployee.RowVersion
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Writes one generic address into the properties for slot iAddressID by name. A slot number
    ''' with no matching properties throws at the first call, so nothing is written for that
    ''' address.
    ''' </summary>
    Protected Overridable Function LoadAddressFromGE(clAddress As GEAddress, ByVal iAddressID As Integer) As Integer
        Try
            Try
                If IsNothing(clAddress) Then Return 0
                With clAddress
                    CallByName(Me, "Address" & iAddressID & "AddressLine1", CallType.Set, clAddress.address_line_1)
                    If Not IsNothing(.address_line_2) Then CallByName(Me, "Address" & iAddressID & "AddressLine2", CallType.Set, .address_line_2)
                    If Not IsNothing(.address_line_3) Then CallByName(Me, "Address" & iAddressID & "AddressLine3", CallType.Set, .address_line_3)
                    If Not IsNothing(.address_line_4) Then CallByName(Me, "Address" & iAddressID & "AddressLine4", CallType.Set, .address_line_4)
                    If Not IsNothing(.state_name) Then CallByName(Me, "Address" & iAddressID & "State", CallType.Set, .state_name)
                    If Not IsNothing(.city_name) Then CallByName(Me, "Address" & iAddressID & "City", CallType.Set, .city_name)
                    If Not IsNothing(.country_name) Then CallByName(Me, "Address" & iAddressID & "Country", CallType.Set, .country_name)
                    If Not IsNothing(.post_code) Then CallByName(Me, "Address" & iAddressID & "PostCode", CallType.Set, .post_code)
                    If Not IsNothing(.attn_name) Then CallByName(Me, "Address" & iAddressID & "ContactName", CallType.Set, .attn_name)
                End With
            Catch ex As Exception
                Return 0
            End Try


        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Returns the UID of the first employee with any address email equal to sEmailAddress. The
    ''' result is "" for an empty input or no match, and Nothing for a failed request or an
    ''' exception.
    ''' </summary>
    Public Overridable Function GetSingleRecordIDFromEmail(sEmailAddress As String) As String
        Try
            If sEmailAddress = "" Then Return ""
            Dim sSkip As String = ""
            ' Single quotes in the email are doubled for the OData literal, as in Load, and the
            ' any() filter checks every address of each employee.
            Dim sCriteria As String = "?$filter=Addresses/any(x: x/Email eq '" & sEmailAddress.Replace("'", "''") & "')"

            Dim hxEmployeeService As MYOB.AccountRight.SDK.Services.Contact.EmployeeService
            If _ConnectedDatabase._company_file.Uri.Host = "localhost" Then
                hxEmployeeService = New MYOB.AccountRight.SDK.Services.Contact.EmployeeService(_ConnectedDatabase._configuration)
            Else
                hxEmployeeService = New MYOB.AccountRight.SDK.Services.Contact.EmployeeService(_ConnectedDatabase._configuration, Nothing, _ConnectedDatabase._oAuthKeyService)
            End If

            ' $top=1 asks for one match only, so when several employees share the email, which one
            ' is returned depends on the server's order.
            sSkip = "&$top=1"
            bMYOBBrivodexStillRunning = True
            oMYOBBrivodexObject = Nothing
            hxEmployeeService.GetRange(_ConnectedDatabase._company_file, sCriteria & sSkip, _ConnectedDatabase._credentials, AddressOf MYOBHuxleyonGetComplete, AddressOf MYOBBrivodexOnError, Nothing)
            If ProcessMYOBBrivodexOutput(Me.GetType.Name, MethodInfo.GetCurrentMethod.Name, "DisplayID: " & DisplayID, __LogErrors.LogEntries) = False Then Return Nothing

            Dim clEmployee As MYOB.AccountRight.SDK.Contracts.Version2.PagedCollection(Of MYOB.AccountRight.SDK.Contracts.Version2.Contact.Employee) = oMYOBBrivodexObject
            If clEmployee.Items.Count > 0 Then

                Return clEmployee.Items(0).UID.ToString
            Else
                Return ""
            End If
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

End Class
End Namespace
