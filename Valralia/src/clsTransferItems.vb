' Synchronises active, sold items from the MYOB accounting data into the website's item table.
' Derived classes supply the per-item write, image upload and orphan removal. RunFunction first
' loads the website's items as "name:row_version" keys through GetItemList. It then reads items
' from a MYOB19 recordset, or from the Brivodex API when no MYOB19 settings exist, and hands only
' items with no matching key to AddItem or AddBrivodexItem. DeactivateProducts and RemoveOrphans
' run before the per-item work, and every transferred or unchanged item number is later passed to
' ActivateProducts. GetPrice keeps a lazily built price cache shared across calls.
Imports ADODB
Imports RalleBex
Imports RalleBex.Tables
Imports RalleBex.Common
Imports System.Collections.Specialized
Imports System.Reflection
Imports MYOB.AccountRight.SDK.Contracts.Version2
Imports MYOB.AccountRight.SDK.Contracts.Version2.Inventory
Imports RalleBex.Tables.GenericEntites
Imports RalleBex.Tables.GenericEntites.MYOB19
Imports RalleBex.Tables.CYMELIA_19
Imports IxraVel
Imports RalleBex.Tables.CYMELIA_Brivodex

Public MustInherit Class clsTransferItems
	Inherits clsUSTransfer


	Public Sub New()
		MyBase.New()
		Me._Description = "Items"
	End Sub

	''' <summary>
	''' Website item table that every step reads and writes through. Nothing in this class creates
	''' it, so it must be assigned before RunFunction, which dereferences it without a check.
	''' </summary>
	Public DatabaseItemRecord As GenericTable

	''' <summary>
	''' Reset to False at the start of each RunFunction and never set to True in this class. When it
	''' is True after the MYOB19 first pass, the recordset is walked again with run number 2.
	''' </summary>
	Protected bolNeedsSecondRun As Boolean = False

	Protected MustOverride Function RemoveOrphans() As Boolean

	''' <summary>
	''' Returns Cancel, Fail or rowReturn, except where Exit Function leaves it with
	''' TransferStatus's zero value. That happens when no category list is set, when the MYOB19
	''' query is empty, when cancelling during the second run, or on the Brivodex early exits. The
	''' Finally block disconnects FTP on every exit path, including early returns.
	''' </summary>
	Public Overrides Function RunFunction(ByRef pwProgressWindow As ProgressWindow, ByRef FormProgressBar As ProgressBar, ByRef lblStatusLabel As ToolStripStatusLabel) As TransferStatus
		Try
			lblStatusLabel.Text = "Transferring Items"
			Application.DoEvents()
			Dim intItemAddCounter As Integer = 0
			Dim intFailedCounter As Integer = 0
			Dim intSkippedCounter As Integer = 0
			Dim rstRecordset As Recordset

			'connect to MYOB and find all items
			Dim clsMYOB As New clsMYOBConnection
			Dim clsMYSQL_NET As New clsMYSQLNetConnection

			Dim MyOBitemRecord As CYMELIA.Item

			Dim bolTransferred As Boolean
			' This starts at -1. Only the Brivodex path sets it to Fail for individual item
			' failures; the MYOB19 path returns it unchanged unless an exception occurs.
			Dim rowReturn As TransferStatus = -1

			clsMYOB.BindDB(MYOBDB)

			clsMYSQL_NET.BindDB(MYSQLDB)

			Dim intOffSet As Integer = TimeZone.CurrentTimeZone.GetUtcOffset(Date.Now).Hours
			Dim strDisplayWhere As String
			Dim strOrderBy As String = ""

			Dim oParams As New GEItemParams
			oParams.ProgramDataPath = VALRALIA_TEMP_PATH

			' Category and manufacturer lists and the Parent SKU field are looked up by name. A
			' result of 0 means the setting is not chosen.
			Dim lngItemListID As Integer = GetCustomListNumberID("Item Category")
			Dim lngItemManufacturerListID As Integer = GetCustomListNumberID("Item Manufacturer")
			oParams.ParentSkuField = GetCustomFieldNumberID("Parent SKU")

			' Items are selected by their category list, so without one there is nothing to filter
			' on and the transfer stops before touching the website.
			If lngItemListID = 0 Then
				_LogErrors.AddGenericError(Nothing, Me.GetType().Name, MethodBase.GetCurrentMethod().Name, ErrorSeverity.High, "Unable to transfer items.  You haven't selected a custom list in MYOB for the categories", "")
				Exit Function
			End If

			Dim aryWebsiteItemList As ArrayList
			Dim dtaDataTable As DataTable
			Dim strNot As String = ""
			bolNeedsSecondRun = False
			lblStatusLabel.Text = "Transferring Items (Loading Item list from Website...please wait)"
			Application.DoEvents()

			DatabaseItemRecord._ConnectedDatabase = Me.MYSQLDB

			dtaDataTable = DatabaseItemRecord.GetDataRecords("", "", True)
			If IsNothing(dtaDataTable) Then
				_LogErrors.AddGenericError(Nothing, Me.GetType().Name, MethodBase.GetCurrentMethod().Name, ErrorSeverity.High, "Unable to load item list from the website, cannot sync products.", "")
				Return TransferStatus.Fail
			End If
			' A Nothing result comes from a load error or from a cancel during GetItemList, and
			' both are reported as failure.
			aryWebsiteItemList = Me.GetItemList(dtaDataTable)

			If IsNothing(aryWebsiteItemList) Then
				_LogErrors.AddGenericError(Nothing, Me.GetType().Name, MethodBase.GetCurrentMethod().Name, ErrorSeverity.High, "Unable to setup item list from the website, cannot sync products.", "")
				Return TransferStatus.Fail
			End If
			lblStatusLabel.Text = "Transferring Items (Loading Item list from MYOB...please wait)"
			Application.DoEvents()

			FormProgressBar.Value = 0

			If Not IsNothing(VALRALIA_OPTIONS.Accounting.MYOB19) Then
				Try
					MyOBitemRecord = New CYMELIA_19.Item

					If oParams.ParentSkuField > 0 Then
						' Example: with list 3 and Parent SKU field 5 this becomes "... AND
						' (CustomList3ID > 0 OR CustomField5 <> '') ". Ordering by CustomField5
						' first keeps items that share a parent SKU next to each other.
						strDisplayWhere = " WHERE IsInactive = 'N' AND ItemIsSold = 'Y' AND (CustomList" & lngItemListID.ToString & "ID > 0 OR CustomField" & oParams.ParentSkuField.ToString & " <> '') "
						strOrderBy = "ORDER BY CustomField" & oParams.ParentSkuField.ToString & ", " & MyOBitemRecord._INDEX_FIELD & " "
					Else
						strDisplayWhere = " WHERE IsInactive = 'N' AND ItemIsSold = 'Y' AND (CustomList" & lngItemListID.ToString & "ID > 0) "
						strOrderBy = " ORDER BY " & MyOBitemRecord._INDEX_FIELD & " "
					End If

					MyOBitemRecord._ConnectedDatabase = Me.MYOBDB
					rstRecordset = MyOBitemRecord.GetRecords(strDisplayWhere, strOrderBy, True)

					If rstRecordset.EOF <> True Then
						'variable used to store order of item records inseached to connect Perant SKU to Child SKU
						Dim aryOrder As GEMYOB19Item() = Nothing
						Dim item As GEMYOB19Item
						While rstRecordset.EOF = False
							item = New GEMYOB19Item
							If item.LoadRecordset(rstRecordset) = True Then
								clCommon.AddToArray(aryOrder, item)
							End If
							rstRecordset.MoveNext()
						End While
						' The recordset was read to its end while building the item array, so it
						' is rewound before counting and the main pass.
						rstRecordset.MoveFirst()

						' Non-sellable stock per item is loaded only for the "U" stock-on-hand
						' setting and left in a field for derived classes.
						If VALRALIA_OPTIONS.Accounting.Current.Items.qty_stock_on_hand = "U" Then
							nvcNonSellableItemQty = MyOBitemRecord.getNonSellableItemLocationQuantities
						End If
						FormProgressBar.Maximum = rstRecordset.RecordCount
						lblStatusLabel.Text = "Transferring Items " & FormProgressBar.Value & " of " & FormProgressBar.Maximum
						If bolGlobalCancel = True Then
							Return TransferStatus.Cancel
						End If
						'upload all of the images and scripts that we do export
						If VALRALIA_OPTIONS.ShoppingCart.Current.Items.transfer_images = True AndAlso rstRecordset.EOF = False Then
							Try
								With Me.MyFTPControl
									.hostname = VALRALIA_OPTIONS.ShoppingCart.Current.FTP.ftp_host
									.username = VALRALIA_OPTIONS.ShoppingCart.Current.FTP.ftp_username
									.password = VALRALIA_OPTIONS.ShoppingCart.Current.FTP.ftp_password
									.port = VALRALIA_OPTIONS.ShoppingCart.Current.FTP.ftp_port
									.Passive = VALRALIA_OPTIONS.ShoppingCart.Current.FTP.use_passive
									.Connect()
									If Not .IsConnected Then
										_LogErrors.AddGenericError(Nothing, Me.GetType().Name, MethodBase.GetCurrentMethod().Name, ErrorSeverity.Normal, "Unable to connect to FTP server: " & .LastErrorText(), "")
										Return TransferStatus.Fail
									End If
								End With
							Catch ex As Exception
								_LogErrors.AddGenericError(ex, Me.GetType().Name, MethodBase.GetCurrentMethod().Name, ErrorSeverity.Normal, "Unable to connect to FTP server", "")
								Return TransferStatus.Fail
							End Try
						End If


						' Late-bound call resolved at runtime on whatever type DatabaseItemRecord
						' holds. It runs before any item is processed, while ActivateProducts
						' later receives only the item numbers collected in strNot.
						CallByName(DatabaseItemRecord, "DeactivateProducts", CallType.Method)

						Me.RemoveOrphans()


						While rstRecordset.EOF = False
							If bolGlobalCancel = True Then
								Return TransferStatus.Cancel
							End If

							' Example: MYOB item "A100" with change control "7" gives "A100:7". If
							' the website list holds that key, IndexOf returns 1 or more and the
							' item counts as skipped. Otherwise IndexOf returns -1, and the ""
							' placeholder at index 0 keeps "<= 0" meaning "not on the website".
							If aryWebsiteItemList.IndexOf(rstRecordset.Fields("ItemNumber").Value & ":" & rstRecordset.Fields("ChangeControl").Value) <= 0 Then
								item = New GEMYOB19Item
								' AddItem receives the loaded item, or Nothing if LoadRecordset
								' failed, together with the recordset positioned on the same row.
								bolTransferred = AddItem(If(item.LoadRecordset(rstRecordset), item, Nothing), rstRecordset, MYSQLDB, oParams, Me.MyFTPControl, pwProgressWindow, FormProgressBar, lblStatusLabel)
								If bolTransferred Then
									' strNot grows as "'A100','B200'," with quotes added but not
									' escaped. Both transferred and skipped items are added, so
									' both are reactivated later.
									strNot &= "'" & rstRecordset.Fields("ItemNumber").Value & "',"
									intItemAddCounter += 1
								Else
									intFailedCounter += 1
								End If
							Else
								strNot &= "'" & rstRecordset.Fields("ItemNumber").Value & "',"
								intSkippedCounter += 1
							End If
							' UI updates are isolated in their own Try so a progress-bar error,
							' such as exceeding Maximum, does not stop the transfer.
							Try
								FormProgressBar.Increment(1)
								lblStatusLabel.Text = "Transferring Items " & FormProgressBar.Value & " of " & FormProgressBar.Maximum & " (Succeeded: " & intItemAddCounter & ", Skipped: " & intSkippedCounter & ", Failed: " & intFailedCounter & ")"
								Application.DoEvents()
							Catch ex As Exception

							End Try
							rstRecordset.MoveNext()
						End While

						FormProgressBar.Value = 0
						lblStatusLabel.Text = "Transferring Items (second run) " & FormProgressBar.Value & " of " & FormProgressBar.Maximum
						Application.DoEvents()

						If bolNeedsSecondRun = True Then
							' The website list is reloaded so the second pass compares against
							' rows written during the first pass.
							dtaDataTable = Me.DatabaseItemRecord.GetDataRecords("", "", True)
							aryWebsiteItemList = Me.GetItemList(dtaDataTable)

							rstRecordset.MoveFirst()
							While rstRecordset.EOF = False
								If bolGlobalCancel = True Then
									Exit Function
								End If
								If aryWebsiteItemList.IndexOf(rstRecordset.Fields("ItemNumber").Value & ":" & rstRecordset.Fields("ChangeControl").Value) <= 0 Then
									' The second pass gives AddItem no loaded item and run number
									' 2, and its results are not counted in the totals.
									bolTransferred = AddItem(Nothing, rstRecordset, MYSQLDB, oParams, Me.MyFTPControl, pwProgressWindow, FormProgressBar, lblStatusLabel, 2)
								End If
								' The InStr check stops an item number already collected in the
								' first pass from being added twice.
								If InStr(strNot, "'" & rstRecordset.Fields("ItemNumber").Value & "',") < 1 Then
									strNot &= "'" & rstRecordset.Fields("ItemNumber").Value & "',"
								End If

								Try
									FormProgressBar.Increment(1)
									lblStatusLabel.Text = "Transferring Items (second run) " & FormProgressBar.Value & " of " & FormProgressBar.Maximum & " (Succeeded: " & intItemAddCounter & ", Skipped: " & intSkippedCounter & ", Failed: " & intFailedCounter & ")"
									Application.DoEvents()
								Catch ex As Exception

								End Try
								rstRecordset.MoveNext()
							End While
						End If
					Else
						Exit Function
					End If
				Catch ex As Exception
					_LogErrors.AddGenericError(ex, Me.GetType().Name, MethodBase.GetCurrentMethod().Name, ErrorSeverity.High, "Unhandled Error Transferring MYOB19 Items", "")
					Return TransferStatus.Fail
				End Try
			Else

				'Brivodex updates
				Try
					Dim BrivodexItemRecord As New Tables.CYMELIA_Brivodex.Item
					Dim intXStart As Integer = 0
					BrivodexItemRecord._ConnectedDatabase = MYOBDB
					MyOBitemRecord = BrivodexItemRecord
					Do
						'get the next batch of items from the API service - 500 are returned per call, and will always starting with item 1 and will never be empty even if the end index is reached.
						If oParams.ParentSkuField > 0 Then
							' OData filter for the API. Example: list 3 with Parent SKU field 5
							' gives "$filter=IsActive eq true and IsSold eq true and (CustomList3
							' ne null or CustomField5 ne null) ". Ordering by Number with
							' $skip/$top requests 500 items starting at intXStart.
							strDisplayWhere = "$filter=IsActive eq true and IsSold eq true and (CustomList" & lngItemListID.ToString & " ne null or CustomField" & oParams.ParentSkuField.ToString & " ne null) "
						Else
							strDisplayWhere = "$filter=IsActive eq true and IsSold eq true and CustomList" & lngItemListID.ToString & " ne null "
						End If
						strDisplayWhere = strDisplayWhere & "&$orderby=Number" & "&$skip=" & intXStart & "&$top=500"


						Dim BrivodexItemRecord2 As New Tables.CYMELIA_Brivodex.Item
						BrivodexItemRecord2._ConnectedDatabase = Me.MYOBDB
						oParams.Criteria = New List(Of String)
						oParams.Criteria.Add(strDisplayWhere)
						Dim oItems = BrivodexItemRecord2.getBaseItems(strDisplayWhere)

						'get the number of records and exit if there are none left
						If oItems Is Nothing Then Exit Function
						' Maximum is set to the size of the batch just returned, and the paging
						' check below compares against that value.
						FormProgressBar.Maximum = oItems.count
						CallByName(Me.DatabaseItemRecord, "DeactivateProducts", CallType.Method)
						Me.RemoveOrphans()

						' I am assuming none of the properties of the datalist match the recordset columns here, so do a proper mapping.
						For Each item As MYOB.AccountRight.SDK.Contracts.Version2.Inventory.Item In oItems
							If bolGlobalCancel = True Then
								Exit Function
							End If
							' Brivodex items are matched on Number and RowVersion, against the
							' same "name:row_version" keys.
							If aryWebsiteItemList.IndexOf(item.Number & ":" & item.RowVersion) <= 0 Then
								Try
									' Unlike the MYOB19 path, an item failure here also sets
									' rowReturn to Fail, so the whole run reports failure even
									' though the other items continue.
									bolTransferred = AddBrivodexItem(item, MYSQLDB, Me.MyFTPControl, FormProgressBar, lblStatusLabel)
									If bolTransferred Then
										strNot &= "'" & item.Number & "',"
										intItemAddCounter += 1
									Else
										intFailedCounter += 1
										rowReturn = TransferStatus.Fail
									End If
								Catch ex As Exception
									_LogErrors.AddGenericError(ex, Me.GetType().Name, MethodBase.GetCurrentMethod().Name, ErrorSeverity.Low, "Unhandled Error Adding Item", "Item: " & item.Number)
									intFailedCounter += 1
									rowReturn = TransferStatus.Fail
								End Try
							Else
								strNot &= "'" & item.Number & "',"
								intSkippedCounter += 1
							End If
							Try
								FormProgressBar.Increment(1)
								lblStatusLabel.Text = "Transferring Items " & FormProgressBar.Value & " of " & FormProgressBar.Maximum & " (Succeeded: " & intItemAddCounter & ", Skipped: " & intSkippedCounter & ", Failed: " & intFailedCounter & ")"
								Application.DoEvents()
							Catch ex As Exception

							End Try


						Next
						If intXStart + 500 >= FormProgressBar.Maximum Then
							Exit Do
						End If
						intXStart += 500
					Loop

					lblStatusLabel.Text = "Transferring Items (second run) " & FormProgressBar.Value & " of " & FormProgressBar.Maximum
					Application.DoEvents()
				Catch ex As Exception
					_LogErrors.AddGenericError(ex, Me.GetType().Name, MethodBase.GetCurrentMethod().Name, ErrorSeverity.High, "Unhandled Error Transferring Brivodex Items", "")
					Return TransferStatus.Fail
				End Try
			End If

			If bolGlobalCancel = True Then Exit Function
			'activate list of current imports


			Try
				' The collected list goes to ActivateProducts only when non-empty and not
				' cancelled. A failure here is logged but does not change the returned status.
				strNot = clCommon.Chop(strNot)
				If strNot <> "" Then
					If bolGlobalCancel = True Then
						Return TransferStatus.Cancel
					End If
					CallByName(DatabaseItemRecord, "ActivateProducts", CallType.Method, strNot)
				End If
			Catch ex As Exception
				_LogErrors.AddGenericError(ex, Me.GetType().Name, MethodBase.GetCurrentMethod().Name, ErrorSeverity.High, "Unhandled Error Activating Items", "")
			End Try

			' Disconnecting here and again in Finally is harmless, because both are guarded by
			' IsConnected.
			If MyFTPControl.IsConnected() = True Then MyFTPControl.Disconnect()

			Return rowReturn

		Catch ex As Exception
			_LogErrors.AddGenericError(ex, Me.GetType().Name, MethodBase.GetCurrentMethod().Name, ErrorSeverity.High, "Unhandled Error", "")
			Return TransferStatus.Fail
		Finally
			If MyFTPControl.IsConnected() = True Then MyFTPControl.Disconnect()
		End Try

	End Function


	Protected WithEvents MyFTPControl As New clsFTP

	''' <summary>
	''' The default returns False, so a derived class that does not override this counts every
	''' Brivodex item as failed and ends the run as Fail.
	''' </summary>
	Protected Overridable Function AddBrivodexItem(oitem As MYOB.AccountRight.SDK.Contracts.Version2.Inventory.Item, ByRef MySQLDB As Tables.clsDatabase, ByRef MyFTPControl As clsFTP, ByRef FormProgressBar As ProgressBar, ByRef lblStatusLabel As ToolStripStatusLabel, Optional intRunNumber As Integer = 1) As Boolean
		Return False
	End Function


	Protected nvcItemPrices As NameValueCollection
	Protected nvcNonSellableItemQty As NameValueCollection


	''' <summary>
	''' Builds the key list "name:row_version" from each website row, with "" inserted at index 0 so
	''' real entries start at index 1. The row-version column can be renamed through the optional
	''' argument. Cancelling mid-way returns Nothing.
	''' </summary>
	Protected Function GetItemList(dtaDataTable As DataTable, Optional sRowVersionColumn As String = "row_version") As ArrayList

		Try
			Dim aryWebsiteItemList As New ArrayList
			aryWebsiteItemList.Insert(0, "")
			If dtaDataTable Is Nothing Then
				_LogErrors.AddGenericError(Nothing, Me.GetType().Name, MethodBase.GetCurrentMethod().Name, ErrorSeverity.High, "Empty website item list was received, cannot continue", "")
				Return Nothing
			End If

			For Each row As DataRow In dtaDataTable.Rows
				If bolGlobalCancel = True Then
					Return Nothing
				End If
				' DoEvents per row keeps the window responsive and lets the cancel flag set by the
				' UI be seen on the next row.
				aryWebsiteItemList.Add(row(Me.DatabaseItemRecord._NAME_FIELD).ToString & ":" & row(sRowVersionColumn).ToString)
				Application.DoEvents()
			Next
			Return Me.GetExtraItems(aryWebsiteItemList)
		Catch ex As Exception
			_LogErrors.AddGenericError(ex, Me.GetType().Name, MethodBase.GetCurrentMethod().Name, ErrorSeverity.High, "Unhandled Error", "")
			Return Nothing
		End Try

	End Function

	''' <summary>
	''' Hook for derived classes to add keys before matching. The base version returns the list
	''' unchanged.
	''' </summary>
	Protected Overridable Function GetExtraItems(varItemList As ArrayList) As ArrayList
		Return varItemList
	End Function

	''' <summary>
	''' On first call, all selling prices for the configured default price level at quantity break 1
	''' are loaded into nvcItemPrices. Later calls only look up "I:" plus the item ID. A missing ID
	''' yields Nothing, which becomes 0 as a Double.
	''' </summary>
	Protected Overridable Function GetPrice(iItemID As Integer) As Double
		Try

			If nvcItemPrices Is Nothing Then
				nvcItemPrices = New NameValueCollection
				' Single quotes in the price level are doubled so the value stays inside the SQL
				' string literal.
				Dim rstRecordset As Recordset = Me.MYOBDB.GetRecordset("SELECT ItemID, SellingPrice FROM MYOB.ItemPrices WHERE PriceLevelNameID = '" & Replace(VALRALIA_OPTIONS.Accounting.Current.Items.default_price_level, "'", "''") & "' AND QuantityBreak = 1 ", "")
				Do While rstRecordset.EOF = False
					nvcItemPrices.Add("I:" & rstRecordset.Fields("ItemID").Value, rstRecordset.Fields("SellingPrice").Value)
					rstRecordset.MoveNext()
				Loop
			End If

			Return nvcItemPrices.Item("I:" & iItemID)

		Catch ex As Exception
			' Clearing the cache on error makes the next call rebuild it rather than reuse a
			' partial one.
			nvcItemPrices = Nothing
			_LogErrors.AddGenericError(ex, Me.GetType().Name, MethodBase.GetCurrentMethod().Name, ErrorSeverity.Normal, "Unable to load item price", "Item: " & iItemID)
			Return Nothing
		End Try
	End Function


	''' <summary>
	''' Called once per new or changed MYOB19 item, and again with run number 2 on the second pass.
	''' Returning True both counts the item and queues it for ActivateProducts.
	''' </summary>
	Protected MustOverride Function AddItem(gcItem As GEItem, rstRecordset As Recordset, ByRef MySQLDB As Tables.clsDatabase, oParams As GEItemParams, ByRef MyFTPControl As clsFTP, ByRef pwProgressWindow As ProgressWindow, ByRef FormProgressBar As ProgressBar, ByRef lblStatusLabel As ToolStripStatusLabel, Optional intRunNumber As Integer = 1) As Boolean

	Public MustOverride Function TransferImage(rstRecordset As Recordset, ProductSku As String, ByRef ftpcontrol As clsFTP, Optional CreateThumbnail As Boolean = True) As Boolean

End Class
