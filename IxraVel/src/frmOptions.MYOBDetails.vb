' Fills the MYOB page of the options form with the choices its combo boxes offer. Every list goes
' to AddToComboList as comma-separated entries of index|label|value. Fixed lists are added first.
' Then, when the accounting product is MYOB and a username is stored, a connection is opened and
' locations, income accounts, jobs, shipping methods, employees, categories and tax codes are
' read. An ADO recordset is used when clMYOBDB._Connection is set, and for most lists the
' AccountRight SDK is used when only _credentials is set. Each read has its own Try, so one
' failing list leaves the others and their placeholder entries intact, and most collected strings
' reach their combos only at the end.
Imports PrisaVel.Logging
Imports ADODB
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports PrisaVel
Imports RalleBex

Partial Public Class frmOptions
	Inherits Form

	''' <summary>
	''' Also sets sMYOB_VERSION, clMYOBDB and AccountProduct from the registry under PROFILE,
	''' leaving them set for other members of the form.
	''' </summary>
	Private Sub LoadMYOBDetails()
		Dim oSQLRec As Recordset
		Dim i As Integer
		Dim sCustomerPaymentTerms As String
		Dim iCounter As Integer
		Dim sIDFields As String
		Dim sCashCustomer As String
		Dim sIncomeAccount As String
		Dim sLocation As String
		Dim sDefaultPriceLevel As String
		Dim sJobs As String
		Dim sShipVia As String
		Dim sSalesperson As String
		Dim sTaxCodeList As String
		Dim sCategories As String
		Dim iLength As Integer

		clCommon.LoadSQLDrivers(MYODriver)

		iCounter = 0
		sCustomerPaymentTerms = ""
		iLength = 0

		sMYOB_VERSION = clCommon.GetReg(PROFILE & "\MYOB", "myob_version", MYOB_VERSION_19)
		' A failure to build the connection object only shows a message; the fixed lists below are
		' still added.
		Try
			Select Case sMYOB_VERSION
				Case MYOB_VERSION_2011
					clMYOBDB = Nothing
				Case MYOB_VERSION_2014
					clMYOBDB = New RalleBex.Tables.clsMYOBBrivodex
				Case Else
					clMYOBDB = New RalleBex.Tables.clsMYOBClassic
			End Select
		Catch ex As Exception
			MsgBox("Unable to create connection object for MYOB")
		End Try

		Try
			' Invoice terms add two extra entries whose values are the letters U and D rather than
			' the numeric codes used by the customer terms.
			AddToComboList("customer_payment_terms", "0|C.O.D.|0,1|Prepaid|1,2|In a Given # of Days|2,3|On a Day of the Month|3,4|# of Days after EOM|4,5|Day of Month after EOM|5")
			AddToComboList("invoice_payment_terms", "0|C.O.D.|0,1|Prepaid|1,2|In a Given # of Days|2,3|On a Day of the Month|3,4|# of Days after EOM|4,5|Day of Month after EOM|5,6|Use MYOB Card|U,6|Use MYOB Default|D")

			' (32) 0 to 30, end of month
			For i = 0 To 30
				' Each pass appends an entry whose label and value are both i and ends with a
				' comma, so the next entry can follow directly.
				sCustomerPaymentTerms = sCustomerPaymentTerms & (i - 1) & "|" & i & "|" & i & ","
			Next i
			' After the loop i is 31, so the closing entry is 31|EOM|31, separated by the trailing
			' comma from the last pass.
			sCustomerPaymentTerms = sCustomerPaymentTerms & i & "|EOM|31"
			' The same day list feeds the customer due date and both invoice date combos.
			AddToComboList("customer_due_date", sCustomerPaymentTerms)
			AddToComboList("invoice_due_date", sCustomerPaymentTerms)
			AddToComboList("invoice_discount_date", sCustomerPaymentTerms)


			' sCustomerPaymentTerms is reused as a scratch string for the unrelated lists that
			' follow.
			sCustomerPaymentTerms = "0|First|0,1|First Surname|1,2|Surname. Firstname|2"
			AddToComboList("card_contact", sCustomerPaymentTerms)


			sCustomerPaymentTerms = "0|To be Printed|P,1|To be Emailed|E,2|To be Printed and Emailed|B,3|Already Printed or Sent|A"
			AddToComboList("customer_invoice_delivery", sCustomerPaymentTerms)
			AddToComboList("ns_cust_inv_delivery", sCustomerPaymentTerms)

			sCustomerPaymentTerms = "0|To be Printed|P,1|To be Emailed|E,2|To be Printed and Emailed|B,3|Already Printed or Sent|A,4|Use MYOB Card|U"
			AddToComboList("invoice_invoice_delivery", sCustomerPaymentTerms)

			sCustomerPaymentTerms = "1|1|1,2|2|2,3|3|3"
			AddToComboList("cust_custom_list", sCustomerPaymentTerms)
			AddToComboList("cust_custom_text", sCustomerPaymentTerms)

			sCustomerPaymentTerms = "0|From Cart|C,1|Next in MYOB|M"
			AddToComboList("invoice_numbers", sCustomerPaymentTerms)

			sCustomerPaymentTerms = "0|Yes|Y,1|No|"
			AddToComboList("invoice_gst_inclusive", sCustomerPaymentTerms)

			AddToComboList("reorder_invoice_lines", "0|Original Order|0,1|Item Code|1,2|Amount Descending|2,3|Amount Ascending|3,4|Description|4")
			AddToComboList("import_payments", "0|Never|0,1|Always|1,2|Web Payment Method|2")
			AddToComboList("sale_status", "0|Quotes|Q,1|Orders|O,2|Invoices|I,3|Invoice or Order|B")
			AddToComboList("freight_as_item", "0|No|0,1|Yes|1")

			AddToComboList("update_email", "0|No|False,1|Yes|True")

			AddToComboList("match_email", "0|No|False,1|Yes|True")

			' The custom list and custom field combos below are filled from sCustomLists and
			' sCustomFields after SetupLists has run.
			SetupLists()
			AddToComboList("custom_list_1", sCustomLists)
			AddToComboList("custom_list_2", sCustomLists)
			AddToComboList("custom_list_3", sCustomLists)

			AddToComboList("qty_stock_on_hand", "0|Stock Available|A,1|Stock on Hand|H,2|On Hand - Orders|O,3|On Hand - Orders - Unsellable|U")
			AddToComboList("custom_field_1", sCustomFields)
			AddToComboList("custom_field_2", sCustomFields)
			AddToComboList("custom_field_3", sCustomFields)

			sCustomerPaymentTerms = "0|Accounting (12-19.5)|19,1|AccountRight (2014+)|2014"
			AddToComboList("myob_version", sCustomerPaymentTerms)
			sCustomerPaymentTerms = "0|My Library|L,1|ONLINE|O"
			AddToComboList("myob_data_location", sCustomerPaymentTerms)

			AddToComboList("existing_categories", "0|Should be overwritten|0,1|Should be Ignored|1,2|Do not sync|2")
			'==================================================================================
			' Connect to MYOB and get the main headers details etc if necessary
			'==================================================================================
			sLocation = "0|*None|"
			' Most of these strings start with a placeholder entry, so each combo still gets at
			' least that entry if MYOB is not reached; rows read later are appended after a comma.
			sCashCustomer = "0|Never|0,1|Always|1,2|Cash Sales|2,3|Not In MYOB|3,4|Generate|4"
			sIDFields = ""
			' Builds the 26 letters A to Z with indexes 0 to 25 and the letter as both label and
			' value, e.g. 0|A|A,1|B|B; the first entry has no leading comma.
			For i = 0 To 25
				If sIDFields = "" Then
					sIDFields = sIDFields & i & "|" & Chr(Asc("A") + i) & "|" & Chr(Asc("A") + i)
				Else
					sIDFields = sIDFields & "," & i & "|" & Chr(Asc("A") + i) & "|" & Chr(Asc("A") + i)
				End If
			Next i
			sIncomeAccount = "0|Use Items|"
			sCategories = "|No Category|"
			sDefaultPriceLevel = ""
			sJobs = "0|*None|"
			sShipVia = "0|*None|"
			sSalesperson = "0|*None|"
			sTaxCodeList = ""

			' An exception from setting RegistryKey, from connecting, or escaping an inner block
			' lands in this Try's Catch; the price-level block after it still runs.
			Try

				clMYOBDB.RegistryKey = clCommon.RegistryKey

				' GetReg defaults to 0 here; any stored value other than NETSUITE or XERO, after
				' trimming and upper-casing, counts as MYOB.
				Select Case clCommon.GetReg(PROFILE & "\General", "accounting_product", 0).Trim.ToUpper()
					Case "NETSUITE"
						AccountProduct = frmOptions.AccountingProductOptions.Netsuite
					Case "XERO"
						AccountProduct = frmOptions.AccountingProductOptions.Xero
					Case Else
						AccountProduct = frmOptions.AccountingProductOptions.MYOB
				End Select
				' A connection is attempted only for MYOB with a stored username; otherwise only
				' the placeholder lists reach the combos.
				If AccountProduct = frmOptions.AccountingProductOptions.MYOB AndAlso clCommon.GetReg(PROFILE & "\MYOB", "MYOUsername", "") <> "" Then
					Dim connectionDetails As RalleBex.GEDBConnectionParams
					' Versions below MYOB_VERSION_2011 connect with username, driver, file and
					' executable paths and a password stored encrypted and decrypted with
					' REGKEY_OPTIONS; other versions pass only the data location setting.
					If sMYOB_VERSION < MYOB_VERSION_2011 Then
						Dim myob18Params = New RalleBex.GEMYOB19Params
						myob18Params.Username = clCommon.GetReg(PROFILE & "\MYOB", "MYOUsername", "Administrator")
						myob18Params.Password = clEncryption.decrypt_string(clCommon.GetReg(PROFILE & "\MYOB", "MYOPassword", ""), REGKEY_OPTIONS)
						myob18Params.Driver = clCommon.GetReg(PROFILE & "\MYOB", "MYODriver", "")
						myob18Params.Location = clCommon.GetReg(PROFILE & "\MYOB", "MYOFile", "C:\Accounting18\")
						myob18Params.EXELocation = clCommon.GetReg(PROFILE & "\MYOB", "EXEName", "C:\Accounting18\myob.exe")
						connectionDetails = myob18Params
					Else
						Dim myobBrivodexParams As RalleBex.GEMYOBBrivodexParams = New RalleBex.GEMYOBBrivodexParams
						myobBrivodexParams.DataLocations = clCommon.GetReg(PROFILE & "\MYOB", "myob_data_location", "M")

						connectionDetails = myobBrivodexParams
					End If
					' If NewConnect returns False, all the lookups below are skipped without a
					' message, leaving the placeholder lists.
					If clMYOBDB.NewConnect(connectionDetails) Then

						Dim myob_account As RalleBex.Tables.CYMELIA_19.Account
						Dim myob_category As RalleBex.Tables.CYMELIA.MYOB_Table
						Dim myob_item As RalleBex.Tables.CYMELIA.Item
						Dim myob_job As RalleBex.Tables.CYMELIA_19.Job
						Dim myob_shipmethod As RalleBex.Tables.CYMELIA.ShippingMethod

						' Each table object is bound to clMYOBDB through _ConnectedDatabase before
						' its GetRecords or GetDataObject is called.
						myob_account = New RalleBex.Tables.CYMELIA_19.Account
						myob_account._ConnectedDatabase = clMYOBDB


						' The version picks the table classes: a Brivodex Category for 2014, a
						' CostCentre table for the Case Else, and Item classes chosen the same
						' way.
						Select Case sMYOB_VERSION
							Case MYOB_VERSION_2011
								myob_category = Nothing
								myob_item = New RalleBex.Tables.CYMELIA_Brivodex.Item
							Case MYOB_VERSION_2014
								myob_category = New RalleBex.Tables.CYMELIA_Brivodex.Category("MYOB.Category", "AccountNumber", "MYOB.Import_Categories")
								myob_item = New RalleBex.Tables.CYMELIA_Brivodex.Item
							Case Else
								myob_category = New RalleBex.Tables.CYMELIA.CostCentre("MYOB.CostCentres", "CostCentreID", "MYOB.CostCentres")
								myob_item = New RalleBex.Tables.CYMELIA_19.Item
						End Select

						myob_category._ConnectedDatabase = clMYOBDB
						myob_item._ConnectedDatabase = clMYOBDB
						myob_job = New RalleBex.Tables.CYMELIA_19.Job("MYOB.Jobs", "JobNumber", "Myob.Import_Jobs")
						myob_job._ConnectedDatabase = clMYOBDB
						myob_shipmethod = New RalleBex.Tables.CYMELIA.ShippingMethod
						myob_shipmethod._ConnectedDatabase = clMYOBDB

						Try
							' Locations are read only through an ADO connection; without one the
							' default_location combo is disabled and keeps only its *None entry.
							If Not IsNothing(clMYOBDB._Connection) Then
								Dim myob_loc As RalleBex.Tables.CYMELIA.Location
								myob_loc = New RalleBex.Tables.CYMELIA.Location
								myob_loc._ConnectedDatabase = clMYOBDB

								oSQLRec = myob_loc.GetRecords
								If Not oSQLRec.EOF Then
									While Not oSQLRec.EOF
										iCounter = iCounter + 1
										' Commas in the name become spaces, because a comma would
										' split the entry; indexes count from 1 after the *None
										' entry at 0, and the value is LocationIdentification.
										sLocation = sLocation & "," & iCounter.ToString & "|" & oSQLRec.Fields("LocationName").Value.ToString.Replace(",", " ") & "|" & oSQLRec.Fields("LocationIdentification").Value.ToString
										oSQLRec.MoveNext()
									End While
								End If
								oSQLRec.Close()
							Else
								default_location.Enabled = False
							End If
						Catch ex As Exception
							MsgBox("Unhandled Error loading myob location suboptions, " & ex.Message, MsgBoxStyle.Exclamation)
						End Try

						Try
							If Not IsNothing(clMYOBDB._Connection) Then
								iCounter = 0
								' Only active accounts whose number starts with 4 and whose
								' AccountTypeID is D are offered; the label reads number - name
								' and the value is the number alone.
								oSQLRec = myob_account.GetRecords("WHERE AccountNumber LIKE '4%' AND IsInactive = 'N' AND AccountTypeID = 'D'", "", True)
								If Not oSQLRec.EOF Then
									While Not oSQLRec.EOF
										iCounter = iCounter + 1
										sIncomeAccount = sIncomeAccount & "," & iCounter.ToString & "|" & oSQLRec.Fields("AccountNumber").Value.ToString & " - " & oSQLRec.Fields("AccountName").Value & "|" & oSQLRec.Fields("AccountNumber").Value.ToString
										oSQLRec.MoveNext()
									End While
								End If

								oSQLRec.Close()
							ElseIf Not IsNothing(clMYOBDB._credentials) Then
								Dim myob_acc As RalleBex.Tables.CYMELIA_Brivodex.Account
								myob_acc = New RalleBex.Tables.CYMELIA_Brivodex.Account
								myob_acc._ConnectedDatabase = clMYOBDB
								Dim accounts() As MYOB.AccountRight.SDK.Contracts.Version2.GeneralLedger.Account = CType(myob_acc.GetDataObject("", ""), MYOB.AccountRight.SDK.Contracts.Version2.PagedCollection(Of MYOB.AccountRight.SDK.Contracts.Version2.GeneralLedger.Account)).Items
								For Each account As MYOB.AccountRight.SDK.Contracts.Version2.GeneralLedger.Account In accounts
									' This per-account Try drops an account that throws and
									' carries on. For example, an empty trimmed DisplayID makes
									' Substring(0, 1) raise ArgumentOutOfRangeException.
									Try

										' A non-header account with DisplayID 4-1000 and name
										' Sales becomes n|4-1000 - Sales|4-1000, where n is the
										' next counter value.
										If account.DisplayID.ToString.Trim.Substring(0, 1) = "4" And account.IsHeader = False Then
											iCounter = iCounter + 1
											sIncomeAccount = sIncomeAccount & "," & iCounter.ToString & "|" & account.DisplayID.ToString & " - " & account.Name.ToString & "|" & account.DisplayID.ToString
										End If

									Catch ex As Exception

									End Try
								Next
							End If
						Catch ex As Exception
							' Each list reports its own failure and does not stop the lists after
							' it; the inner exception's text is shown when one exists.
							If IsNothing(ex.InnerException) Then
								MsgBox("Unhandled Error loading myob account list suboptions, " & ex.Message)
							Else
								MsgBox("Unhandled Error loading myob account list suboptions, " & ex.InnerException.Message)
							End If
						End Try


						Try
							If Not IsNothing(clMYOBDB._Connection) Then
								iCounter = 0
								' Only active jobs are listed, with the job number as both label
								' and value.
								oSQLRec = myob_job.GetRecords("WHERE IsInactive = 'N'", "", True)
								If Not oSQLRec.EOF Then
									While Not oSQLRec.EOF
										iCounter = iCounter + 1
										sJobs = sJobs & "," & iCounter.ToString & "|" & oSQLRec.Fields("JobNumber").Value.ToString & "|" & oSQLRec.Fields("JobNumber").Value.ToString
										oSQLRec.MoveNext()
									End While
								End If

								oSQLRec.Close()
							ElseIf Not IsNothing(clMYOBDB._credentials) Then
								Dim myob_job2 As RalleBex.Tables.CYMELIA_Brivodex.Job
								myob_job2 = New RalleBex.Tables.CYMELIA_Brivodex.Job
								myob_job2._ConnectedDatabase = clMYOBDB
								' The SDK route adds every job in the returned Items, with the
								' number as both label and value.
								Dim jobs() As MYOB.AccountRight.SDK.Contracts.Version2.GeneralLedger.Job = CType(myob_job2.GetDataObject("", ""), MYOB.AccountRight.SDK.Contracts.Version2.PagedCollection(Of MYOB.AccountRight.SDK.Contracts.Version2.GeneralLedger.Job)).Items
								For Each job As MYOB.AccountRight.SDK.Contracts.Version2.GeneralLedger.Job In jobs
									iCounter = iCounter + 1
									sJobs = sJobs & "," & iCounter.ToString & "|" & job.Number.ToString & "|" & job.Number.ToString

								Next
							End If
						Catch ex As Exception
							If IsNothing(ex.InnerException) Then
								MsgBox("Unhandled Error loading myob job suboptions, " & ex.Message)
							Else
								MsgBox("Unhandled Error loading myob job suboptions, " & ex.InnerException.Message)
							End If

						End Try

						Try
							If Not IsNothing(clMYOBDB._Connection) Then
								iCounter = 0
								oSQLRec = myob_shipmethod.GetRecords("1", "")
								If Not oSQLRec.EOF Then
									While Not oSQLRec.EOF
										iCounter = iCounter + 1
										sShipVia = sShipVia & "," & iCounter.ToString & "|" & oSQLRec.Fields("ShippingMethod").Value.ToString & "|" & oSQLRec.Fields("ShippingMethod").Value.ToString
										oSQLRec.MoveNext()
									End While

									' Use MYOB Card is appended only when at least one method was
									' read and takes the next index; with three methods it becomes
									' 4|Use MYOB Card|U.
									sShipVia = sShipVia & "," & iCounter + 1 & "|Use MYOB Card|U"
								End If
								oSQLRec.Close()

							ElseIf Not IsNothing(clMYOBDB._credentials) Then
								' On the SDK route no shipping list is read and the combo is
								' disabled, so ship_via keeps only *None.
								ship_via.Enabled = False
							End If
						Catch ex As Exception
							If IsNothing(ex.InnerException) Then
								MsgBox("Unhandled Error loading myob shipping suboptions, " & ex.Message)
							Else
								MsgBox("Unhandled Error loading myob shipping suboptions, " & ex.InnerException.Message)
							End If

						End Try


						Try
							Dim myob_contact As RalleBex.Tables.CYMELIA.EmployeeCard
							' The employee table is bound before the connection check, but only
							' the ADO route reads from it.
							myob_contact = New RalleBex.Tables.CYMELIA.EmployeeCard("MYOB.Employees", "CardRecordID", "Myob.Import_Employee_Cards")
							myob_contact._ConnectedDatabase = clMYOBDB
							If Not IsNothing(clMYOBDB._Connection) Then
								iCounter = 0
								oSQLRec = myob_contact.GetRecords("", "", True)
								If Not oSQLRec.EOF Then
									While Not oSQLRec.EOF
										iCounter = iCounter + 1
										' The label is first and last name, trimmed and with
										' commas removed; the value is CardRecordID, and Use MYOB
										' Card follows as it does for shipping.
										sSalesperson = sSalesperson & "," & iCounter.ToString & "|" & Trim(oSQLRec.Fields("Firstname").Value.ToString & " " & oSQLRec.Fields("LastName").Value.ToString).Replace(",", "") & "|" & Trim(oSQLRec.Fields("CardRecordID").Value.ToString)
										oSQLRec.MoveNext()
									End While
									sSalesperson = sSalesperson & "," & iCounter + 1 & "|Use MYOB Card|U"
								End If
								oSQLRec.Close()
							ElseIf Not IsNothing(clMYOBDB._credentials) Then
								' The SDK route disables salesperson, leaving only *None.
								salesperson.Enabled = False
							End If
						Catch ex As Exception
							If IsNothing(ex.InnerException) Then
								MsgBox("Unhandled Error loading myob employee suboptions, " & ex.Message)
							Else
								MsgBox("Unhandled Error loading myob employee suboptions, " & ex.InnerException.Message)
							End If
						End Try


						Try
							If Not IsNothing(clMYOBDB._Connection) Then

								iCounter = 0
								oSQLRec = myob_category.GetRecords("", "", True)
								If Not oSQLRec.EOF Then
									While Not oSQLRec.EOF
										iCounter = iCounter + 1
										' Field names depend on the version: the 2011 setting
										' reads CategoryIdentification and CategoryName, and every
										' other setting reads the CostCentre fields, giving label
										' id - name and value id.
										If sMYOB_VERSION = MYOB_VERSION_2011 Then
											sCategories = sCategories & "," & iCounter.ToString & "|" & oSQLRec.Fields("CategoryIdentification").Value.ToString & " - " & oSQLRec.Fields("CategoryName").Value & "|" & oSQLRec.Fields("CategoryIdentification").Value.ToString
										Else
											sCategories = sCategories & "," & iCounter.ToString & "|" & oSQLRec.Fields("CostCentreIdentification").Value.ToString & " - " & oSQLRec.Fields("CostCentreName").Value & "|" & oSQLRec.Fields("CostCentreIdentification").Value.ToString
										End If
										oSQLRec.MoveNext()
									End While
								End If
								oSQLRec.Close()
							ElseIf Not IsNothing(clMYOBDB._credentials) Then
								' The SDK route uses DisplayID as both label and value.
								Dim myob_cat As RalleBex.Tables.CYMELIA_Brivodex.Category
								myob_cat = New RalleBex.Tables.CYMELIA_Brivodex.Category("MYOB.Category", "AccountNumber", "MYOB.Import_Categories")
								myob_cat._ConnectedDatabase = clMYOBDB
								Dim categories() As MYOB.AccountRight.SDK.Contracts.Version2.GeneralLedger.Category = CType(myob_cat.GetDataObject("", ""), MYOB.AccountRight.SDK.Contracts.Version2.PagedCollection(Of MYOB.AccountRight.SDK.Contracts.Version2.GeneralLedger.Category)).Items
								For Each Category As MYOB.AccountRight.SDK.Contracts.Version2.GeneralLedger.Category In categories
									iCounter = iCounter + 1
									sCategories = sCategories & "," & iCounter.ToString & "|" & Category.DisplayID.ToString & "|" & Category.DisplayID.ToString
								Next
							End If
						Catch ex As Exception
							If IsNothing(ex.InnerException) Then
								MsgBox("Unhandled Error loading myob category suboptions, " & ex.Message)
							Else
								MsgBox("Unhandled Error loading myob category suboptions, " & ex.InnerException.Message)
							End If

						End Try

						Try
							If Not IsNothing(clMYOBDB._Connection) Then
								' On the ADO route both tax-code combos are loaded straight from
								' this recordset through LoadComboItems rather than from a built
								' string.
								oSQLRec = clMYOBDB.GetRecordset("SELECT Taxcode FROM MYOB.Taxcodes ORDER BY Taxcode;", "")
								If Not oSQLRec.EOF Then
									clCommon.LoadComboItems(cust_taxcode, oSQLRec, "Taxcode", "Taxcode", "", "")

									clCommon.LoadComboItems(cust_freight_taxcode, oSQLRec, "Taxcode", "Taxcode", "", "")
								End If
								oSQLRec.Close()
							ElseIf Not IsNothing(clMYOBDB._credentials) Then
								Dim myob_tax As RalleBex.Tables.CYMELIA_Brivodex.Tax
								myob_tax = New RalleBex.Tables.CYMELIA_Brivodex.Tax
								myob_tax._ConnectedDatabase = clMYOBDB
								Dim taxCodes() As MYOB.AccountRight.SDK.Contracts.Version2.GeneralLedger.TaxCode = CType(myob_tax.GetDataObject("", ""), MYOB.AccountRight.SDK.Contracts.Version2.PagedCollection(Of MYOB.AccountRight.SDK.Contracts.Version2.GeneralLedger.TaxCode)).Items
								For Each taxcode As MYOB.AccountRight.SDK.Contracts.Version2.GeneralLedger.TaxCode In taxCodes
									iCounter = iCounter + 1
									' The first SDK tax code is written without a leading comma,
									' because sTaxCodeList starts empty, unlike the lists seeded
									' with a placeholder.
									If sTaxCodeList <> "" Then
										sTaxCodeList = sTaxCodeList & "," & iCounter.ToString & "|" & taxcode.Code.ToString & "|" & taxcode.Code.ToString
									Else
										sTaxCodeList = sTaxCodeList & iCounter.ToString & "|" & taxcode.Code.ToString & "|" & taxcode.Code.ToString
									End If
								Next
								AddToComboList("cust_taxcode", sTaxCodeList)

								AddToComboList("cust_freight_taxcode", sTaxCodeList)
							End If
						Catch ex As Exception


							If IsNothing(ex.InnerException) Then
								MsgBox("Unhandled Error loading myob tax suboptions, " & ex.Message)
							Else
								MsgBox("Unhandled Error loading myob tax suboptions, " & ex.InnerException.Message)
							End If

						End Try


					End If
				End If
			Catch ex As Exception
				If IsNothing(ex.InnerException) Then
					MsgBox("Unhandled Error loading myob suboptions, " & ex.Message)
				Else
					MsgBox("Unhandled Error loading myob suboptions, " & ex.InnerException.Message)
				End If

			End Try

			' This block runs whether or not the connection above was attempted. Its Catch shows
			' the error and leaves default_price_level unset if anything here throws.
			Try

				' This block uses whichever of _Connection or _credentials is set;
				' default_price_level gets the six fixed levels PLA to PLF when no rows are read
				' or there is no ADO connection.
				If Not IsNothing(clMYOBDB._Connection) Then

					iCounter = 0
					Dim price_Levels As RalleBex.Tables.CYMELIA.PriceLevel
					price_Levels = New RalleBex.Tables.CYMELIA.PriceLevel
					price_Levels._ConnectedDatabase = clMYOBDB

					' Only levels whose ID starts with P and whose Description is not Special are
					' read.
					oSQLRec = price_Levels.GetRecords(" WHERE LEFT(PriceLevelID, 1) = 'P' AND Description <> 'Special' ", "", True)
					If Not oSQLRec.EOF Then
						While Not oSQLRec.EOF
							' The first row is written at index 0 with no comma and later rows
							' increment first, so three rows get indexes 0, 1 and 2.
							If sDefaultPriceLevel <> "" Then
								iCounter = iCounter + 1
								sDefaultPriceLevel = sDefaultPriceLevel & "," & iCounter.ToString & "|" & oSQLRec.Fields("Description").Value & "|" & oSQLRec.Fields("PriceLevelID").Value.ToString
							Else
								sDefaultPriceLevel = sDefaultPriceLevel & iCounter.ToString & "|" & oSQLRec.Fields("Description").Value & "|" & oSQLRec.Fields("PriceLevelID").Value.ToString
							End If
							oSQLRec.MoveNext()
						End While

						AddToComboList("default_price_level", sDefaultPriceLevel)
					Else
						AddToComboList("default_price_level", "0|Level 1|PLA,1|Level 2|PLB,2|Level 3|PLC,2|Level 4|PLD,2|Level 5|PLE,2|Level 6|PLF")
					End If
					oSQLRec.Close()


				ElseIf Not IsNothing(clMYOBDB._credentials) Then
					' On the SDK route the category list is rebuilt here in sCategories, which
					' fills category_text below.
					sCategories = "|No Category|"
					iCounter = 0
					Dim myob_category As RalleBex.Tables.CYMELIA_Brivodex.Category
					myob_category = New RalleBex.Tables.CYMELIA_Brivodex.Category("MYOB.Category", "AccountNumber", "MYOB.Import_Categories")
					myob_category._ConnectedDatabase = clMYOBDB
					Dim categories() As MYOB.AccountRight.SDK.Contracts.Version2.GeneralLedger.Category = CType(myob_category.GetDataObject("", ""), MYOB.AccountRight.SDK.Contracts.Version2.PagedCollection(Of MYOB.AccountRight.SDK.Contracts.Version2.GeneralLedger.Category)).Items
					For Each Category As MYOB.AccountRight.SDK.Contracts.Version2.GeneralLedger.Category In categories
						iCounter = iCounter + 1
						sCategories = sCategories & "," & iCounter.ToString & "|" & Category.DisplayID.ToString & "|" & Category.DisplayID.ToString
					Next
					AddToComboList("default_price_level", "0|Level 1|PLA,1|Level 2|PLB,2|Level 3|PLC,2|Level 4|PLD,2|Level 5|PLE,2|Level 6|PLF")
				Else
					' With neither a connection nor credentials, existing_categories is added
					' again alongside the fixed price levels.
					AddToComboList("existing_categories", "0|Should be overwritten|0,1|Should be Ignored|1,2|Do not sync|2")
					AddToComboList("default_price_level", "0|Level 1|PLA,1|Level 2|PLB,2|Level 3|PLC,2|Level 4|PLD,2|Level 5|PLE,2|Level 6|PLF")

				End If
			Catch ex As Exception

				If IsNothing(ex.InnerException) Then
					MsgBox("Unhandled Error loading myob price level suboptions, " & ex.Message)
				Else
					MsgBox("Unhandled Error loading myob price level suboptions, " & ex.InnerException.Message)
				End If
			End Try

			' The collected lists are handed over last, so each combo gets its placeholder plus
			' whatever rows were read, even when some or all of the MYOB reads failed.
			AddToComboList("default_location", sLocation)
			AddToComboList("cash_customer", sCashCustomer)
			AddToComboList("id_header", sIDFields)
			AddToComboList("income_account", sIncomeAccount)

			' On the SDK route sCategories holds the list rebuilt in the price-level block;
			' otherwise it holds the ADO rows or just No Category.
			AddToComboList("category_text", sCategories)
			AddToComboList("job_id", sJobs)
			AddToComboList("ship_via", sShipVia)
			AddToComboList("salesperson", sSalesperson)


		Catch ex As Exception

			' Catches anything thrown outside the inner Try blocks, such as in the fixed lists or
			' the final AddToComboList calls; combos filled before the failure stay filled.
			MsgBox("Unhandled Error loading myob options, " & ex.Message, MsgBoxStyle.Exclamation)
		End Try


	End Sub

End Class
