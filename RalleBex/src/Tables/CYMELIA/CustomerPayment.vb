' Moves AccountRight customer payments between this object's properties, the AccountRight API and
' the program's generic GEPayment entities. Each read or write builds a CustomerPaymentService,
' starts an asynchronous call whose callbacks live in modBrivodex, and then takes the result from
' modBrivodex.oMYOBBrivodexObject once ProcessMYOBBrivodexOutput reports success. Because results
' come back through that shared module field and not through a return value, one request's result
' must be read before the next request starts. Load and Store copy same-named properties by
' reflection and then set the main fields directly. Store turns a missing UID into one through a
' receipt-number cache and then chooses insert or update. GetGenericPayments pages through
' filtered payments into GEPayment objects, and LoadFromGEPayment fills this object from one ahead
' of Store.
Namespace Tables.CYMELIA

    Public Class CustomerPayment : Inherits MYOB_Table

        Protected _Account As MYOB.AccountRight.SDK.Contracts.Version2.GeneralLedger.AccountLink
        Protected _Customer As MYOB.AccountRight.SDK.Contracts.Version2.Contact.CardLink
        Protected _Date As Date?
        Protected _DepositTo As String
        Protected _ReceiptNumber As String
        Protected _IsActive As Boolean?
        Protected _AmountReceived As Decimal?
        Protected _AmountReceivedForeign As Decimal?
        Protected _Memo As String
        Protected _PaymentMethod As String

        ''' <summary>
        ''' Holds the payment's AccountRight UID as text. The UID property parses it, and Store
        ''' relies on it to choose update over insert.
        ''' </summary>
        Protected _RecordID As String
        ''' <summary>
        ''' Maps receipt number to UID text. GetRecordIDFromReceiptNumber fills it on its first call
        ''' and reuses it for the life of this object.
        ''' </summary>
        Protected __ReceiptIDValues As Dictionary(Of String, String)

        Public Property Account() As MYOB.AccountRight.SDK.Contracts.Version2.GeneralLedger.AccountLink
            Get
                Return _Account
            End Get
            Set(ByVal value As MYOB.AccountRight.SDK.Contracts.Version2.GeneralLedger.AccountLink)
                _Account = value
            End Set
        End Property
        Public Property Customer() As MYOB.AccountRight.SDK.Contracts.Version2.Contact.CardLink
            Get
                Return _Customer
            End Get
            Set(ByVal value As MYOB.AccountRight.SDK.Contracts.Version2.Contact.CardLink)
                _Customer = value
            End Set
        End Property
        Public Property [Date]() As Date?
            Get
                Return _Date
            End Get
            Set(ByVal value As Date?)
                _Date = value
            End Set
        End Property
        Public Property DepositTo() As String
            Get
                Return _DepositTo
            End Get
            Set(ByVal value As String)
                Try
                    _DepositTo = value
                Catch ex As Exception

                End Try
            End Set
        End Property
        Public Property ReceiptNumber() As String
            Get
                Return _ReceiptNumber
            End Get
            Set(ByVal value As String)
                _ReceiptNumber = value
            End Set
        End Property
        Public Property Memo() As String
            Get
                Return _Memo
            End Get
            Set(ByVal value As String)
                _Memo = value
            End Set
        End Property
        Public Property Invoices() As List(Of MYOB.AccountRight.SDK.Contracts.Version2.Sale.CustomerPaymentLine)
            Get
                Return _Invoices
            End Get
            Set(ByVal value As List(Of MYOB.AccountRight.SDK.Contracts.Version2.Sale.CustomerPaymentLine))
                _Invoices = value
            End Set
        End Property

        ''' <summary>
        ''' The getter and setter work on a nullable field. Store tests that field, not this
        ''' property, so an amount that was never assigned stays out of the saved record.
        ''' </summary>
        Public Property AmountReceived() As Decimal
            Get
                Return _AmountReceived
            End Get
            Set(ByVal value As Decimal)
                _AmountReceived = value
            End Set
        End Property
        Public Property AmountReceivedForeign() As Decimal
            Get
                Return _AmountReceivedForeign
            End Get
            Set(ByVal value As Decimal)
                _AmountReceivedForeign = value
            End Set
        End Property
        Public Property PaymentMethod() As String
            Get
                Return _PaymentMethod
            End Get
            Set(ByVal value As String)
                _PaymentMethod = value
            End Set
        End Property

        ''' <summary>
        ''' Exposes _RecordID as a GUID, so Load, Store and LoadFromGEPayment all share one identity
        ''' for the payment.
        ''' </summary>
        Public Property UID() As Guid?
            Get
                ' An empty or all-blank _RecordID reads as no UID. Any other text must be a valid
                ' GUID, or Guid.Parse throws to the caller.
                If IsNothing(_RecordID) = False AndAlso _RecordID.Trim.Length > 0 Then
                    Return Guid.Parse(_RecordID)
                Else
                    Return Nothing
                End If
            End Get
            Set(ByVal value As Guid?)
                ' Assigning Nothing is ignored. Once a UID is set, it can be replaced by another
                ' GUID but never cleared through this property.
                If Not IsNothing(value) Then
                    _RecordID = value.ToString
                End If
            End Set
        End Property

        ''' <summary>
        ''' The defaults name the input table, index field and output table passed to MYOB_Table.
        ''' </summary>
        Public Sub New(Optional ByVal InputTable As String = "MYOB.CustomerPayment", Optional ByVal IndexField As String = "AccountNumber", Optional ByVal OutputTable As String = "MYOB.Import_Categories")
            MyBase.New(InputTable, IndexField, OutputTable)
        End Sub

        ''' <summary>
        ''' strIndex is looked up as a DisplayID, not a UID. A missing payment leaves pymt as
        ''' Nothing, nothing is copied, and Load returns False.
        ''' </summary>
        Public Overrides Function Load(strIndex As String, Optional ExtraParams() As String = Nothing) As Boolean
            Try
                Dim pymt As MYOB.AccountRight.SDK.Contracts.Version2.Sale.CustomerPayment

                ' Passing Nothing arrives as Guid.Empty, which sends getPayment down its exact
                ' DisplayID filter path.
                pymt = getPayment(Nothing, strIndex)

                If IsNothing(pymt) = False Then
                    'try to match up all the properties names - finally complete
                    Dim props = pymt.GetType().GetProperties()
                    ' Copies each readable payment property into the same-named property of this
                    ' object. Names with no match here throw and are skipped.
                    For Each pi In props
                        If pi.CanRead = True Then
                            Try
                                CallByName(Me, pi.Name, CallType.Set, CallByName(pymt, pi.Name, CallType.Get))
                            Catch ex As Exception
                                'carry on
                            End Try


                        End If

                    Next

                    If IsNothing(pymt.UID) = False Then
                        _RecordID = pymt.UID.ToString
                    End If
                    ' These fields are assigned directly after the reflective pass, so they hold
                    ' the payment's values even where CallByName failed for them. Values that are
                    ' Nothing on the payment leave this object's current values in place.
                    If IsNothing(pymt.AmountReceived) = False Then
                        Me.AmountReceived = pymt.AmountReceived
                    End If
                    If IsNothing(pymt.AmountReceivedForeign) = False Then
                        Me.AmountReceivedForeign = pymt.AmountReceivedForeign
                    End If

                    If IsNothing(pymt.Date) = False Then
                        Me.Date = pymt.Date
                    End If

                    If IsNothing(pymt.ReceiptNumber) = False Then
                        Me.ReceiptNumber = pymt.ReceiptNumber
                    End If

                    If IsNothing(pymt.Account) = False Then
                        Me.Account = pymt.Account
                    End If
                    If IsNothing(pymt.Customer) = False Then
                        Me.Customer = pymt.Customer
                    End If
                    If IsNothing(pymt.Invoices) = False Then
                        Me.Invoices = pymt.Invoices
                    End If
                    Return True
                Else
                    Return False
                End If
            Catch ex As Exception
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Fetches one payment by UID when gRecordID is not Guid.Empty, otherwise by exact
        ''' DisplayID. Any exception, any reported failure and any match count other than one all
        ''' give Nothing.
        ''' </summary>
        Protected Function getPayment(Optional ByVal gRecordID As Guid = Nothing, Optional ByVal sCardID As String = "") As MYOB.AccountRight.SDK.Contracts.Version2.Sale.CustomerPayment
            Try
                Dim pmts As MYOB.AccountRight.SDK.Services.Sale.CustomerPaymentService
                ' A company file on localhost is reached with the configuration alone, while any
                ' other host also gets the OAuth key service. Every method in this class repeats
                ' this choice.
                If Me._ConnectedDatabase._company_file.Uri.Host = "localhost" Then
                    pmts = New MYOB.AccountRight.SDK.Services.Sale.CustomerPaymentService(Me._ConnectedDatabase._configuration)
                Else
                    pmts = New MYOB.AccountRight.SDK.Services.Sale.CustomerPaymentService(Me._ConnectedDatabase._configuration, , Me._ConnectedDatabase._oAuthKeyService)
                End If

                ' Set before every request, as elsewhere. The result is read from
                ' modBrivodex.oMYOBBrivodexObject only after ProcessMYOBBrivodexOutput returns True.
                modBrivodex.bMYOBBrivodexStillRunning = True

                ' Guid is a value type, so the Empty test decides the branch. For example, Load's
                ' Nothing becomes Guid.Empty and takes the DisplayID path.
                If IsNothing(gRecordID) = False And gRecordID.Equals(System.Guid.Empty) = False Then
                    pmts.Get(Me._ConnectedDatabase._company_file, gRecordID, Me._ConnectedDatabase._credentials, AddressOf modBrivodex.MYOBHuxleyonGetComplete, AddressOf modBrivodex.MYOBBrivodexOnError)
                    If modBrivodex.ProcessMYOBBrivodexOutput(Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, "ID: " & gRecordID.ToString, __LogErrors.LogEntries) = False Then Return Nothing
                    Return modBrivodex.oMYOBBrivodexObject

                Else

                    ' Single quotes are doubled for the OData string literal, so a DisplayID
                    ' written AB'1 is sent as 'AB''1'.
                    pmts.GetRange(Me._ConnectedDatabase._company_file, "$filter=DisplayID eq '" & Replace(sCardID, "'", "''") & "'", Me._ConnectedDatabase._credentials, AddressOf modBrivodex.MYOBHuxleyonGetComplete, AddressOf modBrivodex.MYOBBrivodexOnError)

                    If modBrivodex.ProcessMYOBBrivodexOutput(Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, "DisplayID: " & sCardID, __LogErrors.LogEntries) = False Then Return Nothing

                    Dim data As MYOB.AccountRight.SDK.Contracts.Version2.PagedCollection(Of MYOB.AccountRight.SDK.Contracts.Version2.Sale.CustomerPayment) = modBrivodex.oMYOBBrivodexObject

                    ' Zero matches and several matches both return Nothing, so a caller cannot
                    ' tell a missing payment from an ambiguous DisplayID.
                    If data.Count = 1 Then
                        Return data.Items(0)
                    Else
                        Return Nothing
                    End If
                End If

            Catch ex As Exception
                Return Nothing
            End Try
        End Function
        ''' <summary>
        ''' Always fetches by UID and returns the payment already converted by
        ''' ConvertToGenericPayment with the caller's oParams. A failed request or an empty result
        ''' gives Nothing.
        ''' </summary>
        Public Function getGenericPayment(ByVal gRecordID As Guid, ByVal oParams As GEPaymentParams) As GenericEntites.GEPayment
            Try
                Dim pmts As MYOB.AccountRight.SDK.Services.Sale.CustomerPaymentService
                If Me._ConnectedDatabase._company_file.Uri.Host = "localhost" Then
                    pmts = New MYOB.AccountRight.SDK.Services.Sale.CustomerPaymentService(Me._ConnectedDatabase._configuration)
                Else
                    pmts = New MYOB.AccountRight.SDK.Services.Sale.CustomerPaymentService(Me._ConnectedDatabase._configuration, , Me._ConnectedDatabase._oAuthKeyService)
                End If

                modBrivodex.bMYOBBrivodexStillRunning = True

                pmts.Get(Me._ConnectedDatabase._company_file, gRecordID, Me._ConnectedDatabase._credentials, AddressOf modBrivodex.MYOBHuxleyonGetComplete, AddressOf modBrivodex.MYOBBrivodexOnError)
                ' The log context carries this object's ReceiptNumber, not gRecordID.
                If modBrivodex.ProcessMYOBBrivodexOutput(Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, "DisplayID: " & Me.ReceiptNumber, __LogErrors.LogEntries) = False Then Return Nothing
                System.Windows.Forms.Application.DoEvents()
                If IsNothing(modBrivodex.oMYOBBrivodexObject) Then Return Nothing
                System.Windows.Forms.Application.DoEvents()

                Return ConvertToGenericPayment(modBrivodex.oMYOBBrivodexObject, oParams)

            Catch ex As Exception
                Return Nothing
            End Try
        End Function
        ''' <summary>
        ''' Returns every payment matching oParams' criteria, on or after StartDate and with no '['
        ''' in Memo, as GEPayment objects. It returns Nothing on a reported failure, on repeated
        ''' empty results or on an exception.
        ''' </summary>
        Public Function GetGenericPayments(ByVal oParams As GEPaymentParams) As List(Of GenericEntites.GEPayment)
            Dim sMemoCriteria As String = "substringof('[', Memo) eq false"
            Dim sDateCriteria As String = ""
            Try
                Dim NewPayments As New List(Of GenericEntites.GEPayment)
                Dim iSkip As Integer = 0
                Dim sCriteria As String = ""
                Dim iErrorCount As Integer = 0

                Dim pmts As MYOB.AccountRight.SDK.Services.Sale.CustomerPaymentService
                If _ConnectedDatabase._company_file.Uri.Host = "localhost" Then
                    pmts = New MYOB.AccountRight.SDK.Services.Sale.CustomerPaymentService(Me._ConnectedDatabase._configuration)
                Else
                    pmts = New MYOB.AccountRight.SDK.Services.Sale.CustomerPaymentService(Me._ConnectedDatabase._configuration, , Me._ConnectedDatabase._oAuthKeyService)
                End If

                ' These filters are added to the caller's oParams.Criteria for this call only and
                ' are removed again when it ends. They drop payments whose Memo contains '[' and
                ' keep those dated on or after StartDate.
                oParams.Criteria.Add(sMemoCriteria)
                ' StartDate is formatted by ModTransfer.clCommon.MYSQLDate inside an OData
                ' DateTime literal. The result is kept in sDateCriteria so the Finally block can
                ' remove exactly this string.
                sDateCriteria = "Date ge DateTime'" & ModTransfer.clCommon.MYSQLDate(oParams.StartDate) & "'"
                oParams.Criteria.Add(sDateCriteria)

' Each pass fetches one page of up to 1000 payments ordered by Date. Both the retry branch and the
' paging branch below jump back here with iSkip and iErrorCount adjusted.
TryAgain:

                ' GetBrivodexCriteria already starts the query string when it is not empty, so
                ' paging must then join with & instead of ?.
                If oParams.GetBrivodexCriteria = "" Then
                    sCriteria = "?$orderby=Date&$skip=" & iSkip.ToString & "&$top=1000"
                Else
                    sCriteria = "&$orderby=Date&$skip=" & iSkip.ToString & "&$top=1000"
                End If

                modBrivodex.bMYOBBrivodexStillRunning = True

                ' Clearing the shared result before the request means a Nothing below comes from
                ' this request, not from a value an earlier call left behind.
                modBrivodex.oMYOBBrivodexObject = Nothing
                System.Windows.Forms.Application.DoEvents()

                pmts.GetRange(_ConnectedDatabase._company_file, oParams.GetBrivodexCriteria & sCriteria, _ConnectedDatabase._credentials, AddressOf modBrivodex.MYOBHuxleyonGetComplete, AddressOf modBrivodex.MYOBBrivodexOnError)
                System.Windows.Forms.Application.DoEvents()

                ' A reported failure returns Nothing for the whole call and drops any pages
                ' already added to NewPayments.
                If modBrivodex.ProcessMYOBBrivodexOutput(Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, "DisplayID: " & Me.ReceiptNumber, __LogErrors.LogEntries) = False Then Return Nothing
                System.Windows.Forms.Application.DoEvents()


                ' An empty result is given one modBrivodex.wait(2) and then rechecked. The counter
                ' gives up on the third empty attempt for the same page, and paging resets it to
                ' zero for each new page.
                If IsNothing(modBrivodex.oMYOBBrivodexObject) Then
                    modBrivodex.wait(2)
                    System.Windows.Forms.Application.DoEvents()
                    If IsNothing(modBrivodex.oMYOBBrivodexObject) Then
                        iErrorCount += 1
                        If iErrorCount < 3 Then
                            GoTo TryAgain
                        End If
                        Return Nothing
                    End If
                End If


                Dim items As MYOB.AccountRight.SDK.Contracts.Version2.PagedCollection(Of MYOB.AccountRight.SDK.Contracts.Version2.Sale.CustomerPayment) = modBrivodex.oMYOBBrivodexObject
                For Each pymt As MYOB.AccountRight.SDK.Contracts.Version2.Sale.CustomerPayment In items.Items
                    Dim NewPayment As GenericEntites.GEPayment = ConvertToGenericPayment(pymt, oParams)

                    NewPayments.Add(NewPayment)

                Next
                ' This test runs after every page has been added. When Count is above 8000, the
                ' caller gets an empty list, not the pages already gathered.
                If items.Count > 8000 Then
                    Return New List(Of GenericEntites.GEPayment)
                End If

                ' This Do While never loops; it acts as an If that jumps back for the next page.
                ' With Count 2500, iSkip goes 0, 1000 and 2000, and then 2500 > 3000 fails, so
                ' three pages are fetched.
                Do While iSkip < items.Count AndAlso items.Count > 1000 + iSkip
                    iSkip += 1000
                    iErrorCount = 0
                    GoTo TryAgain
                Loop
                iSkip = 0

                Return NewPayments
            Catch ex As Exception
                __LogErrors.AddGenericError(ex, Me.GetType.Name, Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Unhandled Error", "")
                Return Nothing

            Finally
                ' Runs on every exit, including the early Returns, so the caller's Criteria list
                ' loses the two filters added above.
                oParams.Criteria.Remove(sMemoCriteria)
                oParams.Criteria.Remove(sDateCriteria)
            End Try
        End Function
        Protected Overridable Function ConvertToGenericPayment(ByVal clMYOBPayment As MYOB.AccountRight.SDK.Contracts.Version2.Sale.CustomerPayment, ByVal oParams As GEPaymentParams) As GenericEntites.GEPayment
            Try
                ' These three fields are set whatever GetIDsOnly says. When GetIDsOnly is True,
                ' they are all the result carries.
                Dim oPayment As New GenericEntites.GEPayment With {.internal_id = clMYOBPayment.UID.ToString, .document_number = clMYOBPayment.ReceiptNumber, .version = clMYOBPayment.RowVersion}

                If oParams.GetIDsOnly = False Then
                    With oPayment
                        .internal_id = clMYOBPayment.UID.ToString
                        .document_number = clMYOBPayment.ReceiptNumber
                        .payment_amount = Convert.ToDouble(clMYOBPayment.AmountReceived)
                        '' Not yet supported - payment_method_type_id
                        .payment_method_description = clMYOBPayment.PaymentMethod
                        .payment_memo = clMYOBPayment.Memo
                        If IsNothing(clMYOBPayment.Customer) = False Then

                            .customer_entity = New GenericEntites.GECustomerEntity With {.internal_id = clMYOBPayment.Customer.UID.ToString,
                                                                                     .company_name = clMYOBPayment.Customer.Name,
                                                                                     .entity_number = clMYOBPayment.Customer.DisplayID}
                            If IsNothing(clMYOBPayment.Customer.DisplayID) = False Then
                                ' external_id is set only when the DisplayID starts with
                                ' oParams.Header and its last seven characters are numeric. For
                                ' example, Header "C" with "C0001234" gives "0001234", while "C12"
                                ' gives nothing because Right returns "C12", which is not numeric.
                                If oParams.Header = Left(clMYOBPayment.Customer.DisplayID, 1) And
                                    IsNumeric(Right(clMYOBPayment.Customer.DisplayID, 7)) Then
                                    .external_id = Right(clMYOBPayment.Customer.DisplayID, 7)
                                End If
                            End If
                        End If
                        If IsNothing(clMYOBPayment.ForeignCurrency) = False Then
                            .currency_code = clMYOBPayment.ForeignCurrency.Code
                            ' AccountRight's currency UID is a GUID, which the Integer currency_code_id
                            ' cannot hold, so it is set only from a numeric UID.
                            If IsNumeric(clMYOBPayment.ForeignCurrency.UID.ToString) Then .currency_code_id = CInt(clMYOBPayment.ForeignCurrency.UID.ToString)
                        End If
                        ' created_date comes from the payment Date, and modified_date below is
                        ' copied only when LastModified is present.
                        .created_date = clMYOBPayment.Date

                        If IsNothing(clMYOBPayment.LastModified) = False Then
                            .modified_date = clMYOBPayment.LastModified
                        End If
                        ' Each applied invoice becomes a GESale carrying its number and UID, with
                        ' a nested GEPayment that holds only the amount applied to that invoice.
                        If IsNothing(clMYOBPayment.Invoices) = False Then
                            .sale_list = New List(Of GenericEntites.GESale)
                            For Each oPmtLine As MYOB.AccountRight.SDK.Contracts.Version2.Sale.CustomerPaymentLine In clMYOBPayment.Invoices
                                .sale_list.Add(New GenericEntites.GESale With {.document_number = oPmtLine.Number,
                                               .internal_id = oPmtLine.UID.ToString,
                                               .payment = New GenericEntites.GEPayment With {.payment_amount = Convert.ToDouble(oPmtLine.AmountApplied)}})
                            Next
                        End If
                    End With
                End If
                Return oPayment
            Catch ex As Exception
                Return Nothing
            End Try
        End Function

        ''' <summary>
        ''' Saves this object to AccountRight. It returns what ProcessMYOBBrivodexOutput reports, or
        ''' False after logging an unhandled exception.
        ''' </summary>
        Public Overrides Function Store(Optional ByVal bolUpdateDuplicates As Boolean = False, Optional ByVal SpecifiedKeyValue As String = "", Optional ByVal SaveParent As Boolean = False) As Boolean
            Try

                Dim pmts As MYOB.AccountRight.SDK.Services.Sale.CustomerPaymentService

                If _ConnectedDatabase._company_file.Uri.Host = "localhost" Then
                    pmts = New MYOB.AccountRight.SDK.Services.Sale.CustomerPaymentService(Me._ConnectedDatabase._configuration)
                Else
                    pmts = New MYOB.AccountRight.SDK.Services.Sale.CustomerPaymentService(Me._ConnectedDatabase._configuration, , Me._ConnectedDatabase._oAuthKeyService)
                End If

                Dim updated As MYOB.AccountRight.SDK.Contracts.Version2.Sale.CustomerPayment = New MYOB.AccountRight.SDK.Contracts.Version2.Sale.CustomerPayment

                ' Without a UID, the receipt number is looked up in the cache. An unknown or blank
                ' receipt number yields "", which fails TryParse and leaves UID Nothing, so the
                ' save becomes an insert.
                If IsNothing(UID) = True Then
                    Dim gFoundID As Guid
                    If Guid.TryParse(GetRecordIDFromReceiptNumber(ReceiptNumber), gFoundID) Then
                        UID = gFoundID
                    End If

                End If

                If IsNothing(UID) = False Then
                    If UID.ToString.Trim.Length > 0 Then
                        ' Starting from the stored record keeps its server-side values for every
                        ' property this object leaves Nothing.
                        updated = getPayment(UID, "")
                    End If
                End If
                With updated
                    'try to match up all the properties names - finally complete
                    Dim props = updated.GetType().GetProperties()
                    ' Only this object's non-Nothing values are written, so a property left unset
                    ' here keeps the fetched or default value. Names the target lacks, or values
                    ' it rejects, are skipped silently.
                    For Each pi In props
                        If pi.CanRead = True Then
                            Try
                                If IsNothing(CallByName(Me, pi.Name, CallType.Get)) = False Then
                                    CallByName(updated, pi.Name, CallType.Set, CallByName(Me, pi.Name, CallType.Get))
                                End If

                            Catch ex As Exception

                            End Try
                        End If
                    Next

                    ' The main fields are assigned again by name, so they reach the record even if
                    ' the reflective copy above failed for them.
                    If IsNothing(Me.Account) = False Then
                        .Account = Me.Account
                    End If
                    If IsNothing(Me.Customer) = False Then
                        .Customer = Me.Customer
                    End If
                    If IsNothing(Me.Date) = False Then
                        .Date = Me.Date
                    End If
                    If IsNothing(Me.Memo) = False Then
                        .Memo = Me.Memo
                    End If
                    If IsNothing(Me.ReceiptNumber) = False Then
                        .ReceiptNumber = Me.ReceiptNumber
                    End If
                    If IsNothing(Me.PaymentMethod) = False Then
                        .PaymentMethod = Me.PaymentMethod
                    End If
                    ' Tests the nullable field, because the AmountReceived property returns a
                    ' plain Decimal.
                    If _AmountReceived.HasValue Then
                        .AmountReceived = Me.AmountReceived
                    End If
                    If _AmountReceivedForeign.HasValue Then
                        .AmountReceivedForeign = Me.AmountReceivedForeign
                    End If

                    If IsNothing(Me.Invoices) = False Then
                        .Invoices = Me.Invoices
                    End If

                End With

                Dim bInsert As Boolean = False

                ' Insert is chosen only when no UID is known. Otherwise the fetched record is sent
                ' to Update.
                If IsNothing(UID) = True Then
                    bInsert = True
                Else
                    If UID.ToString = "" Or UID.ToString = "0" Then
                        bInsert = True
                    End If
                End If
                modBrivodex.bMYOBBrivodexStillRunning = True
                If bInsert = True Then
                    pmts.Insert(_ConnectedDatabase._company_file, updated, _ConnectedDatabase._credentials, AddressOf modBrivodex.MYOBHuxleyonSaveComplete, AddressOf modBrivodex.MYOBBrivodexOnError)
                Else
                    pmts.Update(_ConnectedDatabase._company_file, updated, _ConnectedDatabase._credentials, AddressOf modBrivodex.MYOBHuxleyonSaveComplete, AddressOf modBrivodex.MYOBBrivodexOnError)
                End If

                ' The save's outcome is whatever ProcessMYOBBrivodexOutput reports for the insert or
                ' update.
                Return modBrivodex.ProcessMYOBBrivodexOutput(Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, "DisplayID: " & Me.ReceiptNumber, __LogErrors.LogEntries)

            Catch ex As Exception
                __LogErrors.AddGenericError(ex, Me.GetType.Name, Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Unhandled Error", "")
                Return False

            End Try
        End Function
        ''' <summary>
        ''' Fills this object from a GEPayment so that Store can save it. Each field is copied only
        ''' when present, and any exception returns False with the fields already set left in place.
        ''' </summary>
        Public Function LoadFromGEPayment(clGEPayment As GenericEntites.GEPayment) As Boolean
            Try
                With clGEPayment
                    Dim oGuid As Guid
                    ' The payment UID is taken from external_id, not internal_id, and only when it
                    ' parses as a GUID. Any other text is ignored, and Store then looks the
                    ' payment up by receipt number.
                    If IsNothing(.external_id) = False Then
                        If Guid.TryParse(.external_id, oGuid) Then
                            UID = Guid.Parse(.external_id)
                        End If
                    End If
                    If IsNothing(.document_number) = False Then
                        ReceiptNumber = .document_number
                    End If
                    If IsNothing(.payment_amount) = False Then
                        AmountReceived = .payment_amount
                    End If

                    '' Not yet supported - payment_method_type_id
                    If IsNothing(.payment_method_name) = False Then
                        ' The method name comes from payment_method_name, whereas
                        ' ConvertToGenericPayment writes payment_method_description.
                        PaymentMethod = .payment_method_name
                    End If
                    If IsNothing(.created_date) = False Then
                        [Date] = .created_date
                    End If
                    If IsNothing(clGEPayment.payment_memo) = False Then
                        Memo = clGEPayment.payment_memo
                    End If
                    ' Only the customer UID is carried over. A customer internal_id that is not a
                    ' GUID makes Guid.Parse throw, so the method returns False.
                    If IsNothing(clGEPayment.customer_entity) = False Then
                        Dim clCardLink As New MYOB.AccountRight.SDK.Contracts.Version2.Contact.CardLink
                        clCardLink.UID = Guid.Parse(clGEPayment.customer_entity.internal_id)
                        Customer = clCardLink
                    End If

                    ' Any existing Invoices list is replaced, never merged.
                    If IsNothing(.sale_list) = False Then
                        Invoices = New List(Of MYOB.AccountRight.SDK.Contracts.Version2.Sale.CustomerPaymentLine)
                        For Each oSale As GenericEntites.GESale In .sale_list
                            If IsNothing(oSale.payment) = False Then

                                ' Each line is linked by the sale's internal_id, which must be a
                                ' GUID, and takes payment_amount as the amount applied. Sales
                                ' without a payment are skipped.
                                Invoices.Add(New MYOB.AccountRight.SDK.Contracts.Version2.Sale.CustomerPaymentLine With {.UID = Guid.Parse(oSale.internal_id), .AmountApplied = oSale.payment.payment_amount})
                            End If
                        Next

                    End If
                End With

                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Fetches the payment by UID and returns its current RowVersion, or "" when the request
        ''' fails or throws.
        ''' </summary>
        Public Overridable Function GetRowVersion(sRecordID As Guid) As String
            Try
                If IsNothing(sRecordID) Then Return False
                Dim pmts As MYOB.AccountRight.SDK.Services.Sale.CustomerPaymentService
                If _ConnectedDatabase._company_file.Uri.Host = "localhost" Then
                    pmts = New MYOB.AccountRight.SDK.Services.Sale.CustomerPaymentService(Me._ConnectedDatabase._configuration)
                Else
                    pmts = New MYOB.AccountRight.SDK.Services.Sale.CustomerPaymentService(Me._ConnectedDatabase._configuration, , Me._ConnectedDatabase._oAuthKeyService)
                End If


                modBrivodex.bMYOBBrivodexStillRunning = True

                pmts.Get(_ConnectedDatabase._company_file, sRecordID, _ConnectedDatabase._credentials, AddressOf modBrivodex.MYOBHuxleyonGetComplete, AddressOf modBrivodex.MYOBBrivodexOnError)
                If modBrivodex.ProcessMYOBBrivodexOutput(Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, "DisplayID: " & Me.ReceiptNumber, __LogErrors.LogEntries) = False Then Return ""
                ' The shared result is expected to be a single CustomerPayment here. Any other
                ' object makes DirectCast throw, and the method returns "".
                Return DirectCast(modBrivodex.oMYOBBrivodexObject, MYOB.AccountRight.SDK.Contracts.Version2.Sale.CustomerPayment).RowVersion

            Catch ex As Exception
                Return ""
            End Try
        End Function

        ''' <summary>
        ''' Sets address properties whose names are built from iAddressID through CallByName. For
        ''' example, 2 targets Address2AddressLine1, Address2City and so on. A Nothing address, or
        ''' any set that throws, returns 0.
        ''' </summary>
        Protected Overridable Function LoadAddressFromGE(clAddress As GenericEntites.GEAddress, iAddressID As Integer) As Integer
            Try
                Try
                    If IsNothing(clAddress) Then Return 0

                    With clAddress
                        CallByName(Me, "Address" & CStr(iAddressID) & "AddressLine1", CallType.Set, clAddress.address_line_1)
                        If IsNothing(.address_line_2) = False Then
                            CallByName(Me, "Address" & CStr(iAddressID) & "AddressLine2", CallType.Set, .address_line_2)
                        End If
                        If IsNothing(.address_line_3) = False Then
                            CallByName(Me, "Address" & CStr(iAddressID) & "AddressLine3", CallType.Set, .address_line_3)
                        End If
                        If IsNothing(.address_line_4) = False Then
                            CallByName(Me, "Address" & CStr(iAddressID) & "AddressLine4", CallType.Set, .address_line_4)
                        End If
                        ' state_name wins over state_code when both are present.
                        If IsNothing(.state_name) = False Then
                            CallByName(Me, "Address" & CStr(iAddressID) & "State", CallType.Set, .state_name)
                        ElseIf IsNothing(.state_code) = False Then
                            CallByName(Me, "Address" & CStr(iAddressID) & "State", CallType.Set, .state_code)
                        End If
                        If IsNothing(.city_name) = False Then
                            CallByName(Me, "Address" & CStr(iAddressID) & "City", CallType.Set, .city_name)
                        End If
                        If IsNothing(.country_name) = False Then
                            CallByName(Me, "Address" & CStr(iAddressID) & "Country", CallType.Set, .country_name)
                        End If
                        If IsNothing(.post_code) = False Then
                            CallByName(Me, "Address" & CStr(iAddressID) & "PostCode", CallType.Set, .post_code)
                        End If
                        If IsNothing(.attn_name) = False Then
                            CallByName(Me, "Address" & CStr(iAddressID) & "ContactName", CallType.Set, .attn_name)
                        End If

                    End With
                Catch ex As Exception
                    Return 0
                End Try

            Catch ex As Exception
                Return 0
            End Try
        End Function

        ''' <summary>
        ''' Returns the UID text for an exact receipt number, or "" when it is unknown or a lookup
        ''' fails.
        ''' </summary>
        Public Function GetRecordIDFromReceiptNumber(sReceiptNumber As String) As String
            Try
                ' The cache is built only once, and only when credentials exist; later calls read
                ' it without any request.
                If IsNothing(__ReceiptIDValues) AndAlso IsNothing(_ConnectedDatabase._credentials) = False Then
                    Dim cos As MYOB.AccountRight.SDK.Services.Sale.CustomerPaymentService
                    If _ConnectedDatabase._company_file.Uri.Host = "localhost" Then
                        cos = New MYOB.AccountRight.SDK.Services.Sale.CustomerPaymentService(Me._ConnectedDatabase._configuration)
                    Else
                        cos = New MYOB.AccountRight.SDK.Services.Sale.CustomerPaymentService(Me._ConnectedDatabase._configuration, , Me._ConnectedDatabase._oAuthKeyService)
                    End If

                    Dim sCriteria As String = ""

                    Dim alData As New ArrayList
                    Dim iSkip As Integer = 0
                    Dim sTopParam As String = ""

' Pages of 500 are fetched. sCriteria stays empty, so each page starts its query with ?. With
' Count 1200, iSkip goes 0, 500 and 1000, and then 1200 > 1500 fails after three pages.
TryAgain:
                    If sCriteria.Trim = "" Then
                        sTopParam = "?$skip=" & iSkip.ToString & "&$top=500"
                    Else
                        sTopParam = "&$skip=" & iSkip.ToString & "&$top=500"
                    End If

                    modBrivodex.bMYOBBrivodexStillRunning = True

                    cos.GetRange(_ConnectedDatabase._company_file, sCriteria & sTopParam, _ConnectedDatabase._credentials, AddressOf modBrivodex.MYOBHuxleyonGetComplete, AddressOf modBrivodex.MYOBBrivodexOnError)
                    ' A failure returns Nothing and leaves the cache unset, so the next call tries
                    ' the whole download again.
                    If modBrivodex.ProcessMYOBBrivodexOutput(Me.GetType.Name, Reflection.MethodBase.GetCurrentMethod.Name, "", __LogErrors.LogEntries) = False Then Return Nothing

                    Dim oCustomers As MYOB.AccountRight.SDK.Contracts.Version2.PagedCollection(Of MYOB.AccountRight.SDK.Contracts.Version2.Sale.CustomerPayment)

                    oCustomers = modBrivodex.oMYOBBrivodexObject
                    For Each oCustomer As MYOB.AccountRight.SDK.Contracts.Version2.Sale.CustomerPayment In oCustomers.Items
                        alData.Add(oCustomer)
                    Next

                    If iSkip < oCustomers.Count AndAlso oCustomers.Count > 500 + iSkip Then
                        iSkip += 500
                        GoTo TryAgain
                    End If
                    iSkip = 0

                    If alData.Count > 0 Then
                        __ReceiptIDValues = New Dictionary(Of String, String)
                        For Each oCustomer As MYOB.AccountRight.SDK.Contracts.Version2.Sale.CustomerPayment In alData
                            Try
                                ' If two payments share a receipt number, Add throws and the first
                                ' one's UID is kept. A payment with no receipt number is skipped
                                ' the same way.
                                __ReceiptIDValues.Add(oCustomer.ReceiptNumber.ToString, oCustomer.UID.ToString)
                            Catch ex As Exception
                            End Try

                            System.Windows.Forms.Application.DoEvents()

                        Next
                    End If

                End If


                ' When no payments came back, or credentials were missing, an empty cache is
                ' stored, so later calls return "" without asking again.
                If IsNothing(__ReceiptIDValues) Then
                    __ReceiptIDValues = New Dictionary(Of String, String)
                End If

                ' Keys match exactly and case-sensitively, so "r100" does not find "R100".
                If __ReceiptIDValues.ContainsKey(sReceiptNumber) Then
                    Return __ReceiptIDValues(sReceiptNumber)
                Else
                    Return ""
                End If

            Catch ex As Exception
                Return ""
            End Try
        End Function
        ''' <summary>
        ''' Backs Invoices. Load, Store and LoadFromGEPayment all pass whole lists through it.
        ''' </summary>
        Private _Invoices As List(Of MYOB.AccountRight.SDK.Contracts.Version2.Sale.CustomerPaymentLine)
    End Class

End Namespace
