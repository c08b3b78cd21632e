' Moves customer cards between this table layer and the MYOB AccountRight customer service through
' the SDK. Load and LoadByRecordID read one card, by DisplayID or by UID, into this object, mostly
' by copying properties by name through late binding. Store goes the other way: it builds a new
' SDK Customer from this object, from the numbered address fields read by name, and from a tax
' code chosen in the settings, then inserts it when UId is Nothing and updates it otherwise.
' GetDataObjects and the two GetRecordID lookups page through the service, and the lookups fill a
' NameValueCollection passed ByRef that maps a DisplayID, or "E:" plus an email, to the card's UID
' string. Each service object is built from the configuration, OAuth key service and credentials
' held in _ConnectedDatabase, and most failures are caught and returned as False, Nothing or "".
Imports MYOB.AccountRight.SDK.Contracts.Version2
Imports MYOB.AccountRight.SDK.Contracts.Version2.Contact
Imports MYOB.AccountRight.SDK.Services
Imports PrisaVel.Tagging

Namespace Tables.MYOB_Brivodex
Public Class CustomerCard
    Inherits RalleBex.Tables.MYOB.CustomerCard

#Region "Variables"



    ''' <summary>
    ''' Backing fields that subclasses can reach. For a company card, Store replaces the copied
    ''' CompanyName with CoLastName, so _CompanyName only reaches MYOB for individuals.
    ''' </summary>
    Protected _CompanyName As String
    Protected _IsIndividual As Boolean
    Protected _IsActive As Boolean
    Protected _CurrentBalance As Decimal
#End Region
    Public Property CompanyName() As String
        Get
            Return _CompanyName
        End Get
        Set(ByVal Value As String)
            _CompanyName = Value
        End Set
    End Property

    ''' <summary>
    ''' LastName has no field of its own and reads and writes the base field _CoLastName. A LastName
    ''' copied in by Load or LoadByRecordID therefore lands where Store reads the surname or company
    ''' name through CoLastName.
    ''' </summary>
    Public Property LastName() As String
        Get
            Return _CoLastName
        End Get
        Set(ByVal Value As String)
            _CoLastName = Value
        End Set
    End Property

    Public Property IsIndividual() As Boolean

        Get
            Return _IsIndividual
        End Get

        Set(value As Boolean)
            Try
                _IsIndividual = value
            Catch ex As Exception

            End Try
        End Set
    End Property

    ''' <summary>
    ''' DisplayID is backed by the base field _CardID. Store sends Me.CardID as the DisplayID and
    ''' quotes this property in its error messages.
    ''' </summary>
    Public Property DisplayID() As String
        Get
            Return _CardID
        End Get
        Set(ByVal Value As String)
            _CardID = Value
        End Set
    End Property


    Public Property IsActive() As Boolean
        Get
            Return _IsActive
        End Get
        Set(ByVal Value As Boolean)
            _IsActive = Value
        End Set
    End Property

    Private _Addresses() As CardAddress
    Public Property Addresses() As CardAddress()

        Get
            Return _Addresses
        End Get
        Set(ByVal Value As CardAddress())
            _Addresses = Value
        End Set
    End Property


    ''' <summary>
    ''' Store writes only the Value of each custom list and field into the SDK object, converted to
    ''' a string.
    ''' </summary>
    Private _CustomList1 As LabelValue
    Public Property CustomList1() As LabelValue
        Get
            Return _CustomList1
        End Get
        Set(ByVal Value As LabelValue)
            _CustomList1 = Value
        End Set
    End Property


    Private _CustomList2 As LabelValue
    Public Property CustomList2() As LabelValue
        Get
            Return _CustomList2
        End Get
        Set(ByVal Value As LabelValue)
            _CustomList2 = Value
        End Set
    End Property


    Private _CustomList3 As LabelValue
    Public Property CustomList3() As LabelValue
        Get
            Return _CustomList3
        End Get
        Set(ByVal Value As LabelValue)
            _CustomList3 = Value
        End Set
    End Property

    Private _CustomField1 As LabelValue
    Public Property CustomField1() As LabelValue
        Get
            Return _CustomField1
        End Get
        Set(ByVal Value As LabelValue)
            _CustomField1 = Value
        End Set
    End Property
    Private _CustomField2 As LabelValue
    Public Property CustomField2() As LabelValue
        Get
            Return _CustomField2
        End Get
        Set(ByVal Value As LabelValue)
            _CustomField2 = Value
        End Set
    End Property
    Private _CustomField3 As LabelValue
    Public Property CustomField3() As LabelValue
        Get
            Return _CustomField3
        End Get
        Set(ByVal Value As LabelValue)
            _CustomField3 = Value
        End Set
    End Property
    Public Property CurrentBalance() As Decimal
        Get
            Return _CurrentBalance
        End Get
        Set(ByVal Value As Decimal)
            _CurrentBalance = Value
        End Set
    End Property

    ''' <summary>
    ''' LoadByRecordID copies values into the object already held here, so it must be set beforehand
    ''' for them to land. Store builds fresh selling details instead of sending this one.
    ''' </summary>
    Private _SellingDetails As SellingDetails
    Public Property SellingDetails() As SellingDetails
        Get
            Return _SellingDetails
        End Get
        Set(ByVal Value As SellingDetails)
            _SellingDetails = Value
        End Set
    End Property


    Private _paymentDetails As PaymentDetails
    Public Property paymentDetails() As paymentDetails
        Get
            Return _paymentDetails
        End Get
        Set(ByVal value As paymentDetails)
            _paymentDetails = value
        End Set
    End Property

    Private _LastModified As DateTime
    Public Property LastModified() As DateTime
        Get
            Return _LastModified
        End Get
        Set(ByVal Value As DateTime)
            _LastModified = Value
        End Set
    End Property

    Private _PhotoURI As String
    Public Property PhotoURI() As String
        Get
            Return _PhotoURI
        End Get
        Set(ByVal Value As String)
            _PhotoURI = Value
        End Set
    End Property

    Private _URI As String
    Public Property URI() As String
        Get
            Return _URI
        End Get
        Set(ByVal Value As String)
            _URI = Value
        End Set
    End Property

    ''' <summary>
    ''' Filled by LoadByRecordID, and by Load's name-matched copy, then sent back together with the
    ''' UID when Store updates an existing card.
    ''' </summary>
    Private _RowVersion As String
    Public Property RowVersion() As String
        Get
            Return _RowVersion
        End Get
        Set(ByVal Value As String)
            _RowVersion = Value
        End Set
    End Property


    ''' <summary>
    ''' The card's MYOB UID as a GUID string. Nothing means the card is new, which makes Store
    ''' insert rather than update.
    ''' </summary>
    Private _UId As String
    Public Property UId() As String
        Get
            Return _UId
        End Get
        Set(ByVal Value As String)
            _UId = Value
        End Set
    End Property

    Public Sub New(Optional ByVal InputTable As String = "MYOB.Category", Optional ByVal IndexField As String = "AccountNumber", Optional ByVal OutputTable As String = "MYOB.Import_Categories")
        MyBase.New(InputTable, IndexField, OutputTable)
    End Sub
    ''' <summary>
    ''' Finds the card whose DisplayID equals CardID. Single quotes in CardID are doubled so the
    ''' value stays one OData literal, e.g. AB'C is sent as 'AB''C'.
    ''' </summary>
    Public Overrides Function Load(Optional ByVal sRecordID As Double = 0, Optional ByVal CardID As String = "") As Boolean
        Try

            ' Retrieve the customers matching the card id from the Customer Service
            Dim customer As PagedCollection(Of Customer) = New Global.MYOB.AccountRight.SDK.Services.Contact.CustomerService(_ConnectedDatabase._configuration, Nothing, _ConnectedDatabase._oAuthKeyService).GetRange(_ConnectedDatabase._company_file, "$filter=DisplayID eq '" & Replace(CardID, "'", "''") & "'", _ConnectedDatabase._credentials)

            ' Exactly one match is required. Zero cards, or several cards with that DisplayID,
            ' return False and leave this object unchanged.
            If customer.Count = 1 Then
                Dim myob_customer_1 As Customer = customer.Items(0)
                ' Sets each readable property of the SDK Customer on the property of the same name
                ' here. A name this class lacks, or a value that will not convert, throws and is
                ' skipped, so only matching names are filled.
                For Each prop As System.Reflection.PropertyInfo In myob_customer_1.GetType.GetProperties
                    If prop.CanRead Then
                        Try
                            CallByName(Me, prop.Name, CallType.Set, CallByName(myob_customer_1, prop.Name, CallType.Get))
                        Catch ex As Exception
                        End Try
                    End If
                Next
                ' UID is a Guid on the SDK side and a string here, so it is set explicitly after
                ' the name-matched copy.
                Me.UId = myob_customer_1.UID.ToString()
                Return True

            End If
            Return False


        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' sRecordID must be a GUID string. Nothing returns False at once, and a malformed value makes
    ''' Guid.Parse throw, which also ends in False.
    ''' </summary>
    Public Function LoadByRecordID(ByVal sRecordID As String) As Boolean
        Try

            If IsNothing(sRecordID) Then Return False

            ' Retrieve the customer matching the record id from the Customer Service
            Dim customer As Customer = New Global.MYOB.AccountRight.SDK.Services.Contact.CustomerService(_ConnectedDatabase._configuration, Nothing, _ConnectedDatabase._oAuthKeyService).Get(_ConnectedDatabase._company_file, Guid.Parse(sRecordID), _ConnectedDatabase._credentials)

            ' Proceeds only when the returned card carries the UID that was asked for.
            If customer.UID = Guid.Parse(sRecordID) Then

                ' Unlike Load, this copies only identity fields and selling details, and every
                ' other property keeps its current value.
                With customer
                    Me.UId = .UID.ToString()
                    Me.RowVersion = .RowVersion
                    Me.LastName = .LastName
                    Me.FirstName = .FirstName
                    Me.DisplayID = .DisplayID
                    Me.CompanyName = .CompanyName

                    ' Copies each readable selling-details property into the existing
                    ' Me.SellingDetails. If that is Nothing, every CallByName throws and is
                    ' swallowed, so nothing is copied but True is still returned.
                    For Each prop As System.Reflection.PropertyInfo In .SellingDetails.GetType.GetProperties

                        If prop.CanRead Then
                            Try
                                CallByName(Me.SellingDetails, prop.Name, CallType.Set, CallByName(.SellingDetails, prop.Name, CallType.Get))

                            Catch ex As Exception
                            End Try
                        End If

                    Next

                End With

                Return True
            End If
            Return False


        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns the SDK Customer objects themselves, not CustomerCard instances, read 500 at a time.
    ''' sCriteria is an OData query fragment that gets the paging terms appended. On any error the
    ''' error is logged and Nothing is returned.
    ''' </summary>
    Public Overrides Function GetDataObjects( _
                                   Optional ByVal sCriteria As String = "", _
                                   Optional ByVal sOrdering As String = "" _
                               ) As ArrayList
        Try
            Dim arResults As New ArrayList
            Dim RC As Integer = 0
            Dim rangeCrit As String = ""

            Dim MService As New Global.MYOB.AccountRight.SDK.Services.Contact.CustomerService(_ConnectedDatabase._configuration, Nothing, _ConnectedDatabase._oAuthKeyService)


            Do
                ' With no criteria, the paging terms start the query with "?". Otherwise they are
                ' joined to the criteria with "&".
                If sCriteria = "" Then
                    rangeCrit = "?" & "$skip=" & RC & "&$top=" & 500
                Else
                    rangeCrit = "&" & "$skip=" & RC & "&$top=" & 500
                End If
                Dim customers As PagedCollection(Of Customer)
                customers = MService.GetRange(_ConnectedDatabase._company_file, sCriteria & rangeCrit, _ConnectedDatabase._credentials)

                For Each myob_customer As Customer In customers.Items
                    arResults.Add(myob_customer)
                Next myob_customer
                With customers
                    ' The loop treats Count as the total number of matches. With Count 1200 it
                    ' reads skips 0, 500 and 1000 and then stops, and with Count 500 or fewer it
                    ' stops after the first page.
                    If .Count > RC And .Count > (500 + RC) Then
                        RC = RC + 500
                    Else
                        Exit Do
                    End If
                End With
            Loop
            RC = 0
            Return arResults


        Catch ex As Exception
            __LogErrors.AddGenericError(ex, Me.GetType.Name, Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Unhandled Error", "")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns True once the insert or update call returns without throwing. It returns False after
    ''' logging on any failure, and nothing is sent when the configured tax code cannot be found.
    ''' </summary>
    Public Overrides Function Store(Optional ByVal bolUpdateDuplicates As Boolean = False, Optional ByVal SpecifiedKeyValue As String = "", Optional ByVal SaveParent As Boolean = False) As Boolean

        Try
            Dim tax_obj As Global.MYOB.AccountRight.SDK.Services.GeneralLedger.TaxCodeService = New Global.MYOB.AccountRight.SDK.Services.GeneralLedger.TaxCodeService(_ConnectedDatabase._configuration, Nothing, _ConnectedDatabase._oAuthKeyService)
            ' The tax code to look for is read from the profile's MYOB settings through GetReg.
            Dim tax_out_code As String = ModTransfer.clCommon.GetReg(_ConnectedDatabase.PROFILE & "\MYOB", "cust_taxcode", "S15")
            ' One GetRange call with no query. The first tax code whose Code equals the setting is
            ' taken, and if none matches, tax stays Nothing.
            Dim tax_cc As PagedCollection(Of Global.MYOB.AccountRight.SDK.Contracts.Version2.GeneralLedger.TaxCode) = tax_obj.GetRange(_ConnectedDatabase._company_file, Nothing, _ConnectedDatabase._credentials)
            Dim tax As Global.MYOB.AccountRight.SDK.Contracts.Version2.GeneralLedger.TaxCode = Nothing

            For Each t As Global.MYOB.AccountRight.SDK.Contracts.Version2.GeneralLedger.TaxCode In tax_cc.Items
                If t.Code = tax_out_code Then
                    tax = t
                    Exit For
                End If
            Next

            ' Create the Customer Service and a new customer object
            Dim mobject As Global.MYOB.AccountRight.SDK.Services.Contact.CustomerService = New Global.MYOB.AccountRight.SDK.Services.Contact.CustomerService(_ConnectedDatabase._configuration, Nothing, _ConnectedDatabase._oAuthKeyService)
            Dim myob_customer_1 As New Global.MYOB.AccountRight.SDK.Contracts.Version2.Contact.Customer()

            With myob_customer_1
                ' The reverse of Load: each readable Customer property is set from the same-named
                ' property here, skipping any that fail. The explicit assignments below then
                ' overwrite the fields that need mapping.
                For Each prop As System.Reflection.PropertyInfo In myob_customer_1.GetType.GetProperties
                    If prop.CanRead Then
                        Try
                            CallByName(myob_customer_1, prop.Name, CallType.Set, CallByName(Me, prop.Name, CallType.Get))

                        Catch ex As Exception
                        End Try
                    End If

                Next





                Try
                    ' A UId marks an existing card, so its UID and RowVersion go with it for the
                    ' update. With no UId, the UID is left as an empty Guid. A UId that is not a
                    ' GUID makes Parse throw here, and that exception is swallowed.
                    If Not IsNothing(Me.UId) Then
                        .UID = Guid.Parse(Me.UId)
                        .RowVersion = Me.RowVersion
                    Else
                        .UID = Nothing
                    End If
                Catch ex As Exception

                End Try
                ' A non-blank first name makes the card an individual with CoLastName as the
                ' surname; otherwise CoLastName becomes the company name. Trim turns a Nothing
                ' first name into "", so that case takes the company branch.
                If Trim(Me.FirstName).Length > 0 Then
                    .FirstName = Me.FirstName
                    .LastName = Me.CoLastName
                    .IsIndividual = True
                Else

                    .CompanyName = Me.CoLastName
                    .IsIndividual = False

                End If
                .Notes = Me.Notes
                .DisplayID = Me.CardID

                ' Six slots (0 to 5) are declared, but only slots 0 to 4 are filled, one for each
                ' numbered set of fields Address1 to Address5, read from this object by name.
                Dim addresses(5) As Address
                For i As Integer = 1 To 5
                    addresses(i - 1) = New Address()
                    ' An address is built only when its AddressLine1 is not blank, and its
                    ' Location is its number from 1 to 5. A blank one becomes Nothing.
                    If Convert.ToString(CallByName(Me, "Address" & i & "AddressLine1", CallType.Get)).Trim.Length > 0 Then
                        addresses(i - 1).Street = Convert.ToString(CallByName(Me, "Address" & i & "AddressLine1", CallType.Get))
                        addresses(i - 1).State = Convert.ToString(CallByName(Me, "Address" & i & "State", CallType.Get))
                        addresses(i - 1).City = Convert.ToString(CallByName(Me, "Address" & i & "City", CallType.Get))
                        addresses(i - 1).PostCode = Convert.ToString(CallByName(Me, "Address" & i & "Postcode", CallType.Get))
                        addresses(i - 1).Salutation = Convert.ToString(CallByName(Me, "Address" & i & "Salutation", CallType.Get))
                        addresses(i - 1).City = Convert.ToString(CallByName(Me, "Address" & i & "City", CallType.Get))
                        addresses(i - 1).Email = Convert.ToString(CallByName(Me, "Address" & i & "Email", CallType.Get))
                        addresses(i - 1).Website = Convert.ToString(CallByName(Me, "Address" & i & "Website", CallType.Get))
                        addresses(i - 1).Phone1 = Convert.ToString(CallByName(Me, "Address" & i & "Phone1", CallType.Get))
                        addresses(i - 1).Phone2 = Convert.ToString(CallByName(Me, "Address" & i & "Phone2", CallType.Get))
                        addresses(i - 1).Phone3 = Convert.ToString(CallByName(Me, "Address" & i & "Phone3", CallType.Get))

                        addresses(i - 1).Location = i
                    Else
                        addresses(i - 1) = Nothing
                    End If
                Next

                Dim tmpaddresses() As Address
                ' Only the slots before the first empty one among slots 2 to 5 are sent. With
                ' addresses 1, 2 and 4 filled, slot 3 is Nothing, so only addresses 1 and 2 go.
                ' Slot 1 is included in every case.
                Select Case True
                    Case (addresses(1) Is Nothing)
                        Try
                            tmpaddresses = {addresses(0)}
                        Catch ex As Exception
                            tmpaddresses = Nothing
                        End Try
                    Case (addresses(2) Is Nothing)
                        tmpaddresses = {addresses(0), addresses(1)}
                    Case (addresses(3) Is Nothing)
                        tmpaddresses = {addresses(0), addresses(1), addresses(2)}
                    Case (addresses(4) Is Nothing)
                        tmpaddresses = {addresses(0), addresses(1), addresses(2), addresses(3)}
                    Case Else
                        tmpaddresses = {addresses(0), addresses(1), addresses(2), addresses(3), addresses(4)}
                End Select


                .Addresses = tmpaddresses

                ' Selling details are built fresh here, replacing anything the property copy set,
                ' with zero sale layout and hourly billing rate.
                .SellingDetails = New CustomerSellingDetails()
                With .SellingDetails
                    .SaleLayout = 0 ' may need to do this array lookup in the future but for namespace, 0 is OK
                    .HourlyBillingRate = 0
                    Dim _taxcodelink As New Global.MYOB.AccountRight.SDK.Contracts.Version2.GeneralLedger.TaxCodeLink()
                    Try
                        ' The same tax code link serves both sale and freight tax. If no code
                        ' matched the setting, tax is Nothing and reading its UID throws, so Store
                        ' logs a hint and returns False before anything is sent.
                        _taxcodelink.UID = tax.UID
                        .TaxCode = _taxcodelink
                        .FreightTaxCode = _taxcodelink
                    Catch ex As Exception
                        __LogErrors.AddGenericError(ex, Me.GetType.Name, Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Unable to select the default Tax code for customer, did you select a default tax code in Options > MYOB?", "")
                        Return False
                    End Try

                    .InvoiceDelivery = getInvoiceDelivery(Me.InvoiceDelivery)


                End With

                ' Each value is written as a string into the SDK object's own field of the same
                ' name, which the property copy above must have set. If that field is still
                ' Nothing, the assignment throws and Store returns False through the outer
                ' handler.
                If Not IsNothing(Me.CustomField1) Then .CustomField1.Value = Convert.ToString(Me.CustomField1.Value)
                If Not IsNothing(Me.CustomField2) Then .CustomField2.Value = Convert.ToString(Me.CustomField2.Value)
                If Not IsNothing(Me.CustomField3) Then .CustomField3.Value = Convert.ToString(Me.CustomField3.Value)

                If Not IsNothing(Me.CustomList1) Then .CustomList1.Value = Convert.ToString(Me.CustomList1.Value)
                If Not IsNothing(Me.CustomList2) Then .CustomList2.Value = Convert.ToString(Me.CustomList2.Value)
                If Not IsNothing(Me.CustomList3) Then .CustomList3.Value = Convert.ToString(Me.CustomList3.Value)


            End With
            ' The same UId test as above chooses Insert for a new card and Update for an existing
            ' one. Neither result is read, so success only means the call did not throw.
            If IsNothing(Me.UId) Then
                ' Add the object to the customer service
                mobject.Insert(_ConnectedDatabase._company_file, myob_customer_1, _ConnectedDatabase._credentials)

            Else
                ' Update the object in the customer service
                mobject.Update(_ConnectedDatabase._company_file, myob_customer_1, _ConnectedDatabase._credentials)

            End If


            Return True


        Catch ex As Exception

            Try
                ' The SDK's validation and communication exceptions are told apart by type name
                ' and logged with the card's DisplayID. Every path here returns False.
                Select Case ex.GetType.Name
                    Case "ApiValidationException"
                        __LogErrors.AddGenericError(ex, Me.GetType.Name, Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Error saving customer card (Validation)", "DisplayID: " & Me.DisplayID)
                    Case "ApiCommunicationException"
                        __LogErrors.AddGenericError(ex, Me.GetType.Name, Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Error saving customer card (Communication)", "DisplayID: " & Me.DisplayID)
                    Case Else
                        __LogErrors.AddGenericError(ex, Me.GetType.Name, Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Error saving customer card", "DisplayID: " & Me.DisplayID)
                End Select

                Return False

            Catch ex2 As Exception
                __LogErrors.AddGenericError(ex, Me.GetType.Name, Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Unhandled Error", "")
                Return False
            End Try
        End Try
    End Function

    ''' <summary>
    ''' Maps the one-letter code E, P or B to the integer assigned to the SDK's InvoiceDelivery. Any
    ''' other value, Nothing included, gives 0.
    ''' </summary>
    Protected Function getInvoiceDelivery(ByVal sInvoiceDelivery As String) As Integer
        Select Case sInvoiceDelivery
            Case "E"
                Return 2
            Case "P"
                Return 1
            Case "B"
                Return 3
            Case Else
                Return 0
        End Select
    End Function

    ''' <summary>
    ''' Looks up a card's UID string by its DisplayID, using nvmCustValues as a cache. MYOB is
    ''' queried only when the cache is missing or lacks the ID and credentials are set. The function
    ''' returns Nothing when a cache exists but lacks the ID. It returns "" on any error, including
    ''' a Nothing cache left by a search that found no cards. sCashCardID must not be Nothing, since
    ''' calling Trim on it would throw.
    ''' </summary>
    Public Overrides Function GetRecordIDFromCustID( _
                        ByVal customerid As String, _
                        ByRef nvmCustValues As System.Collections.Specialized.NameValueCollection, ByVal sCashCardID As String) As String
        Try
            ' The cache is handed back through ByRef and reused by later calls, and is read again
            ' when it does not hold the ID. With no credentials and no cache, the lookup below
            ' throws and the function returns "".
            If (nvmCustValues Is Nothing OrElse nvmCustValues.Item(customerid) Is Nothing) = True AndAlso Not IsNothing(_ConnectedDatabase._credentials) Then
                Dim MService As Global.MYOB.AccountRight.SDK.Services.Contact.CustomerService = New Global.MYOB.AccountRight.SDK.Services.Contact.CustomerService(_ConnectedDatabase._configuration, Nothing, _ConnectedDatabase._oAuthKeyService)
                Dim filt As String = ""
                ' A blank customerid gives an empty prefix, so startswith matches every card.
                If sCashCardID.Trim <> "" Then
                    ' Only cards whose DisplayID starts with the first character of this
                    ' customerid are read, plus the cash card. A later lookup for an ID the
                    ' cache does not hold rebuilds it for that ID's first character. Quotes are
                    ' doubled to stay inside the OData string literal.
                    filt = "$filter=startswith(DisplayID, '" & Replace(Left(customerid.Trim, 1), "'", "''") & "') eq true or DisplayID eq '" & Replace(sCashCardID, "'", "''") & "'"
                Else
                    filt = "$filter=startswith(DisplayID, '" & Replace(Left(customerid.Trim, 1), "'", "''") & "') eq true"
                End If


                Dim arResults As New ArrayList
                Dim RC As Integer = 0
                Dim rangeCrit As String = ""
                Do
                    ' filt is never empty at this point, so the paging terms are always joined
                    ' with "&".
                    If filt.Trim = "" Then
                        rangeCrit = "?" & "$skip=" & RC & "&$top=" & 500
                    Else
                        rangeCrit = "&" & "$skip=" & RC & "&$top=" & 500
                    End If
                    Dim customers As PagedCollection(Of Customer)
                    customers = MService.GetRange(_ConnectedDatabase._company_file, filt & rangeCrit, _ConnectedDatabase._credentials)

                    For Each myob_customer As Customer In customers.Items
                        arResults.Add(myob_customer)
                    Next myob_customer
                    With customers
                        ' The same paging rule as GetDataObjects: pages of 500 until the next skip
                        ' would reach Count.
                        If .Count > RC And .Count > (500 + RC) Then
                            RC = RC + 500
                        Else
                            Exit Do
                        End If
                    End With
                Loop
                RC = 0
                If arResults.Count > 0 Then
                    ' If the search finds no cards, the old cache is kept as it was. Keys in a
                    ' NameValueCollection built this way ignore case, so DisplayID lookups ignore
                    ' case too.
                    nvmCustValues = New System.Collections.Specialized.NameValueCollection
                    For Each myob_customer As Customer In arResults
                        Try
                            ' The Try skips a card whose DisplayID is Nothing.
                            nvmCustValues.Add(myob_customer.DisplayID.ToString, myob_customer.UID.ToString)
                        Catch ex As Exception

                        End Try
                        ' DoEvents lets the UI keep processing messages while a large result set
                        ' is indexed.
                        Application.DoEvents()
                    Next

                End If
            End If

            Return nvmCustValues.Item(customerid)

        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Finds a card's UID string by the email on its first address. When nvmCustEmailValues is
    ''' Nothing, the first call reads every card into it, and later calls reuse it. Keys are "E:"
    ''' plus the lowercased, trimmed email. Returns Nothing when the address is not in the cache or
    ''' on any error.
    ''' </summary>
    Public Overrides Function GetRecordIDFromEmail(ByVal sEmailAddress As String, ByRef nvmCustEmailValues As System.Collections.Specialized.NameValueCollection) As String
        Try
            ' In VB a Nothing string compares equal to "", so both an empty and a missing address
            ' fall back to this card's own Address1 email.
            If sEmailAddress = "" Then
                sEmailAddress = Me._Address1Email
            End If
            If nvmCustEmailValues Is Nothing Then
                Dim arResults As New ArrayList

                Dim RC As Integer = 0
                Dim rangeCrit As String = ""
                ' Creating the cache before paging means a run that finds no cards still leaves an
                ' empty, non-Nothing cache, so later calls do not query again.
                nvmCustEmailValues = New System.Collections.Specialized.NameValueCollection
                Do
                    Dim cr As String = ""

                    Dim MService As New Global.MYOB.AccountRight.SDK.Services.Contact.CustomerService(_ConnectedDatabase._configuration, Nothing, _ConnectedDatabase._oAuthKeyService)

                    ' cr stays empty, so no filter is applied and every card is read, 5000 per
                    ' request.
                    rangeCrit = "?$top=5000&$skip=" & RC & ""
                    Dim customers As PagedCollection(Of Customer)
                    customers = MService.GetRange(_ConnectedDatabase._company_file, cr & rangeCrit, _ConnectedDatabase._credentials)

                    For Each myob_customer As Customer In customers.Items
                        arResults.Add(myob_customer)
                    Next myob_customer
                    With customers
                        ' This loop stops only once the skip reaches or passes Count. With Count
                        ' 12000 it requests skips 0, 5000, 10000 and 15000, the last one past the
                        ' end, and then stops. With Count 0 it makes one request.
                        If .Count > RC Then
                            RC = RC + 5000
                        Else
                            Exit Do
                        End If
                    End With
                Loop
                RC = 0
                If arResults.Count > 0 Then
                    nvmCustEmailValues = New System.Collections.Specialized.NameValueCollection
                    For Each ocust As Customer In arResults
                        Try
                            ' Only the first element of Addresses is checked. A card with no
                            ' addresses, or with a Nothing email, throws inside the Try and is
                            ' skipped.
                            If ocust.Addresses.Count > 0 Then
                                If ocust.Addresses().ElementAtOrDefault(0).Email.ToLower.Trim.Length > 0 Then
                                    ' This check keeps the UID of the first card seen for a
                                    ' repeated email, because Add on an existing key would append
                                    ' a second value to it.
                                    If nvmCustEmailValues("E:" & ocust.Addresses().ElementAtOrDefault(0).Email.ToLower.Trim) Is Nothing Then
                                        nvmCustEmailValues.Add("E:" & ocust.Addresses().ElementAtOrDefault(0).Email.ToLower.Trim, ocust.UID.ToString)

                                    End If

                                End If

                            End If
                        Catch ex As Exception

                        End Try
                        Application.DoEvents()
                    Next
                End If
            End If

            ' The requested address is normalised the same way as the keys before the lookup.
            Return nvmCustEmailValues("E:" & sEmailAddress.ToLower.Trim)

        Catch ex As Exception
            Return Nothing
        End Try
    End Function
End Class
End Namespace
