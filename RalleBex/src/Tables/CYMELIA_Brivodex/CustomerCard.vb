Imports CardAddress = MYOB.AccountRight.SDK.Contracts.Version2.Contact.Address
Imports RalleBex.Tables.CYMELIA
Imports RalleBex.Tables.GenericEntites
Imports RalleBex.Tables.CYMELIA.GenericEntities.MYOB
Imports RalleBex.Tables.GenericEntites.MYOB
Imports RalleBex.Tables.GenericEntites.MYOBBrivodex

Namespace Tables.CYMELIA_Brivodex


    ''' <summary>
    ''' Maps a MYOB AccountRight customer card to and from this program's card fields and the
    ''' generic customer entity. Every request builds its own CustomerService and reads the result
    ''' from oMYOBBrivodexObject after ProcessMYOBBrivodexOutput returns True.
    ''' </summary>
    Public Class CustomerCard : Inherits CYMELIA.CustomerCard


        ''' <summary>
        ''' Holds the company name. Store's reflection loop copies it onto the SDK card under
        ''' CompanyName whenever it is set. For a company, though, the later explicit assignment
        ''' from CoLastName overwrites it, so changing only this field does not change a company's
        ''' saved name.
        ''' </summary>
        Protected _CompanyName As String
        ''' <summary>
        ''' Nothing means the card type is unknown. Store then leaves IsIndividual and the name
        ''' fields as the reflection copy and the fetched record gave them. True or False selects
        ''' the individual or company branch there.
        ''' </summary>
        Protected _IsIndividual As Nullable(Of Boolean)
        ''' <summary>
        ''' Filled and sent only through the reflection loops in Load and Store, which match SDK
        ''' properties by the name IsActive. No explicit code in this class reads or writes it.
        ''' </summary>
        Protected _IsActive As Nullable(Of Boolean)

        ''' <summary>
        ''' A Decimal is never Nothing, so whenever the SDK card has a CurrentBalance property,
        ''' Store's reflection loop tries to copy this value onto it, a zero balance included. If
        ''' the SDK property cannot be set, the throw is swallowed there.
        ''' </summary>
        Protected _CurrentBalance As Decimal
        Property CompanyName() As String
            Get
                Return _CompanyName
            End Get
            Set(ByVal Value As String)
                _CompanyName = Value
            End Set
        End Property


        ''' <summary>
        ''' LastName and CoLastName share _CoLastName, so a company name stored in CoLastName also
        ''' reads back as LastName.
        ''' </summary>
        Public Property LastName() As String
            Get
                Return _CoLastName
            End Get
            Set(ByVal Value As String)
                _CoLastName = Value
            End Set
        End Property

        Property IsIndividual() As Nullable(Of Boolean)
            Get
                Return _IsIndividual
            End Get
            Set(ByVal Value As Nullable(Of Boolean))
                Try
                    _IsIndividual = Value
                Catch ex As Exception

                End Try
            End Set
        End Property
        ''' <summary>
        ''' DisplayID reads and writes the same field as CardID.
        ''' </summary>
        Property DisplayID() As String
            Get
                Return _CardID
            End Get
            Set(ByVal Value As String)
                _CardID = Value
            End Set
        End Property
        Property IsActive() As Nullable(Of Boolean)
            Get
                Return _IsActive
            End Get
            Set(ByVal Value As Nullable(Of Boolean))
                _IsActive = Value
            End Set
        End Property


        ''' <summary>
        ''' Load's reflection copy fills this from the SDK Addresses array, since CardAddress is
        ''' that SDK Address type. Store's reflection loop copies it back when set, so these become
        ''' the starting addresses that the Address1 to Address5 slots then overwrite.
        ''' </summary>
        Private _Addresses As CardAddress()
        Public Property Addresses As CardAddress()
            Get
                Return _Addresses
            End Get
            Set(value As CardAddress())
                _Addresses = value
            End Set
        End Property
        ''' <summary>
        ''' LoadFromGECustomer writes into the Value of this object rather than replacing it, so the
        ''' LabelValue must already exist before that call. Store copies only its Value, as text,
        ''' into the matching custom list already on the SDK record.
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


        ''' <summary>
        ''' Store turns a non-Nothing LabelValue here into a new SDK Identifier holding the text of
        ''' its Value. LoadFromGECustomer writes custom_field_1 into the existing object, so it must
        ''' be created first or that call returns False.
        ''' </summary>
        Private _CustomField1 As LabelValue
        Public Property CustomField1 As LabelValue
            Get
                Return _CustomField1
            End Get
            Set(ByVal Value As LabelValue)
                _CustomField1 = Value
            End Set
        End Property
        Private _CustomField2 As LabelValue
        Public Property CustomField2 As LabelValue
            Get
                Return _CustomField2
            End Get
            Set(ByVal Value As LabelValue)
                _CustomField2 = Value
            End Set
        End Property
        Private _CustomField3 As LabelValue
        Public Property CustomField3 As LabelValue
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
        ''' When set, Store's reflection loop copies this onto the SDK card by name before the
        ''' explicit defaults, tax codes, terms and salesperson are applied to whatever
        ''' SellingDetails object the SDK card ends up holding.
        ''' </summary>
        Private _SellingDetails As SellingDetails
        Property SellingDetails() As SellingDetails
            Get
                Return _SellingDetails
            End Get
            Set(ByVal Value As SellingDetails)
                _SellingDetails = Value
            End Set
        End Property
        ''' <summary>
        ''' Used only through the reflection loops in Load and Store, which match the SDK property
        ''' by name. No explicit code in this class reads it.
        ''' </summary>
        Private _paymentDetails As PaymentDetails
        Property paymentDetails() As PaymentDetails
            Get
                Return _paymentDetails
            End Get
            Set(ByVal Value As PaymentDetails)
                _paymentDetails = Value
            End Set
        End Property
        ''' <summary>
        ''' A Date is never Nothing, so Store's reflection loop tries to copy it whenever the SDK
        ''' card has a LastModified property, including the default date when Load never set it.
        ''' </summary>
        Private _LastModified As Date
        Property LastModified() As Date
            Get
                Return _LastModified
            End Get
            Set(ByVal Value As Date)
                _LastModified = Value
            End Set
        End Property
        ''' <summary>
        ''' Like URI below, this is filled only by Load's reflection copy when the SDK card has a
        ''' property of the same name. Nothing else in this class uses it.
        ''' </summary>
        Private _PhotoURI As String
        Property PhotoURI() As String
            Get
                Return _PhotoURI
            End Get
            Set(ByVal Value As String)
                _PhotoURI = Value
            End Set
        End Property
        Private _URI As String
        Property URI() As String
            Get
                Return _URI
            End Get
            Set(ByVal Value As String)
                _URI = Value
            End Set
        End Property
        ''' <summary>
        ''' Store fetches the current card first and then its reflection loop overwrites that card's
        ''' RowVersion with this value when set. The update therefore carries the version held here.
        ''' LoadFromGECustomer fills it from the entity's version or from GetRowVersion.
        ''' </summary>
        Private _RowVersion As String
        Property RowVersion() As String
            Get
                Return _RowVersion
            End Get
            Set(ByVal Value As String)
                _RowVersion = Value
            End Set
        End Property

        ''' <summary>
        ''' UId reads and writes the same field as RecordID.
        ''' </summary>
        Public Property UId() As String
            Get
                Return _RecordID
            End Get
            Set(ByVal Value As String)
                _RecordID = Value
            End Set
        End Property

        ''' <summary>
        ''' Filled by the first Store call and reused afterwards.
        ''' </summary>
        Public Property _TaxCodeList As List(Of GETax)


        ''' <summary>
        ''' Passes the three table arguments straight to the base constructor. The MYOB requests in
        ''' this class take their company file, configuration and credentials from
        ''' _ConnectedDatabase, not from these table names.
        ''' </summary>
        Public Sub New(Optional ByVal InputTable As String = "MYOB.Category", Optional ByVal IndexField As String = "AccountNumber", Optional ByVal OutputTable As String = "MYOB.Import_Categories")
            MyBase.New(InputTable, IndexField, OutputTable)
        End Sub


        ''' <summary>
        ''' gRecordID starts as Guid.Empty, so getCustomer always looks the card up by CardID.
        ''' Returns False when no single card matches or on any error.
        ''' </summary>
        Public Overrides Function Load(Optional ByVal sRecordID As Double = 0, Optional ByVal CardID As String = "") As Boolean

            Try
                Dim lcCustomer As MYOB.AccountRight.SDK.Contracts.Version2.Contact.Customer
                Dim gRecordID As New Guid
                lcCustomer = getCustomer(gRecordID, CardID)
                If IsNothing(lcCustomer) = False Then
                    ' Each readable SDK property is copied onto the property of the same name
                    ' here; missing names and type mismatches are skipped. The address fields are
                    ' then filled from the first address only.
                    For Each oPro As System.Reflection.PropertyInfo In lcCustomer.GetType.GetProperties
                        ' Only readable SDK properties are read. Writing through CallByName fails
                        ' for names this class lacks or for mismatched types, and the empty Catch
                        ' below skips those, so one bad property does not stop the copy.
                        If oPro.CanRead Then
                            Try
                                CallByName(Me, oPro.Name, CallType.Set, CallByName(lcCustomer, oPro.Name, CallType.Get))
                            Catch ex As Exception

                            End Try
                        End If
                    Next
                    ' RecordID is set to the UID in Guid.ToString form, lowercase and hyphenated.
                    ' That is the same text form ConvertToGenericCustomer writes to internal_id.
                    If IsNothing(lcCustomer.UID) = False Then
                        gRecordID = lcCustomer.UID
                        Me.RecordID = gRecordID.ToString
                    End If
                    ' The surname goes into CoLastName, which the LastName property also reads and
                    ' writes. After Load, both names therefore show the fetched surname.
                    If IsNothing(lcCustomer.LastName) = False Then
                        Me.CoLastName = lcCustomer.LastName
                    End If
                    If IsNothing(lcCustomer.FirstName) = False Then
                        Me.FirstName = lcCustomer.FirstName
                    End If
                    ' Each Address1 field is written only when the first address has a value for
                    ' it. A field missing on the card keeps whatever this object held before Load
                    ' ran, so reusing one instance can mix old and new values.
                    If IsNothing(lcCustomer.Addresses) = False Then
                        If lcCustomer.Addresses.Count > 0 Then
                            If IsNothing(lcCustomer.Addresses(0).Street) = False Then
                                Address1AddressLine1 = lcCustomer.Addresses(0).Street
                            End If
                            If IsNothing(lcCustomer.Addresses(0).City) = False Then
                                Address1City = lcCustomer.Addresses(0).City
                            End If
                            If IsNothing(lcCustomer.Addresses(0).PostCode) = False Then
                                Address1PostCode = lcCustomer.Addresses(0).PostCode
                            End If
                            If IsNothing(lcCustomer.Addresses(0).Phone1) = False Then
                                Address1Phone1 = lcCustomer.Addresses(0).Phone1
                            End If
                            If IsNothing(lcCustomer.Addresses(0).Phone2) = False Then
                                Address1Phone2 = lcCustomer.Addresses(0).Phone2
                            End If
                            If IsNothing(lcCustomer.Addresses(0).Phone3) = False Then
                                Address1Phone3 = lcCustomer.Addresses(0).Phone3
                            End If
                            If IsNothing(lcCustomer.Addresses(0).Country) = False Then
                                Address1Country = lcCustomer.Addresses(0).Country
                            End If
                            If IsNothing(lcCustomer.Addresses(0).State) = False Then
                                Address1State = lcCustomer.Addresses(0).State
                            End If
                        End If
                    End If
                    ' True means one card matched. Individual property copies in the reflection
                    ' loop may still have failed without notice.
                    Return True
                Else
                    ' No card, several cards sharing the DisplayID, or a failed request all reach
                    ' here, because getCustomer returns Nothing in each of those cases.
                    Return False
                End If
            Catch ex As Exception
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Looks a card up by UID when a non-empty one is given, otherwise by DisplayID. Returns
        ''' Nothing on a failed request or any error.
        ''' </summary>
        Protected Function getCustomer(Optional ByVal gRecordID As Guid = Nothing, Optional ByVal sCardID As String = "") As MYOB.AccountRight.SDK.Contracts.Version2.Contact.Customer
            Try
                Dim customerService As MYOB.AccountRight.SDK.Services.Contact.CustomerService
                ' Company files on localhost need only the configuration. Other hosts also need
                ' the OAuth key service.
                If _ConnectedDatabase._company_file.Uri.Host = "localhost" Then
                    customerService = New MYOB.AccountRight.SDK.Services.Contact.CustomerService(_ConnectedDatabase._configuration)
                Else
                    customerService = New MYOB.AccountRight.SDK.Services.Contact.CustomerService(_ConnectedDatabase._configuration, Nothing, _ConnectedDatabase._oAuthKeyService)
                End If
                ' The flag is raised before each request. The result is then read from the shared
                ' oMYOBBrivodexObject only after ProcessMYOBBrivodexOutput returns True, and every
                ' request in this class follows the same pattern.
                bMYOBBrivodexStillRunning = True
                ' IsNothing on a Guid value is always False, so the branch is decided by the
                ' comparison with Guid.Empty. Passing Guid.Empty, as Load does, selects the
                ' DisplayID search.
                If IsNothing(gRecordID) = False And gRecordID.Equals(Guid.Empty) = False Then
                    customerService.Get(_ConnectedDatabase._company_file,
                                           gRecordID,
                                           _ConnectedDatabase._credentials,
                                           AddressOf MYOBHuxleyonGetComplete,
                                           AddressOf MYOBBrivodexOnError)
                    If ProcessMYOBBrivodexOutput(Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, "ID: " & gRecordID.ToString, __LogErrors.LogEntries) = False Then Return Nothing
                    ' A single Get yields one customer object, returned as it is. A missing card
                    ' is reported through the error callback and ProcessMYOBBrivodexOutput
                    ' instead.
                    Return oMYOBBrivodexObject
                Else

                    ' Single quotes are doubled to form a valid OData literal, so AB'C is sent as
                    ' 'AB''C'.
                    customerService.GetRange(_ConnectedDatabase._company_file,
                                             "$filter=DisplayID eq '" & Replace(sCardID, "'", "''") & "'",
                                             _ConnectedDatabase._credentials,
                                           AddressOf MYOBHuxleyonGetComplete,
                                           AddressOf MYOBBrivodexOnError)
                    If ProcessMYOBBrivodexOutput(Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, "DisplayID: " & sCardID, __LogErrors.LogEntries) = False Then Return Nothing
                    ' GetRange yields a paged collection. Its Count is the total number of
                    ' matches, which the paging loops elsewhere in this class also rely on, so it
                    ' is not limited to the items in this page.
                    Dim AccountList As MYOB.AccountRight.SDK.Contracts.Version2.PagedCollection(Of MYOB.AccountRight.SDK.Contracts.Version2.Contact.Customer) = oMYOBBrivodexObject
                    ' A card is returned only when exactly one matches. No match or a DisplayID
                    ' shared by several cards gives Nothing.
                    If AccountList.Count = 1 Then
                        Return AccountList.Items(0)
                    Else
                        Return Nothing
                    End If
                End If
            Catch ex As Exception
                Return Nothing
            End Try
        End Function
        ''' <summary>
        ''' sRecordID must parse as a GUID, or the method returns False. The fetched internal_id
        ''' must equal sRecordID as text, and Guid.ToString gives lowercase hyphenated form, so an
        ''' uppercase or braced ID falls through and returns False.
        ''' </summary>
        Public Function LoadRecordByRecordID(sRecordID As String) As Boolean
            Try
                ' An ID that is not GUID text reaches Guid.Parse on the next line, throws, and the
                ' Catch turns that into False.
                If IsNothing(sRecordID) Then
                    Return False
                End If
                ' getGenericCustomer returns Nothing when the request fails or the conversion
                ' throws. Reading internal_id on Nothing then throws, and the Catch returns False.
                Dim oGEEntity As GECustomerEntity = getGenericCustomer(Guid.Parse(sRecordID), New GECustomerParams)
                If oGEEntity.internal_id = sRecordID Then
                    With oGEEntity
                        ' Only identity, version and name fields are filled here.
                        Me.UId = .internal_id
                        Me.RowVersion = .version
                        Me.LastName = .last_name
                        Me.FirstName = .first_name
                        ' entity_number goes into DisplayID, which shares its field with CardID,
                        ' so the card number Store later sends as DisplayID is set here too.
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
        ''' Returns Nothing when the request fails, returns no customer, or conversion throws.
        ''' </summary>
        Public Function getGenericCustomer(gRecordID As Guid, oParams As GECustomerParams) As GECustomerEntity
            Try
                Dim customerService As MYOB.AccountRight.SDK.Services.Contact.CustomerService
                If _ConnectedDatabase._company_file.Uri.Host = "localhost" Then
                    customerService = New MYOB.AccountRight.SDK.Services.Contact.CustomerService(_ConnectedDatabase._configuration)
                Else
                    customerService = New MYOB.AccountRight.SDK.Services.Contact.CustomerService(_ConnectedDatabase._configuration, Nothing, _ConnectedDatabase._oAuthKeyService)
                End If
                ' As in getCustomer, a new service is built for each call, and the shared result
                ' field is read only after ProcessMYOBBrivodexOutput returns True.
                bMYOBBrivodexStillRunning = True


                customerService.Get(_ConnectedDatabase._company_file,
                                       gRecordID,
                                       _ConnectedDatabase._credentials,
                                       AddressOf MYOBHuxleyonGetComplete,
                                       AddressOf MYOBBrivodexOnError)
                ' The context text names this object's current DisplayID, not gRecordID, so it
                ' identifies the card loaded here rather than the one requested.
                If ProcessMYOBBrivodexOutput(Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, "DisplayID: " & Me.DisplayID, __LogErrors.LogEntries) = False Then Return Nothing
                ' DoEvents lets pending Windows Forms messages run before the shared result field
                ' is checked and read.
                Application.DoEvents()
                ' A request that reports success but leaves no object yields Nothing here instead
                ' of failing inside the conversion.
                If IsNothing(oMYOBBrivodexObject) Then
                    Return Nothing
                End If
                Application.DoEvents()
                ' oParams.GetIDsOnly decides whether only the ID fields or the full mapping is
                ' built, and any throw inside the conversion also gives Nothing.
                Return ConvertToGenericCustomer(oMYOBBrivodexObject, oParams)

            Catch ex As Exception
                Return Nothing
            End Try
        End Function
        ''' <summary>
        ''' Returns the raw SDK customers in pages of 500. Returns Nothing on a failed request or
        ''' error.
        ''' </summary>
        Public Overrides Function GetDataObjects(Optional ByVal sCriteria As String = "", Optional ByVal sOrdering As String = "") As ArrayList
            Try
                Dim lcDataObjects As New ArrayList
                Dim iCurrentRecord As Integer
                Dim filter As String = ""
                iCurrentRecord = 0
                Dim customerService As MYOB.AccountRight.SDK.Services.Contact.CustomerService
                If _ConnectedDatabase._company_file.Uri.Host = "localhost" Then
                    customerService = New MYOB.AccountRight.SDK.Services.Contact.CustomerService(_ConnectedDatabase._configuration)
                Else
                    customerService = New MYOB.AccountRight.SDK.Services.Contact.CustomerService(_ConnectedDatabase._configuration, Nothing, _ConnectedDatabase._oAuthKeyService)
                End If
                ' One CustomerService is reused for every page. Only the skip offset in the query
                ' changes between passes.
                Do
                    ' The page options start with "?" when there are no criteria, and with "&"
                    ' when they are appended to the criteria.
                    If sCriteria = "" Then
                        filter = "?$skip=" & iCurrentRecord & "&$top=500"
                    Else
                        filter = "&$skip=" & iCurrentRecord & "&$top=500"
                    End If


                    customerService.GetRange(_ConnectedDatabase._company_file,
                                           sCriteria & filter,
                                           _ConnectedDatabase._credentials,
                                           AddressOf MYOBHuxleyonGetComplete,
                                           AddressOf MYOBBrivodexOnError)

                    ' A failed page discards all pages already collected and returns Nothing, so
                    ' callers never receive a partial list from this method.
                    If ProcessMYOBBrivodexOutput(Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, "DisplayID: " & Me.DisplayID, __LogErrors.LogEntries) = False Then Return Nothing

                    Dim customerlist As MYOB.AccountRight.SDK.Contracts.Version2.PagedCollection(Of MYOB.AccountRight.SDK.Contracts.Version2.Contact.Customer) = oMYOBBrivodexObject
                    ' Items holds only the current page, at most 500 customers, while Count is the
                    ' total number of matches.
                    For Each clCustomer As MYOB.AccountRight.SDK.Contracts.Version2.Contact.Customer In customerlist.Items
                        lcDataObjects.Add(clCustomer)
                    Next

                    ' Count is the total number of matches, not the page size. With 1200 matches,
                    ' pages start at 0, 500 and 1000; the loop then ends because 1200 is not more
                    ' than 1500.
                    If iCurrentRecord < customerlist.Count And customerlist.Count > 500 + iCurrentRecord Then
                    Else
                        Exit Do
                    End If
                    iCurrentRecord = iCurrentRecord + 500
                Loop
                iCurrentRecord = 0

                ' The list holds raw SDK Customer objects, not converted entities, and keeps the
                ' order in which pages arrived.
                Return lcDataObjects
            Catch ex As Exception
                ' Unexpected errors are logged as minor with the class and method names before
                ' Nothing is returned.
                __LogErrors.AddGenericError(ex, Me.GetType.Name, Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Unhandled Error")
                Return Nothing
            End Try
        End Function

        ''' <summary>
        ''' Returns generic customers in pages of 1000, ordered by DisplayID. Returns Nothing on a
        ''' failed request, on three missed attempts at one page, or on error.
        ''' </summary>
        Public Overrides Function GetGenericCustomers(oParams As GECustomerParams) As List(Of GECustomerEntity)
            Try
                Dim lcDataObjects As New List(Of GECustomerEntity)
                Dim iCurrentRecord As Integer
                Dim filter As String = ""
                ' Counts consecutive missing pages for the current offset. It goes back to zero
                ' only after a page arrives and the offset moves on.
                Dim iErrorCount As Integer = 0
                iCurrentRecord = 0
                Dim customerService As MYOB.AccountRight.SDK.Services.Contact.CustomerService
                If _ConnectedDatabase._company_file.Uri.Host = "localhost" Then
                    customerService = New MYOB.AccountRight.SDK.Services.Contact.CustomerService(_ConnectedDatabase._configuration)
                Else
                    customerService = New MYOB.AccountRight.SDK.Services.Contact.CustomerService(_ConnectedDatabase._configuration, Nothing, _ConnectedDatabase._oAuthKeyService)
                End If
                ' With no criteria, a filter that leaves out DisplayID '*None' is added. The
                ' filter is added to the caller's oParams.
                If oParams.Criteria.Count = 0 Then
                    oParams.Criteria.Add("DisplayID ne '*None'")
                End If
                Do
                    ' The criteria text is fetched again on each pass. Its emptiness decides
                    ' whether the paging options start the query with "?" or are appended with
                    ' "&".
                    If oParams.GetBrivodexCriteria = "" Then
                        ' Ordering by DisplayID keeps the skip and top pages consistent between
                        ' requests.
                        filter = "?$orderby=DisplayID&$skip=" & iCurrentRecord & "&$top=1000"
                    Else
                        filter = "&$orderby=DisplayID&$skip=" & iCurrentRecord & "&$top=1000"
                    End If

                    ' The flag is set again for every page, because each GetRange is a separate
                    ' request handled by ProcessMYOBBrivodexOutput.
                    bMYOBBrivodexStillRunning = True
                    ' Clearing the result first lets the check below tell a page that never
                    ' arrived apart from the previous page.
                    oMYOBBrivodexObject = Nothing
                    Application.DoEvents()
                    customerService.GetRange(_ConnectedDatabase._company_file,
                                           oParams.GetBrivodexCriteria & filter,
                                           _ConnectedDatabase._credentials,
                                           AddressOf MYOBHuxleyonGetComplete,
                                           AddressOf MYOBBrivodexOnError)

                    ' DoEvents lets pending messages run after the request and before
                    ' ProcessMYOBBrivodexOutput, and again before the result is checked.
                    Application.DoEvents()
                    If ProcessMYOBBrivodexOutput(Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, "DisplayID: " & Me.DisplayID, __LogErrors.LogEntries) = False Then Return Nothing
                    Application.DoEvents()
                    ' A missing page gets a two-second wait and is then requested again. The third
                    ' miss in a row returns Nothing, and iErrorCount resets after each good page.
                    If IsNothing(oMYOBBrivodexObject) Then
                        wait(2)
                        Application.DoEvents()
                        If IsNothing(oMYOBBrivodexObject) Then
                            iErrorCount = iErrorCount + 1
                            If iErrorCount < 3 Then
                                ' Continue Do repeats the request with the same iCurrentRecord,
                                ' because the offset is advanced only at the end of a complete
                                ' pass. Retries do not skip any rows.
                                Continue Do
                            Else
                                Return Nothing
                            End If
                        End If
                    End If

                    ' Only reached with a non-Nothing result, either from the first check or after
                    ' the two-second wait.
                    Dim customerlist As MYOB.AccountRight.SDK.Contracts.Version2.PagedCollection(Of MYOB.AccountRight.SDK.Contracts.Version2.Contact.Customer) = oMYOBBrivodexObject
                    For Each clCustomer As MYOB.AccountRight.SDK.Contracts.Version2.Contact.Customer In customerlist.Items
                        ' A customer whose conversion throws is added to the list as Nothing.
                        Dim lcGECustomer As GECustomerEntity = ConvertToGenericCustomer(clCustomer, oParams)
                        ' Nothing entries from failed conversions are kept, so the list length
                        ' matches the number of customers received, and callers must allow for
                        ' Nothing items.
                        lcDataObjects.Add(lcGECustomer)
                    Next

                    ' When more than 8000 customers match, an empty list is returned after the
                    ' first page, and the converted customers are dropped.
                    If customerlist.Count > 8000 Then
                        Return New List(Of GECustomerEntity)
                    End If

                    ' With 2500 matches, pages start at 0, 1000 and 2000. Then 2500 is not more
                    ' than 3000, so the loop ends.
                    If iCurrentRecord < customerlist.Count And customerlist.Count > 1000 + iCurrentRecord Then
                    Else
                        Exit Do
                    End If
                    ' The offset moves by the page size of 1000 only after the whole page has been
                    ' converted.
                    iCurrentRecord = iCurrentRecord + 1000
                    iErrorCount = 0
                Loop
                iCurrentRecord = 0

                ' Across pages the customers come back ordered by DisplayID, because every request
                ' carries the same orderby option.
                Return lcDataObjects
            Catch ex As Exception
                __LogErrors.AddGenericError(ex, Me.GetType.Name, Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Unhandled Error")
                Return Nothing
            End Try
        End Function

        ''' <summary>
        ''' With GetIDsOnly, only internal_id, entity_number and version are filled. Returns Nothing
        ''' if any step throws.
        ''' </summary>
        Protected Overridable Function ConvertToGenericCustomer(clMYOBcustomer As MYOB.AccountRight.SDK.Contracts.Version2.Contact.Customer, oParams As GECustomerParams) As GECustomerEntity
            Try
                ' A new entity is built on each call. Fields the SDK card lacks keep the entity's
                ' default values.
                Dim oReturnVal As New GECustomerEntity
                If oParams.GetIDsOnly Then
                    ' UID.ToString gives lowercase hyphenated text, which is the form
                    ' LoadRecordByRecordID compares against.
                    oReturnVal.internal_id = clMYOBcustomer.UID.ToString
                    oReturnVal.entity_number = clMYOBcustomer.DisplayID
                    oReturnVal.version = clMYOBcustomer.RowVersion
                Else
                    With oReturnVal
                        .internal_id = clMYOBcustomer.UID.ToString
                        .entity_number = clMYOBcustomer.DisplayID
                        .is_individual = clMYOBcustomer.IsIndividual
                        .active = clMYOBcustomer.IsActive
                        ' contacts is always created in full mode. It gets at most one entry,
                        ' built from the first address's ContactName, and stays empty when there
                        ' is no address or no contact name.
                        .contacts = New List(Of GEContactEntity)
                        Dim oContact As New GEContactEntity
                        If IsNothing(clMYOBcustomer.Addresses) = False Then
                            If clMYOBcustomer.Addresses.Count > 0 Then
                                If IsNothing(clMYOBcustomer.Addresses(0).ContactName) = False Then
                                    ' The last space-separated word becomes last_name and the rest
                                    ' becomes first_name, so "First Middle Last" gives last_name
                                    ' "Last" and first_name "First Middle".
                                    Dim sContact() As String = clMYOBcustomer.Addresses(0).ContactName.Split(" ")
                                    If sContact.Count > 1 Then
                                        ' The split happens before Trim, so a trailing space
                                        ' leaves an empty last piece. For example, "Ann Lee "
                                        ' gives last_name "" and first_name "Ann Lee".
                                        oContact.last_name = sContact(sContact.Count - 1).Trim
                                    End If
                                    ' A single word leaves last_name as Nothing, Len of Nothing is
                                    ' 0, and the whole name becomes first_name.
                                    oContact.first_name = Left(clMYOBcustomer.Addresses(0).ContactName, Len(clMYOBcustomer.Addresses(0).ContactName) - Len(oContact.last_name)).Trim
                                    .contacts.Add(oContact)
                                End If
                                ' Phones, fax and billing_email come from the first address only,
                                ' and are left unset when the card has no addresses.
                                .phone1 = clMYOBcustomer.Addresses(0).Phone1
                                .phone2 = clMYOBcustomer.Addresses(0).Phone2
                                .phone3 = clMYOBcustomer.Addresses(0).Phone3
                                .fax = clMYOBcustomer.Addresses(0).Fax
                                .billing_email = clMYOBcustomer.Addresses(0).Email
                            End If
                        End If
                        ' Individuals get first and last names. All other cards get only
                        ' company_name.
                        If clMYOBcustomer.IsIndividual = True Then
                            .first_name = clMYOBcustomer.FirstName
                            .last_name = clMYOBcustomer.LastName
                        Else
                            .company_name = clMYOBcustomer.CompanyName
                        End If
                        ' shipping_addresses is always created, so callers get an empty list
                        ' rather than Nothing for a card with one address or none.
                        .shipping_addresses = New List(Of GEAddress)
                        If IsNothing(clMYOBcustomer.Addresses) = False Then
                            ' The first address becomes billing_address. If its street is blank,
                            ' billing_address is Nothing. Later addresses with a blank street are
                            ' dropped from shipping_addresses.
                            For I As Integer = 0 To clMYOBcustomer.Addresses.Count - 1
                                If I = 0 Then
                                    .billing_address = ConvertToGenericAddress(clMYOBcustomer.Addresses(I))
                                Else
                                    Dim oAddress As GEAddress = ConvertToGenericAddress(clMYOBcustomer.Addresses(I))
                                    If IsNothing(oAddress) = False Then
                                        .shipping_addresses.Add(oAddress)
                                    End If
                                End If
                            Next
                        End If
                        ' The modified time is kept both as a date and as text produced by
                        ' clCommon.MYSQLDateTime in changecontrol.
                        If IsNothing(clMYOBcustomer.LastModified) = False Then
                            .modifiedDateField = clMYOBcustomer.LastModified
                            .changecontrol = clCommon.MYSQLDateTime(clMYOBcustomer.LastModified)
                        End If
                        If IsNothing(clMYOBcustomer.CustomField1) = False Then
                            ' The Identifier's Value is turned into text. A present Identifier
                            ' whose Value is Nothing makes ToString throw, and the whole
                            ' conversion then returns Nothing.
                            .custom_field_1 = clMYOBcustomer.CustomField1.Value.ToString
                        End If
                        If IsNothing(clMYOBcustomer.CustomField2) = False Then
                            .custom_field_2 = clMYOBcustomer.CustomField2.Value.ToString
                        End If
                        If IsNothing(clMYOBcustomer.CustomField3) = False Then
                            .custom_field_3 = clMYOBcustomer.CustomField3.Value.ToString
                        End If

                        If IsNothing(clMYOBcustomer.SellingDetails) = False Then
                            If IsNothing(clMYOBcustomer.SellingDetails.TaxCode) = False Then
                                ' tax_code and tax_code_id are both read from the same TaxCode
                                ' link, so they describe one tax code.
                                .tax_code = clMYOBcustomer.SellingDetails.TaxCode.Code
                            End If
                            If IsNothing(clMYOBcustomer.SellingDetails.TaxCode) = False Then
                                .tax_code_id = clMYOBcustomer.SellingDetails.TaxCode.UID.ToString
                            End If
                            If IsNothing(clMYOBcustomer.SellingDetails.FreightTaxCode) = False Then
                                ' The freight tax code fills the shipping_tax_code fields in the
                                ' same way, from the FreightTaxCode link's Code and UID.
                                .shipping_tax_code = clMYOBcustomer.SellingDetails.FreightTaxCode.Code
                            End If
                            If IsNothing(clMYOBcustomer.SellingDetails.FreightTaxCode) = False Then
                                .shipping_tax_code_id = clMYOBcustomer.SellingDetails.FreightTaxCode.UID.ToString
                            End If
                            If IsNothing(clMYOBcustomer.SellingDetails.TaxIdNumber) = False Then
                                .tax_number = clMYOBcustomer.SellingDetails.TaxIdNumber
                            End If
                            ' ShippingMethod is copied without a check, so a missing value passes
                            ' through as Nothing.
                            .shipping_method_name = clMYOBcustomer.SellingDetails.ShippingMethod
                            If IsNothing(clMYOBcustomer.SellingDetails.SalesPerson) = False Then
                                .sales_person_name = clMYOBcustomer.SellingDetails.SalesPerson.Name
                            End If
                            If IsNothing(clMYOBcustomer.SellingDetails.SalesPerson) = False Then
                                .sales_person_id = clMYOBcustomer.SellingDetails.SalesPerson.UID.ToString
                            End If
                            If IsNothing(clMYOBcustomer.SellingDetails.Credit) = False Then
                                ' on_credit_hold and credit_limit both come from the Credit object
                                ' and stay unset when it is missing.
                                .on_credit_hold = clMYOBcustomer.SellingDetails.Credit.OnHold
                            End If
                            If IsNothing(clMYOBcustomer.SellingDetails.Credit) = False Then
                                .credit_limit = clMYOBcustomer.SellingDetails.Credit.Limit
                            End If
                            ' current_balance is filled only when SellingDetails is present.
                            If IsNothing(clMYOBcustomer.CurrentBalance) = False Then
                                .current_balance = clMYOBcustomer.CurrentBalance
                            End If
                            If IsNothing(clMYOBcustomer.SellingDetails.ItemPriceLevel) = False Then
                                ' price_level takes the SDK ItemPriceLevel value as it is, with no
                                ' lookup.
                                .price_level = clMYOBcustomer.SellingDetails.ItemPriceLevel
                            End If
                            If IsNothing(clMYOBcustomer.SellingDetails.InvoiceDelivery) = False Then
                                ' printing_status takes the SDK InvoiceDelivery value as it is.
                                ' Store maps the other way, from one-letter codes, through
                                ' getInvoiceDelivery.
                                .printing_status = clMYOBcustomer.SellingDetails.InvoiceDelivery
                            End If
                            ' BalanceDueDate and DiscountDate map to the day-count fields of
                            ' GETerms.
                            If IsNothing(clMYOBcustomer.SellingDetails.Terms) = False Then
                                ' customer_terms is created only when the card has Terms, so it
                                ' stays Nothing otherwise.
                                .customer_terms = New GETerms
                                If IsNothing(clMYOBcustomer.SellingDetails.Terms.BalanceDueDate) = False Then
                                    .customer_terms.balance_due_days = clMYOBcustomer.SellingDetails.Terms.BalanceDueDate
                                End If
                                If IsNothing(clMYOBcustomer.SellingDetails.Terms.VolumeDiscount) = False Then
                                    .customer_terms.volume_discount = clMYOBcustomer.SellingDetails.Terms.VolumeDiscount
                                End If
                                If IsNothing(clMYOBcustomer.SellingDetails.Terms.DiscountDate) = False Then
                                    .customer_terms.discount_days = clMYOBcustomer.SellingDetails.Terms.DiscountDate
                                End If
                                If IsNothing(clMYOBcustomer.SellingDetails.Terms.DiscountForEarlyPayment) = False Then
                                    .customer_terms.discount_percentage = clMYOBcustomer.SellingDetails.Terms.DiscountForEarlyPayment
                                End If

                            End If
                            ' This block maps the salesperson again, and also guards against a
                            ' missing UID or Name.
                            If IsNothing(clMYOBcustomer.SellingDetails.SalesPerson) = False Then
                                If IsNothing(clMYOBcustomer.SellingDetails.SalesPerson.UID) = False Then
                                    .sales_person_id = clMYOBcustomer.SellingDetails.SalesPerson.UID.ToString
                                End If
                                If IsNothing(clMYOBcustomer.SellingDetails.SalesPerson.Name) = False Then
                                    .sales_person_name = clMYOBcustomer.SellingDetails.SalesPerson.Name.ToString
                                End If
                            End If

                        End If
                    End With
                End If
                ' In IDs-only mode the returned entity has no names, addresses, custom fields or
                ' selling details.
                Return oReturnVal
            Catch ex As Exception
                Return Nothing
            End Try
        End Function

        ''' <summary>
        ''' A Street that is Nothing or "" returns Nothing, because VB's = treats Nothing as "".
        ''' </summary>
        Protected Overridable Function ConvertToGenericAddress(clAddress As MYOB.AccountRight.SDK.Contracts.Version2.Contact.Address) As GEAddress
            Try
                If clAddress.Street = "" Then
                    Return Nothing
                Else
                    Dim oReturnAddress As New GEAddress
                    With oReturnAddress
                        ' The street is trimmed first, so leading and trailing line breaks are
                        ' gone before the line check and split.
                        .address_line_1 = clAddress.Street.Trim
                        If .address_line_1.Contains(vbCrLf) Then
                            Dim saddress() As String = .address_line_1.Split(vbCr)
                            For x As Integer = 0 To saddress.Count - 1
                                Select Case x
                                    Case 0
                                        .address_line_1 = saddress(x).Trim
                                    Case 1
                                        .address_line_2 = saddress(x).Trim
                                    Case 2
                                        .address_line_3 = saddress(x).Trim
                                    Case 3
                                        .address_line_4 = saddress(x).Trim
                                    Case Else
                                        ' Fifth and later lines are appended to address_line_4
                                        ' after ", " without Trim, so each keeps its leading line
                                        ' feed.
                                        .address_line_4 += ", " + saddress(x)
                                End Select
                            Next
                        End If
                        ' Each remaining field is trimmed when present and left unset when
                        ' Nothing.
                        If IsNothing(clAddress.City) = False Then
                            .city_name = clAddress.City.Trim
                        End If
                        If IsNothing(clAddress.State) = False Then
                            .state_name = clAddress.State.Trim
                        End If
                        If IsNothing(clAddress.PostCode) = False Then
                            .post_code = clAddress.PostCode.Trim
                        End If
                        If IsNothing(clAddress.Country) = False Then
                            .country_name = clAddress.Country.Trim
                        End If
                        If IsNothing(clAddress.ContactName) = False Then
                            .attn_name = clAddress.ContactName.Trim
                        End If
                    End With
                    ' The address object is returned only when Street is not blank. Any throw,
                    ' such as one from a field conversion, gives Nothing instead.
                    Return oReturnAddress
                End If
            Catch ex As Exception
                Return Nothing
            End Try
        End Function


        ''' <summary>
        ''' Sends an update carrying only UID and DisplayID. sInternalID must be GUID text, or the
        ''' call logs an error and returns False.
        ''' </summary>
        Public Overrides Function setCardID(sInternalID As String, sExternalID As String) As Boolean
            Try
                Dim customerService As MYOB.AccountRight.SDK.Services.Contact.CustomerService
                If _ConnectedDatabase._company_file.Uri.Host = "localhost" Then
                    customerService = New MYOB.AccountRight.SDK.Services.Contact.CustomerService(_ConnectedDatabase._configuration)
                Else
                    customerService = New MYOB.AccountRight.SDK.Services.Contact.CustomerService(_ConnectedDatabase._configuration, Nothing, _ConnectedDatabase._oAuthKeyService)
                End If
                ' Only UID and DisplayID are set on a new Customer object, so every other property
                ' is sent at its default, RowVersion included.
                Dim onlyID As New MYOB.AccountRight.SDK.Contracts.Version2.Contact.Customer
                onlyID.UID = Guid.Parse(sInternalID)
                onlyID.DisplayID = sExternalID

                customerService.Update(_ConnectedDatabase._company_file, onlyID, _ConnectedDatabase._credentials, AddressOf MYOBHuxleyonSaveComplete, AddressOf MYOBBrivodexOnError)
                ' The logged context uses this object's DisplayID, not sExternalID.
                Return ProcessMYOBBrivodexOutput(Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, "DisplayID: " & Me.DisplayID, __LogErrors.LogEntries)
            Catch ex As Exception
                __LogErrors.AddGenericError(ex, Me.GetType.Name, Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Unhandled Error")
                Return False
            End Try
        End Function

        Public Overrides Function Store(Optional ByVal bolUpdateDuplicates As Boolean = False, Optional ByVal SpecifiedKeyValue As String = "", Optional ByVal SaveParent As Boolean = False) As Boolean
            Try
                ' The tax code list is fetched once and kept in _TaxCodeList for later Store calls
                ' on this instance.
                If IsNothing(_TaxCodeList) Then
                    ' A separate accounting-system object shares this card's connection just to
                    ' fetch the tax list.
                    Dim oBrivodex As New GEBrivodexAccountingSystem
                    oBrivodex._ConnectedDatabase = _ConnectedDatabase
                    _TaxCodeList = oBrivodex.GetTaxCodes(New GETaxParams)
                End If

                Dim GenericTaxCode As String = ""
                If IsNothing(Me.TaxCode) = False Then
                    GenericTaxCode = Me.TaxCode
                End If

                Dim TaxCode As MYOB.AccountRight.SDK.Contracts.Version2.GeneralLedger.TaxCode = Nothing
                ' A blank TaxCode leaves the tax codes on the record as loaded. A code with no
                ' matching tax_code in the list stops the save before any request is sent.
                If GenericTaxCode.Trim.Length > 0 Then
                    ' Find returns the first entry whose tax_code equals the card's TaxCode, or
                    ' Nothing when none does.
                    Dim oTaxCode As GETax = _TaxCodeList.Find(Function(x) x.tax_code = GenericTaxCode)
                    If IsNothing(oTaxCode) = False Then
                        TaxCode = New MYOB.AccountRight.SDK.Contracts.Version2.GeneralLedger.TaxCode
                        ' internalIdField must be GUID text. Otherwise Guid.Parse throws and the
                        ' outer Catch logs an error and returns False before any save.
                        TaxCode.UID = Guid.Parse(oTaxCode.internalIdField)
                    Else
                        __LogErrors.AddGenericError(Nothing, Me.GetType.Name, Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Unable to find the tax item [" & GenericTaxCode & "] in MYOB, cannot add invoice")
                        Return False
                    End If
                End If
                Dim customerService As MYOB.AccountRight.SDK.Services.Contact.CustomerService
                If _ConnectedDatabase._company_file.Uri.Host = "localhost" Then
                    customerService = New MYOB.AccountRight.SDK.Services.Contact.CustomerService(_ConnectedDatabase._configuration)
                Else
                    customerService = New MYOB.AccountRight.SDK.Services.Contact.CustomerService(_ConnectedDatabase._configuration, Nothing, _ConnectedDatabase._oAuthKeyService)
                End If
                Dim clCustomer As New MYOB.AccountRight.SDK.Contracts.Version2.Contact.Customer
                ' A missing UId is looked up from CardID. An empty string back means no card
                ' matched, which leads to an insert below.
                If IsNothing(Me.UId) Then
                    Me.UId = GetRecordIDFromCustID(Me.CardID, "")
                End If
                ' With a UId, the current card is fetched first, so the update carries its
                ' RowVersion and any fields this object leaves unset. If that fetch returns
                ' Nothing, the reflection loop below throws, and Store logs the error and returns
                ' False.
                If IsNothing(Me.UId) = False AndAlso Me.UId.Trim.Length > 0 Then
                    ' UId is parsed as a GUID before the fetch, so any non-blank UId must be GUID
                    ' text or Store returns False through the outer Catch.
                    clCustomer = getCustomer(Guid.Parse(Me.UId), "")
                End If
                With clCustomer
                    ' Copy the dynamic properties over
                    For Each oPro As System.Reflection.PropertyInfo In clCustomer.GetType.GetProperties
                        ' Each readable SDK property is copied from the property of the same name
                        ' here when that value is not Nothing. Names not found here, read-only
                        ' targets and type mismatches throw and are skipped. The explicit
                        ' assignments below run later and take precedence.
                        If oPro.CanRead Then
                            Try
                                If IsNothing(CallByName(Me, oPro.Name, CallType.Get)) = False Then
                                    CallByName(clCustomer, oPro.Name, CallType.Set, CallByName(Me, oPro.Name, CallType.Get))
                                End If
                            Catch ex As Exception

                            End Try
                        End If
                    Next
                    ' Names and IsIndividual are written only when IsIndividual has a value.
                    ' Otherwise the card keeps what the fetched record and the reflection copy
                    ' gave it.
                    If IsNothing(Me.IsIndividual) = False Then
                        If Me.IsIndividual = True Then
                            If IsNothing(Me.FirstName) = False Then
                                .FirstName = Me.FirstName
                            End If
                            ' LastName and CoLastName read the same field, so checking one and
                            ' sending the other gives the same value.
                            If IsNothing(Me.LastName) = False Then
                                .LastName = Me.CoLastName
                            End If
                            .IsIndividual = True
                        Else
                            If IsNothing(Me.CoLastName) = False Then
                                ' Company names are cut to 50 characters. LoadFromGECustomer
                                ' copies the company name into CoLastName as well, which is why it
                                ' is read from there.
                                .CompanyName = Left(Me.CoLastName, 50)
                            End If
                            .IsIndividual = False
                        End If
                    End If
                    If IsNothing(Me.Notes) = False Then
                        .Notes = Me.Notes
                    End If
                    If IsNothing(Me.CardID) = False Then
                        ' CardID becomes DisplayID and overrides the DisplayID copied by
                        ' reflection, though both read the same field on this class.
                        .DisplayID = Me.CardID
                    End If

                    ' Dim clAddress(5) creates six slots, indices 0 to 5. Slots 0 to 4 hold
                    ' Address1 to Address5, and index 5 is never filled.
                    Dim clAddress(5) As MYOB.AccountRight.SDK.Contracts.Version2.Contact.Address

                    ' Up to five existing addresses are carried over, so slots that this object
                    ' leaves blank keep their data, including fields this class never writes.
                    If IsNothing(clCustomer.Addresses) = False Then
                        For X As Integer = 0 To 4
                            If IsNothing(clCustomer.Addresses(X)) = False Then
                                clAddress(X) = clCustomer.Addresses(X)
                            End If
                        Next
                    End If
                    ' Slots run from 1 to 5 to match the Address1 to Address5 property names. An
                    ' address is written only when its AddressLine1 is not blank, and Location
                    ' takes the slot number.
                    For x As Integer = 1 To 5
                        ' An empty slot gets a new Address so its fields can be written. It is
                        ' cleared again below if nothing was written to it.
                        If IsNothing(clAddress(x - 1)) Then
                            clAddress(x - 1) = New MYOB.AccountRight.SDK.Contracts.Version2.Contact.Address
                        End If
                        ' Convert.ToString turns Nothing into "", so an unset AddressLine1 counts
                        ' as blank and the slot's other properties are not written.
                        If Convert.ToString(CallByName(Me, "Address" & x & "AddressLine1", CallType.Get)).Trim.Length > 0 Then
                            clAddress(x - 1).Street = Convert.ToString(CallByName(Me, "Address" & x & "AddressLine1", CallType.Get))
                            Dim sAddressLine2 As String = Convert.ToString(CallByName(Me, "Address" & x & "AddressLine2", CallType.Get))
                            If sAddressLine2.Trim.Length > 0 Then
                                ' AddressLine2 is joined to the street after a CRLF, which
                                ' ConvertToGenericAddress splits back into two lines on the way
                                ' in.
                                clAddress(x - 1).Street += vbCrLf & sAddressLine2
                            End If
                            If IsNothing(CallByName(Me, "Address" & x & "State", CallType.Get)) = False Then
                                clAddress(x - 1).State = Convert.ToString(CallByName(Me, "Address" & x & "State", CallType.Get))
                            End If
                            If IsNothing(CallByName(Me, "Address" & x & "City", CallType.Get)) = False Then
                                clAddress(x - 1).City = Convert.ToString(CallByName(Me, "Address" & x & "City", CallType.Get))
                            End If
                            If IsNothing(CallByName(Me, "Address" & x & "PostCode", CallType.Get)) = False Then
                                ' PostCode is checked and Postcode is read. VB names are
                                ' case-insensitive, so both calls reach the same property.
                                clAddress(x - 1).PostCode = Convert.ToString(CallByName(Me, "Address" & x & "Postcode", CallType.Get))
                            End If
                            If IsNothing(CallByName(Me, "Address" & x & "Salutation", CallType.Get)) = False Then
                                clAddress(x - 1).Salutation = Convert.ToString(CallByName(Me, "Address" & x & "Salutation", CallType.Get))
                            End If
                            If IsNothing(CallByName(Me, "Address" & x & "City", CallType.Get)) = False Then
                                clAddress(x - 1).City = Convert.ToString(CallByName(Me, "Address" & x & "City", CallType.Get))
                            End If
                            If IsNothing(CallByName(Me, "Address" & x & "Country", CallType.Get)) = False Then
                                clAddress(x - 1).Country = Convert.ToString(CallByName(Me, "Address" & x & "Country", CallType.Get))
                            End If
                            If IsNothing(CallByName(Me, "Address" & x & "Email", CallType.Get)) = False Then
                                clAddress(x - 1).Email = Convert.ToString(CallByName(Me, "Address" & x & "Email", CallType.Get))
                            End If
                            If IsNothing(CallByName(Me, "Address" & x & "Website", CallType.Get)) = False Then
                                clAddress(x - 1).Website = Convert.ToString(CallByName(Me, "Address" & x & "Website", CallType.Get))
                            End If
                            If IsNothing(CallByName(Me, "Address" & x & "Phone1", CallType.Get)) = False Then
                                clAddress(x - 1).Phone1 = Convert.ToString(CallByName(Me, "Address" & x & "Phone1", CallType.Get))
                            End If
                            If IsNothing(CallByName(Me, "Address" & x & "Phone2", CallType.Get)) = False Then
                                clAddress(x - 1).Phone2 = Convert.ToString(CallByName(Me, "Address" & x & "Phone2", CallType.Get))
                            End If
                            If IsNothing(CallByName(Me, "Address" & x & "Phone3", CallType.Get)) = False Then
                                clAddress(x - 1).Phone3 = Convert.ToString(CallByName(Me, "Address" & x & "Phone3", CallType.Get))
                            End If
                            If IsNothing(CallByName(Me, "Address" & x & "ContactName", CallType.Get)) = False Then
                                ' The contact name is cut to 25 characters; a 30-character name
                                ' keeps its first 25.
                                clAddress(x - 1).ContactName = Left(Convert.ToString(CallByName(Me, "Address" & x & "ContactName", CallType.Get)), 25)
                            End If
                            ' Location records the slot number from 1 to 5, so Address1 is sent
                            ' with Location 1.
                            clAddress(x - 1).Location = x
                        Else
                            ' A slot with a blank AddressLine1 keeps a carried-over address that
                            ' still has a street, email, phone or contact name. It is cleared only
                            ' when all six are Nothing.
                            If IsNothing(clAddress(x - 1).Street) And IsNothing(clAddress(x - 1).Email) And IsNothing(clAddress(x - 1).Phone1) And IsNothing(clAddress(x - 1).Phone2) And IsNothing(clAddress(x - 1).Phone3) And IsNothing(clAddress(x - 1).ContactName) Then
                                clAddress(x - 1) = Nothing
                            End If
                        End If
                    Next
                    ' Only the addresses up to the first empty slot are sent. For example, if
                    ' slots 0 and 1 are filled, slot 2 was cleared and slot 3 is filled, a
                    ' two-address array goes out and the address in slot 3 is not sent.
                    Dim clAddressToSave() As MYOB.AccountRight.SDK.Contracts.Version2.Contact.Address
                    ' Select Case True takes the first Case whose test is True, so the first
                    ' Nothing slot among indices 1 to 4 decides how many addresses are sent.
                    Select Case True
                        Case IsNothing(clAddress(1))
                            Try
                                clAddressToSave = {clAddress(0)}
                            Catch ex As Exception
                                clAddressToSave = Nothing
                            End Try
                        Case IsNothing(clAddress(2))
                            clAddressToSave = {clAddress(0), clAddress(1)}
                        Case IsNothing(clAddress(3))
                            clAddressToSave = {clAddress(0), clAddress(1), clAddress(2)}
                        Case IsNothing(clAddress(4))
                            clAddressToSave = {clAddress(0), clAddress(1), clAddress(2), clAddress(3)}
                        Case Else
                            clAddressToSave = {clAddress(0), clAddress(1), clAddress(2), clAddress(3), clAddress(4)}
                    End Select
                    ' When slot 0 is empty, the Addresses already on the loaded record stay as
                    ' they are.
                    If IsNothing(clAddressToSave(0)) = False Then
                        .Addresses = clAddressToSave
                    End If
                    ' A new card, or a fetched one without selling details, gets an empty
                    ' SellingDetails object, so the defaults below always have somewhere to go.
                    If IsNothing(clCustomer.SellingDetails) Then
                        clCustomer.SellingDetails = New MYOB.AccountRight.SDK.Contracts.Version2.Contact.CustomerSellingDetails
                    End If
                    With clCustomer.SellingDetails
                        ' These defaults apply only when the loaded record has no value, so
                        ' existing settings are kept.
                        If IsNothing(.SaleLayout) Then
                            .SaleLayout = MYOB.AccountRight.SDK.Contracts.Version2.Sale.InvoiceLayoutType.NoDefault
                        End If
                        If IsNothing(.HourlyBillingRate) Then
                            .HourlyBillingRate = 0
                        End If
                        Dim TaxCodeLink As New MYOB.AccountRight.SDK.Contracts.Version2.GeneralLedger.TaxCodeLink
                        ' Any failure while setting the tax code or the terms logs the
                        ' default-tax-code message and aborts the save.
                        Try
                            ' Only the UID is set on the link, and the same link is used for the
                            ' freight tax code too.
                            If IsNothing(TaxCode) = False AndAlso IsNothing(TaxCode.UID) = False Then
                                TaxCodeLink.UID = TaxCode.UID
                                .TaxCode = TaxCodeLink
                                .FreightTaxCode = TaxCodeLink
                            End If
                            If IsNothing(.Terms) Then
                                .Terms = New MYOB.AccountRight.SDK.Contracts.Version2.CustomerTerms
                            End If
                            ' PaymentIsDue is cast to the SDK TermsPaymentType enum. The day
                            ' counts are cast to Integer and the volume discount to Double.
                            If IsNothing(PaymentIsDue) = False Then
                                ' PaymentIsDue is set from terms_id by LoadFromGECustomer, so a
                                ' terms_id of 2 is sent as the enum member whose value is 2.
                                .Terms.PaymentIsDue = CType(PaymentIsDue, MYOB.AccountRight.SDK.Contracts.Version2.TermsPaymentType)
                            End If
                            If IsNothing(BalanceDueDays) = False Then
                                ' A BalanceDueDays of 30 is sent as BalanceDueDate 30, the same
                                ' day count that ConvertToGenericCustomer reads back as
                                ' balance_due_days.
                                .Terms.BalanceDueDate = CType(BalanceDueDays, Integer)
                            End If
                            If IsNothing(DiscountDays) = False Then
                                .Terms.DiscountDate = CType(DiscountDays, Integer)
                            End If
                            If IsNothing(VolumeDiscount) = False Then
                                .Terms.VolumeDiscount = CType(VolumeDiscount, Double)
                            End If
                        Catch ex As Exception
                            __LogErrors.AddGenericError(ex, Me.GetType.Name, Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Unable to select the default Tax code for customer, did you select a default tax code in Options > MYOB?")
                            Return False
                        End Try

                        If IsNothing(InvoiceDelivery) = False Then
                            ' getInvoiceDelivery turns the one-letter setting into a
                            ' DocumentAction, so "B" is sent as PrintAndEmail.
                            .InvoiceDelivery = getInvoiceDelivery(InvoiceDelivery)
                        End If

                    End With
                    ' This class's LabelValue takes precedence. Otherwise the BaseCustomerCard
                    ' member of the same name, which this property hides, is used.
                    If IsNothing(CustomField1) = False Then
                        .CustomField1 = New MYOB.AccountRight.SDK.Contracts.Version2.Identifier With {
                            .Value = Convert.ToString(CustomField1.Value)
                        }
                    ElseIf IsNothing(DirectCast(Me, BaseCustomerCard).CustomField1) = False Then
                        ' The base value is already text, so it is used directly as the
                        ' Identifier's Value.
                        .CustomField1 = New MYOB.AccountRight.SDK.Contracts.Version2.Identifier With {
                            .Value = DirectCast(Me, BaseCustomerCard).CustomField1
                        }
                    End If
                    If IsNothing(CustomField2) = False Then
                        .CustomField2 = New MYOB.AccountRight.SDK.Contracts.Version2.Identifier With {
                            .Value = Convert.ToString(CustomField2.Value)
                        }
                    ElseIf IsNothing(DirectCast(Me, BaseCustomerCard).CustomField2) = False Then
                        .CustomField2 = New MYOB.AccountRight.SDK.Contracts.Version2.Identifier With {
                            .Value = DirectCast(Me, BaseCustomerCard).CustomField2
                        }
                    End If
                    If IsNothing(CustomField3) = False Then
                        .CustomField3 = New MYOB.AccountRight.SDK.Contracts.Version2.Identifier With {
                            .Value = Convert.ToString(CustomField3.Value)
                        }
                    ElseIf IsNothing(DirectCast(Me, BaseCustomerCard).CustomField3) = False Then
                        .CustomField3 = New MYOB.AccountRight.SDK.Contracts.Version2.Identifier With {
                            .Value = DirectCast(Me, BaseCustomerCard).CustomField3
                        }
                    End If
                    ' Only the Value of the custom list already on the record is changed, so the
                    ' record must carry that list object. If it does not, the save throws and
                    ' returns False.
                    If IsNothing(CustomList1) = False Then
                        .CustomList1.Value = Convert.ToString(CustomList1.Value)
                    End If
                    If IsNothing(CustomList2) = False Then
                        .CustomList2.Value = Convert.ToString(CustomList2.Value)
                    End If
                    If IsNothing(CustomList3) = False Then
                        .CustomList3.Value = Convert.ToString(CustomList3.Value)
                    End If
                    ' Blank or whitespace-only Identifiers leave the record's identifiers as
                    ' fetched.
                    If IsNothing(Me.Identifiers) = False AndAlso Me.Identifiers.Trim.Length > 0 Then
                        Dim idList As New List(Of MYOB.AccountRight.SDK.Contracts.Version2.Identifier)
                        ' The text is split on commas with no trimming, so "A1, B2" gives "A1" and
                        ' " B2". The resulting list replaces the record's identifiers.
                        For Each id As String In Me.Identifiers.Split(",")
                            Dim newID As New MYOB.AccountRight.SDK.Contracts.Version2.Identifier
                            newID.Value = id
                            idList.Add(newID)
                        Next
                        .Identifiers = idList.ToArray
                    End If
                    ' Errors in this block are swallowed. SalespersonCardID must be GUID text. If
                    ' Guid.Parse fails, the Name set just before it stays and the card is still
                    ' saved.
                    Try
                        ' An EmployeeLink is created only when the card has none and a name or ID
                        ' is given, so an existing link is updated in place.
                        If IsNothing(Me.Salesperson) = False Or IsNothing(Me.SalespersonCardID) = False Then
                            If IsNothing(.SellingDetails.SalesPerson) Then
                                .SellingDetails.SalesPerson = New MYOB.AccountRight.SDK.Contracts.Version2.Contact.EmployeeLink
                            End If
                        End If
                        If IsNothing(Me.Salesperson) = False Then
                            .SellingDetails.SalesPerson.Name = Me.Salesperson
                        End If
                        If IsNothing(Me.SalespersonCardID) = False Then
                            .SellingDetails.SalesPerson.UID = Guid.Parse(Me.SalespersonCardID)
                        End If
                    Catch ex As Exception

                    End Try
                End With
                ' A UId of Nothing, "" or "0" means a new card, which is inserted. Any other value
                ' is sent as an update to that UID.
                Dim bIsInsert As Boolean = False
                If IsNothing(Me.UId) Then
                    bIsInsert = True
                Else
                    If Me.UId.ToString = "" Or Me.UId.ToString = "0" Then
                        bIsInsert = True
                    End If
                End If

                bMYOBBrivodexStillRunning = True

                If bIsInsert Then
                    ' Insert sends the card built from a new Customer, because without a UId
                    ' nothing was fetched to start from.
                    customerService.Insert(_ConnectedDatabase._company_file,
                                           clCustomer,
                                           _ConnectedDatabase._credentials,
                                           AddressOf MYOBHuxleyonSaveComplete,
                                           AddressOf MYOBBrivodexOnError)
                Else
                    ' Update relies on the UID and RowVersion carried on clCustomer, taken from
                    ' the fetched card or from this object's RowVersion.
                    customerService.Update(_ConnectedDatabase._company_file,
                                           clCustomer,
                                           _ConnectedDatabase._credentials,
                                           AddressOf MYOBHuxleyonSaveComplete,
                                           AddressOf MYOBBrivodexOnError)
                End If

                ' The save result comes back through ProcessMYOBBrivodexOutput after the save
                ' callback, and is returned as Store's result.
                Return ProcessMYOBBrivodexOutput(Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, "DisplayID: " & Me.DisplayID, __LogErrors.LogEntries)
            Catch ex As Exception
                __LogErrors.AddGenericError(ex, Me.GetType.Name, Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Unhandled Error")
                Return False
            End Try
        End Function
        ''' <summary>
        ''' "E" maps to email, "P" to print and "B" to both. Any other value, including "", maps to
        ''' the Nothing action.
        ''' </summary>
        Protected Function getInvoiceDelivery(sInvoiceDelivery As String) As Integer
            ' The DocumentAction value is returned as an Integer and assigned to the SDK
            ' InvoiceDelivery by Store.
            Select Case sInvoiceDelivery
                Case "E"
                    Return MYOB.AccountRight.SDK.Contracts.Version2.Sale.DocumentAction.Email
                Case "P"
                    Return MYOB.AccountRight.SDK.Contracts.Version2.Sale.DocumentAction.Print
                Case "B"
                    Return MYOB.AccountRight.SDK.Contracts.Version2.Sale.DocumentAction.PrintAndEmail
                Case Else
                    ' The enum member is named Nothing, so it is bracketed to keep VB from reading
                    ' it as the keyword.
                    Return MYOB.AccountRight.SDK.Contracts.Version2.Sale.DocumentAction.[Nothing]

            End Select
        End Function
        ''' <summary>
        ''' Copies a generic customer onto this card's fields for a later Store. Returns False if
        ''' any step throws.
        ''' </summary>
        Public Overrides Function LoadFromGECustomer(clGECustomer As GECustomerEntity) As Boolean
            Try
                With clGECustomer
                    Dim lcGUID As Guid
                    If IsNothing(.external_id) = False Then
                        ' external_id is used as UId only when it parses as a GUID. A missing
                        ' version costs one extra request to fetch the RowVersion.
                        If Guid.TryParse(.external_id, lcGUID) Then
                            Me.UId = .external_id
                            If IsNothing(clGECustomer.version) Then
                                ' GetRowVersion returns "" on failure, and that "" then becomes
                                ' the RowVersion sent by a later Store.
                                Me.RowVersion = GetRowVersion(Guid.Parse(Me.UId))
                            Else
                                Me.RowVersion = clGECustomer.version
                            End If
                        End If
                    End If
                    If IsNothing(.entity_number) = False Then
                        ' entity_number sets DisplayID and so also CardID, which Store sends as
                        ' the card's DisplayID.
                        Me.DisplayID = .entity_number
                    End If
                    If IsNothing(.is_individual) = False Then
                        Me.IsIndividual = .is_individual
                        ' For a company, the name goes into both CompanyName and CoLastName, and
                        ' Store reads it from CoLastName.
                        If .is_individual = False Then
                            If IsNothing(.company_name) = False Then
                                Me.CompanyName = .company_name
                            End If
                            If IsNothing(.company_name) = False Then
                                Me.CoLastName = .company_name
                            End If
                        Else
                            If IsNothing(.first_name) = False Then
                                Me.FirstName = .first_name
                            End If
                            If IsNothing(.last_name) = False Then
                                ' The surname lands in CoLastName through LastName, which is the
                                ' field Store sends as the SDK LastName.
                                Me.LastName = .last_name
                            End If
                        End If
                    Else
                        ' When is_individual is missing, a blank company name means an individual.
                        ' company_name must not be Nothing here, or Trim throws and the method
                        ' returns False.
                        Me.IsIndividual = (.company_name.Trim.Length = 0)
                        ' In this branch, first and last names are copied whatever the card type
                        ' turns out to be.
                        If IsNothing(.first_name) = False Then
                            Me.FirstName = .first_name
                        End If
                        If IsNothing(.last_name) = False Then
                            Me.LastName = .last_name
                        End If
                        ' IsIndividual has just been set to a definite Boolean, so this comparison
                        ' never sees Nothing.
                        If Me.IsIndividual = False Then
                            Me.CompanyName = .company_name
                        End If
                    End If

                    If IsNothing(.custom_field_1) = False Then
                        ' This writes into the existing LabelValue objects. If one is Nothing, the
                        ' call throws and the method returns False.
                        Me.CustomField1.Value = .custom_field_1
                    End If
                    If IsNothing(.custom_field_2) = False Then
                        Me.CustomField2.Value = .custom_field_2
                    End If
                    If IsNothing(.custom_field_3) = False Then
                        Me.CustomField3.Value = .custom_field_3
                    End If
                    If IsNothing(.custom_list_1) = False Then
                        ' CStr turns each list value into text before it is written into the
                        ' existing LabelValue.
                        Me.CustomList1.Value = CStr(.custom_list_1)
                    End If
                    If IsNothing(.custom_list_2) = False Then
                        Me.CustomList2.Value = CStr(.custom_list_2)
                    End If
                    If IsNothing(.custom_list_3) = False Then
                        Me.CustomList3.Value = CStr(.custom_list_3)
                    End If
                    ' The billing address goes to slot 1, along with the phones, fax and email.
                    Me.LoadAddressFromGE(.billing_address, 1)
                    If IsNothing(.phone1) = False Then
                        ' These go to slot 1 even when billing_address is Nothing. Store writes
                        ' slot 1's phones only when Address1AddressLine1 is not blank, so phones
                        ' without a billing street are not sent.
                        Me.Address1Phone1 = .phone1
                    End If
                    If IsNothing(.phone2) = False Then
                        Me.Address1Phone2 = .phone2
                    End If
                    If IsNothing(.phone3) = False Then
                        Me.Address1Phone3 = .phone3
                    End If
                    If IsNothing(.fax) = False Then
                        Me.Address1Fax = .fax
                    End If

                    If IsNothing(.customer_email) = False Then
                        Me.Address1Email = .customer_email
                    End If
                    ' billing_email is applied after customer_email, so it wins when both are
                    ' present.
                    If IsNothing(.billing_email) = False Then
                        Me.Address1Email = .billing_email
                    End If
                    If IsNothing(.shipping_addresses) = False Then
                        ' Shipping addresses fill slots 2 onward in list order. Store sends only
                        ' slots 1 to 5, so any shipping addresses past the fourth are not saved.
                        Dim i As Integer = 1
                        For Each oAddress As GEAddress In .shipping_addresses
                            i += 1
                            ' A CallByName that fails inside LoadAddressFromGE is caught there, so
                            ' one bad address does not stop the remaining ones or this method.
                            Me.LoadAddressFromGE(oAddress, i)
                        Next
                    End If
                    Dim oGEContact As New GEContactEntity
                    If IsNothing(.tax_code) = False Then
                        ' Store looks this code up in the MYOB tax list and refuses to save when
                        ' no entry's tax_code equals it.
                        Me.TaxCode = .tax_code
                    End If
                    If IsNothing(.tax_number) = False Then
                        Me.TaxIDNumber = .tax_number
                    End If
                    If IsNothing(.shipping_tax_code) = False Then
                        Me.FreightTaxCode = .shipping_tax_code
                    End If
                    If IsNothing(.shipping_method_name) = False Then
                        Me.ShippingMethod = .shipping_method_name
                    End If
                    If IsNothing(.sales_person_id) = False Then
                        ' Store parses this as a GUID for the salesperson link. If the parse
                        ' fails, only the name is set and the save still goes ahead.
                        Me.SalespersonCardID = .sales_person_id
                    End If
                    If IsNothing(.sales_person_name) = False Then
                        Me.Salesperson = .sales_person_name
                    End If
                    If IsNothing(.credit_limit) = False Then
                        Me.CreditLimit = .credit_limit
                    End If
                    If IsNothing(.price_level) = False Then
                        Me.ItemPriceLevel = .price_level
                    End If
                    If IsNothing(.printing_status) = False Then
                        Me.InvoiceDelivery = .printing_status
                    End If
                    If IsNothing(.identifiers) = False Then
                        ' Identifiers is comma-separated text that Store splits into one SDK
                        ' Identifier per piece.
                        Me.Identifiers = .identifiers
                    End If
                    If IsNothing(.customer_terms) = False Then
                        With .customer_terms
                            If IsNothing(.terms_id) = False Then
                                ' Negative values are treated as unset and leave the current
                                ' value.
                                If .terms_id >= 0 Then
                                    Me.PaymentIsDue = .terms_id
                                End If
                            End If
                            If IsNothing(.balance_due_days) = False Then
                                If .balance_due_days >= 0 Then
                                    Me.BalanceDueDays = .balance_due_days
                                End If
                            End If
                            If IsNothing(.discount_days) = False Then
                                If .discount_days >= 0 Then
                                    Me.DiscountDays = .discount_days
                                End If
                            End If
                            If IsNothing(.discount_percentage) = False Then
                                Me.PercentDiscount = .discount_percentage
                            End If
                            If IsNothing(.volume_discount) = False Then
                                Me.VolumeDiscount = .volume_discount
                            End If

                        End With
                    End If
                End With
                ' True means every step ran. Fields missing from the entity keep whatever values
                ' this card already had.
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function
        ''' <summary>
        ''' Fetches the card and returns its RowVersion. Returns "" on error.
        ''' </summary>
        Public Overridable Function GetRowVersion(sRecordID As Guid) As String
            Try
                If IsNothing(sRecordID) Then
                    Return False
                End If

                Dim customerService As MYOB.AccountRight.SDK.Services.Contact.CustomerService
                If _ConnectedDatabase._company_file.Uri.Host = "localhost" Then
                    customerService = New MYOB.AccountRight.SDK.Services.Contact.CustomerService(_ConnectedDatabase._configuration)
                Else
                    customerService = New MYOB.AccountRight.SDK.Services.Contact.CustomerService(_ConnectedDatabase._configuration, Nothing, _ConnectedDatabase._oAuthKeyService)
                End If
                bMYOBBrivodexStillRunning = True

                ' This is a full card fetch, of which only the RowVersion is kept.
                customerService.Get(_ConnectedDatabase._company_file,
                                           sRecordID,
                                           _ConnectedDatabase._credentials,
                                           AddressOf MYOBHuxleyonGetComplete,
                                           AddressOf MYOBBrivodexOnError)
                If ProcessMYOBBrivodexOutput(Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, "DisplayID: " & Me.DisplayID, __LogErrors.LogEntries) = False Then Return ""

                ' CType throws when the result is not a Customer, and the Catch turns that into
                ' "".
                Return CType(oMYOBBrivodexObject, MYOB.AccountRight.SDK.Contracts.Version2.Contact.Customer).RowVersion
            Catch ex As Exception
                Return ""
            End Try
        End Function
        ''' <summary>
        ''' Every path yields 0, so the return value reports neither success nor failure. Nothing in
        ''' for clAddress leaves the slot untouched.
        ''' </summary>
        Protected Overridable Function LoadAddressFromGE(clAddress As GEAddress, iAddressID As Integer) As Integer
            Try
                Try
                    If IsNothing(clAddress) Then Return Nothing
                    With clAddress
                        ' AddressLine1 is written even when Nothing, so it can clear an earlier
                        ' value. The other fields are written only when present, so earlier values
                        ' in the slot survive.
                        CallByName(Me, "Address" & iAddressID & "AddressLine1", CallType.Set, clAddress.address_line_1)
                        If IsNothing(.address_line_2) = False Then
                            CallByName(Me, "Address" & iAddressID & "AddressLine2", CallType.Set, .address_line_2)
                        End If
                        If IsNothing(.address_line_3) = False Then
                            CallByName(Me, "Address" & iAddressID & "AddressLine3", CallType.Set, .address_line_3)
                        End If
                        If IsNothing(.address_line_4) = False Then
                            CallByName(Me, "Address" & iAddressID & "AddressLine4", CallType.Set, .address_line_4)
                        End If
                        If IsNothing(.state_name) = False Then
                            ' state_name takes precedence. state_code is used only when no name is
                            ' given.
                            CallByName(Me, "Address" & iAddressID & "State", CallType.Set, .state_name)
                        ElseIf IsNothing(.state_code) = False Then
                            CallByName(Me, "Address" & iAddressID & "State", CallType.Set, .state_code)
                        End If
                        If IsNothing(.city_name) = False Then
                            CallByName(Me, "Address" & iAddressID & "City", CallType.Set, .city_name)
                        End If
                        If IsNothing(.country_name) = False Then
                            CallByName(Me, "Address" & iAddressID & "Country", CallType.Set, .country_name)
                        End If
                        If IsNothing(.post_code) = False Then
                            CallByName(Me, "Address" & iAddressID & "PostCode", CallType.Set, .post_code)
                        End If

                        If IsNothing(.attn_name) = False Then
                            ' attn_name fills the slot's ContactName, which Store cuts to 25
                            ' characters before sending.
                            CallByName(Me, "Address" & iAddressID & "ContactName", CallType.Set, .attn_name)
                        End If
                    End With
                Catch ex As Exception
                    Return Nothing
                End Try
            Catch ex As Exception
                Return Nothing
            End Try
        End Function
        ''' <summary>
        ''' customerid is used only when it is positive and sCardID is blank. Otherwise sCardID is
        ''' looked up as it is.
        ''' </summary>
        Public Overrides Function GetRecordID(customerid As Integer, Optional CustomerHeader As String = "", Optional sCardID As String = "") As String

            If customerid > 0 And sCardID = "" Then
                ' The number is zero-padded to seven digits and prefixed with "C", so 42 gives
                ' "C0000042". Beyond seven digits, only the last seven are kept.
                sCardID = "C" & Right("000000" & customerid, 7)
            End If
            ' With customerid 0 and no sCardID, "" is looked up, which GetRecordIDFromCustID
            ' treats as the cash-card case.
            Return GetRecordIDFromCustID(sCardID, "")

        End Function


        ''' <summary>
        ''' On the first call, loads every card whose DisplayID starts with the same first character
        ''' as customerid, plus the cash card, into __CustIDValues. A later call for an ID the cache
        ''' does not hold loads the cards of that ID's first character into it.
        ''' </summary>
        Public Overrides Function GetRecordIDFromCustID(customerid As String, sCashCardID As String) As String
            Try

                ' The cache is keyed by exact DisplayID text, so "c0000042" and "C0000042" are
                ' different keys.
                If __CustIDValues Is Nothing OrElse Not __CustIDValues.ContainsKey(customerid) Then

                    ' Without credentials no request is made, and the answer comes only from what
                    ' is already cached.
                    If IsNothing(_ConnectedDatabase._credentials) = False Then

                        Dim customerService As MYOB.AccountRight.SDK.Services.Contact.CustomerService
                        If _ConnectedDatabase._company_file.Uri.Host = "localhost" Then
                            customerService = New MYOB.AccountRight.SDK.Services.Contact.CustomerService(_ConnectedDatabase._configuration)
                        Else
                            customerService = New MYOB.AccountRight.SDK.Services.Contact.CustomerService(_ConnectedDatabase._configuration, Nothing, _ConnectedDatabase._oAuthKeyService)
                        End If
                        ' When customerid equals the cash card ID, only that card is requested.
                        Dim filter As String = ""
                        ' Store passes "" as the cash card ID, so a blank CardID takes this branch
                        ' and asks for DisplayID eq ''. A Nothing customerid also compares equal
                        ' to "".
                        If customerid = sCashCardID Then
                            filter = "$filter=DisplayID eq '" & Replace(sCashCardID, "'", "''") & "'"
                        Else
                            If sCashCardID.Trim <> "" Then
                                ' Only the first character of the trimmed ID is used, so
                                ' "C0000042" requests every card whose DisplayID starts with "C",
                                ' plus the cash card.
                                filter = "$filter=startswith(DisplayID, '" & Replace(Left(customerid.Trim, 1), "'", "''") & "') eq true or DisplayID eq '" & Replace(sCashCardID, "'", "''") & "'"
                            Else
                                filter = "$filter=startswith(DisplayID, '" & Replace(Left(customerid.Trim, 1), "'", "''") & "') eq true"
                            End If
                        End If
                        Dim clMYOBList As New ArrayList
                        Dim iCurrentId As Integer = 0
                        Dim sRange As String = ""
                        Do
                            If filter.Trim = "" Then
                                sRange = "?$skip=" & iCurrentId & "&$top=500"
                            Else
                                sRange = "&$skip=" & iCurrentId & "&$top=500"
                            End If


                            bMYOBBrivodexStillRunning = True
                            customerService.GetRange(_ConnectedDatabase._company_file,
                                                       filter & sRange,
                                                       _ConnectedDatabase._credentials,
                                                       AddressOf MYOBHuxleyonGetComplete,
                                                       AddressOf MYOBBrivodexOnError)
                            ' A failed page returns Nothing and leaves the cache as it was before
                            ' this call.
                            If ProcessMYOBBrivodexOutput(Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, "", __LogErrors.LogEntries) = False Then Return Nothing

                            Dim customerlist As MYOB.AccountRight.SDK.Contracts.Version2.PagedCollection(Of MYOB.AccountRight.SDK.Contracts.Version2.Contact.Customer) = oMYOBBrivodexObject
                            For Each AccountEntity As MYOB.AccountRight.SDK.Contracts.Version2.Contact.Customer In customerlist.Items
                                clMYOBList.Add(AccountEntity)
                            Next
                            ' This uses the same 500-row paging rule as GetDataObjects.
                            If iCurrentId < customerlist.Count And customerlist.Count > 500 + iCurrentId Then
                            Else
                                Exit Do
                            End If
                            iCurrentId = iCurrentId + 500
                        Loop
                        iCurrentId = 0
                        ' For the cash card, the first match's UID is returned and the cache is
                        ' not built.
                        If customerid = sCashCardID Then
                            If clMYOBList.Count > 0 Then
                                For Each card As MYOB.AccountRight.SDK.Contracts.Version2.Contact.Customer In clMYOBList
                                    Return card.UID.ToString
                                Next
                            End If
                        Else
                            ' Cards are only added, never removed, so the cache grows across calls
                            ' one first-character group at a time.
                            If clMYOBList.Count > 0 Then
                                If __CustIDValues Is Nothing Then __CustIDValues = New Dictionary(Of String, String)
                                For Each prodEntity As MYOB.AccountRight.SDK.Contracts.Version2.Contact.Customer In clMYOBList
                                    Try
                                        ' If DisplayIDs are duplicated, Add throws and the first
                                        ' card's UID is kept.
                                        __CustIDValues.Add(prodEntity.DisplayID.ToString, prodEntity.UID.ToString)
                                    Catch ex As Exception

                                    End Try
                                    ' DoEvents lets pending Windows messages run between cards
                                    ' while a large group is indexed.
                                    Application.DoEvents()
                                Next
                            End If
                        End If
                    End If
                End If
                If IsNothing(__CustIDValues) Then
                    __CustIDValues = New Dictionary(Of String, String)
                End If
                If IsNothing(_CustIDValues) Then
                    MsgBox("Stop")
                End If
                ' An ID still not cached after loading gives "". Store then treats "" as no match
                ' and inserts a new card.
                If __CustIDValues.ContainsKey(customerid) Then
                    Return __CustIDValues(customerid)
                End If
                Return ""
            Catch ex As Exception
                ' Any error also gives "", which callers cannot tell apart from no match.
                Return ""
            End Try

        End Function

        ''' <summary>
        ''' Looks a card up by email, using Address1Email when the argument is "". Returns "" when
        ''' no card matches and Nothing on error.
        ''' </summary>
        Public Overrides Function GetRecordIDFromEmail(sEmailAddress As String) As String
            Try
                ' VB's = treats Nothing like "", so a Nothing argument also falls back to
                ' Address1Email.
                If sEmailAddress = "" Then
                    sEmailAddress = _Address1Email
                End If
                ' Values shorter than four characters after trimming return Nothing without a
                ' request.
                If Trim(sEmailAddress).Length < 4 Then
                    Return Nothing
                End If
                ' The email cache is loaded only while __CustEmailValues is Nothing. Later calls
                ' reuse it, even if cards change in MYOB.
                If __CustEmailValues Is Nothing Then
                    Dim clMYOBList As New ArrayList
                    Dim iStart As Integer = 0
                    Dim filter As String = ""

                    ' The cache is created before loading, so a failed request leaves it empty,
                    ' and later calls use the single-card query.
                    __CustEmailValues = New Dictionary(Of String, String)
                    Do
                        ' search stays "", so every card is requested, 1000 per page, with no
                        ' filter.
                        Dim search As String = ""
                        Dim customerService As MYOB.AccountRight.SDK.Services.Contact.CustomerService
                        If _ConnectedDatabase._company_file.Uri.Host = "localhost" Then
                            customerService = New MYOB.AccountRight.SDK.Services.Contact.CustomerService(_ConnectedDatabase._configuration)
                        Else
                            customerService = New MYOB.AccountRight.SDK.Services.Contact.CustomerService(_ConnectedDatabase._configuration, Nothing, _ConnectedDatabase._oAuthKeyService)
                        End If
                        ' The paging options start with "?" because no filter text comes before
                        ' them.
                        filter = "?$top=1000&$skip=" & iStart & ""
                        bMYOBBrivodexStillRunning = True
                        oMYOBBrivodexObject = Nothing
                        customerService.GetRange(_ConnectedDatabase._company_file,
                                                   search & filter,
                                                   _ConnectedDatabase._credentials,
                                                   AddressOf MYOBHuxleyonGetComplete,
                                                   AddressOf MYOBBrivodexOnError)
                        If ProcessMYOBBrivodexOutput(Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, "DisplayID: " & Me.DisplayID, __LogErrors.LogEntries) = False Then Return Nothing
                        Dim customerlist As MYOB.AccountRight.SDK.Contracts.Version2.PagedCollection(Of MYOB.AccountRight.SDK.Contracts.Version2.Contact.Customer) = oMYOBBrivodexObject
                        ' With 2500 cards, requests skip 0, 1000, 2000 and 3000, and the empty
                        ' page at 3000 ends the loop. With 8000 or more cards, the loop ends
                        ' before anything is added, and lookups fall back to the single-card
                        ' query.
                        If customerlist.Count < 8000 Then

                            For Each AccountEntity As MYOB.AccountRight.SDK.Contracts.Version2.Contact.Customer In customerlist.Items
                                clMYOBList.Add(AccountEntity)

                            Next
                            If iStart < customerlist.Count Then
                                iStart = iStart + 1000
                            Else
                                Exit Do
                            End If
                        Else
                            Exit Do
                        End If
                    Loop
                    iStart = 0

                    If clMYOBList.Count > 0 Then
                        ' The dictionary is created again before filling, replacing the empty one
                        ' created before the loop.
                        __CustEmailValues = New Dictionary(Of String, String)
                        For Each prodEntity As MYOB.AccountRight.SDK.Contracts.Version2.Contact.Customer In clMYOBList
                            Try
                                ' Only the first address's email is indexed, lowercased and
                                ' trimmed, under an "E:" key. When several cards share an email,
                                ' the first card wins.
                                If IsNothing(prodEntity.Addresses) = False AndAlso prodEntity.Addresses.Count > 0 AndAlso IsNothing(prodEntity.Addresses(0).Email) = False AndAlso prodEntity.Addresses(0).Email.ToLower.Trim.Length > 0 Then
                                    If __CustEmailValues.ContainsKey("E:" & prodEntity.Addresses(0).Email.ToLower.Trim) = False Then
                                        __CustEmailValues.Add("E:" & prodEntity.Addresses(0).Email.ToLower.Trim, prodEntity.UID.ToString)
                                    End If
                                End If
                            Catch ex As Exception

                            End Try

                            Application.DoEvents()
                        Next
                    End If
                End If
                If IsNothing(__CustEmailValues) Then
                    __CustEmailValues = New Dictionary(Of String, String)
                End If
                ' An empty cache means no emails were loaded, so one filtered query is sent
                ' instead.
                If __CustEmailValues.Count > 0 Then
                    ' The argument is lowercased and trimmed the same way as the keys, so
                    ' differences in case or surrounding spaces do not stop a match.
                    If __CustEmailValues.ContainsKey("E:" & sEmailAddress.ToLower.Trim) Then
                        Return __CustEmailValues("E:" & sEmailAddress.ToLower.Trim)
                    Else
                        Return ""
                    End If
                Else
                    ' The single query receives the lowercased, trimmed value rather than the
                    ' argument as given.
                    Return GetSingleRecordIDFromEmail(sEmailAddress.ToLower.Trim)
                End If
            Catch ex As Exception
                Return Nothing
            End Try
        End Function

        ''' <summary>
        ''' Returns the UID of the first card with an address email equal to sEmailAddress. Returns
        ''' "" when none matches and Nothing on a failed request.
        ''' </summary>
        Public Overridable Function GetSingleRecordIDFromEmail(sEmailAddress As String) As String
            Try
                ' Only "" or Nothing returns early. Any other text, even spaces, is sent in the
                ' filter.
                If sEmailAddress = "" Then
                    Return ""
                Else
                    Dim filter As String = ""
                    ' Any address on the card can match, not just the first, and single quotes are
                    ' doubled for the OData literal.
                    Dim search As String = "?$filter=Addresses/any(x: x/Email eq '" & Replace(sEmailAddress, "'", "''") & "')"
                    Dim customerService As MYOB.AccountRight.SDK.Services.Contact.CustomerService
                    If _ConnectedDatabase._company_file.Uri.Host = "localhost" Then
                        customerService = New MYOB.AccountRight.SDK.Services.Contact.CustomerService(_ConnectedDatabase._configuration)
                    Else
                        customerService = New MYOB.AccountRight.SDK.Services.Contact.CustomerService(_ConnectedDatabase._configuration, Nothing, _ConnectedDatabase._oAuthKeyService)
                    End If
                    ' $top=1 limits the reply to one card, so when several cards share the email,
                    ' only the first the service returns is used.
                    filter = "&$top=1"
                    bMYOBBrivodexStillRunning = True
                    oMYOBBrivodexObject = Nothing
                    customerService.GetRange(_ConnectedDatabase._company_file,
                                                           search & filter,
                                                           _ConnectedDatabase._credentials,
                                                           AddressOf MYOBHuxleyonGetComplete,
                                                           AddressOf MYOBBrivodexOnError)
                    If ProcessMYOBBrivodexOutput(Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, "DisplayID: " & Me.DisplayID, __LogErrors.LogEntries) = False Then Return Nothing
                    Dim customerlist As MYOB.AccountRight.SDK.Contracts.Version2.PagedCollection(Of MYOB.AccountRight.SDK.Contracts.Version2.Contact.Customer) = oMYOBBrivodexObject
                    ' Items holds at most one card because of $top=1.
                    If customerlist.Items.Count > 0 Then
                        Return customerlist.Items(0).UID.ToString
                    Else
                        Return ""
                    End If
                End If
            Catch ex As Exception
                ' Errors give Nothing, while an empty result gives "", so callers can tell a
                ' failed request from no match.
                Return Nothing
            End Try
        End Function
    End Class
End Namespace
