' Reads and writes AccountRight supplier cards and converts them to and from the program's generic
' supplier entities. Every service call follows one pattern: build a SupplierService, which gets
' the OAuth key service only when the company file is not on localhost. Then the request runs with
' modBrivodex callbacks, ProcessMYOBBrivodexOutput decides success, and only after that is the
' shared oMYOBBrivodexObject cast to the expected result. Because every method reads that one
' shared slot straight after its own request, calls must not overlap. Load and Store copy values
' between this card and an SDK Supplier by matching property names through late binding. The ID
' and email lookups page through results and keep DisplayID and email dictionaries for later
' calls.
Imports CardAddress = MYOB.AccountRight.SDK.Contracts.Version2.Contact.Address
Imports MYOB.AccountRight.SDK
Imports MYOB.AccountRight.SDK.Contracts
Imports MYOB.AccountRight.SDK.Contracts.Version2
Imports MYOB.AccountRight.SDK.Services
Imports MYOB.AccountRight.SDK.Services.Query

Imports RalleBex.Tables.GenericEntites


Namespace Tables.CYMELIA_Brivodex
    ''' <summary>
    ''' Supplier card backed by the AccountRight API. Each service call fills the shared
    ''' oMYOBBrivodexObject through modBrivodex callbacks, and the result is checked with
    ''' ProcessMYOBBrivodexOutput before use.
    ''' </summary>
    Public Class SupplierCard
        Inherits RalleBex.Tables.CYMELIA.SupplierCard

#Region " Class Level Properties "
        ''' <summary>
        ''' Store first copies this value into the outgoing supplier by name, then overwrites
        ''' CompanyName with CoLastName, so this field does not decide the company name that is
        ''' saved.
        ''' </summary>
        Protected _CompanyName As String

        ''' <summary>
        ''' Store reads this flag to choose between sending FirstName and CoLastName as a person's
        ''' names or sending CoLastName as the company name.
        ''' </summary>
        Protected _IsIndividual As Boolean

        Protected _IsActive As Boolean

        ''' <summary>
        ''' Filled only when Load copies the supplier's CurrentBalance by name; nothing in this
        ''' class computes it.
        ''' </summary>
        Protected _CurrentBalance As Decimal


        ''' <summary>
        ''' Store's by-name copy puts this array on the outgoing supplier first, and it is replaced
        ''' only when the rebuilt address for slot 1 has a street line.
        ''' </summary>
        Private _Addresses As CardAddress()


        ''' <summary>
        ''' Store copies the Value of each non-null list into the outgoing supplier as text.
        ''' LoadFromGESupplier writes into the Value of these objects, so they must already exist
        ''' before it runs, or that load stops and returns False.
        ''' </summary>
        Private _CustomList1 As LabelValue
        Private _CustomList2 As LabelValue
        Private _CustomList3 As LabelValue

        ''' <summary>
        ''' These follow the same rule as the custom lists: Store reads Value from the ones that are
        ''' set, and LoadFromGESupplier needs the objects to exist before it writes their Value.
        ''' </summary>
        Private _CustomField1 As LabelValue
        Private _CustomField2 As LabelValue
        Private _CustomField3 As LabelValue

        'Customers will have selling details whereas suppliers will have buying details

        Private _SellingDetails As SellingDetails

        ''' <summary>
        ''' Receives the supplier's PaymentDetails when Load's by-name copy finds a matching
        ''' property, because late-bound names match without regard to case.
        ''' </summary>
        Private _paymentDetails As PaymentDetails

        Private _LastModified As DateTime

        Private _PhotoURI As String
        Private _URI As String
        ''' <summary>
        ''' Store sends this together with the parsed UId when it updates an existing supplier.
        ''' LoadFromGESupplier fills it from GetRowVersion, so it matches the record as it stands on
        ''' the service.
        ''' </summary>
        Private _RowVersion As String
        ''' <summary>
        ''' A value of Nothing, an empty string or "0" makes Store insert a new supplier. Any other
        ''' value is parsed as a GUID and used as the UID to update.
        ''' </summary>
        Private _UId As String

#End Region

#Region " Public Properties "

        Public Property CompanyName As String
            Get
                Return _CompanyName
            End Get
            Set(value As String)
                _CompanyName = value
            End Set
        End Property

        ''' <summary>
        ''' Backed by _CoLastName rather than a field declared in this class. For an individual,
        ''' Store sends CoLastName as the surname.
        ''' </summary>
        Public Property LastName As String
            Get
                Return _CoLastName
            End Get
            Set(value As String)
                _CoLastName = value
            End Set
        End Property

        Public Property IsIndividual As Boolean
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
        ''' A user-defined reference for this card record. 
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property DisplayID As String
            Get
                ' Backed by _CardID rather than a field of its own. When Load copies the service's
                ' DisplayID by name, the value lands here.
                Return _CardID
            End Get
            Set(value As String)
                _CardID = value
            End Set
        End Property
        ''' <summary>
        ''' Determines if the account is active or not. 
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property IsActive As Boolean
            Get
                Return _IsActive
            End Get
            Set(value As Boolean)
                _IsActive = value
            End Set
        End Property

        Public Property Addresses As CardAddress()
            Get
                Return _Addresses
            End Get
            Set(value As CardAddress())
                _Addresses = value
            End Set
        End Property

        Public Property CustomList1 As LabelValue
            Get
                Return _CustomList1
            End Get
            Set(value As LabelValue)
                _CustomList1 = value
            End Set
        End Property

        Public Property CustomList2 As LabelValue
            Get
                Return _CustomList2
            End Get
            Set(value As LabelValue)
                _CustomList2 = value
            End Set
        End Property

        Public Property CustomList3 As LabelValue
            Get
                Return _CustomList3
            End Get
            Set(value As LabelValue)
                _CustomList3 = value
            End Set
        End Property

        Public Property CustomField1 As LabelValue
            Get
                Return _CustomField1
            End Get
            Set(value As LabelValue)
                _CustomField1 = value
            End Set
        End Property

        Public Property CustomField2 As LabelValue
            Get
                Return _CustomField2
            End Get
            Set(value As LabelValue)
                _CustomField2 = value
            End Set
        End Property

        Public Property CustomField3 As LabelValue


            Get
                Return _CustomField3
            End Get
            Set(value As LabelValue)
                _CustomField3 = value
            End Set
        End Property

        Public Property CurrentBalance As Decimal
            Get
                Return _CurrentBalance
            End Get
            Set(value As Decimal)
                _CurrentBalance = value
            End Set
        End Property

        Public Property SellingDetails As SellingDetails
            Get
                Return _SellingDetails
            End Get
            Set(value As SellingDetails)
                _SellingDetails = value
            End Set
        End Property

        Public Property paymentDetails As PaymentDetails
            Get
                Return _paymentDetails
            End Get
            Set(value As PaymentDetails)
                _paymentDetails = value
            End Set
        End Property


        Public Property LastModified As DateTime
            Get
                Return _LastModified
            End Get
            Set(value As DateTime)
                _LastModified = value
            End Set
        End Property

        Public Property PhotoURI As String
            Get
                Return _PhotoURI
            End Get
            Set(value As String)
                _PhotoURI = value
            End Set
        End Property

        Public Property URI As String
            Get
                Return _URI
            End Get
            Set(value As String)
                _URI = value
            End Set
        End Property

        Public Property RowVersion As String
            Get
                Return _RowVersion
            End Get
            Set(value As String)
                _RowVersion = value
            End Set
        End Property

        Public Property UId As String
            Get
                Return _UId
            End Get
            Set(value As String)
                _UId = value
            End Set
        End Property



#End Region

        ''' <summary>
        ''' Passes the three table settings straight to the base constructor. A caller that supplies
        ''' none gets the defaults shown in the signature.
        ''' </summary>
        Public Sub New(Optional ByVal InputTable As String = "MYOB.Category", Optional ByVal IndexField As String = "AccountNumber", Optional ByVal OutputTable As String = "MYOB.Import_Categories")
            MyBase.New(InputTable, IndexField, OutputTable)
        End Sub

#Region " Public Functions "

        ''' <summary>
        ''' Load Cards record into object
        ''' </summary>
        ''' <param name="RecordID"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Function Load(Optional ByVal RecordID As Double = 0, Optional ByVal CardID As String = "") As Boolean
            ' Looks up the supplier whose DisplayID equals CardID; RecordID is not used. Single
            ' quotes in CardID are doubled so the value stays one OData string literal: O'Neil is
            ' sent as 'O''Neil'.
            Try
                Dim MYOBInv As Services.Contact.SupplierService
                ' A company file served from localhost is opened without the OAuth key service.
                ' Any other host gets _oAuthKeyService, so the request carries the online sign-in.
                If _ConnectedDatabase._company_file.Uri.Host = "localhost" Then
                    MYOBInv = New Contact.SupplierService(_ConnectedDatabase._configuration, Nothing, Nothing)
                Else
                    MYOBInv = New Contact.SupplierService(_ConnectedDatabase._configuration, Nothing, _ConnectedDatabase._oAuthKeyService)
                End If
                bMYOBBrivodexStillRunning = True  '... very important, this variable allows the MYOBHuxleyonGetComplete method to set oMYOBBrivodexObject, so it can be tested to know the method has completed...
                MYOBInv.GetRange(_ConnectedDatabase._company_file, "$filter=DisplayID eq '" & Replace(CardID, "'", "''") & "'", _ConnectedDatabase._credentials, AddressOf modBrivodex.MYOBHuxleyonGetComplete, AddressOf modBrivodex.MYOBBrivodexOnError, Nothing)
                ' A False result returns before the shared result is cast, so a failed request
                ' never reaches the DirectCast below.
                If Not ProcessMYOBBrivodexOutput(Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, "DisplayID: " & CardID, __LogErrors.LogEntries) Then
                    Return False
                Else
                    ' The result is read from the shared oMYOBBrivodexObject, which the completion
                    ' callback fills, not from the GetRange call.
                    Dim _result As PagedCollection(Of Contact.Supplier) = DirectCast(oMYOBBrivodexObject, PagedCollection(Of Contact.Supplier))
                    ' Exactly one match is required. No match, or several cards sharing the same
                    ' DisplayID, gives False and leaves this card unchanged.
                    If _result.Count = 1 Then
                        Dim oContact As Contact.Supplier = _result.Items(0)

                        ' Copies every readable property of the SDK supplier into the same-named
                        ' property of this card through CallByName, which matches names without
                        ' regard to case. A property this card lacks, or a value that cannot be
                        ' converted, throws and is skipped. A partial copy therefore still returns
                        ' True.
                        Dim properties As System.Reflection.PropertyInfo() = oContact.GetType.GetProperties()
                        For Each itm In properties
                            If itm.CanRead Then
                                Try
                                    CallByName(Me, itm.Name, CallType.Set, CallByName(oContact, itm.Name, CallType.Get))
                                Catch ex As Exception
                                    'throw away any column errors.
                                End Try
                            End If
                        Next
                        Return True
                    Else
                        Return False
                    End If
                End If
            Catch ex As Exception
                Return False
            End Try
        End Function

        Public Function LoadRecordByRecordID(sRecordID As String) As Boolean
            ' Fills only the identity and name properties from the generic entity that
            ' getGenericsupplier returns. A string that is not a GUID makes Guid.Parse throw,
            ' which ends in False, as does a Nothing entity.
            Try
                If IsNothing(sRecordID) Then
                    Return False
                End If
                Dim oGESupplier As GESupplierEntity
                oGESupplier = getGenericsupplier(Guid.Parse(sRecordID), New GESupplierParams)
                ' internal_id is built with Guid.ToString, which writes lowercase hex with
                ' hyphens. Under binary string comparison, an uppercase copy of the same GUID
                ' therefore does not pass this test.
                If oGESupplier.internal_id = sRecordID Then
                    With oGESupplier
                        UId = .internal_id
                        RowVersion = .version
                        LastName = .last_name
                        FirstName = .first_name
                        DisplayID = .entity_number
                        CompanyName = .company_name
                    End With
                    Return True
                End If
            Catch ex As Exception
                Return False
            End Try
        End Function


        ''' <summary>
        ''' Fetches one supplier by UID and converts it with the caller's params, so GetIDsOnly
        ''' decides whether only the id and DisplayID come back. Any failure, including an empty
        ''' shared result, returns Nothing rather than throwing.
        ''' </summary>
        Public Function getGenericsupplier(gRecordID As Guid, oParams As GESupplierParams) As GESupplierEntity
            Try


                Dim MYOBDID As Contact.SupplierService
                If _ConnectedDatabase._company_file.Uri.Host = "localhost" Then
                    MYOBDID = New Contact.SupplierService(_ConnectedDatabase._configuration, Nothing, Nothing)
                Else
                    MYOBDID = New Contact.SupplierService(_ConnectedDatabase._configuration, Nothing, _ConnectedDatabase._oAuthKeyService)
                End If
                bMYOBBrivodexStillRunning = True  '... very important, this variable allows the MYOBHuxleyonGetComplete method to set oMYOBBrivodexObject, so it can be tested to know the method has completed...
                MYOBDID.Get(_ConnectedDatabase._company_file, gRecordID, _ConnectedDatabase._credentials, AddressOf modBrivodex.MYOBHuxleyonGetComplete, AddressOf modBrivodex.MYOBBrivodexOnError, Nothing)
                If Not ProcessMYOBBrivodexOutput(Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, "DisplayID: " & DisplayID, __LogErrors.LogEntries) Then
                    Return Nothing
                Else
                    ' Processes pending window messages before the shared result is tested and
                    ' converted.
                    Application.DoEvents()
                    If IsNothing(oMYOBBrivodexObject) Then
                        Return Nothing
                    End If
                    Application.DoEvents()
                    Return Me.ConvertToGenericsupplier(DirectCast(oMYOBBrivodexObject, Contact.Supplier), oParams)
                End If
            Catch ex As Exception
                Return Nothing
            End Try
        End Function

        ''' <summary>
        ''' Returns raw SDK Supplier objects, not generic entities, fetched 500 at a time. sCriteria
        ''' must begin the query string itself, because the paging options are joined with &amp;
        ''' whenever it is non-empty and with ? only when it is empty.
        ''' </summary>
        Public Overridable Function GetDataObjects(Optional ByVal sCriteria As String = "", Optional ByVal sOrdering As String = "") As ArrayList
            Try
                Dim _DataObjects As ArrayList = New ArrayList
                Dim i As Integer = 0
                Dim sAppendCriteria As String = ""
                Dim MYOBDID As Contact.SupplierService
                If _ConnectedDatabase._company_file.Uri.Host = "localhost" Then
                    MYOBDID = New Contact.SupplierService(_ConnectedDatabase._configuration, Nothing, Nothing)
                Else
                    MYOBDID = New Contact.SupplierService(_ConnectedDatabase._configuration, Nothing, _ConnectedDatabase._oAuthKeyService)
                End If
                Do
                    If sCriteria = "" Then
                        sAppendCriteria = "?$skip=" & i & "&$top=500"
                    Else
                        sAppendCriteria = "&$skip=" & i & "&$top=500"
                    End If
                    MYOBDID.GetRange(_ConnectedDatabase._company_file, sCriteria & sAppendCriteria, _ConnectedDatabase._credentials, AddressOf modBrivodex.MYOBHuxleyonGetComplete, AddressOf modBrivodex.MYOBBrivodexOnError, Nothing)
                    If Not ProcessMYOBBrivodexOutput(Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, "DisplayID: " & DisplayID, __LogErrors.LogEntries) Then
                        Return Nothing
                    Else
                        Dim oSuppliers As PagedCollection(Of Contact.Supplier) = DirectCast(oMYOBBrivodexObject, PagedCollection(Of Contact.Supplier))

                        'compile the returned data into a single array list
                        '---------------------------------------------------------------------------

                        For Each oInvoice As Contact.Supplier In oSuppliers.Items
                            _DataObjects.Add(oInvoice)
                        Next

                        'iterate through until theres no more records to process
                        '---------------------------------------------------------------------------
                        If i < oSuppliers.Count AndAlso oSuppliers.Count > 500 + i Then
                            i = i + 500
                        Else
                            Exit Do
                        End If
                    End If
                Loop
                i = 0
                Return _DataObjects
            Catch ex As Exception
                ' Any exception is logged as a minor error and turned into Nothing, so callers
                ' must tell Nothing apart from an empty list.
                __LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Unhandled Error", "")
                Return Nothing
            End Try
        End Function


        ''' <summary>
        ''' Pages through suppliers 1,000 at a time, ordered by DisplayID so that successive skip
        ''' offsets walk one fixed order, and converts each with ConvertToGenericsupplier. A failed
        ''' request, or a page that stays empty after retries, returns Nothing. More than 8,000
        ''' matches returns an empty list.
        ''' </summary>
        Public Overridable Function GetGenericSuppliers(oParams As GESupplierParams) As List(Of GESupplierEntity)
            Try
                Dim _DataObjects As List(Of GESupplierEntity) = New List(Of GESupplierEntity)
                Dim sAppendCriteria As String = ""
                Dim i As Integer = 0
                Dim iFailures As Integer = 0
                Dim MYOBcust As Contact.SupplierService
                If _ConnectedDatabase._company_file.Uri.Host = "localhost" Then
                    MYOBcust = New Contact.SupplierService(_ConnectedDatabase._configuration, Nothing, Nothing)
                Else
                    MYOBcust = New Contact.SupplierService(_ConnectedDatabase._configuration, Nothing, _ConnectedDatabase._oAuthKeyService)
                End If
                ' With no criteria, a filter excluding DisplayID '*None' is added to the caller's
                ' own params object, so that object keeps the filter on later calls.
                If oParams.Criteria.Count = 0 Then
                    oParams.Criteria.Add("DisplayID ne '*None'")
                End If
                Do
                    If oParams.GetBrivodexCriteria = "" Then
                        sAppendCriteria = "?$orderby=DisplayID&$skip=" & i & "&$top=1000"
                    Else
                        sAppendCriteria = "&$orderby=DisplayID&$skip=" & i & "&$top=1000"
                    End If
                    bMYOBBrivodexStillRunning = True  '... very important, this variable allows the MYOBHuxleyonGetComplete method to set oMYOBBrivodexObject, so it can be tested to know the method has completed...
                    ' Clearing the shared result before the request keeps a value left over from
                    ' an earlier call from passing the IsNothing test below as this page.
                    oMYOBBrivodexObject = Nothing
                    Application.DoEvents()
                    MYOBcust.GetRange(_ConnectedDatabase._company_file, oParams.GetBrivodexCriteria & sAppendCriteria, _ConnectedDatabase._credentials, AddressOf modBrivodex.MYOBHuxleyonGetComplete, AddressOf modBrivodex.MYOBBrivodexOnError, Nothing)
                    Application.DoEvents()
                    If Not ProcessMYOBBrivodexOutput(Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, "DisplayID: " & DisplayID, __LogErrors.LogEntries) Then
                        Return Nothing
                    End If
                    Application.DoEvents()
                    ' If the slot is still empty, the code waits through wait(2) and looks again.
                    ' A page that stays empty counts as a failure, and the GoTo jumps to the loop
                    ' end to request the same offset again. The third failure returns Nothing;
                    ' iFailures resets only when a page succeeds and i advances.
                    If IsNothing(oMYOBBrivodexObject) Then
                        wait(2)
                        Application.DoEvents()
                        If IsNothing(oMYOBBrivodexObject) Then
                            iFailures = iFailures + 1
                            If iFailures < 3 Then
                                GoTo RateAndContinue
                            Else
                                Return Nothing
                            End If
                        End If
                    End If
                    Dim oSuppliers As PagedCollection(Of Contact.Supplier) = DirectCast(oMYOBBrivodexObject, PagedCollection(Of Contact.Supplier))

                    'compile the returned data into a single array list
                    '---------------------------------------------------------------------------
                    Dim clData As GESupplierEntity
                    ' A supplier whose conversion throws comes back as Nothing and is still added,
                    ' so callers may meet Nothing entries in the list.
                    For Each oSupplier As Contact.Supplier In oSuppliers.Items
                        clData = Me.ConvertToGenericsupplier(oSupplier, oParams)
                        _DataObjects.Add(clData)
                    Next
                    ' The test runs after this page's rows were added, but it returns a fresh
                    ' empty list. When more than 8,000 suppliers match, the first page already
                    ' returns no rows at all rather than a partial set.
                    If oSuppliers.Count > 8000 Then
                        Return New List(Of GESupplierEntity)
                    End If
                    'iterate through until theres no more records to process
                    '---------------------------------------------------------------------------

                    If i < oSuppliers.Count AndAlso oSuppliers.Count > 1000 + i Then
                        i = i + 1000
                        iFailures = 0
                    Else
                        Exit Do
                    End If


' Reached by the GoTo after a failed page. Falling through to Loop repeats the request with i
' unchanged.
RateAndContinue:
                Loop
                i = 0
                Return _DataObjects

            Catch ex As Exception
                __LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Unhandled Error", "")
                Return Nothing
            End Try
        End Function

        ''' <summary>
        ''' Maps one SDK supplier onto a generic entity. With GetIDsOnly, only the UID text and
        ''' DisplayID are set. Otherwise the names, the first address's contact and phones, all
        ''' addresses, custom fields and buying details follow. Any exception returns Nothing.
        ''' </summary>
        Protected Overridable Function ConvertToGenericsupplier(clMYOBsupplier As Contact.Supplier, oParams As GESupplierParams) As GESupplierEntity
            Try
                Dim oGESupplier As New GESupplierEntity
                '.............................................................................................
                '...... determine if all we are wanting are internal_ids and fields to identify duplicates
                '.............................................................................................

                If oParams.GetIDsOnly Then
                    oGESupplier.internal_id = clMYOBsupplier.UID.ToString
                    oGESupplier.entity_number = clMYOBsupplier.DisplayID
                Else
                    With oGESupplier
                        .internal_id = clMYOBsupplier.UID.ToString
                        .entity_number = clMYOBsupplier.DisplayID
                        .is_individual = clMYOBsupplier.IsIndividual
                        .contacts = New List(Of GEContactEntity)
                        Dim oContact As New GEContactEntity
                        If Not IsNothing(clMYOBsupplier.Addresses) AndAlso clMYOBsupplier.Addresses.Count > 0 Then
                            If Not IsNothing(clMYOBsupplier.Addresses(0).ContactName) Then
                                ' The last space-separated word becomes the surname and the rest
                                ' the first name: 'Mary Ann Smith' gives 'Smith' and 'Mary Ann'. A
                                ' single word such as 'Lee' leaves last_name Nothing, whose Len is
                                ' 0, so the whole name becomes first_name. A contact is added only
                                ' when ContactName is set.
                                Dim sNames As String() = clMYOBsupplier.Addresses(0).ContactName.Split(" ")
                                If sNames.Count > 1 Then
                                    oContact.last_name = sNames(sNames.Count - 1).Trim
                                End If
                                oContact.first_name = Left(clMYOBsupplier.Addresses(0).ContactName, Len(clMYOBsupplier.Addresses(0).ContactName) - Len(oContact.last_name)).Trim
                                .contacts.Add(oContact)
                            End If
                            ' Phones, fax and billing email come only from the first address,
                            ' whether or not it has a contact name.
                            .phone1 = clMYOBsupplier.Addresses(0).Phone1
                            .phone2 = clMYOBsupplier.Addresses(0).Phone2
                            .phone3 = clMYOBsupplier.Addresses(0).Phone3
                            .fax = clMYOBsupplier.Addresses(0).Fax
                            .billing_email = clMYOBsupplier.Addresses(0).Email
                        End If
                        ' Individuals carry first and last names and other cards only
                        ' company_name; the unused fields keep their defaults.
                        If clMYOBsupplier.IsIndividual = True Then
                            .first_name = clMYOBsupplier.FirstName
                            .last_name = clMYOBsupplier.LastName
                        Else
                            .company_name = clMYOBsupplier.CompanyName
                        End If

                        .shipping_addresses = New List(Of GEAddress)
                        If Not IsNothing(clMYOBsupplier.Addresses) Then
                            ' Address 0 always becomes billing_address, even when
                            ' ConvertToGenericAddress returns Nothing for it. Later addresses are
                            ' kept as shipping addresses only when they have a street.
                            For i As Integer = 0 To clMYOBsupplier.Addresses.Count - 1
                                If i = 0 Then
                                    .billing_address = ConvertToGenericAddress(clMYOBsupplier.Addresses(i))
                                Else
                                    Dim clAddress As GEAddress = ConvertToGenericAddress(clMYOBsupplier.Addresses(i))
                                    If Not IsNothing(clAddress) Then
                                        .shipping_addresses.Add(clAddress)
                                    End If
                                End If
                            Next
                        End If

                        If Not IsNothing(clMYOBsupplier.CustomField1) Then
                            .custom_field_1 = clMYOBsupplier.CustomField1.ToString
                        End If
                        If Not IsNothing(clMYOBsupplier.CustomField2) Then
                            .custom_field_2 = clMYOBsupplier.CustomField2.ToString
                        End If
                        If Not IsNothing(clMYOBsupplier.CustomField3) Then
                            .custom_field_3 = clMYOBsupplier.CustomField3.ToString
                        End If

                        ' Tax codes are carried both as the code text and as the UID string, and
                        ' the freight tax code fills the shipping tax fields. Each nested object
                        ' is tested for Nothing before use, while ShippingMethod is copied as it
                        ' is.
                        If Not IsNothing(clMYOBsupplier.BuyingDetails) Then
                            If Not IsNothing(clMYOBsupplier.BuyingDetails.TaxCode) Then
                                .tax_code = clMYOBsupplier.BuyingDetails.TaxCode.Code
                            End If
                            If Not IsNothing(clMYOBsupplier.BuyingDetails.TaxCode) Then
                                .tax_code_id = clMYOBsupplier.BuyingDetails.TaxCode.UID.ToString
                            End If

                            If Not IsNothing(clMYOBsupplier.BuyingDetails.FreightTaxCode) Then
                                .shipping_tax_code = clMYOBsupplier.BuyingDetails.FreightTaxCode.Code
                            End If

                            If Not IsNothing(clMYOBsupplier.BuyingDetails.FreightTaxCode) Then
                                .shipping_tax_code_id = clMYOBsupplier.BuyingDetails.FreightTaxCode.UID.ToString
                            End If
                            .shipping_method_name = clMYOBsupplier.BuyingDetails.ShippingMethod

                            ' The delivery setting's Value becomes printing_status only when the
                            ' service returned one.
                            If Not IsNothing(clMYOBsupplier.BuyingDetails.PurchaseOrderDelivery) Then
                                .printing_status = clMYOBsupplier.BuyingDetails.PurchaseOrderDelivery.Value
                            End If

                            ' BalanceDueDate becomes balance_due_days, DiscountDate becomes
                            ' discount_days and DiscountForEarlyPayment becomes
                            ' discount_percentage. Each is copied only when present, so absent
                            ' terms stay at the GETerms defaults.
                            If Not IsNothing(clMYOBsupplier.BuyingDetails.Terms) Then
                                .supplier_terms = New GETerms
                                With .supplier_terms
                                    If Not IsNothing(clMYOBsupplier.BuyingDetails.Terms.BalanceDueDate) Then
                                        .balance_due_days = clMYOBsupplier.BuyingDetails.Terms.BalanceDueDate
                                    End If
                                    If Not IsNothing(clMYOBsupplier.BuyingDetails.Terms.VolumeDiscount) Then
                                        .volume_discount = clMYOBsupplier.BuyingDetails.Terms.VolumeDiscount
                                    End If
                                    If Not IsNothing(clMYOBsupplier.BuyingDetails.Terms.DiscountDate) Then
                                        .discount_days = clMYOBsupplier.BuyingDetails.Terms.DiscountDate
                                    End If
                                    If Not IsNothing(clMYOBsupplier.BuyingDetails.Terms.DiscountForEarlyPayment) Then
                                        .discount_percentage = clMYOBsupplier.BuyingDetails.Terms.DiscountForEarlyPayment
                                    End If
                                End With
                            End If
                        End If
                    End With
                End If
                Return oGESupplier
            Catch ex As Exception
                Return Nothing
            End Try
        End Function


        Protected Overridable Function ConvertToGenericAddress(clAddress As Contact.Address) As GEAddress
            Try


                ' VB string comparison treats Nothing as an empty string, so a Nothing Street also
                ' returns Nothing here rather than throwing. Street is copied whole into
                ' address_line_1, so the second line that Store joins on with a newline comes back
                ' inside the first line.
                If clAddress.Street <> "" Then
                    Return New GEAddress With
                    {
                       .address_line_1 = clAddress.Street,
                       .city_name = clAddress.City,
                       .state_name = clAddress.State,
                       .post_code = clAddress.PostCode,
                       .country_name = clAddress.Country,
                       .attn_name = clAddress.ContactName
                    }
                Else
                    Return Nothing
                End If
            Catch ex As Exception
                Return Nothing
            End Try
        End Function

        ''' <summary>
        ''' Changes only the DisplayID of the supplier with the given UID by sending an Update for a
        ''' new Supplier that carries just that UID and sCardID. A non-GUID sInternalID throws in
        ''' Guid.Parse, is logged, and gives False. Otherwise the result is what
        ''' ProcessMYOBBrivodexOutput reports after the save callback.
        ''' </summary>
        Public Overridable Function SetCardID(sInternalID As String, sCardID As String) As Boolean
            Try
                Dim MYOBcust As Contact.SupplierService
                If _ConnectedDatabase._company_file.Uri.Host = "localhost" Then
                    MYOBcust = New Contact.SupplierService(_ConnectedDatabase._configuration, Nothing, Nothing)
                Else
                    MYOBcust = New Contact.SupplierService(_ConnectedDatabase._configuration, Nothing, _ConnectedDatabase._oAuthKeyService)
                End If
                Dim oContactCopy As New Contact.Supplier
                With oContactCopy
                    .UID = Guid.Parse(sInternalID)
                    .DisplayID = sCardID
                End With
                MYOBcust.Update(_ConnectedDatabase._company_file, oContactCopy, _ConnectedDatabase._credentials, AddressOf MYOBHuxleyonSaveComplete, AddressOf MYOBBrivodexOnError, ErrorLevel.WarningsAsErrors)
                Return ProcessMYOBBrivodexOutput(Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, "DisplayID: " & DisplayID, __LogErrors.LogEntries)
            Catch ex As Exception
                __LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Unhandled Error", "")
                Return False
            End Try
        End Function


        ''' <summary>
        ''' Store Card record to MYOB
        ''' </summary>
        ''' <param name="bolUpdateDuplicates"></param>
        ''' <param name="SpecifiedKeyValue"></param>
        ''' <param name="SaveParent"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Function Store(Optional ByVal bolUpdateDuplicates As Boolean = False, Optional ByVal SpecifiedKeyValue As String = "", Optional ByVal SaveParent As Boolean = False) As Boolean
            Try
                ' The full tax code list is fetched with a GetRange overload that returns the
                ' collection directly rather than through the shared callback slot. It is then
                ' searched for a Code equal to TaxCode. A blank or unmatched TaxCode leaves
                ' usedTaxCode Nothing, which later stops the save.
                Dim MYOBTax As MYOB.AccountRight.SDK.Services.GeneralLedger.TaxCodeService
                If _ConnectedDatabase._company_file.Uri.Host = "localhost" Then
                    MYOBTax = New GeneralLedger.TaxCodeService(_ConnectedDatabase._configuration, Nothing, Nothing)
                Else
                    MYOBTax = New GeneralLedger.TaxCodeService(_ConnectedDatabase._configuration, Nothing, _ConnectedDatabase._oAuthKeyService)
                End If
                Dim TaxName As String = ""
                If Not IsNothing(TaxCode) Then
                    TaxName = TaxCode
                End If
                Dim taxCodeList As PagedCollection(Of GeneralLedger.TaxCode) = MYOBTax.GetRange(_ConnectedDatabase._company_file, Nothing, _ConnectedDatabase._credentials, Nothing)
                Dim usedTaxCode As GeneralLedger.TaxCode = Nothing

                For Each tax As GeneralLedger.TaxCode In taxCodeList.Items
                    If tax.Code = TaxName Then
                        usedTaxCode = tax
                        Exit For
                    End If
                Next
                Dim MYOBDID As Contact.SupplierService
                If _ConnectedDatabase._company_file.Uri.Host = "localhost" Then
                    MYOBDID = New Contact.SupplierService(_ConnectedDatabase._configuration, Nothing, Nothing)
                Else
                    MYOBDID = New Contact.SupplierService(_ConnectedDatabase._configuration, Nothing, _ConnectedDatabase._oAuthKeyService)
                End If
                Dim oContactCopy As New Contact.Supplier
                With oContactCopy
                    ' This is the reverse of Load's copy: each property of the SDK supplier is set
                    ' from this card's same-named property, and failures are skipped. The explicit
                    ' assignments after this loop therefore win over anything it copied.
                    Dim properties As System.Reflection.PropertyInfo() = oContactCopy.GetType.GetProperties()
                    For Each itm In properties
                        If itm.CanRead Then
                            Try
                                CallByName(oContactCopy, itm.Name, CallType.Set, CallByName(Me, itm.Name, CallType.Get))
                            Catch ex As Exception
                                'throw away any column errors.
                            End Try
                        End If
                    Next

                    ' A UId that is set but is not a GUID makes Guid.Parse throw. The empty Catch
                    ' then keeps whatever UID the copy loop produced.
                    Try
                        If Not IsNothing(UId) Then
                            oContactCopy.UID = Guid.Parse(UId)
                            oContactCopy.RowVersion = RowVersion
                        Else
                            oContactCopy.UID = Nothing
                        End If
                    Catch ex As Exception
                    End Try
                    ' An individual goes out with FirstName and with CoLastName as the surname.
                    ' Any other card sends the first 50 characters of CoLastName as the company
                    ' name, so a 60-character name loses its last 10.
                    If IsIndividual = True Then
                        .FirstName = FirstName
                        .LastName = CoLastName
                        .IsIndividual = True
                    Else
                        .CompanyName = Left(CoLastName, 50)
                        .IsIndividual = False
                    End If


                    .Notes = Notes
                    .DisplayID = CardID

                    '.........Address......................
                    Dim addresses() As Contact.Address = New Contact.Address(5) {}
                    For i = 1 To 5
                        addresses(i - 1) = New Contact.Address()
                        ' Convert.ToString turns a Nothing property value into an empty string, so
                        ' an unset first line counts as blank instead of throwing, and that slot
                        ' is set to Nothing.
                        If Convert.ToString(CallByName(Me, "Address" & i & "AddressLine1", CallType.Get)).Trim.Length > 0 Then
                            addresses(i - 1).Street = Convert.ToString(CallByName(Me, "Address" & i & "AddressLine1", CallType.Get))
                            Dim sAddressLine2 As String = Convert.ToString(CallByName(Me, "Address" & i & "AddressLine2", CallType.Get))
                            If sAddressLine2.Trim.Length > 0 Then
                                addresses(i - 1).Street += vbNewLine + sAddressLine2
                            End If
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

                            ' Location carries the slot number, so the address from slot 3 is sent
                            ' as location 3.
                            addresses(i - 1).Location = i
                        Else
                            addresses(i - 1) = Nothing

                        End If
                    Next
                    ' Keeps the addresses before the first Nothing among slots 2 to 5, so a gap
                    ' cuts off everything after it: with slots 1 and 3 filled and slot 2 blank,
                    ' only slot 1 is sent. When slot 1 is blank, trimmedAddresses(0) is Nothing
                    ' and the test below leaves Addresses as the copy loop set it.
                    Dim trimmedAddresses() As Contact.Address
                    Select Case True
                        Case IsNothing(addresses(1))
                            Try
                                trimmedAddresses = {addresses(0)}
                            Catch ex As Exception
                                trimmedAddresses = Nothing
                            End Try
                        Case IsNothing(addresses(2))
                            trimmedAddresses = {addresses(0), addresses(1)}
                        Case IsNothing(addresses(3))
                            trimmedAddresses = {addresses(0), addresses(1), addresses(2)}
                        Case IsNothing(addresses(4))
                            trimmedAddresses = {addresses(0), addresses(1), addresses(2), addresses(3)}
                        Case Else
                            trimmedAddresses = {addresses(0), addresses(1), addresses(2), addresses(3), addresses(4)}
                    End Select
                    If Not IsNothing(trimmedAddresses(0)) Then
                        .Addresses = trimmedAddresses
                    End If


                    ' Buying details are always replaced with a new object that uses no default
                    ' purchase layout and a zero billing rate, so nothing the copy loop placed
                    ' here survives.
                    .BuyingDetails = New Contact.SupplierBuyingDetails()
                    With .BuyingDetails
                        .PurchaseLayout = Contact.PurchaseLayoutType.NoDefault
                        .SupplierBillingRate = 0

                        Dim taxCodeReference As GeneralLedger.TaxCodeLink
                        taxCodeReference = New GeneralLedger.TaxCodeLink
                        ' The purchase and freight tax codes both point to the one matched code.
                        ' When no code matched, reading usedTaxCode.UID throws, the error is
                        ' logged with advice about the default tax code, and Store returns False
                        ' before anything is sent.
                        Try
                            taxCodeReference.UID = usedTaxCode.UID
                            .TaxCode = taxCodeReference
                            .FreightTaxCode = taxCodeReference

                        Catch ex As Exception
                            __LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Unable to select the default Tax code for supplier, did you select a default tax code in Options > MYOB?", "")
                            Return False
                        End Try
                        ' The letter code held in PurchaseDelivery is turned into the numeric
                        ' delivery value through getPurchaseDelivery.
                        .PurchaseOrderDelivery = getPurchaseDelivery(Me.PurchaseDelivery)

                    End With

                    ' Only fields that are not Nothing are written, and they go into the Value of
                    ' the objects already on the copy. An unset field leaves what the copy loop
                    ' placed there.
                    If Not IsNothing(CustomField1) Then
                        .CustomField1.Value = Convert.ToString(CustomField1.Value)
                    End If
                    If Not IsNothing(CustomField2) Then
                        .CustomField2.Value = Convert.ToString(CustomField2.Value)
                    End If
                    If Not IsNothing(CustomField3) Then
                        .CustomField3.Value = Convert.ToString(CustomField3.Value)
                    End If

                    If Not IsNothing(CustomList1) Then
                        .CustomList1.Value = Convert.ToString(CustomList1.Value)
                    End If
                    If Not IsNothing(CustomList2) Then
                        .CustomList2.Value = Convert.ToString(CustomList2.Value)
                    End If
                    If Not IsNothing(CustomList3) Then
                        .CustomList3.Value = Convert.ToString(CustomList3.Value)


                    End If

                    'MOVED------------------Identifiers can be stored here. This is likely CardTags by the old defination. 
                    If Not IsNothing(Identifiers) Then
                        ' Identifiers is split on commas with no trimming, and each piece becomes
                        ' an Identifier with only Value set: 'A, B' gives 'A' and ' B', with the
                        ' leading space kept.
                        Dim identList = New List(Of Identifier)
                        Dim allidents As String() = Identifiers.Split(",")
                        For Each idents In allidents
                            Dim ident As String = idents
                            Dim identity = New Identifier()
                            identity.Value = ident
                            identList.Add(identity)
                        Next
                        .Identifiers = identList.ToArray()
                    End If

                End With
                ' Insert or Update is chosen from UId alone. Both report through
                ' MYOBHuxleyonSaveComplete with warnings treated as errors.
                Dim bCreateNew As Boolean = False
                If IsNothing(UId) Then
                    bCreateNew = True
                ElseIf UId.ToString = "" Or UId.ToString = "0" Then
                    bCreateNew = True
                End If
                bMYOBBrivodexStillRunning = True  '... very important, this variable allows the MYOBHuxleyonGetComplete method to set oMYOBBrivodexObject, so it can be tested to know the method has completed...
                If bCreateNew Then
                    MYOBDID.Insert(_ConnectedDatabase._company_file, oContactCopy, _ConnectedDatabase._credentials, AddressOf MYOBHuxleyonSaveComplete, AddressOf MYOBBrivodexOnError, ErrorLevel.WarningsAsErrors)
                Else
                    MYOBDID.Update(_ConnectedDatabase._company_file, oContactCopy, _ConnectedDatabase._credentials, AddressOf MYOBHuxleyonSaveComplete, AddressOf MYOBBrivodexOnError, ErrorLevel.WarningsAsErrors)
                End If

                ' The save succeeds or fails as ProcessMYOBBrivodexOutput decides once the
                ' callback has run; nothing from the service's reply is copied back onto this
                ' card.
                Return ProcessMYOBBrivodexOutput(Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, "DisplayID: " & DisplayID, __LogErrors.LogEntries)
            Catch ex As Exception
                __LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Unhandled Error", "")
                Return False
            End Try
        End Function

        '......Purchase Delivery: E is EDI P is Prinit B is both....
        Protected Function getPurchaseDelivery(sPurchaseDelivery As String) As Integer
            ' 'E' gives 2, 'P' gives 1 and 'B' gives 3. Any other value, including Nothing, falls
            ' through to 0.
            Select Case sPurchaseDelivery
                Case "E"
                    Return 2
                Case "P"
                    Return 1
                Case "B"
                    Return 3
            End Select
            Return 0
        End Function


        ''' <summary>
        ''' Fills this card from a generic supplier entity, copying only fields that are not
        ''' Nothing, so existing values survive where the entity has none. A valid GUID internal_id
        ''' also triggers a GetRowVersion request, so a later Store updates that record with its
        ''' current version. Any exception stops the remaining assignments and returns False.
        ''' </summary>
        Public Overrides Function LoadFromGESupplier(clGEsupplier As GESupplierEntity) As Boolean
            Try
                With clGEsupplier
                    Dim gInternalID As Guid

                    If Not IsNothing(.internal_id) AndAlso Guid.TryParse(.internal_id, gInternalID) Then
                        UId = .internal_id
                        RowVersion = GetRowVersion(Guid.Parse(UId))
                    End If
                    If Not IsNothing(.entity_number) Then
                        DisplayID = .entity_number
                    End If
                    If Not IsNothing(.is_individual) Then
                        IsIndividual = .is_individual
                        ' For a company, the name goes into both CompanyName and CoLastName. Store
                        ' sends CoLastName as the company name, so the second copy is the one that
                        ' reaches the service.
                        If IsIndividual = False Then
                            If Not IsNothing(.company_name) Then
                                CompanyName = .company_name
                            End If
                            If Not IsNothing(.company_name) Then
                                CoLastName = .company_name
                            End If
                        Else
                            If Not IsNothing(.first_name) Then
                                FirstName = .first_name
                            End If
                            If Not IsNothing(.last_name) Then
                                LastName = .last_name
                            End If
                        End If
                    Else
                        ' When is_individual is not given, a company_name that trims to nothing
                        ' marks the card as an individual: '   ' gives True and 'North Depot'
                        ' gives False.
                        IsIndividual = If(.company_name.Trim.Length = 0, True, False)
                        If Not IsNothing(.first_name) Then
                            FirstName = .first_name
                        End If
                        If Not IsNothing(.last_name) Then
                            LastName = .last_name
                        End If
                        If IsIndividual = False Then
                            CompanyName = .company_name
                        End If
                    End If

                    If Not IsNothing(.custom_field_1) Then
                        ' These write into the existing objects' Value. If one of them is Nothing,
                        ' the assignment throws and the load returns False with every later field
                        ' left unset.
                        CustomField1.Value = .custom_field_1
                    End If
                    If Not IsNothing(.custom_field_2) Then
                        CustomField2.Value = .custom_field_2
                    End If
                    If Not IsNothing(.custom_field_3) Then
                        CustomField3.Value = .custom_field_3
                    End If


                    If Not IsNothing(.custom_list_1) Then
                        CustomList1.Value = CStr(.custom_list_1.Value)
                    End If
                    If Not IsNothing(.custom_list_2) Then
                        CustomList2.Value = .custom_list_2.Value

                    End If
                    If Not IsNothing(.custom_list_3) Then
                        CustomList3.Value = .custom_list_3.Value
                    End If

                    '...addresses
                    LoadAddressFromGE(.billing_address, 1)
                    If Not IsNothing(.phone1) Then
                        Address1Phone1 = .phone1
                    End If
                    If Not IsNothing(.phone2) Then
                        Address1Phone2 = .phone2
                    End If
                    If Not IsNothing(.phone3) Then
                        Address1Phone3 = .phone3
                    End If
                    If Not IsNothing(.fax) Then
                        Address1Fax = .fax
                    End If
                    If Not IsNothing(.supplier_email) Then
                        Address1Email = .supplier_email
                    End If
                    ' billing_email is applied after supplier_email, so it wins when both are set.
                    If Not IsNothing(.billing_email) Then
                        Address1Email = .billing_email
                    End If

                    ' Shipping addresses fill slots 2 upward in list order, so the first goes to
                    ' slot 2 and the fourth to slot 5. Store reads back slots 1 to 5 only.
                    If Not IsNothing(.shipping_addresses) Then
                        Dim iAddressID As Integer = 1
                        For Each clAddress As GEAddress In .shipping_addresses
                            iAddressID += 1
                            LoadAddressFromGE(clAddress, iAddressID)
                        Next
                    End If
                    Dim oGEContact As New GEContactEntity

                    If Not IsNothing(.tax_code) Then
                        TaxCode = .tax_code
                    End If
                    If Not IsNothing(.tax_number) Then
                        TaxIDNumber = .tax_number
                    End If
                    If Not IsNothing(.shipping_tax_code) Then
                        FreightTaxCode = .shipping_tax_code
                    End If
                    If Not IsNothing(.shipping_method_name) Then
                        ShippingMethod = .shipping_method_name
                    End If
                    If Not IsNothing(.printing_status) Then
                        PurchaseDelivery = .printing_status
                    End If
                    If Not IsNothing(.identifiers) Then
                        Identifiers = .identifiers
                    End If
                    If Not IsNothing(.supplier_terms) Then
                        With .supplier_terms
                            ' Negative values for terms_id, balance_due_days and discount_days are
                            ' ignored, and only zero or more is copied. discount_percentage and
                            ' volume_discount have no range test.
                            If Not IsNothing(.terms_id) AndAlso .terms_id >= 0 Then
                                PaymentIsDue = .terms_id
                            End If
                            If Not IsNothing(.balance_due_days) AndAlso .balance_due_days >= 0 Then
                                BalanceDueDays = .balance_due_days
                            End If

                            If Not IsNothing(.discount_days) AndAlso .discount_days >= 0 Then
                                DiscountDays = .discount_days
                            End If
                            If Not IsNothing(.discount_percentage) Then
                                PercentDiscount = .discount_percentage
                            End If
                            If Not IsNothing(.volume_discount) Then
                                VolumeDiscount = .volume_discount
                            End If
                        End With
                    End If

                End With
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Get row version
        ''' </summary>
        ''' <param name="sRecordID"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overridable Function GetRowVersion(sRecordID As Guid) As String
            ' Reads the current RowVersion of one supplier by UID through the shared callback
            ' slot. A failed request or any exception returns an empty string.
            Try
                If IsNothing(sRecordID) Then
                    Return False
                End If

                Dim MYOBDID As Contact.SupplierService
                If _ConnectedDatabase._company_file.Uri.Host = "localhost" Then
                    MYOBDID = New Contact.SupplierService(_ConnectedDatabase._configuration, Nothing, Nothing)
                Else
                    MYOBDID = New Contact.SupplierService(_ConnectedDatabase._configuration, Nothing, _ConnectedDatabase._oAuthKeyService)
                End If
                bMYOBBrivodexStillRunning = True  '... very important, this variable allows the MYOBHuxleyonGetComplete method to set oMYOBBrivodexObject, so it can be tested to know the method has completed...
                MYOBDID.Get(_ConnectedDatabase._company_file, sRecordID, _ConnectedDatabase._credentials, AddressOf modBrivodex.MYOBHuxleyonGetComplete, AddressOf modBrivodex.MYOBBrivodexOnError, Nothing)
                If Not ProcessMYOBBrivodexOutput(Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, "DisplayID: " & DisplayID, __LogErrors.LogEntries) Then
                    Return ""
                Else
                    Dim oMCusts As Contact.Supplier = DirectCast(oMYOBBrivodexObject, Contact.Supplier)
                    ' This is the value LoadFromGESupplier stores in RowVersion and Store later
                    ' sends with the UID when it updates.
                    Return oMCusts.RowVersion
                End If
            Catch ex As Exception
                Return ""
            End Try
        End Function


        ''' <summary>
        ''' Writes a generic address into slot iAddressID by composing names such as Address2City
        ''' for CallByName, and a Nothing address changes nothing. address_line_1 is written even
        ''' when Nothing, the rest only when set. Late binding ignores case, so 'PostCode' here
        ''' reaches the property that Store reads as 'Postcode'. A slot without such properties
        ''' throws at its first field.
        ''' </summary>
        Protected Overridable Function LoadAddressFromGE(ByVal clAddress As GEAddress, ByVal iAddressID As Integer) As Integer
            Try
                Try
                    If IsNothing(clAddress) Then
                        Return 0
                    End If
                    With clAddress
                        CallByName(Me, "Address" & iAddressID & "AddressLine1", CallType.Set, clAddress.address_line_1)
                        If Not IsNothing(.address_line_2) Then
                            CallByName(Me, "Address" & iAddressID & "AddressLine2", CallType.Set, .address_line_2)
                        End If
                        If Not IsNothing(.address_line_3) Then
                            CallByName(Me, "Address" & iAddressID & "AddressLine3", CallType.Set, .address_line_3)
                        End If
                        If Not IsNothing(.address_line_4) Then
                            CallByName(Me, "Address" & iAddressID & "AddressLine4", CallType.Set, .address_line_4)
                        End If
                        If Not IsNothing(.state_name) Then
                            CallByName(Me, "Address" & iAddressID & "State", CallType.Set, .state_name)
                        End If
                        If Not IsNothing(.city_name) Then
                            CallByName(Me, "Address" & iAddressID & "City", CallType.Set, .city_name)
                        End If
                        If Not IsNothing(.country_name) Then
                            CallByName(Me, "Address" & iAddressID & "Country", CallType.Set, .country_name)
                        End If
                        If Not IsNothing(.post_code) Then
                            CallByName(Me, "Address" & iAddressID & "PostCode", CallType.Set, .post_code)
                        End If
                        If Not IsNothing(.attn_name) Then
                            CallByName(Me, "Address" & iAddressID & "ContactName", CallType.Set, .attn_name)
                        End If
                    End With
                Catch ex As Exception
                    'throw away any column errors.
                    Return 0
                End Try
            Catch ex As Exception
                Return 0
            End Try
        End Function


#End Region

#Region " Overridden Class Inherited Functions "

        Public Overrides Function GetRecordID(ByVal supplierid As Integer, Optional ByVal SupplierHeader As String = "", Optional ByVal sCardID As String = "") As Object
            ' Ignores the numeric supplierid and the header. It looks up sCardID with no cash
            ' card, so the prefix search in GetRecordIDFromSupplierID is used.
            Return GetRecordIDFromSupplierID(sCardID, Nothing, "")
        End Function

        Public Overrides Function GetRecordIDFromSupplierID(ByVal supplierid As String, ByRef nvmSupplierValues As Specialized.NameValueCollection, Optional ByVal sCashCardID As String = "") As String
            ' Maps a DisplayID to its UID text and loads suppliers into _SupplierIDValues when
            ' first needed. A DisplayID already cached is answered without any request. Without
            ' credentials nothing is fetched, and an ID not in the cache returns an empty string.
            Try
                'Make sure you Load all the Supplier IDs in the Database if they haven't already been loaded
                If _SupplierIDValues Is Nothing OrElse Not _SupplierIDValues.ContainsKey(supplierid) Then
                    If Not IsNothing(_ConnectedDatabase._credentials) Then
                        Dim MYOBDID As Contact.SupplierService
                        If _ConnectedDatabase._company_file.Uri.Host = "localhost" Then
                            MYOBDID = New Contact.SupplierService(_ConnectedDatabase._configuration, Nothing, Nothing)
                        Else
                            MYOBDID = New Contact.SupplierService(_ConnectedDatabase._configuration, Nothing, _ConnectedDatabase._oAuthKeyService)
                        End If

                        'If the supplierposted is the cash sale then get a single value for it, 
                        'otherwise get the blank version plus all numbers that start with the supplierposted value
                        Dim sFindCardIDCriteria As String = ""
                        ' The cash card is fetched on its own by exact DisplayID. Any other ID
                        ' fetches every card whose DisplayID starts with its first character, plus
                        ' the cash card when one is named: for 'S1042', every DisplayID beginning
                        ' with 'S' is loaded, which also fills the cache for later IDs starting
                        ' with that letter.
                        If supplierid = sCashCardID Then
                            sFindCardIDCriteria = "$filter=DisplayID eq '" & Replace(sCashCardID, "'", "''") & "'"
                        Else
                            If sCashCardID.Trim <> "" Then
                                sFindCardIDCriteria = "$filter=startswith(DisplayID, '" & Replace(Left(supplierid.Trim, 1), "'", "''") & "') eq true or DisplayID eq '" & Replace(sCashCardID, "'", "''") & "'"
                            Else
                                sFindCardIDCriteria = "$filter=startswith(DisplayID, '" & Replace(Left(supplierid.Trim, 1), "'", "''") & "') eq true"
                            End If
                        End If
                        ' All pages are gathered here first. Afterwards they are either answered
                        ' directly for the cash card or added to the cache.
                        Dim oSupplierIDValues As New ArrayList
                        Dim iSkip As Integer = 0
                        Dim sAppendCriteria As String = ""
                        Do
                            If sFindCardIDCriteria.Trim = "" Then
                                sAppendCriteria = "?$skip=" & iSkip & "&$top=500"
                            Else
                                sAppendCriteria = "&$skip=" & iSkip & "&$top=500"
                            End If
                            bMYOBBrivodexStillRunning = True  '... very important, this variable allows the MYOBHuxleyonGetComplete method to set oMYOBBrivodexObject, so it can be tested to know the method has completed...
                            MYOBDID.GetRange(_ConnectedDatabase._company_file, sFindCardIDCriteria & sAppendCriteria, _ConnectedDatabase._credentials, AddressOf modBrivodex.MYOBHuxleyonGetComplete, AddressOf modBrivodex.MYOBBrivodexOnError, Nothing)
                            If Not ProcessMYOBBrivodexOutput(Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, "", __LogErrors.LogEntries) Then
                                Return Nothing
                            Else
                                Dim oSuppliers As PagedCollection(Of Contact.Supplier) = DirectCast(oMYOBBrivodexObject, PagedCollection(Of Contact.Supplier))

                                'compile the returned data into a single array list
                                '---------------------------------------------------------------------------
                                For Each oSupplier As Contact.Supplier In oSuppliers.Items
                                    oSupplierIDValues.Add(oSupplier)
                                Next

                                'iterate through until theres no more records to process
                                '---------------------------------------------------------------------------
                                If iSkip < oSuppliers.Count AndAlso oSuppliers.Count > 500 + iSkip Then
                                    iSkip = iSkip + 500
                                Else
                                    Exit Do
                                End If

                            End If
                        Loop
                        iSkip = 0
                        ' A cash-card result is answered directly from the query and is not
                        ' cached, so each cash-card call queries the service again while the cache
                        ' does not hold that ID.
                        If supplierid = sCashCardID Then
                            'As the cashcustid is a single value, if oCustIDValues contains anything, it must return the RecordUid
                            If oSupplierIDValues.Count > 0 Then
                                For Each oSupplier As Contact.Supplier In oSupplierIDValues
                                    Return oSupplier.UID.ToString
                                Next
                            End If
                        Else
                            'otherwise go on and load the collection into a name/value collection for use later
                            If oSupplierIDValues.Count > 0 Then
                                If _SupplierIDValues Is Nothing Then _SupplierIDValues = New Generic.Dictionary(Of String, String)
                                For Each oSupplier As Contact.Supplier In oSupplierIDValues
                                    Try
                                        ' A DisplayID already in the dictionary throws on Add and
                                        ' is skipped, so the first UID seen for a repeated
                                        ' DisplayID is kept.
                                        _SupplierIDValues.Add(oSupplier.DisplayID.ToString, oSupplier.UID.ToString)
                                    Catch ex As Exception

                                    End Try
                                    ' Processes pending window messages while a large prefix
                                    ' result is added to the cache.
                                    Application.DoEvents()
                                Next
                            End If
                        End If
                    End If
                End If

                'Now the supplier values have been loaded if necessary, proceed to return the correct recordID
                If IsNothing(_SupplierIDValues) Then
                    _SupplierIDValues = New Generic.Dictionary(Of String, String)
                End If

                ' The dictionary uses its default comparer, so a DisplayID must match a cached key
                ' exactly to return its UID.
                If _SupplierIDValues.ContainsKey(supplierid) Then

                    Return _SupplierIDValues(supplierid)
                Else
                    Return ""
                End If
            Catch ex As Exception
                Return ""
            End Try

        End Function

        ''' <summary>
        ''' Get record id for an email address
        ''' </summary>
        ''' <param name="sEmailAddress"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Function GetRecordIDFromEmail(ByVal sEmailAddress As String) As String
            Try
                ' A blank argument falls back to this card's first address email. Anything shorter
                ' than 4 characters after trimming, such as 'a@b', returns Nothing.
                If sEmailAddress = "" Then
                    sEmailAddress = _Address1Email
                End If
                If Trim(sEmailAddress).Length < 4 Then
                    Return Nothing
                End If
                '...only lookup emailaddresses once, so add values into the dictionary
                If _SupplierEmailValues Is Nothing Then
                    Dim oSupplierIDValues As New ArrayList
                    Dim iSkip As Integer = 0
                    Dim sAppendCriteria As String = ""
                    '........first load up the cache for all the cards
                    _SupplierEmailValues = New Generic.Dictionary(Of String, String)
                    Do
                        Dim sCriteria As String = ""
                        Dim MYOBcust As Contact.SupplierService
                        If _ConnectedDatabase._company_file.Uri.Host = "localhost" Then
                            MYOBcust = New Contact.SupplierService(_ConnectedDatabase._configuration, Nothing, Nothing)
                        Else
                            MYOBcust = New Contact.SupplierService(_ConnectedDatabase._configuration, Nothing, _ConnectedDatabase._oAuthKeyService)
                        End If
                        ' Pages use $top=1000 with no filter. With 1,500 suppliers, skips 0 and
                        ' 1,000 both pass the test, and a third request at skip 2,000 is sent
                        ' before 2,000 < 1,500 fails and ends the loop.
                        sAppendCriteria = "?$top=1000&$skip=" & iSkip & ""
                        bMYOBBrivodexStillRunning = True  '... very important, this variable allows the MYOBHuxleyonGetComplete method to set oMYOBBrivodexObject, so it can be tested to know the method has completed...
                        oMYOBBrivodexObject = Nothing
                        MYOBcust.GetRange(_ConnectedDatabase._company_file, sCriteria & sAppendCriteria, _ConnectedDatabase._credentials, AddressOf modBrivodex.MYOBHuxleyonGetComplete, AddressOf modBrivodex.MYOBBrivodexOnError, Nothing)
                        If Not ProcessMYOBBrivodexOutput(Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, "DisplayID: " & DisplayID, __LogErrors.LogEntries) Then
                            Return Nothing
                        Else
                            Dim _result As PagedCollection(Of Contact.Supplier) = DirectCast(oMYOBBrivodexObject, PagedCollection(Of Contact.Supplier))
                            '....stop building the cache if 8000 or more records are found
                            If _result.Count < 8000 Then
                                '....build up the generic collection to be returned
                                Dim findResult As Object
                                '....separate the returned data into a single array list

                                For Each findResult In _result.Items
                                    oSupplierIDValues.Add(findResult)
                                Next
                            Else
                                ' Jumping past the build leaves the dictionary empty, so every
                                ' lookup below goes to GetSingleRecordIDFromEmail instead.
                                GoTo LookupEmail
                            End If
                            If iSkip < _result.Count Then
                                iSkip = iSkip + 1000
                            Else
                                Exit Do
                            End If
                        End If
                    Loop
                    '...reset the skip count ready for next time
                    iSkip = 0

                    If oSupplierIDValues.Count > 0 Then
                        ' Keys are the first address's email, lowercased and trimmed, with an 'E:'
                        ' prefix. A later supplier with the same email does not replace the first.
                        ' Suppliers with no addresses or no email are skipped, and an error on one
                        ' supplier is ignored.
                        _SupplierEmailValues = New Generic.Dictionary(Of String, String)
                        For Each oSupplier As Contact.Supplier In oSupplierIDValues
                            Try
                                If oSupplier.Addresses.Count > 0 Then
                                    If Not IsNothing(oSupplier.Addresses(0).Email) AndAlso oSupplier.Addresses(0).Email.ToLower.Trim.Length > 0 Then
                                        If Not _SupplierEmailValues.ContainsKey("E:" & oSupplier.Addresses(0).Email.ToLower.Trim) Then
                                            _SupplierEmailValues.Add("E:" & oSupplier.Addresses(0).Email.ToLower.Trim, oSupplier.UID.ToString)
                                        End If
                                    End If
                                End If
                            Catch ex As Exception

                            End Try
                            Application.DoEvents()
                        Next
                    End If
                End If
LookupEmail:

                'Now the all supplier values have been loaded, proceed to return the correct recordID
                If IsNothing(_SupplierEmailValues) Then
                    _SupplierEmailValues = New Generic.Dictionary(Of String, String)
                End If
                ' An empty cache, whether from the 8,000-supplier limit or from no emails at all,
                ' sends the address to the single filtered query. A filled cache answers only from
                ' itself and returns an empty string on a miss.
                If _SupplierEmailValues.Count > 0 Then
                    If _SupplierEmailValues.ContainsKey("E:" & sEmailAddress.ToLower.Trim) Then
                        Return _SupplierEmailValues("E:" & sEmailAddress.ToLower.Trim)
                    Else
                        Return ""
                    End If
                Else
                    Return GetSingleRecordIDFromEmail(sEmailAddress.ToLower.Trim)
                End If

            Catch ex As Exception
                Return Nothing
            End Try

        End Function

        Public Overridable Function GetSingleRecordIDFromEmail(ByVal sEmailAddress As String) As String
            ' Asks the service for the first supplier with any address whose Email equals the
            ' given text. Single quotes are doubled for the OData literal, and
            ' GetRecordIDFromEmail passes the address lowercased and trimmed.
            Try


                If sEmailAddress = "" Then
                    Return ""
                End If
                Dim sAppendCriteria As String = ""
                Dim sCriteria As String = "?$filter=Addresses/any(x: x/Email eq '" & Replace(sEmailAddress, "'", "''") & "')"
                Dim MYOBDID As Contact.SupplierService
                Dim oSupplierEmailValues As Contact.Supplier
                If _ConnectedDatabase._company_file.Uri.Host = "localhost" Then
                    MYOBDID = New Contact.SupplierService(_ConnectedDatabase._configuration, Nothing, Nothing)
                Else
                    MYOBDID = New Contact.SupplierService(_ConnectedDatabase._configuration, Nothing, _ConnectedDatabase._oAuthKeyService)
                End If

                ' Only one row is requested, so when several suppliers share the email, the first
                ' one returned is used.
                sAppendCriteria = "&$top=1"
                bMYOBBrivodexStillRunning = True  '... very important, this variable allows the MYOBHuxleyonGetComplete method to set oMYOBBrivodexObject, so it can be tested to know the method has completed...
                oMYOBBrivodexObject = Nothing
                MYOBDID.GetRange(_ConnectedDatabase._company_file, sCriteria & sAppendCriteria, _ConnectedDatabase._credentials, AddressOf modBrivodex.MYOBHuxleyonGetComplete, AddressOf modBrivodex.MYOBBrivodexOnError, Nothing)
                If Not ProcessMYOBBrivodexOutput(Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, "DisplayID: " & DisplayID, __LogErrors.LogEntries) Then
                    Return Nothing
                Else
                    Dim _result As PagedCollection(Of Contact.Supplier) = DirectCast(oMYOBBrivodexObject, PagedCollection(Of Contact.Supplier))
                    '....if no records are found, exit out too
                    If _result.Items.Count > 0 Then
                        oSupplierEmailValues = _result.Items(0)
                        Return oSupplierEmailValues.UID.ToString
                    Else
                        Return ""
                    End If
                End If
            Catch ex As Exception
                Return Nothing
            End Try
        End Function

#End Region

    End Class
End Namespace
