' Sends a purchase held in AttachedLines to MYOB AccountRight as an item purchase order or an item
' bill, optionally followed by a supplier payment applied to it, and also updates or converts
' existing purchase orders. Store resolves the supplier, the freight tax code and each line's
' item, job and tax code. Only after every lookup succeeds does it insert one document through a
' BillServiceConnector, whose type is set by which service field is filled. Most SDK calls use the
' callback overloads: raise bMYOBBrivodexStillRunning, make the call, run
' ProcessMYOBBrivodexOutput, then read oMYOBBrivodexObject, so these calls must run one after
' another. Each service is built without a web factory or OAuth key service when the company file
' host is localhost.
Imports Job = RalleBex.Tables.CYMELIA_Brivodex.Job
Imports MYOB.AccountRight.SDK
Imports MYOB.AccountRight.SDK.Contracts
Imports MYOB.AccountRight.SDK.Contracts.Version2
Imports MYOB.AccountRight.SDK.Contracts.Version2.Inventory
Imports MYOB.AccountRight.SDK.Contracts.Version2.Contact
Imports MYOB.AccountRight.SDK.Contracts.Version2.GeneralLedger
Imports MYOB.AccountRight.SDK.Contracts.Version2.Purchase
Imports MYOB.AccountRight.SDK.Services
Imports MYOB.AccountRight.SDK.Services.Inventory
Imports MYOB.AccountRight.SDK.Services.Purchase
Imports RalleBex.Tables.GenericEntites
Imports RalleBex.Tables.CYMELIA
Imports RalleBex.Tables.CYMELIA.MYOB_Table
Namespace Tables.CYMELIA_Brivodex

''' <summary>
''' Failures are logged to __LogErrors and reported as a False return, not thrown. AttachedLines,
''' _JobList and _AddPayment are used here but not declared in this class.
''' </summary>
Public Class ItemPurchase
	Inherits BrivodexPurchase
	Public Sub New()
		' Passes the same three strings that Store later gives to SupplierCard when it looks up a
		' supplier.
		MyBase.New("MYOB.Category", "AccountNumber", "MYOB.Import_Categories")
	End Sub
	''' <summary>
	''' Returns True only when the purchase insert succeeds and, if _AddPayment is set, the payment
	''' insert succeeds as well. Any unexpected exception reaches the outer Catch, which logs it and
	''' has no Return, so the function ends with its default value, False.
	''' </summary>
	Public Overrides Function Store(Optional bolUpdateDuplicates As Boolean = False, Optional SpecifiedKeyValue As String = "", Optional SaveParent As Boolean = False) As Boolean
		Dim bolResult As Boolean = True
		Try

			Dim clMYOBService As New BillServiceConnector
			' Starts as an empty array. Purchase order lines are appended to it through
			' clCommon.AddToArray, while bill lines go into the list below.
			Dim itm As Global.MYOB.AccountRight.SDK.Contracts.Version2.Purchase.ItemPurchaseOrderLine() = New Global.MYOB.AccountRight.SDK.Contracts.Version2.Purchase.ItemPurchaseOrderLine() {}

			'Used for both lines
			Dim itmBillLines As New List(Of Global.MYOB.AccountRight.SDK.Contracts.Version2.Purchase.ItemBillLine)
			Dim clTaxCodeLink As New GeneralLedger.TaxCodeLink
			' This instance is replaced before it is first used, when the freight tax code is
			' looked up.
			Dim serTaxCode As Services.GeneralLedger.TaxCodeService = New Services.GeneralLedger.TaxCodeService(_ConnectedDatabase._configuration,, _ConnectedDatabase._oAuthKeyService)
			' The job list is loaded once, on the first Store call that finds it empty. It is read
			' only for lines that name a job.
			If IsNothing(_JobList) = True Then
				LoadJobList()
			End If

			' The status on AttachedLines(1) picks the document kind: "O" builds a purchase order,
			' and any other value builds a bill. Only one service field is filled, so
			' ConnectorType reports that kind and CurrentPurchase returns the matching contract
			' created here. CurrentPurchase must not be used before this step.
			If AttachedLines(1).purchaseStatus = "O" Then
				If _ConnectedDatabase._company_file.Uri.Host = "localhost" Then
					clMYOBService.ItemPurchaseOrderService = New Global.MYOB.AccountRight.SDK.Services.Purchase.ItemPurchaseOrderService(_ConnectedDatabase._configuration, Nothing, Nothing)
				Else
					clMYOBService.ItemPurchaseOrderService = New Global.MYOB.AccountRight.SDK.Services.Purchase.ItemPurchaseOrderService(_ConnectedDatabase._configuration, _ConnectedDatabase._web_factory, _ConnectedDatabase._oAuthKeyService)
				End If
				clMYOBService.ItemPurchaseOrder = New Global.MYOB.AccountRight.SDK.Contracts.Version2.Purchase.ItemPurchaseOrder
			Else
				If _ConnectedDatabase._company_file.Uri.Host = "localhost" Then
					clMYOBService.ItemBillService = New Global.MYOB.AccountRight.SDK.Services.Purchase.ItemBillService(_ConnectedDatabase._configuration, Nothing, Nothing)
				Else
					clMYOBService.ItemBillService = New Global.MYOB.AccountRight.SDK.Services.Purchase.ItemBillService(_ConnectedDatabase._configuration, _ConnectedDatabase._web_factory, _ConnectedDatabase._oAuthKeyService)
				End If
				clMYOBService.ItemBill = New Global.MYOB.AccountRight.SDK.Contracts.Version2.Purchase.ItemBill
			End If

			' This line supplies all header data: supplier, number, date, address, freight and the
			' tax-inclusive flag.
			Dim objLine = CType(AttachedLines(1), ItemPurchaseLine)


			Dim clSuppLink As New SupplierLink
			' RecordID is tried first as the supplier GUID. If it does not parse, the supplier is
			' looked up by CardID. If that also gives no GUID, Store stops before anything is sent
			' to MYOB.
			If Guid.TryParse(objLine.RecordID, clSuppLink.UID) = False Then
				Dim clSuppCard As New SupplierCard("MYOB.Category", "AccountNumber", "MYOB.Import_Categories")
				clSuppCard._ConnectedDatabase = Me._ConnectedDatabase
				Dim strID As String = clSuppCard.GetRecordID(0, "", objLine.CardID)

				If Guid.TryParse(strID, clSuppLink.UID) = False Then
					__LogErrors.AddGenericError(Nothing, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Unable to find Supplier", "ID: " & objLine.CardID)
					Return False
				End If
			End If

			If Not IsNothing(objLine.PurchaseNumber) Then
				' The length limit is checked before any request is made. For example, "PO123456"
				' (8 characters) passes and "PO1234567" (9 characters) is rejected. A Nothing
				' number skips this check.
				If objLine.PurchaseNumber.Length > 8 Then
					__LogErrors.AddGenericError(Nothing, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Purchase number is too long, cannot add purchase", "Purchase: " & objLine.PurchaseNumber.Length)
					Return False
				End If
			End If

			clMYOBService.CurrentPurchase.Number = objLine.PurchaseNumber
			clMYOBService.CurrentPurchase.Date = objLine.PurchaseDate
			clMYOBService.CurrentPurchase.Supplier = clSuppLink
			clMYOBService.CurrentPurchase.ShipToAddress = Trim(Trim(objLine.AddressLine1 & vbNewLine & objLine.AddressLine2) & vbNewLine & objLine.AddressLine3) & vbNewLine & objLine.AddressLine4
			' Only the exact value "Y" marks the purchase as tax inclusive; anything else means
			' tax exclusive.
			clMYOBService.CurrentPurchase.IsTaxInclusive = (objLine.Inclusive = "Y")
			clMYOBService.CurrentPurchase.SupplierInvoiceNumber = objLine.SuppliersNumber

			If clMYOBService.CurrentPurchase.istaxinclusive Then
				' Inclusive freight adds the GST amount. For example, FreightAmount "10" with
				' FreightGSTAmount "1" gives 11, while exclusive freight stays 10. Val turns
				' non-numeric text into 0.
				clMYOBService.CurrentPurchase.freight = Val(objLine.FreightAmount) + Val(objLine.FreightGSTAmount)
			Else
				clMYOBService.CurrentPurchase.freight = Val(objLine.FreightAmount)
			End If


			If _ConnectedDatabase._company_file.Uri.Host = "localhost" Then
				serTaxCode = New Services.GeneralLedger.TaxCodeService(_ConnectedDatabase._configuration, Nothing, Nothing)
			Else
				serTaxCode = New Services.GeneralLedger.TaxCodeService(_ConnectedDatabase._configuration, Nothing, _ConnectedDatabase._oAuthKeyService)
			End If
			Dim taxresponse As PagedCollection(Of GeneralLedger.TaxCode) = Nothing
			' A blank freight tax code falls back to the header TaxCode, and Nothing skips the
			' freight tax code altogether. This lookup uses the synchronous GetRange. Exactly one
			' match is required; zero or several matches abort the whole store.
			If IsNothing(objLine.FreightTaxCode) = False Then
				If objLine.FreightTaxCode.Trim().Length = 0 Then
					objLine.FreightTaxCode = objLine.TaxCode
				End If
				If objLine.FreightTaxCode.Length > 0 Then
					taxresponse = serTaxCode.GetRange(_ConnectedDatabase._company_file, "$filter=Code eq '" & objLine.FreightTaxCode & "'", _ConnectedDatabase._credentials)
					If IsNothing(taxresponse) = False Then
						If IsNothing(taxresponse.Items) = False Then
							If taxresponse.Items.Length = 1 Then
								clTaxCodeLink.UID = taxresponse.Items(0).UID
								clMYOBService.CurrentPurchase.freighttaxcode = clTaxCodeLink
							Else
								__LogErrors.AddGenericError(Nothing, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Unable to find the freight tax item [" & objLine.FreightTaxCode & "] in MYOB, cannot add Purchase", "")
								Return False
							End If
						End If
					End If
				End If
			End If
			' Lines with zero quantity are skipped entirely, with no item, job or tax lookup. This
			' also keeps the divisions by quantity below away from zero.
			For Each objthisline As ItemPurchaseLine In AttachedLines
				Dim objItemPurchase As BrivodexItemPurchaseLine = objthisline
				If objItemPurchase.Quantity <> 0 Then
					' Declared as Object so that its members are bound at run time. The same
					' assignments then work for both the order line and the bill line contract
					' types.
					Dim itmBillLine As New Object
					If AttachedLines(1).PurchaseStatus = "O" Then
						itmBillLine = New Global.MYOB.AccountRight.SDK.Contracts.Version2.Purchase.ItemPurchaseOrderLine()
					Else
						itmBillLine = New Global.MYOB.AccountRight.SDK.Contracts.Version2.Purchase.ItemBillLine()
					End If
					Dim strDetails As String = "Description: " & objItemPurchase.Description & ",Price:" & objItemPurchase.Price & ", IncPrice: " & objItemPurchase.IncTaxPrice & ",Qty: " & objItemPurchase.Quantity & ",Total:" & objItemPurchase.Total & ",IncTotal:" & objItemPurchase.IncTaxTotal

					itmBillLine.Description = objItemPurchase.Description
					' These first values are always overwritten by the inclusive or exclusive
					' branch below.
					itmBillLine.UnitPrice = objItemPurchase.IncTaxPrice
					itmBillLine.Total = objItemPurchase.IncTaxTotal


					' Tax-inclusive purchases take IncTaxTotal and IncTaxPrice; exclusive
					' purchases take Total and Price. When Price is Nothing, the unit price is
					' derived as total divided by quantity. For example, an exclusive Total of 30
					' with a quantity of 4 gives 7.5000.
					If clMYOBService.CurrentPurchase.istaxinclusive Then
						itmBillLine.Total = FormatNumber(objItemPurchase.IncTaxTotal, 2)
						'You need to set the UnitPrice to something reasonable for Bill line
						If IsNothing(objItemPurchase.Price) = False Then
							itmBillLine.UnitPrice = FormatNumber(Val(objItemPurchase.IncTaxPrice), 4)
						Else
							itmBillLine.UnitPrice = (FormatNumber(Val(objItemPurchase.IncTaxTotal), 2) / Val(objItemPurchase.Quantity))
						End If
					Else
						itmBillLine.Total = FormatNumber(objItemPurchase.Total, 2)
						'You need to set the UnitPrice to something reasonable for Bill line
						If IsNothing(objItemPurchase.Price) = False Then
							itmBillLine.UnitPrice = FormatNumber(Val(objItemPurchase.Price), 4)
						Else
							itmBillLine.UnitPrice = FormatNumber((FormatNumber(Val(objItemPurchase.Total), 2) / Val(objItemPurchase.Quantity)), 4)
						End If
					End If

					itmBillLine.BillQuantity = objItemPurchase.Quantity
					'Handle discounts -  if unit price does not equal total....work out the discount needed
					Dim clItemLink As New Inventory.ItemLink()


					' If unit price times quantity misses the total by more than 0.01, the gap
					' becomes a discount percent. For example, unit 10, quantity 3 and total 27
					' give (10 - 9) / 10 * 100 = 10%. A gap of 0.01 or less is absorbed by
					' recomputing the unit price instead: unit 1.005, quantity 2 and total 2.00
					' give a new unit price of 1.0000.
					If itmBillLine.unitprice * itmBillLine.BillQuantity <> itmBillLine.total Then
						If Math.Abs((Val(itmBillLine.unitprice) * Val(itmBillLine.BillQuantity)) - Val(itmBillLine.total)) > 0.01 Then
							itmBillLine.DiscountPercent = FormatNumber((((Val(itmBillLine.unitprice) - (Val(itmBillLine.total) / Val(itmBillLine.BillQuantity))) / Val(itmBillLine.unitprice)) * 100.0#), 4)
						Else
							itmBillLine.unitprice = FormatNumber(Val(itmBillLine.total) / Val(itmBillLine.BillQuantity), 4)
						End If
					End If
					' A new item service is built for every line that has a quantity.
					Dim servItem As Services.Inventory.ItemService
					If _ConnectedDatabase._company_file.Uri.Host = "localhost" Then
						servItem = New Services.Inventory.ItemService(_ConnectedDatabase._configuration, Nothing, Nothing)
					Else
						servItem = New Services.Inventory.ItemService(_ConnectedDatabase._configuration, Nothing, _ConnectedDatabase._oAuthKeyService)
					End If
					Dim itmResponse As PagedCollection(Of Inventory.Item)
					'If the items are created (REFERENCE CREATED MYOB ITEMS)

					Dim bolFinished As Boolean = False
					' Three attempts are shared by three kinds of failure:
					' ProcessMYOBBrivodexOutput failures, Nothing results and exceptions. After an
					' exception, the outer loop re-enters the inner loop with the attempts that
					' remain. Running out of attempts logs an error and returns False.
					Dim intTries As Integer = 0
					While bolFinished = False
						Try
							While intTries < 3
								' The item number is URL-encoded inside the OData Number filter.
								Dim strFilter As String = "$filter=Number eq '" & System.Web.HttpUtility.UrlEncode(objItemPurchase.ItemNumber) & "'"
								' The flag is raised before each callback-style call, and the
								' result is read from oMYOBBrivodexObject straight after
								' ProcessMYOBBrivodexOutput. No other request should be placed
								' between the call and that read.
								bMYOBBrivodexStillRunning = True
								servItem.GetRange(_ConnectedDatabase._company_file, strFilter, _ConnectedDatabase._credentials, AddressOf MYOBHuxleyonGetComplete, AddressOf MYOBBrivodexOnError)
								If Not ProcessMYOBBrivodexOutput(Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, "Display ID: " & objItemPurchase.ItemNumber, __LogErrors.LogEntries) Then
									intTries += 1
									If intTries >= 3 Then
										__LogErrors.AddGenericError(Nothing, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Caught: Unable to search for item", "ID: " & clMYOBService.CurrentPurchase.number & ", Sku: " & objItemPurchase.ItemNumber)
										Return False
									End If
								Else
									' This read must come straight after
									' ProcessMYOBBrivodexOutput, before any other request, which
									' is why it sits right here.
									itmResponse = oMYOBBrivodexObject
									If Not IsNothing(oMYOBBrivodexObject) Then
										bolFinished = True
										Exit While
									Else
										intTries += 1
									End If
								End If
							End While
							If bolFinished = False Then
								__LogErrors.AddGenericError(Nothing, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Uncaught: Unable to search for item", "ID: " & clMYOBService.CurrentPurchase.number & ", Sku: " & objItemPurchase.ItemNumber)
								Return False
							End If
						Catch ex As Exception
							intTries += 1
							If intTries >= 3 Then
								__LogErrors.AddGenericError(ex, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Unable to search for item", "ID: " & clMYOBService.CurrentPurchase.number & ", Sku: " & objItemPurchase.ItemNumber)
								Return False
							End If
						End Try
					End While




					' Exactly one item must match the number. No match or duplicate numbers abort
					' the store, and because the insert comes after the loop, nothing has yet been
					' created in MYOB.
					If itmResponse.Items.Count = 1 Then
						clItemLink.UID = itmResponse.Items(0).UID
						itmBillLine.Item = clItemLink
					Else
						__LogErrors.AddGenericError(Nothing, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Unable to find the item " & objItemPurchase.ItemNumber & " in MYOB, cannot add purchase", "ID: " & clMYOBService.CurrentPurchase.number & ", Sku: " & objItemPurchase.ItemNumber)
						Return False
					End If


					'Job Assignment
					If IsNothing(objItemPurchase.Job) = False And IsNothing(_JobList) = False Then
						If objItemPurchase.Job.Trim().Length > 0 Then
							Dim oJob As GEJob = _JobList.Find(Function(x) x.job_number = objItemPurchase.Job)

							If IsNothing(oJob) = False Then
								itmBillLine.Job = New GeneralLedger.JobLink With {.UID = Guid.Parse(oJob.internalIdField)}
							Else
								__LogErrors.AddGenericError(Nothing, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Unable to find the job " & objItemPurchase.Job & " in MYOB, cannot add invoice", "")
								Return False
							End If
						End If
					End If

					'tax code
					If _ConnectedDatabase._company_file.Uri.Host = "localhost" Then
						serTaxCode = New Services.GeneralLedger.TaxCodeService(_ConnectedDatabase._configuration, Nothing, Nothing)
					Else
						serTaxCode = New Services.GeneralLedger.TaxCodeService(_ConnectedDatabase._configuration, Nothing, _ConnectedDatabase._oAuthKeyService)
					End If
					Dim trResponse As PagedCollection(Of GeneralLedger.TaxCode)
					' In Visual Basic a Nothing string compares equal to "", so a Nothing tax code
					' is skipped here just like an empty one. Either way, the line is sent with no
					' tax code.
					If objItemPurchase.TaxCode <> "" Then
						bMYOBBrivodexStillRunning = True
						serTaxCode.GetRange(_ConnectedDatabase._company_file, "$filter=Code eq '" & objItemPurchase.TaxCode & "'", _ConnectedDatabase._credentials, AddressOf MYOBHuxleyonGetComplete, AddressOf MYOBBrivodexOnError)
						If Not ProcessMYOBBrivodexOutput(Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, "Display ID: " & objItemPurchase.ItemNumber, __LogErrors.LogEntries) Then
							Return False
						Else
							trResponse = oMYOBBrivodexObject
						End If
						' Exactly one tax code must match the code; otherwise the whole purchase
						' is abandoned.
						If trResponse.Items.Length = 1 Then
							clTaxCodeLink.UID = trResponse.Items(0).UID
							itmBillLine.TaxCode = clTaxCodeLink
						Else
							__LogErrors.AddGenericError(Nothing, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Unable to find the tax item " & objItemPurchase.TaxCode & " in MYOB, cannot add purchase", "")
							Return False
						End If
					End If

					' Order lines need the array form and bill lines the list form. Both are
					' assigned to Lines after the loop.
					If AttachedLines(1).PurchaseStatus = "O" Then
						clCommon.AddToArray(itm, CType(itmBillLine, Global.MYOB.AccountRight.SDK.Contracts.Version2.Purchase.ItemPurchaseOrderLine))
					Else
						itmBillLines.Add(itmBillLine)
					End If
				End If
			Next

			If AttachedLines(1).PurchaseStatus = "O" Then
				clMYOBService.CurrentPurchase.Lines = itm
			Else
				clMYOBService.CurrentPurchase.Lines = itmBillLines
			End If
			' The insert is made once, after every line has resolved, so any lookup failure above
			' leaves nothing in MYOB.
			bMYOBBrivodexStillRunning = True
			Select Case clMYOBService.ConnectorType
				Case BillServiceConnector.eConnectorType.ItemBill
					clMYOBService.ItemBillService.Insert(_ConnectedDatabase._company_file, clMYOBService.ItemBill, _ConnectedDatabase._credentials, AddressOf MYOBHuxleyonGetComplete, AddressOf MYOBBrivodexOnError)
				Case BillServiceConnector.eConnectorType.ItemPurchaseOrder
					clMYOBService.ItemPurchaseOrderService.Insert(_ConnectedDatabase._company_file, clMYOBService.ItemPurchaseOrder, _ConnectedDatabase._credentials, AddressOf MYOBHuxleyonGetComplete, AddressOf MYOBBrivodexOnError)
			End Select
			'Other connector types

			If Not ProcessMYOBBrivodexOutput(Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, "", __LogErrors.LogEntries) Then
				Return False
			End If

			' Errors in the payment step are logged with each API error's message and code, then
			' the method returns False. By this point the purchase itself has already been
			' inserted.
			Try
				If _AddPayment = True Then
					Dim dblAmount As Double = 0
					' The first line's FreightIncTaxAmount is added once, while the running amount
					' is still 0, and then each line's IncTaxTotal is added. For example, freight
					' 11 with lines of 55 and 22 gives a payment of 88.
					For Each objItemPurchase As ItemSaleLine In AttachedLines
						If dblAmount = 0 Then
							dblAmount = Val(objItemPurchase.FreightIncTaxAmount)
						End If
						dblAmount = dblAmount + Val(objItemPurchase.IncTaxTotal)
					Next
					Dim clPaymentService As Services.Purchase.SupplierPaymentService
					If _ConnectedDatabase._company_file.Uri.Host = "localhost" Then
						clPaymentService = New Services.Purchase.SupplierPaymentService(_ConnectedDatabase._configuration, Nothing, Nothing)
					Else
						clPaymentService = New Services.Purchase.SupplierPaymentService(_ConnectedDatabase._configuration, _ConnectedDatabase._web_factory, _ConnectedDatabase._oAuthKeyService)
					End If

					Dim clPayment As New Global.MYOB.AccountRight.SDK.Contracts.Version2.Purchase.SupplierPayment
					clPayment.AmountPaid = dblAmount
					clPayment.PayFrom = Global.MYOB.AccountRight.SDK.Contracts.Version2.Purchase.PayFrom.Account


					Dim clSupLink As New Contact.CardLink
					clSupLink.UID = Guid.Parse(objLine.RecordID)
					clPayment.Supplier = clSupLink
					clPayment.Date = clMYOBService.CurrentPurchase.Date
					bMYOBBrivodexStillRunning = True
					Dim strFilter As String = ""
					' The insert result is not kept, so the new purchase is fetched again. The
					' search uses its Number when one was given, and otherwise
					' SupplierInvoiceNumber. If neither is set, no payment is made.
					If IsNothing(objLine.PurchaseNumber) = True Then
						If IsNothing(objLine.SuppliersNumber) = False Then
							strFilter = "$filter=SupplierInvoiceNumber eq '" & objLine.SuppliersNumber & "'"
						Else
							__LogErrors.AddGenericError(Nothing, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Error attaching payment to order, no supplier number supplied", "")
							Return False
						End If
					Else
						strFilter = "$filter=Number eq '" & objLine.PurchaseNumber & "'"
					End If
					Select Case clMYOBService.ConnectorType
						Case BillServiceConnector.eConnectorType.ItemBill
							clMYOBService.ItemBillService.GetRange(_ConnectedDatabase._company_file, strFilter, _ConnectedDatabase._credentials, AddressOf MYOBHuxleyonGetComplete, AddressOf MYOBBrivodexOnError)
						Case BillServiceConnector.eConnectorType.ItemPurchaseOrder
							clMYOBService.ItemPurchaseOrderService.GetRange(_ConnectedDatabase._company_file, strFilter, _ConnectedDatabase._credentials, AddressOf MYOBHuxleyonGetComplete, AddressOf MYOBBrivodexOnError)
						Case Else
							Return False
						'Other connector types
					End Select
					If Not ProcessMYOBBrivodexOutput(Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, "", __LogErrors.LogEntries) Then
						Return False
					End If
					If oMYOBBrivodexObject.items.length = 0 Then
						__LogErrors.AddGenericError(Nothing, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Error attaching payment to order, can't get final purchase from MYOB", "")
						Return False
					End If

					' The first purchase matching the filter receives the payment.
					Dim clPurchaseObject = oMYOBBrivodexObject.items(0)

					'Get the account for the payment
					Dim servAccount As Services.GeneralLedger.AccountService
					If _ConnectedDatabase._company_file.Uri.Host = "localhost" Then
						servAccount = New Services.GeneralLedger.AccountService(_ConnectedDatabase._configuration, Nothing, Nothing)
					Else
						servAccount = New Services.GeneralLedger.AccountService(_ConnectedDatabase._configuration, _ConnectedDatabase._web_factory, _ConnectedDatabase._oAuthKeyService)
					End If

					bMYOBBrivodexStillRunning = True

					' The payment is drawn from the first account MYOB returns with type Bank.
					servAccount.GetRange(_ConnectedDatabase._company_file, "$filter=Type eq 'Bank'", _ConnectedDatabase._credentials, AddressOf MYOBHuxleyonGetComplete, AddressOf MYOBBrivodexOnError)
					If Not ProcessMYOBBrivodexOutput(Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, "", __LogErrors.LogEntries) Then
						Return False
					End If
					If oMYOBBrivodexObject.items.length = 0 Then
						__LogErrors.AddGenericError(Nothing, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Error attaching payment to order, can't get list of bank accounts from MYOB", "")
						Return False
					End If
					Dim clMYOBBank As GeneralLedger.Account = oMYOBBrivodexObject.items(0)

					Dim clAccountLink As New GeneralLedger.AccountLink With {.UID = clMYOBBank.UID}


					' A single payment line applies the whole paid amount to the fetched purchase.
					Dim clAppliedLine As New Global.MYOB.AccountRight.SDK.Contracts.Version2.Purchase.SupplierPaymentLine With {.Purchase = New Global.MYOB.AccountRight.SDK.Contracts.Version2.Purchase.PurchaseLink With {.UID = clPurchaseObject.UID, .Number = clPurchaseObject.Number}, .AmountApplied = dblAmount}

					' The run-time type name of the fetched purchase decides whether the payment
					' line applies to a bill or to an order.
					If clPurchaseObject.GetType().Name = "ItemBill" Then
						clAppliedLine.Type = Global.MYOB.AccountRight.SDK.Contracts.Version2.Purchase.SupplierPaymentLineType.Bill
					Else
						clAppliedLine.Type = Global.MYOB.AccountRight.SDK.Contracts.Version2.Purchase.SupplierPaymentLineType.Order
					End If

					clPayment.Lines = {clAppliedLine}
					clPayment.Account = clAccountLink


					Try
						bMYOBBrivodexStillRunning = True
						clPaymentService.Insert(_ConnectedDatabase._company_file, clPayment, _ConnectedDatabase._credentials, AddressOf MYOBHuxleyonGetComplete, AddressOf MYOBBrivodexOnError)
						If Not ProcessMYOBBrivodexOutput(Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, "", __LogErrors.LogEntries) Then
							__LogErrors.AddGenericError(Nothing, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Error attaching payment to order", clPurchaseObject.number.ToString())
							Return False
						End If
					Catch ex As Exception
						__LogErrors.AddGenericError(ex, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Caught, error attaching payment to order", clPurchaseObject.Number.ToString())
						bolResult = False
					End Try
				End If

			Catch ex As Exception
				' Communication and validation exceptions each carry a list of errors, and each of
				' those is logged with its code and details before the summary entry.
				If TypeOf ex Is ApiCommunicationException Then
					Dim itx As ApiCommunicationException = ex
					For Each MyError As [Error] In itx.Errors
						__LogErrors.AddGenericError(ex, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Error attaching payment to order, " & MyError.Message & "(" & MyError.ErrorCode & ")" & MyError.AdditionalDetails & " (1 - Communication)", "")
						bolResult = False
					Next
					__LogErrors.AddGenericError(ex, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Error attaching payment to order", "")
				Else
					If TypeOf ex Is ApiValidationException Then
						Dim itx As ApiValidationException = ex
						For Each MyError As [Error] In itx.Errors
							__LogErrors.AddGenericError(ex, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Error attaching payment to order, " & MyError.Message & "(" & MyError.ErrorCode & ")" & MyError.AdditionalDetails & " (1 - Validation)", "")
							bolResult = False
						Next
					Else
						__LogErrors.AddGenericError(ex, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Error attaching payment to order, " & ex.Message, "")
						bolResult = False
					End If

				End If
				Return False
			End Try

			Return bolResult
		Catch ex As Exception
			' The log context is the purchase number when there is one, otherwise the supplier's
			' number, otherwise empty.
			If IsNothing(AttachedLines(1).PurchaseNumber) = False Then
				__LogErrors.AddGenericError(ex, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Unhandled Error", "Display ID:" & AttachedLines(1).purchasenumber)
			Else
				If IsNothing(AttachedLines(1).SuppliersNumber) = False Then
					__LogErrors.AddGenericError(ex, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Unhandled Error", "Display ID:" & AttachedLines(1).SuppliersNumber)
				Else
					__LogErrors.AddGenericError(ex, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Unhandled Error", "")
				End If

			End If

		End Try
	End Function
	''' <summary>
	''' Loads only jobs matching "IsActive eq true". Any exception returns False and leaves _JobList
	''' as it was, so Store then assigns no jobs.
	''' </summary>
	Protected Overloads Function LoadJobList() As Boolean
		Try
			Dim clJob As Job = New Job With {._ConnectedDatabase = _ConnectedDatabase}
			Dim clGEJobparams As New GEJobParams With {.Criteria = New List(Of String) From {"IsActive eq true"}}
			_JobList = clJob.getGenericJobs(clGEJobparams)
			Return True
		Catch ex As Exception
			Return False
		End Try
	End Function

	''' <summary>
	''' Reads the order synchronously by the GUID in internal_id, sets its delivery status, and then
	''' updates it through the callback overload. Any exception returns False without logging.
	''' </summary>
	Public Overridable Function SetOrderDelieveryStatus(clPurchase As GEPurchase, iDeliveryStatus As DeliveryStatus) As Boolean
		Try

			Dim bolResult As Boolean = True
			Dim clitemservice As New BillServiceConnector
			If _ConnectedDatabase._company_file.Uri.Host = "localhost" Then
				clitemservice.ItemPurchaseOrderService = New Global.MYOB.AccountRight.SDK.Services.Purchase.ItemPurchaseOrderService(_ConnectedDatabase._configuration, Nothing, Nothing)
			Else
				clitemservice.ItemPurchaseOrderService = New Global.MYOB.AccountRight.SDK.Services.Purchase.ItemPurchaseOrderService(_ConnectedDatabase._configuration, _ConnectedDatabase._web_factory, _ConnectedDatabase._oAuthKeyService)
			End If
			Dim clOrder As Global.MYOB.AccountRight.SDK.Contracts.Version2.Purchase.ItemPurchaseOrder = clitemservice.ItemPurchaseOrderService.Get(_ConnectedDatabase._company_file, Guid.Parse(clPurchase.internal_id), _ConnectedDatabase._credentials)
			clOrder.OrderDeliveryStatus = iDeliveryStatus

			bMYOBBrivodexStillRunning = True

			clitemservice.ItemPurchaseOrderService.Update(_ConnectedDatabase._company_file, clOrder, _ConnectedDatabase._credentials, AddressOf MYOBHuxleyonGetComplete, AddressOf MYOBBrivodexOnError, Nothing)

			If Not ProcessMYOBBrivodexOutput(Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, "", __LogErrors.LogEntries) Then
				Return False
			End If
			Return bolResult
		Catch ex As Exception
			Return False
		End Try
	End Function

	''' <summary>
	''' Builds a new bill from an existing purchase order. It copies the order's lines, adds a bill
	''' line for each item_list entry whose sku is found, carries over the header, terms and
	''' freight, links the bill back to the order, and inserts it with retries.
	''' </summary>
	Public Overridable Function ConvertPurchaseToBill(clPurchase As GEPurchase) As Boolean
		Try
			Dim clitemservice As New BillServiceConnector
			If _ConnectedDatabase._company_file.Uri.Host = "localhost" Then
				clitemservice.ItemPurchaseOrderService = New Global.MYOB.AccountRight.SDK.Services.Purchase.ItemPurchaseOrderService(_ConnectedDatabase._configuration, Nothing, Nothing)
				clitemservice.ItemBillService = New Global.MYOB.AccountRight.SDK.Services.Purchase.ItemBillService(_ConnectedDatabase._configuration, Nothing, Nothing)

			Else
				clitemservice.ItemPurchaseOrderService = New Global.MYOB.AccountRight.SDK.Services.Purchase.ItemPurchaseOrderService(_ConnectedDatabase._configuration, _ConnectedDatabase._web_factory, _ConnectedDatabase._oAuthKeyService)
				clitemservice.ItemBillService = New Global.MYOB.AccountRight.SDK.Services.Purchase.ItemBillService(_ConnectedDatabase._configuration, _ConnectedDatabase._web_factory, _ConnectedDatabase._oAuthKeyService)

			End If

			Dim clOrder As Global.MYOB.AccountRight.SDK.Contracts.Version2.Purchase.ItemPurchaseOrder = clitemservice.ItemPurchaseOrderService.Get(_ConnectedDatabase._company_file, Guid.Parse(clPurchase.internal_id), _ConnectedDatabase._credentials)

			Dim itmBillLines As New List(Of Global.MYOB.AccountRight.SDK.Contracts.Version2.Purchase.ItemBillLine)
			For Each ordline As Global.MYOB.AccountRight.SDK.Contracts.Version2.Purchase.ItemPurchaseOrderLine In clOrder.Lines

				' When quantity is above 1 and there is no discount, the unit price is reset to
				' total divided by quantity. For example, a total of 25 over 3 units gives 8.3333.
				If ordline.BillQuantity > 1 Then
					If ordline.DiscountPercent = 0 Then
						ordline.UnitPrice = FormatNumber(ordline.Total / ordline.BillQuantity, 4)
					End If
				End If
				itmBillLines.Add(ConvertOrderLineToBillLine(ordline))
			Next
			Dim clItems As New Item
			clItems._ConnectedDatabase = _ConnectedDatabase

			' Entries whose sku finds no inventory item are skipped without logging. Each added
			' line takes the order's freight tax code as its tax code.
			For Each itm As GEPurchaseItem In clPurchase.item_list
				Dim invitem As Inventory.Item = clItems.GetItemBySku(itm.sku)
				If IsNothing(invitem) = False Then
					Dim newline As New Global.MYOB.AccountRight.SDK.Contracts.Version2.Purchase.ItemBillLine
					If IsNothing(invitem) = False Then
						newline.Item = New Inventory.ItemLink With {.UID = invitem.UID}
					End If
					If IsNothing(itm.item_description) = False Then
						newline.Description = itm.item_description
					End If
					If IsNothing(itm.tax_exclusive_price) = False Then newline.UnitPrice = itm.tax_exclusive_price
					If IsNothing(itm.tax_exclusive_total) = False Then newline.Total = itm.tax_exclusive_total
					If IsNothing(itm.discount) = False Then newline.DiscountPercent = itm.discount
					newline.TaxCode = clOrder.FreightTaxCode
					itmBillLines.Add(newline)
				End If
			Next

			Dim clNewBill As New Global.MYOB.AccountRight.SDK.Contracts.Version2.Purchase.ItemBill With {.Number = clOrder.Number, .Date = clOrder.Date, .SupplierInvoiceNumber = clOrder.SupplierInvoiceNumber, .Supplier = clOrder.Supplier, .Lines = itmBillLines, .ShippingMethod = clPurchase.shipping_method_name}
			' The order's terms are copied field by field into a Sale.InvoiceTerms object.
			clNewBill.Terms = New Global.MYOB.AccountRight.SDK.Contracts.Version2.Sale.InvoiceTerms With {.BalanceDueDate = clOrder.Terms.BalanceDueDate, .DiscountDate = clOrder.Terms.DiscountDate, .DueDate = clOrder.Terms.DueDate, .PaymentIsDue = clOrder.Terms.PaymentIsDue, .DiscountForEarlyPayment = clOrder.Terms.DiscountForEarlyPayment}
			clNewBill.BillDeliveryStatus = Global.MYOB.AccountRight.SDK.Contracts.Version2.Sale.DocumentAction.[Nothing]
			clNewBill.ShipToAddress = clOrder.ShipToAddress
			clNewBill.Order = New Global.MYOB.AccountRight.SDK.Contracts.Version2.Purchase.PurchaseOrderLink With {.UID = clOrder.UID}
			clNewBill.Freight = clOrder.Freight
			clNewBill.FreightTaxCode = clOrder.FreightTaxCode
			clNewBill.TotalAmount = clOrder.TotalAmount
			clNewBill.TotalTax = clOrder.TotalTax
			clNewBill.Category = clOrder.Category
			clNewBill.Comment = clOrder.Comment
			clNewBill.IsTaxInclusive = clOrder.IsTaxInclusive

			' "P", "E" and "B" choose print, email or both. Any other value keeps the
			' DocumentAction.Nothing set above.
			Select Case clPurchase.printing_status.ToUpper().Trim
				Case "P"
					clNewBill.BillDeliveryStatus = Global.MYOB.AccountRight.SDK.Contracts.Version2.Sale.DocumentAction.Print
				Case "E"
					clNewBill.BillDeliveryStatus = Global.MYOB.AccountRight.SDK.Contracts.Version2.Sale.DocumentAction.Email
				Case "B"
					clNewBill.BillDeliveryStatus = Global.MYOB.AccountRight.SDK.Contracts.Version2.Sale.DocumentAction.PrintAndEmail
			End Select

			Dim intTries As Integer = 0
			Dim bolSuccess As Boolean = False
			Dim colErrors As ErrorLogEntry()
			' Up to three insert attempts are made. An error message containing "BAD REQUEST" adds
			' 3 to the counter, which ends the loop after that attempt (0 + 3 + 1 = 4). colErrors
			' is reset on each try, so only the last attempt's first error is added to the log.
			While intTries < 3
				bMYOBBrivodexStillRunning = True
				clitemservice.ItemBillService.Insert(_ConnectedDatabase._company_file, clNewBill, _ConnectedDatabase._credentials, AddressOf MYOBHuxleyonGetComplete, AddressOf MYOBBrivodexOnError)
				colErrors = Nothing
				If Not ProcessMYOBBrivodexOutput(Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, "Display ID: " & clPurchase.document_number, colErrors) Then
					If colErrors(0).Message.ToUpper().Contains("BAD REQUEST") = True Then
						intTries += 3
					End If
					intTries += 1
				Else
					Return True
				End If
			End While
			clCommon.AddToArray(__LogErrors.LogEntries, colErrors(0))
			Return False

		Catch ex As Exception
			__LogErrors.AddGenericError(ex, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Uncaught Error: Unable to convert purchase order to bill", "Order: " & clPurchase.document_number)
			Return False
		End Try
	End Function

	''' <summary>
	''' Copies a purchase order line onto a new bill line through clsObjectCopier. Returns Nothing
	''' if the copy reports failure or throws.
	''' </summary>
	Protected Function ConvertOrderLineToBillLine(PurchaseLine As Global.MYOB.AccountRight.SDK.Contracts.Version2.Purchase.ItemPurchaseOrderLine) As Global.MYOB.AccountRight.SDK.Contracts.Version2.Purchase.ItemBillLine
		Try

			Dim clLine As New Global.MYOB.AccountRight.SDK.Contracts.Version2.Purchase.ItemBillLine
			Dim ObjectCopier As New clsObjectCopier(Of Global.MYOB.AccountRight.SDK.Contracts.Version2.Purchase.ItemPurchaseOrderLine, Global.MYOB.AccountRight.SDK.Contracts.Version2.Purchase.ItemBillLine)
			If ObjectCopier.Copy(PurchaseLine, clLine) = True Then
				' RowID and RowVersion are cleared so the bill line carries none of the order
				' line's row identity.
				clLine.RowID = 0
				clLine.RowVersion = vbNullString
				Return clLine
			Else
				Return Nothing
			End If

		Catch ex As Exception
			Return Nothing
		End Try
	End Function

	''' <summary>
	''' Holds one service field and one document field per purchase kind. Whichever service field is
	''' filled decides which document CurrentPurchase reads and writes.
	''' </summary>
	Protected Class BillServiceConnector

		Public ItemBillService As Global.MYOB.AccountRight.SDK.Services.Purchase.ItemBillService
		Public ItemPurchaseOrderService As Global.MYOB.AccountRight.SDK.Services.Purchase.ItemPurchaseOrderService

		Public ServiceBillService As Global.MYOB.AccountRight.SDK.Services.Purchase.ServiceBillService
		Public ServicePurchaseOrderService As Global.MYOB.AccountRight.SDK.Services.Purchase.ServicePurchaseOrderService

		Public ItemBill As Global.MYOB.AccountRight.SDK.Contracts.Version2.Purchase.ItemBill
		Public ItemPurchaseOrder As Global.MYOB.AccountRight.SDK.Contracts.Version2.Purchase.ItemPurchaseOrder

		Public ServiceBill As Global.MYOB.AccountRight.SDK.Contracts.Version2.Purchase.ServiceBill
		Public ServicePurchaseOrder As Global.MYOB.AccountRight.SDK.Contracts.Version2.Purchase.ServicePurchaseOrder

		Enum eConnectorType
			Unknown
			ItemBill
			ItemPurchaseOrder
			ServiceBill
			ServicePurchaseOrder
		End Enum

		''' <summary>
		''' Checks the service fields in a fixed order, so if several are filled, the earlier kind
		''' wins. For example, ConvertPurchaseToBill fills both item services, which reports
		''' ItemBill.
		''' </summary>
		Public ReadOnly Property ConnectorType() As eConnectorType
			Get
				If True = (Not IsNothing(ItemBillService)) Then Return eConnectorType.ItemBill
				If True = (Not IsNothing(ItemPurchaseOrderService)) Then Return eConnectorType.ItemPurchaseOrder
				If True = (Not IsNothing(ServiceBillService)) Then Return eConnectorType.ServiceBill
				If True = (Not IsNothing(ServicePurchaseOrderService)) Then Return eConnectorType.ServicePurchaseOrder
				Return eConnectorType.Unknown
			End Get
		End Property

		''' <summary>
		''' Typed as Object so that callers can set members of whichever contract is active through
		''' late binding. With no service set, the getter returns Nothing and the setter ignores the
		''' value.
		''' </summary>
		Public Property CurrentPurchase() As Object
			Get
				Select Case ConnectorType
					Case eConnectorType.ItemBill : Return ItemBill
					Case eConnectorType.ItemPurchaseOrder : Return ItemPurchaseOrder
					Case eConnectorType.ServiceBill : Return ServiceBill
					Case eConnectorType.ServicePurchaseOrder : Return ServicePurchaseOrder
					Case Else : Return Nothing
				End Select
			End Get
			Set(value As Object)
				Select Case ConnectorType
					Case eConnectorType.ItemBill : ItemBill = value
					Case eConnectorType.ItemPurchaseOrder : ItemPurchaseOrder = value
					Case eConnectorType.ServiceBill : ServiceBill = value
					Case eConnectorType.ServicePurchaseOrder : ServicePurchaseOrder = value
				End Select
			End Set
		End Property

	End Class
End Class
End Namespace
