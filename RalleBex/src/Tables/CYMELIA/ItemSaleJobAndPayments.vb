' Maps MYOB accounting tables for item sales, jobs, customer payments, and money received or spent
' onto classes built on MYOB_Table, ML_MYOB_Table and Sale. Each constructor names the table it
' reads, that table's key field, the import table it writes and, for header classes, the line
' class. ItemSale.Store can total the lines into a payment and then hands the sale to the
' inherited Store. If the store fails and the shared error log mentions short or unsold stock, it
' calls GetMYOBItemInventoryCounts in batches to query MYOB.Items and log which items caused the
' failure. Job reads jobs in key order and turns a subclass's getJobs list into generic job
' entities, while the line classes mostly hold each field as plain text.
Imports ADODB
Imports MYOB.AccountRight.SDK

Namespace Tables.CYMELIA
    ''' <summary>
    ''' Base for item sales whose attached lines are ItemSaleLine objects. It wraps the inherited
    ''' Store with payment totalling before the store and stock diagnosis after a failed store.
    ''' </summary>
    Public MustInherit Class ItemSale
        Inherits Sale
		''' <summary>
		''' Passes the input table, key field, output table and line object to Sale unchanged.
		''' </summary>
		Public Sub New(ByVal sInputTable As String, ByVal sRecordID As String, ByVal sOutputTable As String, ByVal SaleLine As Object)
                MyBase.New(sInputTable, sRecordID, sOutputTable, SaleLine)
        End Sub

        ''' <summary>
        ''' Returns False if payment totalling throws, if the base Store fails, or if an unhandled
        ''' error occurs. Only the first two cases go on to the stock check, and that check adds log
        ''' entries without changing the result.
        ''' </summary>
        Public Overrides Function Store(Optional ByVal bolUpdateDuplicates As Boolean = False, Optional ByVal SpecifiedKeyValue As String = "", Optional ByVal SaveParent As Boolean = False) As Boolean
            ' Taken from the first line that carries an invoice number and used to tag every error
            ' logged for this sale, so it stays empty if no line has one.
            Dim strInvoiceNumber As String = ""
            ' Stays True unless a line examined before the invoice number is found has a
            ' SaleStatus other than "I". It is passed on as the flag that decides how severe a
            ' stock shortage is.
            Dim bolAllSold As Boolean = True
            Dim bolStoreOK As Boolean = True
            Try
                Dim oSale As ItemSaleLine
                Try
                    oSale = TryCast(AttachedLines.Item(0), ItemSaleLine)
                Catch ex As Exception

                End Try

                ' The loop stops at the first ItemSaleLine with a non-empty invoice number, so
                ' lines after it are not checked for status. Lines of other types are skipped, and
                ' a failure reading one line is swallowed so the next line can still be tried.
                For Each oSaleLine In AttachedLines
                    If strInvoiceNumber <> "" Then Exit For
                    Try
                        If TypeOf (oSaleLine) Is ItemSaleLine Then
                            strInvoiceNumber = CType(oSaleLine, ItemSaleLine).InvoiceNumber
                            If Not CType(oSaleLine, ItemSaleLine).SaleStatus = "I" Then bolAllSold = False
                        End If
                    Catch ex As Exception

                    End Try

                Next

                Try
                    ' _AddPayment comes from the base classes. When it is set, the tax-inclusive
                    ' total of the whole sale is written onto a single line as its amount paid.
                    If _AddPayment Then
                        Dim dbPayment As Double
                        dbPayment = 0
                        Dim oLine As ItemSaleLine
                        For Each oLine In AttachedLines
                            ' Freight is taken from the first line read while the running total is
                            ' still zero, and then each line's tax-inclusive total is added.
                            ' Example: freight 10 with line totals 50 and 30 gives 10, then 60,
                            ' then 90. Val reads a leading number from the text, so a blank amount
                            ' counts as 0.
                            If dbPayment = 0 Then dbPayment = Val(oLine.FreightIncTaxAmount)
                            dbPayment += Val(oLine.IncTaxTotal)
                        Next
                        ' Only the line at index 1 receives the total. Any failure in this block
                        ' is logged as a minor error and marks the store as failed, yet the base
                        ' Store below still runs.
                        CType(AttachedLines.Item(1), ItemSaleLine).AmountPaid = dbPayment
                    End If
                Catch ex As Exception
                    ' Logged against the invoice number found above, which is empty if no line
                    ' supplied one.
                    RalleBex.Common.DatabaseFunctions._LogErrors.AddGenericError(
                                                ex,
                                                Me.GetType().Name,
                                                Reflection.MethodBase.GetCurrentMethod().Name,
                                                ErrorSeverity.MinorError,
                                                "Error attaching payment to order ",
                                                strInvoiceNumber)
                    bolStoreOK = False
                End Try

                ' Runs even when payment totalling failed, so the sale is still offered to the
                ' base class.
                If Not MyBase.Store(bolUpdateDuplicates, SpecifiedKeyValue, SaveParent) Then
                    'Sale was not entered so figure out why...
                    bolStoreOK = False
                End If
                ' Set when the error log points at stock problems, and it gates the MYOB item
                ' queries below.
                Dim bolLogInsufficentItems As Boolean
                ' Diagnosis runs only after a failure, and it reads the error log that the base
                ' Store writes to.
                If Not bolStoreOK Then
                    bolLogInsufficentItems = False
                    'Check the logged errors for items that are short on inventory or not sold
                    For Each oEntry As ErrorLogEntry In RalleBex.Common.DatabaseFunctions._LogErrors.LogEntries
                        ' Scans every entry in the shared log, not only the entries for this
                        ' invoice. It looks for "Insufficient quantity" with exact case or "NOT
                        ' SOLD" in any case.
                        If InStr(oEntry.Message, "Insufficient quantity") > 0 _
                            Or InStr(oEntry.Message.ToUpper, "NOT SOLD") > 0 Then bolLogInsufficentItems = True
                    Next

                    'If bolLogInsufficentItems=true then we will check myob 
                    If bolLogInsufficentItems Then
                        ' Collects one batch of lines at a time for the larger-sale path.
                        Dim oAttachedLines As New Collection
                        Dim oLine As ItemSaleLine
                        ' A sale with fewer than 20 lines is checked in one call. Larger sales are
                        ' split because each line adds two OR clauses and one UNION term to the
                        ' queries built in GetMYOBItemInventoryCounts.
                        If AttachedLines.Count < 20 Then
                            ' bolAllSold is passed as the invoice flag, so shortages are logged
                            ' more severely when every examined line has status "I".
                            GetMYOBItemInventoryCounts(AttachedLines, strInvoiceNumber, bolAllSold)
                        Else
                            For Each oLine In AttachedLines
                                oAttachedLines.Add(oLine)
                                ' A batch is sent only once it holds more than 20 lines, so each
                                ' full batch has 21. Example: 45 lines give batches of 21 and 21,
                                ' then a remainder of 3 sent after the loop. Exactly 20 lines
                                ' never reach this test's threshold and all go in the remainder
                                ' call.
                                If oAttachedLines.Count > 20 Then
                                    GetMYOBItemInventoryCounts(oAttachedLines, strInvoiceNumber, bolAllSold)
                                    ' A fresh Collection starts the next batch, so no line is
                                    ' checked twice.
                                    oAttachedLines = New Collection
                                End If
                            Next
                            ' Sends whatever is left after the last full batch and skips the call
                            ' when nothing remains.
                            If oAttachedLines.Count > 0 Then
                                GetMYOBItemInventoryCounts(oAttachedLines, strInvoiceNumber, bolAllSold)
                            End If
                        End If
                    End If
                End If

                ' The stock checks above only add log entries, so the result depends solely on
                ' payment totalling and the base Store.
                Return bolStoreOK
            Catch ex As Exception
                ' Catches anything the inner blocks did not, including failures in the stock
                ' queries, and logs it against the invoice number found so far.
                RalleBex.Common.DatabaseFunctions._LogErrors.AddGenericError(
                    ex,
                    Me.GetType().Name,
                    Reflection.MethodBase.GetCurrentMethod().Name,
                    ErrorSeverity.MinorError,
                    "Unhandled Error",
                    strInvoiceNumber)
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Runs two queries against MYOB data for the given lines and logs one error per problem
        ''' item, tagged with an invoice number. It returns True once both queries finish.
        ''' bIsInvoice chooses the severity for shortages: a minor error when True, a notice
        ''' otherwise.
        ''' </summary>
        Protected Function GetMYOBItemInventoryCounts(AttachedLinesSubset As Collection, strInvoiceID As String, bIsInvoice As Boolean) As Boolean
            ' Collects the batch's item numbers as a derived table, used afterwards to find items
            ' missing from MYOB.
            Dim strCheckSourceTable As String = ""
            ' The ItemNumber = '' test acts as a base WHERE clause, so every line can be appended
            ' with a leading OR.
            Dim strCheckQuery As String = "SELECT ItemNumber, QuantityOnHand, ItemIsSold FROM MYOB.Items WHERE ItemNumber = '' "
            For Each oSaleLine As ItemSaleLine In AttachedLinesSubset
                ' Matches the item when stock on hand is below this line's quantity. Quotes in the
                ' item number are doubled so they stay inside the literal. Example: item A12 with
                ' quantity 5 adds OR (ItemNumber = 'A12' AND QuantityOnHand < 5 ).
                strCheckQuery &= " OR (ItemNumber = '" & Replace(oSaleLine.ItemNumber, "'", "''") & "' AND QuantityOnHand < " & oSaleLine.Quantity & " ) "
                ' Also matches the item when it is not flagged as sold, whatever its stock.
                strCheckQuery &= " OR (ItemNumber = '" & Replace(oSaleLine.ItemNumber, "'", "''") & "' AND ItemIsSold <> 'Y' ) "

                ' Overwritten on every pass, so the entries logged below carry the invoice number
                ' of the batch's last line rather than the value passed in.
                strInvoiceID = oSaleLine.InvoiceNumber
                ' The first line opens the derived table and later lines are joined with UNION,
                ' which also drops repeated item numbers.
                If strCheckSourceTable = "" Then
                    strCheckSourceTable = "SELECT ItemsToCheck.* FROM (SELECT '" & Replace(oSaleLine.ItemNumber, "'", "''") & "' AS ItemNumber "
                Else
                    strCheckSourceTable &= "UNION SELECT '" & Replace(oSaleLine.ItemNumber, "'", "''") & "' AS ItemNumber "
                End If
            Next

            ' Each matching MYOB item comes back once even when both conditions hold, because all
            ' conditions are ORed in one WHERE clause.
            Dim rsItemCheck As Recordset = GetRecordset(strCheckQuery, "")
            Do Until rsItemCheck.EOF
                ' The not-sold flag takes priority, so an item that is both unsold and short is
                ' reported only as not sold.
                If rsItemCheck.Fields("ItemIsSold").Value.ToString.ToUpper = "N" Then
                    RalleBex.Common.DatabaseFunctions._LogErrors.AddGenericError(
                        Nothing,
                        Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name,
                        ErrorSeverity.MinorError,
                    "Item: " & rsItemCheck.Fields("ItemNumber").Value.ToString & " - Is Not Sold!", strInvoiceID)
                ElseIf bIsInvoice = True Then
                    ' For invoices, a shortage is logged as a minor error showing the quantity on
                    ' hand.
                    RalleBex.Common.DatabaseFunctions._LogErrors.AddGenericError(
                        Nothing,
                        Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name,
                        ErrorSeverity.MinorError,
                    "Item: " & rsItemCheck.Fields("ItemNumber").Value.ToString & " has insufficient quantity on hand (On Hand: " & rsItemCheck.Fields("QuantityOnHand").Value.ToString & ")", strInvoiceID)
                Else
                    ' For other sales, the same shortage message is logged at Notice severity
                    ' only.
                    RalleBex.Common.DatabaseFunctions._LogErrors.AddGenericError(
                        Nothing,
                        Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name,
                        ErrorSeverity.Notice,
                    "Item: " & rsItemCheck.Fields("ItemNumber").Value.ToString & " has insufficient quantity on hand (On Hand: " & rsItemCheck.Fields("QuantityOnHand").Value.ToString & ")", strInvoiceID)
                End If

                ' Advances the recordset so the loop ends at EOF.
                rsItemCheck.MoveNext()
            Loop

            ' Closes the derived table and keeps only item numbers with no match in MYOB.Items, so
            ' each row left is an item that does not exist in MYOB.
            strCheckSourceTable &= ") AS ItemsToCheck LEFT JOIN MYOB.Items AS Items ON ItemsToCheck.ItemNumber = Items.ItemNumber WHERE Items.ItemNumber IS NULL "

            ' Reuses the same variable for the second recordset.
            rsItemCheck = GetRecordset(strCheckSourceTable, "")
            Do Until rsItemCheck.EOF
                ' These entries put the order number inside the message text and pass an empty
                ' value for the invoice argument.
                RalleBex.Common.DatabaseFunctions._LogErrors.AddGenericError(
                    Nothing,
                    Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name,
                    ErrorSeverity.MinorError,
                    "Item: " & rsItemCheck.Fields("ItemNumber").Value.ToString & " - Is Not In MYOB! [Order:" & strInvoiceID & "]", "")
                rsItemCheck.MoveNext()
            Loop
            ' Reached whenever both queries complete, whether or not any problem was logged.
            Return True
        End Function

    End Class

    ''' <summary>
    ''' Base for MYOB job records. Subclasses supply getJobs, and this class converts what they
    ''' return into generic job entities.
    ''' </summary>
    Public MustInherit Class Job
        Inherits MYOB_Table
        ''' <summary>
        ''' Every job value is held as text, including dates and the completion percentage, so
        ''' nothing is parsed or validated when it is set.
        ''' </summary>
        Protected _JobID As String
        Protected _JobNumber As String
        Protected _JobName As String
        Protected _SubJobOf As String
        Protected _Header As String
        Protected _Description As String
        Protected _Contact As String
        Protected _PercentComplete As String
        Protected _StartDate As String
        Protected _FinishDate As String
        Protected _Manager As String
        ''' <summary>
        ''' Untyped, and its property is Overridable, so a subclass can hold whatever customer
        ''' object it uses.
        ''' </summary>
        Protected _LinkedCustomer As Object
        ''' <summary>
        ''' Read by getGenericJobs, where only "N" in either case counts as active.
        ''' </summary>
        Protected _InactiveJob As String
        Protected _TrackReimburseables As String

        Public Property JobID As String
            Get
                Return _JobID
            End Get
            Set(value As String)
                _JobID = value
            End Set
        End Property
        Public Property JobNumber As String
            Get
                Return _JobNumber
            End Get
            Set(value As String)
                _JobNumber = value
            End Set
        End Property
        Public Property JobName As String
            Get
                Return _JobName
            End Get
            Set(value As String)
                _JobName = value
            End Set
        End Property

        Public Property SubJobOf As String
            Get
                Return _SubJobOf
            End Get
            Set(value As String)
                _SubJobOf = value
            End Set
        End Property
        Public Property Header As String
            Get
                Return _Header
            End Get
            Set(value As String)
                _Header = value
            End Set
        End Property
        Public Property Description As String
            Get
                Return _Description
            End Get
            Set(value As String)
                _Description = value
            End Set
        End Property
        Public Property Contact As String
            Get
                Return _Contact
            End Get
            Set(value As String)
                _Contact = value
            End Set
        End Property
        Public Property PercentComplete As String
            Get
                Return _PercentComplete
            End Get
            Set(value As String)
                _PercentComplete = value
            End Set
        End Property

        Public Property StartDate As String
            Get
                Return _StartDate
            End Get
            Set(value As String)
                _StartDate = value
            End Set
        End Property
        Public Property FinishDate As String
            Get
                Return _FinishDate
            End Get
            Set(value As String)
                _FinishDate = value
            End Set
        End Property
        Public Property Manager As String
            Get
                Return _Manager
            End Get
            Set(value As String)
                _Manager = value
            End Set
        End Property
        Public Overridable Property LinkedCustomer As Object
            Get
                Return _LinkedCustomer
            End Get
            Set(value As Object)
                _LinkedCustomer = value
            End Set
        End Property
        Public Property InactiveJob As String
            Get
                Return _InactiveJob
            End Get
            Set(value As String)
                _InactiveJob = value
            End Set
        End Property
        Public Property TrackReimburseables As String
            Get
                Return _TrackReimburseables
            End Get
            Set(value As String)
                _TrackReimburseables = value
            End Set
        End Property

        ''' <summary>
        ''' The defaults read MYOB.Jobs keyed on JobNumber and write to Myob.Import_Jobs, with no
        ''' line object attached.
        ''' </summary>
        Public Sub New(Optional ByVal sInputTable As String = "MYOB.Jobs",
                       Optional ByVal sIndexField As String = "JobNumber",
                       Optional ByVal sOutputTable As String = "Myob.Import_Jobs")
            MyBase.New(sInputTable, sIndexField, sOutputTable, Nothing)
        End Sub

        ''' <summary>
        ''' strCriteria is placed verbatim between the table name and the ordering, so it must
        ''' supply its own WHERE keyword.
        ''' </summary>
        Public Overrides Function GetRecords(Optional strCriteria As String = "", Optional Ordering As String = "", Optional MakeSafe As Boolean = True) As Recordset
            ' With no explicit ordering, rows are sorted by the index field wrapped in the field
            ' header delimiters.
            If Ordering = "" Then Ordering = "ORDER BY " & _FIELD_HEADER_START & _INDEX_FIELD & _FIELD_HEADER_END
            Return RalleBex.Common.DatabaseFunctions.GetMYOBRecordset("SELECT * FROM " & _INPUT_TABLE & " " & strCriteria & " " & Ordering & ";", 0)
        End Function

        ''' <summary>
        ''' Builds the same text as GetRecords but adds no ORDER BY when Ordering is empty.
        ''' </summary>
        Public Overrides Function getQuery(Optional strCriteria As String = "", Optional Ordering As String = "", Optional MakeSafe As Boolean = True) As String
            Return "SELECT * FROM " & _INPUT_TABLE & " " & strCriteria & " " & Ordering & ";"
        End Function

        ''' <summary>
        ''' Each subclass decides how jobs are fetched and filtered from the given parameters.
        ''' </summary>
        Public MustOverride Function getJobs(oJobParams As GEJobParams) As List(Of Job)

        ''' <summary>
        ''' Returns Nothing when getJobs returns Nothing or when any step of the mapping throws. A
        ''' job whose InactiveJob is Nothing makes ToUpper throw, which discards the whole list.
        ''' Otherwise it returns one GEJob per job, in the same order.
        ''' </summary>
        Public Overridable Function getGenericJobs(oJobParams As GEJobParams) As List(Of Tables.GenericEntites.GEJob)
            Try
                Dim oMYOBJobs As List(Of Job) = getJobs(oJobParams)
                If IsNothing(oMYOBJobs) Then Return Nothing
                Dim oJobs As New List(Of Tables.GenericEntites.GEJob)
                For Each oMYOBJob As Job In oMYOBJobs
                    ' Only the ID, number, name, description and active flag carry across. active
                    ' is True only for "N" or "n", so a blank or any other value marks the job
                    ' inactive.
                    oJobs.Add(New Tables.GenericEntites.GEJob With {.internalIdField = oMYOBJob.JobID,
                        .job_number = oMYOBJob.JobNumber,
                        .job_name = oMYOBJob.JobName,
                        .job_description = oMYOBJob.Description,
                        .active = (oMYOBJob.InactiveJob.ToUpper = "N")
                        }
                    )
                Next
                Return oJobs
            Catch ex As Exception
                Return Nothing
            End Try
        End Function
    End Class


    ''' <summary>
    ''' One applied line of a customer payment, read from MYOB.CustomerPaymentLines keyed on
    ''' TransactionID and written to the same import table that Payment uses.
    ''' </summary>
    Public Class PaymentLine
        Inherits MYOB_Table
        Private _CoLastName As String
        Private _FirstName As String
        Private _DepositAccount As String
        Private _TransactionID As String
        ''' <summary>
        ''' The receipt and invoice dates are typed as Date, while amounts and the exchange rate
        ''' stay as text.
        ''' </summary>
        Private _ReceiptDate As Date
        Private _InvoiceNumber As String
        Private _CustomersNumber As String
        Private _InvoiceDate As Date
        Private _AmountApplied As String
        Private _Memo As String
        Private _CurrencyCode As String
        Private _ExchangeRate As String
        Private _PaymentMethod As String
        Private _PaymentNotes As String
        Private _NameOnCard As String
        Private _CardNumber As String
        Private _ExpiryDate As String
        Private _AuthorisationCode As String
        Private _DrawerBankAndBranch As String
        Private _DrawerAccountNumber As String
        Private _DrawerAccountName As String
        Private _DrawerChequeNumber As String
        Private _CardID As String
        Private _RecordID As String

        Public Property CoLastName As String
            Get
                Return _CoLastName
            End Get
            Set(value As String)
                _CoLastName = value
            End Set
        End Property

        Public Property FirstName As String
            Get
                Return _FirstName
            End Get
            Set(value As String)
                _FirstName = value
            End Set
        End Property

        ''' <summary>
        ''' Both setter and getter keep only digit characters, so an account written as 1-2100 is
        ''' stored and returned as 12100. A Nothing or empty value gives an empty string.
        ''' </summary>
        Public Property DepositAccount As String
            Get
                ' Filtering again on read means the returned value is digits only, however the
                ' field was filled.
                Dim i As Integer
                Dim strTemp As String = ""
                For i = 1 To Len(_DepositAccount)
                    ' IsNumeric is tested one character at a time, so separators such as hyphens
                    ' and spaces are dropped.
                    If IsNumeric(Mid(_DepositAccount, i, 1)) Then
                        strTemp = strTemp & Mid(_DepositAccount, i, 1)
                    End If
                Next
                Return strTemp
            End Get
            Set(value As String)
                Dim i As Integer
                Dim strTemp As String = ""
                For i = 1 To Len(value)
                    If IsNumeric(Mid(value, i, 1)) Then
                        strTemp = strTemp & Mid(value, i, 1)
                    End If
                Next
                ' Stores the filtered value, so the raw input with its separators is not kept.
                _DepositAccount = strTemp
            End Set
        End Property

        Public Property TransactionID As String
            Get
                Return _TransactionID
            End Get
            Set(value As String)
                _TransactionID = value
            End Set
        End Property

        Public Property ReceiptDate As Date
            Get
                Return _ReceiptDate
            End Get
            Set(value As Date)
                _ReceiptDate = value
            End Set
        End Property

        Public Property InvoiceNumber As String
            Get
                Return _InvoiceNumber
            End Get
            Set(value As String)
                _InvoiceNumber = value
            End Set
        End Property

        Public Property CustomersNumber As String
            Get
                Return _CustomersNumber
            End Get
            Set(value As String)
                _CustomersNumber = value
            End Set
        End Property

        Public Property InvoiceDate As Date
            Get
                Return _InvoiceDate
            End Get
            Set(value As Date)
                _InvoiceDate = value
            End Set
        End Property

        Public Property AmountApplied As String
            Get
                Return _AmountApplied
            End Get
            Set(value As String)
                _AmountApplied = value
            End Set
        End Property

        Public Property Memo As String
            Get
                Return _Memo
            End Get
            Set(value As String)
                _Memo = value
            End Set
        End Property

        Public Property CurrencyCode As String
            Get
                Return _CurrencyCode
            End Get
            Set(value As String)
                _CurrencyCode = value
            End Set
        End Property

        Public Property ExchangeRate As String
            Get
                Return _ExchangeRate
            End Get
            Set(value As String)
                _ExchangeRate = value
            End Set
        End Property

        Public Property PaymentMethod As String
            Get
                Return _PaymentMethod
            End Get
            Set(value As String)
                _PaymentMethod = value
            End Set
        End Property

        Public Property PaymentNotes As String
            Get
                Return _PaymentNotes
            End Get
            Set(value As String)
                _PaymentNotes = value
            End Set
        End Property

        Public Property NameOnCard As String
            Get
                Return _NameOnCard
            End Get
            Set(value As String)
                _NameOnCard = value
            End Set
        End Property

        Public Property CardNumber As String
            Get
                Return _CardNumber
            End Get
            Set(value As String)
                _CardNumber = value
            End Set
        End Property

        Public Property ExpiryDate As String
            Get
                Return _ExpiryDate
            End Get
            Set(value As String)
                _ExpiryDate = value
            End Set
        End Property

        Public Property AuthorisationCode As String
            Get
                Return _AuthorisationCode
            End Get
            Set(value As String)
                _AuthorisationCode = value
            End Set
        End Property

        Public Property DrawerBankAndBranch As String
            Get
                Return _DrawerBankAndBranch
            End Get
            Set(value As String)
                _DrawerBankAndBranch = value
            End Set
        End Property

        Public Property DrawerAccountNumber As String
            Get
                Return _DrawerAccountNumber
            End Get
            Set(value As String)
                _DrawerAccountNumber = value
            End Set
        End Property

        Public Property DrawerAccountName As String
            Get
                Return _DrawerAccountName
            End Get
            Set(value As String)
                _DrawerAccountName = value
            End Set
        End Property

        Public Property DrawerChequeNumber As String
            Get
                Return _DrawerChequeNumber
            End Get
            Set(value As String)
                _DrawerChequeNumber = value
            End Set
        End Property

        Public Property CardID As String
            Get
                Return _CardID
            End Get
            Set(value As String)
                _CardID = value
            End Set
        End Property

        Public Property RecordID As String
            Get
                Return _RecordID
            End Get
            Set(value As String)
                _RecordID = value
            End Set
        End Property

        ''' <summary>
        ''' No line class is attached, so this table has no children of its own.
        ''' </summary>
        Public Sub New()
            MyBase.New("MYOB.CustomerPaymentLines",
                       "TransactionID",
                       "Myob.Import_Receive_Payments", Nothing)
        End Sub
    End Class


    ''' <summary>
    ''' Header of a customer payment that reads MYOB.CustomerPayments, with PaymentLine as its line
    ''' type. Header and lines share the TransactionID key and the Myob.Import_Receive_Payments
    ''' table.
    ''' </summary>
    Public Class Payment
        Inherits ML_MYOB_Table
        Public Sub New()
            MyBase.New("MYOB.CustomerPayments",
                   "TransactionID", "Myob.Import_Receive_Payments",
                   New PaymentLine)
            ' Exposes CustomerPaymentNumber under the name TransactionID, the key field given
            ' above. The leading comma lets it follow other field names.
            _TRANSLATION_FIELDS = ", CustomerPaymentNumber As TransactionID"
        End Sub
    End Class


    ''' <summary>
    ''' One allocation line of money received. Unlike its header, it is keyed on
    ''' MoneyReceivedLineID.
    ''' </summary>
    Public Class ReceiveMoneyLine
        Inherits MYOB_Table
        Private _DepositAccount As String
        Private _TransactionID As String
        Private _ReceiptDate As Date
        Private _CoLastName As String
        Private _FirstName As String
        Private _Memo As String
        ''' <summary>
        ''' Like every other value here except the receipt date, this is kept as unparsed text.
        ''' </summary>
        Private _Inclusive As String
        Private _AllocationAccount As String
        Private _IncTaxAmount As String
        Private _Amount As String
        Private _Job As String
        Private _TaxCode As String
        Private _GSTAmount As String
        Private _CurrencyCode As String
        Private _ExchangeRate As String
        Private _PaymentMethod As String
        Private _DrawerAccountName As String
        Private _DrawerBankAndBranch As String
        Private _DrawerAccountNumber As String
        Private _DrawerChequeNumber As String
        Private _CardNumber As String
        Private _NameOnCard As String
        Private _ExpiryDate As String
        Private _AuthorisationCode As String
        Private _PaymentNotes As String
        Private _AllocationMemo As String
        Private _Category As String
        Private _CardID As String
        Private _RecordID As String

        Public Property DepositAccount As String
            Get
                Return _DepositAccount
            End Get
            Set(value As String)
                _DepositAccount = value
            End Set
        End Property

        Public Property TransactionID As String
            Get
                Return _TransactionID
            End Get
            Set(value As String)
                _TransactionID = value
            End Set
        End Property

        Public Property ReceiptDate As Date
            Get
                Return _ReceiptDate
            End Get
            Set(value As Date)
                _ReceiptDate = value
            End Set
        End Property

        Public Property CoLastName As String
            Get
                Return _CoLastName
            End Get
            Set(value As String)
                _CoLastName = value
            End Set
        End Property

        Public Property FirstName As String
            Get
                Return _FirstName
            End Get
            Set(value As String)
                _FirstName = value
            End Set
        End Property

        Public Property Memo As String
            Get
                Return _Memo
            End Get
            Set(value As String)
                _Memo = value
            End Set
        End Property

        Public Property Inclusive As String
            Get
                Return _Inclusive
            End Get
            Set(value As String)
                _Inclusive = value
            End Set
        End Property

        Public Property AllocationAccount As String
            Get
                Return _AllocationAccount
            End Get
            Set(value As String)
                _AllocationAccount = value
            End Set
        End Property

        Public Property IncTaxAmount As String
            Get
                Return _IncTaxAmount
            End Get
            Set(value As String)
                _IncTaxAmount = value
            End Set
        End Property

        Public Property Amount As String
            Get
                Return _Amount
            End Get
            Set(value As String)
                _Amount = value
            End Set
        End Property

        Public Property Job As String
            Get
                Return _Job
            End Get
            Set(value As String)
                _Job = value
            End Set
        End Property

        Public Property TaxCode As String
            Get
                Return _TaxCode
            End Get
            Set(value As String)
                _TaxCode = value
            End Set
        End Property

        Public Property GSTAmount As String
            Get
                Return _GSTAmount
            End Get
            Set(value As String)
                _GSTAmount = value
            End Set
        End Property

        Public Property CurrencyCode As String
            Get
                Return _CurrencyCode
            End Get
            Set(value As String)
                _CurrencyCode = value
            End Set
        End Property

        Public Property ExchangeRate As String
            Get
                Return _ExchangeRate
            End Get
            Set(value As String)
                _ExchangeRate = value
            End Set
        End Property

        Public Property PaymentMethod As String
            Get
                Return _PaymentMethod
            End Get
            Set(value As String)
                _PaymentMethod = value
            End Set
        End Property

        Public Property DrawerAccountName As String
            Get
                Return _DrawerAccountName
            End Get
            Set(value As String)
                _DrawerAccountName = value
            End Set
        End Property

        Public Property DrawerBankAndBranch As String
            Get
                Return _DrawerBankAndBranch
            End Get
            Set(value As String)
                _DrawerBankAndBranch = value
            End Set
        End Property

        Public Property DrawerAccountNumber As String
            Get
                Return _DrawerAccountNumber
            End Get
            Set(value As String)
                _DrawerAccountNumber = value
            End Set
        End Property

        Public Property DrawerChequeNumber As String
            Get
                Return _DrawerChequeNumber
            End Get
            Set(value As String)
                _DrawerChequeNumber = value
            End Set
        End Property

        Public Property CardNumber As String
            Get
                Return _CardNumber
            End Get
            Set(value As String)
                _CardNumber = value
            End Set
        End Property

        Public Property NameOnCard As String
            Get
                Return _NameOnCard
            End Get
            Set(value As String)
                _NameOnCard = value
            End Set
        End Property

        Public Property ExpiryDate As String
            Get
                Return _ExpiryDate
            End Get
            Set(value As String)
                _ExpiryDate = value
            End Set
        End Property

        Public Property AuthorisationCode As String
            Get
                Return _AuthorisationCode
            End Get
            Set(value As String)
                _AuthorisationCode = value
            End Set
        End Property

        Public Property PaymentNotes As String
            Get
                Return _PaymentNotes
            End Get
            Set(value As String)
                _PaymentNotes = value
            End Set
        End Property

        Public Property AllocationMemo As String
            Get
                Return _AllocationMemo
            End Get
            Set(value As String)
                _AllocationMemo = value
            End Set
        End Property

        Public Property Category As String
            Get
                Return _Category
            End Get
            Set(value As String)
                _Category = value
            End Set
        End Property

        Public Property CardID As String
            Get
                Return _CardID
            End Get
            Set(value As String)
                _CardID = value
            End Set
        End Property

        Public Property RecordID As String
            Get
                Return _RecordID
            End Get
            Set(value As String)
                _RecordID = value
            End Set
        End Property

        ''' <summary>
        ''' Lines read from MYOB.MoneyReceivedLines go to the same import table as the ReceiveMoney
        ''' header, with no child class.
        ''' </summary>
        Public Sub New()
            MyBase.New("MYOB.MoneyReceivedLines",
                       "MoneyReceivedLineID",
                       "Myob.Import_Receive_Money", Nothing)
        End Sub
    End Class


    ''' <summary>
    ''' Header for money received, keyed on TransactionID, with ReceiveMoneyLine as its line type.
    ''' Both write to Myob.Import_Receive_Money.
    ''' </summary>
    Public Class ReceiveMoney
        Inherits ML_MYOB_Table
        Public Sub New()
            MyBase.New("MYOB.MoneyReceived",
                   "TransactionID", "Myob.Import_Receive_Money",
                   New ReceiveMoneyLine)
        End Sub
    End Class


    ''' <summary>
    ''' One allocation line of money spent, keyed on MoneySpentLineID. Only the payment date is
    ''' typed, and every other value is text.
    ''' </summary>
    Public Class SpendMoneyLine
        Inherits MYOB_Table
        Private _ChequeAccount As String
        Private _ChequeNumber As String
        Private _PaymentDate As Date
        Private _Inclusive As String
        Private _CoLastName As String
        Private _FirstName As String
        ''' <summary>
        ''' The four payee address lines are kept separately as given, with no joining or trimming.
        ''' </summary>
        Private _PayeeLine1 As String
        Private _PayeeLine2 As String
        Private _PayeeLine3 As String
        Private _PayeeLine4 As String
        Private _Memo As String
        Private _AllocationAccount As String
        Private _IncTaxAmount As String
        Private _Amount As String
        Private _Job As String
        Private _TaxCode As String
        Private _GSTAmount As String
        Private _ImportDutyAmount As String
        Private _AlreadyPrinted As String
        Private _CurrencyCode As String
        Private _ExchangeRate As String
        Private _Particulars As String
        Private _Code As String
        Private _Reference As String
        Private _AllocationMemo As String
        Private _Category As String
        Private _CardID As String
        Private _RecordID As String
        Private _DeliveryStatus As String

        Public Property ChequeAccount As String
            Get
                Return _ChequeAccount
            End Get
            Set(value As String)
                _ChequeAccount = value
            End Set
        End Property

        Public Property ChequeNumber As String
            Get
                Return _ChequeNumber
            End Get
            Set(value As String)
                _ChequeNumber = value
            End Set
        End Property

        Public Property PaymentDate As Date
            Get
                Return _PaymentDate
            End Get
            Set(value As Date)
                _PaymentDate = value
            End Set
        End Property

        Public Property Inclusive As String
            Get
                Return _Inclusive
            End Get
            Set(value As String)
                _Inclusive = value
            End Set
        End Property

        Public Property CoLastName As String
            Get
                Return _CoLastName
            End Get
            Set(value As String)
                _CoLastName = value
            End Set
        End Property

        Public Property FirstName As String
            Get
                Return _FirstName
            End Get
            Set(value As String)
                _FirstName = value
            End Set
        End Property

        Public Property PayeeLine1 As String
            Get
                Return _PayeeLine1
            End Get
            Set(value As String)
                _PayeeLine1 = value
            End Set
        End Property

        Public Property PayeeLine2 As String
            Get
                Return _PayeeLine2
            End Get
            Set(value As String)
                _PayeeLine2 = value
            End Set
        End Property

        Public Property PayeeLine3 As String
            Get
                Return _PayeeLine3
            End Get
            Set(value As String)
                _PayeeLine3 = value
            End Set
        End Property

        Public Property PayeeLine4 As String
            Get
                Return _PayeeLine4
            End Get
            Set(value As String)
                _PayeeLine4 = value
            End Set
        End Property

        Public Property Memo As String
            Get
                Return _Memo
            End Get
            Set(value As String)
                _Memo = value
            End Set
        End Property

        Public Property AllocationAccount As String
            Get
                Return _AllocationAccount
            End Get
            Set(value As String)
                _AllocationAccount = value
            End Set
        End Property

        Public Property IncTaxAmount As String
            Get
                Return _IncTaxAmount
            End Get
            Set(value As String)
                _IncTaxAmount = value
            End Set
        End Property

        Public Property Amount As String
            Get
                Return _Amount
            End Get
            Set(value As String)
                _Amount = value
            End Set
        End Property

        Public Property Job As String
            Get
                Return _Job
            End Get
            Set(value As String)
                _Job = value
            End Set
        End Property

        Public Property TaxCode As String
            Get
                Return _TaxCode
            End Get
            Set(value As String)
                _TaxCode = value
            End Set
        End Property

        Public Property GSTAmount As String
            Get
                Return _GSTAmount
            End Get
            Set(value As String)
                _GSTAmount = value
            End Set
        End Property

        Public Property ImportDutyAmount As String
            Get
                Return _ImportDutyAmount
            End Get
            Set(value As String)
                _ImportDutyAmount = value
            End Set
        End Property

        Public Property AlreadyPrinted As String
            Get
                Return _AlreadyPrinted
            End Get
            Set(value As String)
                _AlreadyPrinted = value
            End Set
        End Property

        Public Property CurrencyCode As String
            Get
                Return _CurrencyCode
            End Get
            Set(value As String)
                _CurrencyCode = value
            End Set
        End Property

        Public Property ExchangeRate As String
            Get
                Return _ExchangeRate
            End Get
            Set(value As String)
                _ExchangeRate = value
            End Set
        End Property

        Public Property Particulars As String
            Get
                Return _Particulars
            End Get
            Set(value As String)
                _Particulars = value
            End Set
        End Property

        Public Property Code As String
            Get
                Return _Code
            End Get
            Set(value As String)
                _Code = value
            End Set
        End Property

        Public Property Reference As String
            Get
                Return _Reference
            End Get
            Set(value As String)
                _Reference = value
            End Set
        End Property

        Public Property AllocationMemo As String
            Get
                Return _AllocationMemo
            End Get
            Set(value As String)
                _AllocationMemo = value
            End Set
        End Property

        Public Property Category As String
            Get
                Return _Category
            End Get
            Set(value As String)
                _Category = value
            End Set
        End Property

        Public Property CardID As String
            Get
                Return _CardID
            End Get
            Set(value As String)
                _CardID = value
            End Set
        End Property

        Public Property RecordID As String
            Get
                Return _RecordID
            End Get
            Set(value As String)
                _RecordID = value
            End Set
        End Property

        Public Property DeliveryStatus As String
            Get
                Return _DeliveryStatus
            End Get
            Set(value As String)
                _DeliveryStatus = value
            End Set
        End Property

        ''' <summary>
        ''' Lines read from MYOB.MoneySpentLines go to the same import table as the SpendMoney
        ''' header, with no child class.
        ''' </summary>
        Public Sub New()
            MyBase.New("MYOB.MoneySpentLines",
                       "MoneySpentLineID",
                       "Myob.Import_Spend_Money", Nothing)
        End Sub
    End Class


    ''' <summary>
    ''' Header for money spent, keyed on TransactionID, with SpendMoneyLine as its line type. Both
    ''' write to Myob.Import_Spend_Money.
    ''' </summary>
    Public Class SpendMoney
        Inherits ML_MYOB_Table
        Public Sub New()
            MyBase.New("MYOB.MoneySpent",
                   "TransactionID", "Myob.Import_Spend_Money",
                   New SpendMoneyLine)
        End Sub
    End Class

End Namespace
