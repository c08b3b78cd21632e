' Runs the NetSuite saved searches listed in the dashboard options and records how many rows each
' returns. RunFunction splits the comma-separated item and transaction search IDs and looks up
' display names through GetNetsuiteSearchNames. It then runs each search with up to three
' attempts, logging either a count notice or a warning and updating the progress window's success
' and failure tallies. GetNetsuiteSearchNames caches each fetched search list in dicSearchTypes,
' so repeated lookups of the same type reuse it. The bolGlobalCancel flag is checked after every
' search so the run can stop early.
Imports RalleBex

Public Class clsVM_to_NS_DashboardReports
	Inherits IxraVel.clsUSTransfer

	Public Sub New()
		_Description = "Dashboard Reports"
	End Sub

	Public Overrides ReadOnly Property IsEnabled As Boolean
		Get
			' The options are strings, so Count() counts characters here; the transfer is enabled
			' when either ID list is non-empty.
			Return VALRALIA_OPTIONS.Accounting.Netsuite.Dashboard.dashboard_item_search_ids.Count() + VALRALIA_OPTIONS.Accounting.Netsuite.Dashboard.dashboard_transaction_search_ids.Count() > 0
		End Get
	End Property

	Public Overrides Function RunFunction(ByRef pwProgressWindow As ProgressWindow, ByRef FormProgressBar As ProgressBar, ByRef lblStatusLabel As ToolStripStatusLabel) As IxraVel.TransferStatus
		Try
			pwProgressWindow.Reset()
			pwProgressWindow.ProcessName.Text = _Description
			pwProgressWindow.TransferDirectionImage.Image = My.Resources.transfer_direction_left
			pwProgressWindow.ProcessImage.Image = My.Resources.transfer_dashboard
			System.Windows.Forms.Application.DoEvents()

			' Only a failed search sets this to HadErrors, so a run where every search succeeds
			' returns UNDEFINED.
			Dim tsTransferStatus As IxraVel.TransferStatus = IxraVel.TransferStatus.UNDEFINED

			Dim intLastInsertID As Integer = 0

			Dim sItemSearchIDs As String = VALRALIA_OPTIONS.Accounting.Netsuite.Dashboard.dashboard_item_search_ids
			Dim sTransactionSearchIDs As String = VALRALIA_OPTIONS.Accounting.Netsuite.Dashboard.dashboard_transaction_search_ids

			Dim nsItemSearchTransactionHeaderSearchAdvanced As New com.netsuite.webservices.TransactionSearchAdvanced
			Dim nsItemSearchItemSearchAdvanced As New com.netsuite.webservices.ItemSearchAdvanced

			Dim nsTable As New Tables.NetsuiteTables.NonSerializedNetsuiteItem
			nsTable._NetSuiteConnection = Me.NETSUITE_CONNECTION

			' Both search loops go through this one table object, which is the same instance as
			' nsTable.
			Dim nsSubTable As Tables.NetsuiteTables.NonSerializedNetsuiteItem = nsTable

			' The progress maximum is the total number of IDs across both lists; for example,
			' "12,34" and "56" give 3. Names are loaded only for a list that is not blank.
			Dim intSearchTypeSum As Integer = 0
			Dim dicSearchNames As New Dictionary(Of Integer, String)
			If sItemSearchIDs.Trim.Length > 0 Then
				' The field-name arguments are left out, so the defaults "name" and "InternalID"
				' are read from each search record.
				Call GetNetsuiteSearchNames(Of Tables.NetsuiteTables.NetsuiteSearch)(dicSearchNames, , , com.netsuite.webservices.SearchRecordType.item)
				intSearchTypeSum = intSearchTypeSum + sItemSearchIDs.Split(",").Count()
			End If

			If sTransactionSearchIDs.Trim.Length > 0 Then
				Call GetNetsuiteSearchNames(Of Tables.NetsuiteTables.NetsuiteSearch)(dicSearchNames, , , com.netsuite.webservices.SearchRecordType.transaction)
				intSearchTypeSum = intSearchTypeSum + sTransactionSearchIDs.Split(",").Count()
			End If



			With pwProgressWindow.ProcessTaskProgressBar
				.Value = 0
				.Maximum = intSearchTypeSum
				pwProgressWindow.ProcessTaskProgress.Text = pwProgressWindow.ProcessName.Text & " (Item) (" & .Value & "/" & .Maximum & ")"
				System.Windows.Forms.Application.DoEvents()
			End With

			Dim com_netsuite_webservices_ItemSearchRows() As com.netsuite.webservices.SearchRow
			If sItemSearchIDs.Trim.Length > 0 Then
				For Each sSearchID As String In sItemSearchIDs.Split(",")
					' The same search object is reused, and each pass only replaces its saved
					' search ID.
					nsItemSearchItemSearchAdvanced.savedSearchId = sSearchID

					Dim sName As String = ""
					' The string ID is converted to the dictionary's Integer key, so a non-numeric
					' entry throws and ends the run through the outer Catch with HadErrors.
					If dicSearchNames.ContainsKey(sSearchID) Then
						sName = dicSearchNames.Item(sSearchID)
					Else
						sName = "Unknown Search"
					End If
					pwProgressWindow.ProcessTaskProgress.Text = pwProgressWindow.ProcessName.Text + " (Item) - " & sName
					System.Windows.Forms.Application.DoEvents()

					intLastInsertID = 0
					' intLastInsertID counts attempts here: the loop stops on the first result
					' that is not Nothing or after the third try, with no wait between tries other
					' than DoEvents.
					Do
						System.Windows.Forms.Application.DoEvents()
						intLastInsertID = intLastInsertID + 1
						com_netsuite_webservices_ItemSearchRows = nsSubTable.getItemsFromSavedSearch(nsItemSearchItemSearchAdvanced, 100)
						If IsNothing(com_netsuite_webservices_ItemSearchRows) And intLastInsertID < 3 Then
							System.Windows.Forms.Application.DoEvents()
						Else
							Exit Do
						End If
					Loop

					If Not IsNothing(com_netsuite_webservices_ItemSearchRows) Then
						' The row count of the returned page is logged as a notice rather than
						' stored.
						_LogErrors.AddNotice("Valralia", "Dashboard: " & sName, "Search:" & sSearchID, "Count", com_netsuite_webservices_ItemSearchRows.Count())
						pwProgressWindow.Succeeded += +1
					Else
						pwProgressWindow.Failed += +1
						_LogErrors.AddGenericError(Nothing, Me.GetType.Name, Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.Warning, "Can't load report for Dashboard: " & sName, "Search:" & sSearchID)
						tsTransferStatus = IxraVel.TransferStatus.HadErrors
					End If

					System.Windows.Forms.Application.DoEvents()
					' Cancelling skips the remaining item searches, and the check below then skips
					' every transaction search as well.
					If bolGlobalCancel = True Then Exit For
				Next
			End If


			If bolGlobalCancel = True Then Return IxraVel.TransferStatus.Cancelled


			pwProgressWindow.ProcessTask.Text = pwProgressWindow.ProcessName.Text & " (Transaction)"
			System.Windows.Forms.Application.DoEvents()
			If sTransactionSearchIDs.Trim.Length > 0 Then
				For Each sSearchID As String In sTransactionSearchIDs.Split(",")
					nsItemSearchTransactionHeaderSearchAdvanced.savedSearchId = sSearchID

					intLastInsertID = 0
					Dim Coms_netsuite_webservices_TransactionSearchRows() As com.netsuite.webservices.SearchRow
					Do
						System.Windows.Forms.Application.DoEvents()
						intLastInsertID = intLastInsertID + 1
						Coms_netsuite_webservices_TransactionSearchRows = nsSubTable.getTransactionsFromSavedSearch(nsItemSearchTransactionHeaderSearchAdvanced, 100)
						If IsNothing(Coms_netsuite_webservices_TransactionSearchRows) And intLastInsertID < 3 Then
							System.Windows.Forms.Application.DoEvents()
						Else
							Exit Do
						End If
					Loop

					' Unlike the item loop, the name is looked up after the search has run.
					Dim sSearchName As String = ""
					If dicSearchNames.ContainsKey(sSearchID) Then
						sSearchName = dicSearchNames.Item(sSearchID)
					Else
						sSearchName = "Unknown Search"
					End If
					pwProgressWindow.ProcessTask.Text = pwProgressWindow.ProcessName.Text + " (Transaction) - " & sSearchName
					System.Windows.Forms.Application.DoEvents()

					If Not IsNothing(Coms_netsuite_webservices_TransactionSearchRows) Then
						If Coms_netsuite_webservices_TransactionSearchRows.Count() > 0 Then
							Dim transactionRecord As com.netsuite.webservices.TransactionSearchRow = Coms_netsuite_webservices_TransactionSearchRows(0)
							Dim basicRecord As com.netsuite.webservices.TransactionSearchRowBasic = transactionRecord.basic
							_LogErrors.AddNotice("Valralia", "Dashboard: " & sSearchName, "Search:" & sSearchID, "Count", Coms_netsuite_webservices_TransactionSearchRows.Count())
						Else
							_LogErrors.AddNotice("Valralia", "Dashboard: " & sSearchName, "Search:" & sSearchID, "Count", Coms_netsuite_webservices_TransactionSearchRows.Count())
						End If
						pwProgressWindow.Succeeded += +1
					Else
						' The messages in the table's own error log are appended to the warning,
						' each with a leading comma. When there are none, Trim removes the
						' trailing space left after the search name.
						Dim sExtraInfo As String = ""
						If Not IsNothing(nsSubTable.LogErrors) Then
							For Each err As ErrorLogEntry In nsSubTable.LogErrors.LogEntries
								sExtraInfo = sExtraInfo & "," & err.Message
							Next
						End If
						_LogErrors.AddGenericError(Nothing, Me.GetType.Name, Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.Warning, Trim("Can't load report for Dashboard: " & sSearchName & " " & sExtraInfo), "Search:" & sSearchID)
						tsTransferStatus = IxraVel.TransferStatus.HadErrors
						pwProgressWindow.Failed += +1
					End If

					System.Windows.Forms.Application.DoEvents()
					If bolGlobalCancel = True Then Exit For
				Next
			End If

			' A cancel during the transaction loop returns Cancelled even if some searches have
			' already failed.
			If bolGlobalCancel = True Then Return IxraVel.TransferStatus.Cancelled


			pwProgressWindow.ProcessTaskProgress.Text = "Done"
			System.Windows.Forms.Application.DoEvents()

			Return tsTransferStatus

		Catch ex As Exception
			' Any exception, including one from a search call, is logged with Error severity, and
			' the method then falls through to return HadErrors.
			_LogErrors.AddGenericError(ex, Me.GetType.Name, Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.Error, "Unhandled Error", "")
		End Try
		Return IxraVel.TransferStatus.HadErrors
	End Function

	''' <summary>
	''' Adds ID-to-name pairs from every record of table type T to dicSearchNames, reading both
	''' fields by name through late-bound CallByName. It returns False if anything throws, and any
	''' entries already added stay in the dictionary.
	''' </summary>
	Protected Function GetNetsuiteSearchNames(Of T)(ByRef dicSearchNames As Dictionary(Of Integer, String), Optional ByVal sNameField As String = "name", Optional ByVal sIDField As String = "InternalID", Optional tSearchType As Object = Nothing, Optional ItemList As Object = Nothing) As Boolean
		Try
			' T is created by reflection, and its members are then reached through late binding on
			' Object.
			Dim nsTable As Object = Activator.CreateInstance(GetType(T))
			nsTable._NetSuiteConnection = Me.NETSUITE_CONNECTION

			' The cache key combines the table type name with the search type; for example,
			' NetsuiteSearch with SearchRecordType.item gives "NetsuiteSearch-item".
			Dim strSearchRequested As String = ""
			If Not IsNothing(tSearchType) Then
				strSearchRequested = nsTable.GetType().Name & "-" & tSearchType.ToString
			Else
				strSearchRequested = nsTable.GetType().Name
			End If

			If Not dicSearchTypes.ContainsKey(strSearchRequested) Then
				' A list supplied by the caller skips the fetch and is not cached.
				If IsNothing(ItemList) Then
					If IsNothing(tSearchType) Then
						ItemList = nsTable.getItems({""})
					Else
						ItemList = nsTable.getItems({""}, tSearchType)
					End If
					' A Nothing result is cached as well, so later calls with the same key read no
					' names and do not fetch again.
					dicSearchTypes.Add(strSearchRequested, ItemList)
				End If
			Else
				ItemList = dicSearchTypes.Item(strSearchRequested)
			End If

			If Not IsNothing(ItemList) Then
				Dim intCount As Integer = 1
				For Each ns As Object In ItemList
					' Commas and pipes are removed before the ID is converted to Integer, so
					' "1,234" becomes 1234; a non-numeric ID throws and makes the method return
					' False.
					Dim nSearchID As Integer = CallByName(ns, sIDField, CallType.Get).ToString.Replace(",", "").Replace("|", "")
					' The first name stored for an ID is kept. Because RunFunction loads item
					' searches before transaction searches into one dictionary, an ID present in
					' both lists keeps its item name.
					If Not dicSearchNames.ContainsKey(nSearchID) Then
						dicSearchNames.Add(nSearchID, CallByName(ns, sNameField, CallType.Get).ToString.Replace(",", "").Replace("|", ""))
						intCount = intCount + 1
					End If
				Next
			End If

		Catch ex As Exception
			Return False
		End Try

		Return True

	End Function
End Class
