' Maps MYOB AccountRight credit settlements onto this table object and onto the generic GEPayment
' shape, in both directions. Load and getCredit fetch one settlement by UID or DisplayID.
' GetGenericPayments pages through settlements from a start date and converts each one with
' ConvertToGenericPayment. LoadFromGEPayment followed by Store goes the other way, inserting or
' updating the settlement in AccountRight. Every service call raises bMYOBBrivodexStillRunning,
' passes the MYOBHuxleyonGetComplete or MYOBHuxleyonSaveComplete handler with MYOBBrivodexOnError,
' and reads its result from oMYOBBrivodexObject once ProcessMYOBBrivodexOutput returns True, so
' each result must be read before the next call replaces it.
Imports MYOB.AccountRight.SDK
Imports MYOB.AccountRight.SDK.Contracts.Version2.Sale
Imports MYOB.AccountRight.SDK.Services.Sale
Imports RalleBex.ModTransfer
Imports RalleBex.Tables.GenericEntites
Imports RalleBex.Tables
Namespace Tables.CYMELIA

    ''' <summary>
    ''' Load and Store override MYOB_Table; the company file, configuration, credentials and OAuth
    ''' key service used by every call come from the inherited _ConnectedDatabase.
    ''' </summary>
    Public Class CreditSettlement
        Inherits MYOB_Table

#Region "Class Specific Stuff"
#Region "Properties"
        ''' <summary>
        ''' Load copies the full card link from AccountRight, while LoadFromGEPayment builds a link
        ''' holding only the customer UID.
        ''' </summary>
        Protected _Customer As MYOB.AccountRight.SDK.Contracts.Version2.Contact.CardLink
        Public Property Customer As MYOB.AccountRight.SDK.Contracts.Version2.Contact.CardLink
            Get
                Return Me._Customer
            End Get
            Set(ByVal Value As MYOB.AccountRight.SDK.Contracts.Version2.Contact.CardLink)
                Me._Customer = Value
            End Set
        End Property

        ''' <summary>
        ''' Nothing here means Store leaves the Date of the fetched or newly created settlement as
        ''' it is.
        ''' </summary>
        Protected _Date As Nullable(Of Date)
        Public Property [Date] As Nullable(Of Date)
            Get
                Return Me._Date
            End Get
            Set(ByVal Value As Nullable(Of Date))
                Me._Date = Value
            End Set
        End Property

        ''' <summary>
        ''' Store looks this value up in the Number-to-UID cache to find an existing settlement, so
        ''' it decides between insert and update when UID is not set.
        ''' </summary>
        Protected _Number As String
        Public Property Number As String
            Get
                Return Me._Number
            End Get
            Set(ByVal Value As String)
                Me._Number = Value
            End Set
        End Property

        Protected _IsActive As Nullable(Of Boolean)

        ''' <summary>
        ''' Exposed through CreditAmount further down; like the other nullable fields, Nothing is
        ''' never copied over a fetched value.
        ''' </summary>
        Protected _CreditAmount As Nullable(Of Decimal)
        Protected _Memo As String
        Public Property Memo As String
            Get
                Return Me._Memo
            End Get
            Set(ByVal Value As String)
                Me._Memo = Value
            End Set
        End Property

        ''' <summary>
        ''' String backing store for UID; Nothing, empty or all-whitespace text all mean the object
        ''' has no AccountRight record yet.
        ''' </summary>
        Protected _RecordID As String

        ''' <summary>
        ''' Built once per instance by GetRecordIDFromReceiptNumber and never refreshed; once it
        ''' exists, even empty, later lookups reuse it without calling AccountRight.
        ''' </summary>
        Protected __ReceiptIDValues As Dictionary(Of String, String)

        '_Lines' ENTRY:  CreditSettlementLine object.
        Private _Lines As List(Of MYOB.AccountRight.SDK.Contracts.Version2.Sale.CreditSettlementLine)
        ''' <summary>
        ''' Each line links a sale by UID and holds the amount of the credit applied to that sale.
        ''' </summary>
        Public Property Lines As List(Of MYOB.AccountRight.SDK.Contracts.Version2.Sale.CreditSettlementLine)
            Get
                Return Me._Lines
            End Get
            Set(ByVal Value As List(Of MYOB.AccountRight.SDK.Contracts.Version2.Sale.CreditSettlementLine))
                Me._Lines = Value
            End Set
        End Property
        Public Property CreditAmount As Nullable(Of Decimal)
            Get
                Return Me._CreditAmount
            End Get
            Set(ByVal Value As Nullable(Of Decimal))
                Me._CreditAmount = Value
            End Set
        End Property
        ''' <summary>
        ''' Gets or sets the RecordID for Brivodex in a Nullable Type which can be easily tested for Nothing.
        ''' Under the hood, the value is actually stored in the _RecordID string field
        ''' </summary>
        ''' <value>_RecordID String translated into "System.Nullable(Of Guid)".</value>
        ''' <returns>System.Nullable(Of Guid) translated into _RecordID String</returns>
        ''' <remarks></remarks>
        Public Property UID As Nullable(Of Guid)
            Get
                ' Guid.Parse throws if _RecordID holds text that is not a GUID; Load and the UID
                ' setter only ever store Guid.ToString output, so that text parses back.
                If IsNothing(Me._RecordID) = False AndAlso Me._RecordID.Trim.Length > 0 Then
                    Return Guid.Parse(Me._RecordID)
                Else
                    Return Nothing
                End If
            End Get
            Set(ByVal Value As Nullable(Of Guid))
                ' Assigning Nothing leaves the previous id in place, so UID cannot be cleared
                ' through this setter.
                If IsNothing(Value) = False Then
                    Me._RecordID = Value.ToString
                End If
            End Set
        End Property

#End Region

#Region "Methods"

        ''' <summary>
        ''' The three defaults are simply handed to the MYOB_Table constructor.
        ''' </summary>
        Sub New(Optional ByVal InputTable As String = "MYOB.CustomerPayment", Optional ByVal IndexField As String = "AccountNumber", Optional ByVal OutputTable As String = "MYOB.Import_Categories")
            MyBase.New(InputTable, IndexField, OutputTable)

        End Sub

        ''' <summary>
        ''' Load up this object with the MYOB credit settlement found by its display ID
        ''' </summary>
        ''' <param name="strIndex"></param>
        ''' <param name="extraParams"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Function Load(ByVal strIndex As String, Optional ByVal ExtraParams() As String = Nothing) As Boolean

            Try
                ' strIndex is matched as a DisplayID through the filter branch of getCredit,
                ' because gRecordID is left at its default empty GUID.
                Dim clMYOBCredit As MYOB.AccountRight.SDK.Contracts.Version2.Sale.CreditSettlement = getCredit(sCardID:=strIndex)
                'Now bring across all the properties
                If IsNothing(clMYOBCredit) = False Then
                    'Using reflection, loop through each property on the object 
                    For Each oProp In clMYOBCredit.GetType.GetProperties
                        ' The reflection copy runs first; the explicit assignments after the loop
                        ' then set the key fields again.
                        If oProp.CanRead = True Then
                            Try
                                ' Copies each readable property of the fetched settlement onto the
                                ' property of this object with the same name. Names this class
                                ' lacks throw and are skipped.
                                CallByName(Me, oProp.Name, CallType.Set, CallByName(clMYOBCredit, oProp.Name, CallType.Get))
                            Catch ex As Exception
                                'Nothing to port across - just let it ride
                            End Try
                        End If
                    Next
                    'Now the custom bits
                    If IsNothing(clMYOBCredit.UID) = False Then
                        ' Setting the backing field directly gives UID the same GUID the fetched
                        ' settlement carries.
                        Me._RecordID = clMYOBCredit.UID.ToString
                    End If

                    ' Each explicit copy happens only when AccountRight returned a value, so a
                    ' field that came back as Nothing keeps whatever this object already held.
                    If IsNothing(clMYOBCredit.CreditAmount) = False Then Me.CreditAmount = clMYOBCredit.CreditAmount
                    If IsNothing(clMYOBCredit.Date) = False Then Me.Date = clMYOBCredit.Date
                    If IsNothing(clMYOBCredit.Number) = False Then Me.Number = clMYOBCredit.Number
                    If IsNothing(clMYOBCredit.Customer) = False Then Me.Customer = clMYOBCredit.Customer
                    If IsNothing(clMYOBCredit.Lines) = False Then Me.Lines = clMYOBCredit.Lines

                    ' True means a settlement was found; failures while copying single properties
                    ' are swallowed and do not change the result.
                    Return True
                Else
                    ' Returned when no single settlement matched the display ID.
                    Return False
                End If
            Catch ex As Exception
                ' Reached when reading the fetched settlement throws.
                Return False
            End Try

        End Function

        ''' <summary>
        ''' A non-empty gRecordID takes priority over sCardID. Nothing is returned when the call
        ''' fails, when no settlement matches, when more than one matches, or on any exception.
        ''' </summary>
        Protected Function getCredit(Optional ByVal gRecordID As Guid = Nothing, Optional ByVal sCardID As String = "") As MYOB.AccountRight.SDK.Contracts.Version2.Sale.CreditSettlement

            Try


                Dim MyobBrivodexService As CreditSettlementService
                ' A company file served from localhost is reached without the OAuth key service;
                ' any other host passes _oAuthKeyService. Every method in this class builds its
                ' service the same way.
                If Me._ConnectedDatabase._company_file.Uri.Host = "localhost" Then
                    MyobBrivodexService = New CreditSettlementService(Me._ConnectedDatabase._configuration, Nothing, Nothing)
                Else
                    MyobBrivodexService = New CreditSettlementService(Me._ConnectedDatabase._configuration, Nothing, Me._ConnectedDatabase._oAuthKeyService)
                End If
                ' Raised before each service call, in every method of this class.
                bMYOBBrivodexStillRunning = True
                'Get the MYOB Brivodex guy
                If IsNothing(gRecordID) = False And gRecordID.Equals(Guid.Empty) = False Then
                    MyobBrivodexService.Get(Me._ConnectedDatabase._company_file, gRecordID, Me._ConnectedDatabase._credentials, AddressOf MYOBHuxleyonGetComplete, AddressOf MYOBBrivodexOnError)
                    If ProcessMYOBBrivodexOutput(Me.GetType.Name, Reflection.MethodBase.GetCurrentMethod.Name, "ID: " & gRecordID.ToString, __LogErrors.LogEntries) = False Then
                        Return Nothing
                    Else
                        Return CType(oMYOBBrivodexObject, MYOB.AccountRight.SDK.Contracts.Version2.Sale.CreditSettlement)
                    End If
                Else
                    ' Single quotes are doubled to keep the OData string literal intact, e.g.
                    ' DisplayID CS'01 becomes the filter DisplayID eq 'CS''01'.
                    MyobBrivodexService.GetRange(Me._ConnectedDatabase._company_file, "$filter=DisplayID eq '" & Replace(sCardID, "'", "''") & "'", Me._ConnectedDatabase._credentials, AddressOf MYOBHuxleyonGetComplete, AddressOf MYOBBrivodexOnError)
                    If ProcessMYOBBrivodexOutput(Me.GetType.Name, Reflection.MethodBase.GetCurrentMethod.Name, "DisplayID: " & sCardID, __LogErrors.LogEntries) = False Then
                        Return Nothing
                    Else
                        With CType(oMYOBBrivodexObject, MYOB.AccountRight.SDK.Contracts.Version2.PagedCollection(Of MYOB.AccountRight.SDK.Contracts.Version2.Sale.CreditSettlement))
                            ' Only an exact single match is returned; zero or several matches fall
                            ' through to Nothing.
                            If .Count = 1 Then
                                Return .Items(0)
                            End If
                        End With
                    End If
                End If
                Return Nothing

            Catch ex As Exception
                Return Nothing
            End Try

        End Function

        ''' <summary>
        ''' Fetches one settlement by UID and converts it to a GEPayment; failures and exceptions
        ''' give Nothing. The log context shows this object's Number, not the requested UID.
        ''' </summary>
        Public Function getGenericPayment(ByVal gRecordID As Guid, ByVal oParams As GEPaymentParams) As GEPayment

            Try
                'We can't / don't get by name
                Dim oClass As MYOB.AccountRight.SDK.Contracts.Version2.Sale.CreditSettlement

                Dim MyobBrivodexService As CreditSettlementService
                If Me._ConnectedDatabase._company_file.Uri.Host = "localhost" Then
                    MyobBrivodexService = New CreditSettlementService(Me._ConnectedDatabase._configuration, Nothing, Nothing)
                Else
                    MyobBrivodexService = New CreditSettlementService(Me._ConnectedDatabase._configuration, Nothing, Me._ConnectedDatabase._oAuthKeyService)
                End If
                bMYOBBrivodexStillRunning = True
                'Get the MYOB Brivodex guy
                MyobBrivodexService.Get(Me._ConnectedDatabase._company_file, gRecordID, Me._ConnectedDatabase._credentials, AddressOf MYOBHuxleyonGetComplete, AddressOf MYOBBrivodexOnError)
                If ProcessMYOBBrivodexOutput(Me.GetType.Name, Reflection.MethodBase.GetCurrentMethod.Name, "DisplayID: " & Me.Number, __LogErrors.LogEntries) = False Then
                    Return Nothing
                Else
                    Application.DoEvents()
                    If IsNothing(oMYOBBrivodexObject) Then
                        Return Nothing
                    Else
                        Application.DoEvents()
                        oClass = oMYOBBrivodexObject
                    End If
                End If

                'This converts our object to the generic one
                Return ConvertToGenericPayment(oClass, oParams)

            Catch ex As Exception
                Return Nothing
            End Try

        End Function

        ''' <summary>
        ''' Pages through settlements 1000 at a time, ordered by Date, using the caller's criteria
        ''' plus a memo filter and a start-date filter, and converts each record. oParams.StartDate
        ''' must have a value; otherwise reading .Value throws, the error is logged and Nothing is
        ''' returned.
        ''' </summary>
        Public Function GetGenericPayments(ByVal oParams As GEPaymentParams) As List(Of GEPayment)

            Dim sMemoCriteria As String = "substringof('[', Memo) eq false"
            Dim sDateCriteria As String = ""
            Try
                'We can't / don't get by name
                Dim oClass As MYOB.AccountRight.SDK.Contracts.Version2.Sale.CreditSettlement
                Dim clListOfGenerics As New List(Of GEPayment)
                Dim lFromWhere As Integer = 0
                Dim sParams As String = ""
                Dim iLoopCount As Integer = 0

                Dim MyobBrivodexService As CreditSettlementService
                If Me._ConnectedDatabase._company_file.Uri.Host = "localhost" Then
                    MyobBrivodexService = New CreditSettlementService(Me._ConnectedDatabase._configuration, Nothing, Nothing)
                Else
                    MyobBrivodexService = New CreditSettlementService(Me._ConnectedDatabase._configuration, Nothing, Me._ConnectedDatabase._oAuthKeyService)
                End If

                ' These filters are added to the caller's oParams.Criteria for this call only and
                ' are removed again when it ends. Settlements whose Memo contains '[' are
                ' left out.
                oParams.Criteria.Add(sMemoCriteria)
                ' The date is formatted by MYSQLDate into a DateTime literal; ge keeps settlements
                ' dated on the start date itself.
                sDateCriteria = "Date ge DateTime'" & ModTransfer.clCommon.MYSQLDate(oParams.StartDate.Value) & "'"
                oParams.Criteria.Add(sDateCriteria)

                Do
                    'Get ALL the records
                    If oParams.GetBrivodexCriteria = "" Then
                        ' The separator depends on whether GetBrivodexCriteria returns anything;
                        ' with lFromWhere at 2000 the suffix is
                        ' &$orderby=Date&$skip=2000&$top=1000.
                        sParams = "?$orderby=Date" & "&$skip=" & lFromWhere & "&$top=" & 1000
                    Else
                        sParams = "&$orderby=Date" & "&$skip=" & lFromWhere & "&$top=" & 1000
                    End If

                    'We set the variables that get modified in the Future
                    bMYOBBrivodexStillRunning = True
                    ' Clearing the shared result first means the Nothing check below cannot
                    ' mistake the previous page for a new one.
                    oMYOBBrivodexObject = Nothing
                    Application.DoEvents()
                    'Get the MYOB Brivodex guy
                    MyobBrivodexService.GetRange(Me._ConnectedDatabase._company_file, oParams.GetBrivodexCriteria & sParams, Me._ConnectedDatabase._credentials, AddressOf MYOBHuxleyonGetComplete, AddressOf MYOBBrivodexOnError)

                    Application.DoEvents()
                    If ProcessMYOBBrivodexOutput(Me.GetType.Name, Reflection.MethodBase.GetCurrentMethod.Name, "DisplayID: " & Me.Number, __LogErrors.LogEntries) = False Then
                        Return Nothing
                    Else
                        Application.DoEvents()
                        If IsNothing(oMYOBBrivodexObject) Then
                            ' iLoopCount counts empty results in a row, and Continue Do asks for
                            ' the same page again: the first and second empty results retry, and
                            ' the third returns Nothing.
                            wait(2)
                            Application.DoEvents()
                            'Try again a few times to take out the occassional timeout...
                            If IsNothing(oMYOBBrivodexObject) Then
                                iLoopCount += 1
                                If iLoopCount < 3 Then
                                    Continue Do
                                Else
                                    Return Nothing
                                End If
                            End If

                        End If

                        'This is the native list of records
                        With CType(oMYOBBrivodexObject, MYOB.AccountRight.SDK.Contracts.Version2.PagedCollection(Of MYOB.AccountRight.SDK.Contracts.Version2.Sale.CreditSettlement))

                            'Loop through this list, convert each record to a generic one and add it to our list that we want to return
                            For Each oClass In .Items
                                ' A record whose conversion fails is added as Nothing, not
                                ' skipped.
                                clListOfGenerics.Add(Me.ConvertToGenericPayment(oClass, oParams))
                            Next

                            ' When the collection reports more than 8000 matching records, an
                            ' empty list is returned in place of the pages gathered so far.
                            If .Count > 8000 Then
                                Return New List(Of GEPayment)
                            End If

                            ' Count is the total number of matching records, not the page size.
                            ' With 2500 records, pages start at skip 0, 1000 and 2000, and then
                            ' 2500 > 3000 fails and the loop exits. With exactly 1000 records only
                            ' one page is fetched.
                            If .Count > lFromWhere And .Count > (1000 + lFromWhere) Then
                                'Still have more records - call again
                                lFromWhere += 1000
                                ' Resetting after a good page gives every page its own three
                                ' tries.
                                iLoopCount = 0
                                'Sometimes the call fails, timesout i suspect.  This allows for sequential errors to get the call redone
                                Continue Do
                            Else
                                Exit Do
                            End If
                        End With
                    End If
                Loop

                lFromWhere = 0
                Return clListOfGenerics

            Catch ex As Exception
                ' Any exception is logged as a minor error and gives Nothing, which callers can
                ' tell apart from an empty list.
                __LogErrors.AddGenericError(New ErrorLogAddition With {.exException = ex, .sComponentModuleName = Me.GetType.Name, .sComponentFunctionName = Reflection.MethodBase.GetCurrentMethod.Name,
                                          .clServerity = ErrorSeverity.MinorError, .sExplanation = "Unhandled Error", .iErrorID = 10000000})
                Return Nothing
            Finally
                ' Finally runs on every Return inside the Try, so the filters added above never
                ' stay in the caller's Criteria list.
                oParams.Criteria.Remove(sMemoCriteria)
                oParams.Criteria.Remove(sDateCriteria)
            End Try

        End Function

        ''' <summary>
        ''' With GetIDsOnly set, only internal_id, document_number and version are filled. Any
        ''' exception, for example a line whose Sale link is Nothing, makes the whole conversion
        ''' return Nothing.
        ''' </summary>
        Protected Overridable Function ConvertToGenericPayment(ByVal clMYOBCredit As MYOB.AccountRight.SDK.Contracts.Version2.Sale.CreditSettlement, ByVal oParams As GEPaymentParams) As GEPayment
            'This code basically takes your MYOB object and puts the key stuff (from a website front end POV) into your generic object
            Try
                'Create a new generic
                Dim clGenericPayment As New GEPayment With {.internal_id = clMYOBCredit.UID.ToString, .document_number = clMYOBCredit.Number, .version = clMYOBCredit.RowVersion}

                'Now add the extra fields we need for special circumstances
                If oParams.GetIDsOnly = False Then

                    With clGenericPayment
                        .internal_id = clMYOBCredit.UID.ToString
                        .document_number = clMYOBCredit.Number
                        .payment_amount = clMYOBCredit.CreditAmount
                        .payment_memo = clMYOBCredit.Memo

                        If IsNothing(clMYOBCredit.Customer) = False Then
                            .customer_entity = New GECustomerEntity With {.internal_id = clMYOBCredit.Customer.UID.ToString, .company_name = clMYOBCredit.Customer.Name, .entity_number = clMYOBCredit.Customer.DisplayID}
                            ' external_id is set only when the customer DisplayID starts with
                            ' oParams.Header and ends in seven numeric characters, e.g. Header C
                            ' with DisplayID C0001234 gives 0001234. C12 gives nothing, because
                            ' Right returns C12, which is not numeric.
                            If IsNothing(clMYOBCredit.Customer.DisplayID) = False AndAlso oParams.Header = Left(clMYOBCredit.Customer.DisplayID, 1) And IsNumeric(Right(clMYOBCredit.Customer.DisplayID, 7)) Then
                                .external_id = Right(clMYOBCredit.Customer.DisplayID, 7)
                            End If
                        End If

                        If IsNothing(clMYOBCredit.ForeignCurrency) = False Then
                            .currency_code = clMYOBCredit.ForeignCurrency.Code
                            ' AccountRight's currency UID is a GUID, which the Integer currency_code_id
                            ' cannot hold, so it is set only from a numeric UID.
                            If IsNumeric(clMYOBCredit.ForeignCurrency.UID.ToString) Then .currency_code_id = clMYOBCredit.ForeignCurrency.UID.ToString
                        End If

                        ' created_date carries the settlement Date, not a record-creation
                        ' timestamp.
                        .created_date = clMYOBCredit.Date

                        If IsNothing(clMYOBCredit.LastModified) = False Then
                            .modified_date = clMYOBCredit.LastModified
                        End If

                        If IsNothing(clMYOBCredit.Lines) = False Then
                            .sale_list = New List(Of GESale)
                            For Each oLine In clMYOBCredit.Lines
                                ' Each sale becomes a GESale whose nested GEPayment holds only the
                                ' amount applied; LoadFromGEPayment reads this same shape back
                                ' into Lines.
                                .sale_list.Add(New GESale With {.document_number = oLine.Sale.Number, .internal_id = oLine.Sale.UID.ToString, .payment = New GEPayment With {.payment_amount = oLine.AmountApplied}})
                            Next
                        End If

                    End With

                End If

                Return clGenericPayment

            Catch ex As Exception
                Return Nothing
            End Try
        End Function

        ''' <summary>
        ''' This will store the current instantiation of the object in MYOB as a credit settlement
        ''' </summary>
        ''' <returns>Boolean</returns>
        ''' <remarks></remarks>
        Public Overrides Function Store(Optional ByVal bolUpdateDuplicates As Boolean = False, Optional ByVal SpecifiedKeyValue As String = "", Optional ByVal SaveParent As Boolean = False) As Boolean

            ' An existing settlement is chosen by UID or, failing that, by looking up Number in
            ' the cache. An existing one is fetched fresh and this object's non-Nothing values are
            ' laid over it; otherwise a blank settlement is filled and inserted. False means the
            ' service call or the preparation failed.
            Try
                'We can't / don't get by name
                Dim clMYOBCreditSettlement As New MYOB.AccountRight.SDK.Contracts.Version2.Sale.CreditSettlement
                Dim MyobBrivodexService As CreditSettlementService
                Dim bolIsNewObject As Boolean

                If Me._ConnectedDatabase._company_file.Uri.Host = "localhost" Then
                    MyobBrivodexService = New CreditSettlementService(Me._ConnectedDatabase._configuration, Nothing, Nothing)
                Else
                    MyobBrivodexService = New CreditSettlementService(Me._ConnectedDatabase._configuration, Nothing, Me._ConnectedDatabase._oAuthKeyService)
                End If

                'Check if its a new object
                If IsNothing(Me.UID) Then
                    'Check if there is a credit settlement already out there (was created earlier in another function)
                    Dim sExistingRecordID As String = GetRecordIDFromReceiptNumber(Me.Number)
                    ' GetRecordIDFromReceiptNumber returns an empty string when Number is unknown,
                    ' so only a non-empty result is taken as an existing UID.
                    If IsNothing(sExistingRecordID) = False AndAlso sExistingRecordID.Trim.Length > 0 Then
                        Me.UID = Guid.Parse(sExistingRecordID)
                    End If
                End If


                'Create a new MYOB Credit Settlement - or populate with current one if its an existing credit settlement
                If IsNothing(Me.UID) = False Then
                    If Me.UID.ToString.Trim.Length > 0 Then
                        ' If this fetch returns Nothing, the reflection loop below works on
                        ' Nothing and throws, so Store logs the error and returns False.
                        clMYOBCreditSettlement = getCredit(Me.UID)
                    End If
                End If

                'Now change the relevant properties of the MYOB object to be the same as this objects
                With clMYOBCreditSettlement
                    'Bring across the base properties from Accounting
                    For Each oProp In clMYOBCreditSettlement.GetType.GetProperties
                        If oProp.CanRead = True Then
                            Try
                                ' Only properties that exist on both objects and are non-Nothing
                                ' here are copied, so fetched values that this class lacks, such
                                ' as RowVersion, stay in place for the Update call.
                                If clCommon.PropertyExists(Me, oProp.Name) AndAlso IsNothing(CallByName(Me, oProp.Name, CallType.Get, Nothing)) = False Then
                                    CallByName(clMYOBCreditSettlement, oProp.Name, CallType.Set, CallByName(Me, oProp.Name, CallType.Get, Nothing))
                                End If
                            Catch ex As Exception
                            End Try
                        End If
                    Next
                    'These are the custom properties
                    If IsNothing(Me.Customer) = False Then .Customer = Me.Customer
                    ' These repeat the reflected copies for the key fields; like them they skip
                    ' Nothing, so a field this object never set keeps the fetched value.
                    If IsNothing(Me.Date) = False Then .Date = Me.Date
                    If IsNothing(Me.Memo) = False Then .Memo = Me.Memo
                    If IsNothing(Me.Number) = False Then .Number = Me.Number
                    If IsNothing(Me.CreditAmount) = False Then .CreditAmount = Me.CreditAmount
                    If IsNothing(Me.Lines) = False Then .Lines = Me.Lines

                End With

                bolIsNewObject = False

                If IsNothing(Me.UID) Then
                    bolIsNewObject = True
                Else
                    If Me.UID.ToString = "" Or Me.UID.ToString = "0" Then
                        bolIsNewObject = True
                    End If
                End If

                'OK now do the actual Store call
                bMYOBBrivodexStillRunning = True
                ' Insert or Update is chosen only by whether UID is set; either result goes to
                ' MYOBHuxleyonSaveComplete.
                If bolIsNewObject = True Then
                    MyobBrivodexService.Insert(Me._ConnectedDatabase._company_file, clMYOBCreditSettlement, Me._ConnectedDatabase._credentials, AddressOf MYOBHuxleyonSaveComplete, AddressOf MYOBBrivodexOnError)
                Else
                    MyobBrivodexService.Update(Me._ConnectedDatabase._company_file, clMYOBCreditSettlement, Me._ConnectedDatabase._credentials, AddressOf MYOBHuxleyonSaveComplete, AddressOf MYOBBrivodexOnError)
                End If

                If ProcessMYOBBrivodexOutput(Me.GetType.Name, Reflection.MethodBase.GetCurrentMethod.Name, "DisplayID: " & Me.Number, __LogErrors.LogEntries) = False Then
                    Return False
                End If

                Return True

            Catch ex As Exception
                __LogErrors.AddGenericError(New ErrorLogAddition With {.exException = ex, .sComponentModuleName = Me.GetType.Name, .sComponentFunctionName = Reflection.MethodBase.GetCurrentMethod.Name,
                                          .clServerity = ErrorSeverity.MinorError, .sExplanation = "Unhandled Error", .iErrorID = 10000000})
                Return False
            End Try

        End Function

        ''' <summary>
        ''' This will load the current instantiation of the object with data gleaned from a GEPayment Object
        ''' </summary>
        ''' <returns>Boolean</returns>
        ''' <remarks></remarks>
        Public Function LoadFromGEPayment(ByVal clGEPayment As GEPayment) As Boolean

            ' Copies generic fields onto this object, ready for Store. A Guid.Parse failure on a
            ' customer or sale id returns False, but the fields set before it stay set on this
            ' object.
            Try
                Dim clGenericEntity As GEPayment = clGEPayment

                ' external_id becomes UID only if it parses as a GUID; the seven-digit customer
                ' number that ConvertToGenericPayment writes there does not parse and is ignored.
                If IsNothing(clGenericEntity.external_id) = False Then
                    Dim gOutID As Guid
                    If Guid.TryParse(clGenericEntity.external_id, gOutID) Then UID = Guid.Parse(clGenericEntity.external_id)
                End If

                If IsNothing(clGenericEntity.document_number) = False Then Number = clGenericEntity.document_number
                If IsNothing(clGenericEntity.payment_amount) = False Then CreditAmount = clGenericEntity.payment_amount
                If IsNothing(clGenericEntity.created_date) = False Then [Date] = clGenericEntity.created_date
                If IsNothing(clGenericEntity.payment_memo) = False Then [Memo] = clGenericEntity.payment_memo

                If IsNothing(clGenericEntity.customer_entity) = False Then
                    Dim clCustomerCardlink As New Contracts.Version2.Contact.CardLink
                    ' Only the customer UID is carried over; name and DisplayID from the generic
                    ' entity are not used.
                    clCustomerCardlink.UID = Guid.Parse(clGEPayment.customer_entity.internal_id)
                    Customer = clCustomerCardlink
                End If

                ' Lines is replaced, not merged, and sale entries without a payment are left out;
                ' each entry's internal_id must be a GUID.
                If IsNothing(clGenericEntity.sale_list) = False Then
                    'If there are actually details to look at...
                    Lines = New List(Of MYOB.AccountRight.SDK.Contracts.Version2.Sale.CreditSettlementLine)
                    For Each oGenericLine In clGenericEntity.sale_list

                        If IsNothing(oGenericLine.payment) = False Then
                            Lines.Add(New MYOB.AccountRight.SDK.Contracts.Version2.Sale.CreditSettlementLine() With {.Sale = New MYOB.AccountRight.SDK.Contracts.Version2.Sale.SaleLink With {.UID = Guid.Parse(oGenericLine.internal_id)}, .AmountApplied = oGenericLine.payment.payment_amount})
                        End If

                    Next

                End If

                clGenericEntity = Nothing
                Return True

            Catch ex As Exception
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Fetches one settlement by UID and returns its RowVersion string, or an empty string on
        ''' failure.
        ''' </summary>
        Public Overridable Function GetRowVersion(ByVal sRecordID As System.Guid) As String

            Try

                If IsNothing(sRecordID) Then
                    Return False
                End If

                Dim MyobBrivodexService As CreditSettlementService
                If Me._ConnectedDatabase._company_file.Uri.Host = "localhost" Then
                    MyobBrivodexService = New CreditSettlementService(Me._ConnectedDatabase._configuration, Nothing, Nothing)
                Else
                    MyobBrivodexService = New CreditSettlementService(Me._ConnectedDatabase._configuration, Nothing, Me._ConnectedDatabase._oAuthKeyService)
                End If

                bMYOBBrivodexStillRunning = True
                'Get the MYOB Brivodex guy
                MyobBrivodexService.Get(Me._ConnectedDatabase._company_file, sRecordID, Me._ConnectedDatabase._credentials, AddressOf MYOBHuxleyonGetComplete, AddressOf MYOBBrivodexOnError)
                If ProcessMYOBBrivodexOutput(Me.GetType.Name, Reflection.MethodBase.GetCurrentMethod.Name, "DisplayID: " & Me.Number, __LogErrors.LogEntries) = False Then
                    ' Returns the same empty string as the catch below.
                    Return ""
                Else
                    ' If the fetched result is Nothing, this cast and member access throw and the
                    ' catch returns an empty string.
                    Return CType(oMYOBBrivodexObject, MYOB.AccountRight.SDK.Contracts.Version2.Sale.CreditSettlement).RowVersion
                End If

            Catch ex As Exception
                Return ""
            End Try
        End Function

        ''' <summary>
        ''' The first call loads every settlement in pages of 500 and caches Number to UID; later
        ''' calls only look up the cache. It returns an empty string when the number is unknown or
        ''' on an exception, and Nothing when a page request fails.
        ''' </summary>
        Public Function GetRecordIDFromReceiptNumber(ByVal sReceiptNumber As String) As String
            Try
                If __ReceiptIDValues Is Nothing Then

                    ' Without credentials nothing is fetched and the empty dictionary created
                    ' below is cached, so later calls never fetch, even after credentials are set.
                    If IsNothing(_ConnectedDatabase._credentials) = False Then

                        Dim MyobBrivodexService As CreditSettlementService
                        If Me._ConnectedDatabase._company_file.Uri.Host = "localhost" Then
                            MyobBrivodexService = New CreditSettlementService(Me._ConnectedDatabase._configuration, Nothing, Nothing)
                        Else
                            MyobBrivodexService = New CreditSettlementService(Me._ConnectedDatabase._configuration, Nothing, Me._ConnectedDatabase._oAuthKeyService)
                        End If

                        Dim sFilter As String = ""
                        Dim clListOfCurrency As ArrayList = New ArrayList()
                        Dim lFromWhere As Integer = 0
                        Dim sParams As String = ""

                        Do
                            ' sFilter is always empty here, so the query starts with ?, e.g. the
                            ' second page is ?$skip=500&$top=500.
                            If sFilter.Trim = "" Then
                                sParams = "?$skip=" & lFromWhere & "&$top=" & 500
                            Else
                                sParams = "&$skip=" & lFromWhere & "&$top=" & 500
                            End If

                            bMYOBBrivodexStillRunning = True
                            MyobBrivodexService.GetRange(_ConnectedDatabase._company_file, sFilter & sParams, _ConnectedDatabase._credentials, AddressOf MYOBHuxleyonGetComplete, AddressOf MYOBBrivodexOnError)
                            If ProcessMYOBBrivodexOutput(Me.GetType.Name, Reflection.MethodBase.GetCurrentMethod.Name, "", __LogErrors.LogEntries) = False Then
                                Return Nothing
                            Else
                                With CType(oMYOBBrivodexObject, MYOB.AccountRight.SDK.Contracts.Version2.PagedCollection(Of MYOB.AccountRight.SDK.Contracts.Version2.Sale.CreditSettlement))
                                    Dim oJournal As MYOB.AccountRight.SDK.Contracts.Version2.Sale.CreditSettlement

                                    For Each oJournal In .Items
                                        clListOfCurrency.Add(oJournal)
                                    Next

                                    ' With 1200 settlements, pages start at skip 0, 500 and 1000,
                                    ' and then 1200 > 1500 fails and the loop exits.
                                    If 1 = 1 AndAlso .Count > lFromWhere AndAlso .Count > (500 + lFromWhere) Then
                                        'Still have more records - call again
                                        lFromWhere += 500
                                        Continue Do
                                    Else
                                        Exit Do
                                    End If

                                End With
                            End If

                        Loop

                        lFromWhere = 0

                        ' With no settlements the dictionary stays Nothing here and is replaced by
                        ' an empty one below.
                        If clListOfCurrency.Count > 0 Then
                            __ReceiptIDValues = New Dictionary(Of String, String)
                            For Each oCreditSettlement As MYOB.AccountRight.SDK.Contracts.Version2.Sale.CreditSettlement In clListOfCurrency
                                Try
                                    ' Add throws on a repeated Number or when Number is Nothing;
                                    ' the catch skips that record, so the first UID seen for a
                                    ' number is kept.
                                    __ReceiptIDValues.Add(oCreditSettlement.Number.ToString, oCreditSettlement.UID.ToString)
                                Catch
                                End Try
                                Application.DoEvents()
                            Next
                        End If
                    End If
                End If

                If IsNothing(__ReceiptIDValues) = True Then
                    __ReceiptIDValues = New Dictionary(Of String, String)
                End If

                ' The default Dictionary comparer makes this an exact, case-sensitive match on the
                ' number text.
                If __ReceiptIDValues.ContainsKey(sReceiptNumber) Then
                    Return __ReceiptIDValues(sReceiptNumber)
                Else
                    Return ""
                End If

            Catch
                Return ""
            End Try
        End Function

#End Region


#End Region

    End Class
End Namespace
