' Pushes item data into NetSuite from two local sources. UpdateWarrantyInfo turns an "id:type"
' string and a product row into a typed NetSuite item. It sets the website description and
' warranty custom fields on that item and sends it as an update. AddInventoryBalances combines
' MYOB quantities and average costs, NetSuite saved-search stock levels and bins, and serial and
' bin rows from a MySQL stocktake table into inventory adjustments. It posts each adjustment in
' batches. Problems are gathered in a text log and shown in a warnings dialog when the run ends.
Imports System.Data.SqlClient
Imports RalleBex.com.netsuite.webservices
Imports RalleBex.Tables
Imports RalleBex.Tables.EbayTables
Imports RalleBex.Tables.MagentoDB
Imports RalleBex.Tables.NetsuiteTables
Imports RalleBex.Tables.WoocommerceTables
Imports RalleBex.USSDataSets

Partial Module modTransfer



    ''' <summary>
    ''' Returns the NetSuite WriteResponse, or Nothing for an unknown record type or any exception.
    ''' Problems are appended to sFailure, one line per problem. If the update fails with a message
    ''' containing "type", the fields are rebuilt once on a NonInventorySaleItem and the update is
    ''' sent again.
    ''' </summary>
    Private Function UpdateWarrantyInfo(dRow As DataRow, sInternalID As String, ByRef sFailure As String)
        Try
            Dim bUpdatingName As Boolean = False
            Dim nItem As Object = Nothing
            Dim newItem As New SerializedNetsuiteItem
            ' sInternalID must have the form "123:_inventoryItem". A missing colon or a
            ' non-numeric ID throws, and the outer Catch records the error.
            Dim itemData() As String = sInternalID.Split(":")
            Dim itemID As Integer = CInt(itemData(0))
            Dim itemType As String = itemData(1)

            Select Case itemType

                Case "_serializedInventoryItem"
                    nItem = New SerializedInventoryItem
                Case "_inventoryItem"
                    nItem = New InventoryItem
                Case "_saleItem"
' Retry target. bUpdatingName is True by the time control returns here, so the jump happens at
' most once per call.
RetryAsSaleItem:
                    nItem = New NonInventorySaleItem
                Case "_resaleItem", "_nonInventoryItem"
                    nItem = New NonInventoryResaleItem
                Case Else
                    MsgBox("Unknown record type (" & itemType & ") - " & dRow.Item("product_sku").ToString)
                    Return Nothing
            End Select

            Dim Description As String = dRow.Item("product_desc").ToString

            ' Keeps only the text after the description_tab marker, cut before the spec div or the
            ' features header, and then cut at the first "<". For example,
            ' 'id="description_tab">Fast router<br>' becomes "Fast router".
            If InStr(dRow.Item("product_desc").ToString, "description_tab") <> 0 Then
                Try
                    Description = dRow.Item("product_desc").ToString.Split(New String() {"id=""description_tab"">"}, StringSplitOptions.None)(1).Split(New String() {"<div class=""gowifi_pd_det_spec"""}, StringSplitOptions.None)(0).Split(New String() {"<div class='gowifi_pd_det_desc_features_header'>"}, StringSplitOptions.None)(0)
                    Description = Description.Split("<")(0)

                Catch ex As Exception
                    ' If the description_tab marker is not followed by the id="description_tab">
                    ' tag, the Split(...)(1) index throws. The assignment then never finishes, so
                    ' the full unparsed description is sent instead.
                    sFailure &= dRow.Item("product_sku").ToString & ", Invalid Description Detected." & vbCrLf
                End Try
            End If

            With nItem
                .internalId = itemID

                Dim DescriptionField As New RalleBex.com.netsuite.webservices.StringCustomFieldRef()
                DescriptionField.value = Description
                DescriptionField.scriptId = "custitem_website_description"
                AddToArray(Of CustomFieldRef)(.customFieldList, DescriptionField)


                ' A blank warranties column adds no warranty field, so the item's existing
                ' warranty selection is not part of the update.
                If dRow.Item("warranties").ToString.Trim.Length > 0 Then

                    Dim WarrantyField As New RalleBex.com.netsuite.webservices.MultiSelectCustomFieldRef()
                    WarrantyField.scriptId = "custitem_cust4all_warranty"
                    Dim Warranties() As ListOrRecordRef = Nothing

                    ' Each comma-separated piece is converted to an Integer internal ID, so
                    ' "12,15" gives two list references, 12 and 15. A non-numeric piece throws and
                    ' ends the whole call through the outer Catch.
                    For Each Warranty As Integer In dRow.Item("warranties").ToString.Split(",")
                        AddToArray(Warranties, New RalleBex.com.netsuite.webservices.ListOrRecordRef())
                        Warranties(Warranties.GetUpperBound(0)).internalId = Warranty
                    Next

                    WarrantyField.value = Warranties

                    If Not IsNothing(Warranties) Then
                        AddToArray(Of CustomFieldRef)(.customFieldList, WarrantyField)
                    End If
                End If


            End With

            Dim uRes As RalleBex.com.netsuite.webservices.WriteResponse

            uRes = NetsuiteDB._NetsuiteConnection.RunUpdate(nItem)

            If bUpdatingName = False AndAlso uRes.status.isSuccess = False AndAlso InStr(uRes.status.statusDetail(0).message, "type") > 0 Then
                bUpdatingName = True
                GoTo RetryAsSaleItem
            End If


            Return uRes

        Catch ex As Exception

            sFailure &= "Error adding item " & dRow.Item("product_sku").ToString & ", " & ex.Message & vbCrLf
            Return Nothing
        End Try
    End Function


    ''' <summary>
    ''' Returns True when the last adjustment post succeeded. A later successful post sets bGood
    ''' back to True after an earlier missing-item failure set it to False. Any unhandled exception
    ''' shows a message and returns False.
    ''' </summary>
    Public Function AddInventoryBalances(ByRef FormProgressBar As ProgressBar, ByRef lblStatusLabel As ToolStripStatusLabel)
        Try
            ' Maps "ID:" plus a stock unit internal ID to a multiplier. The multiplier scales both
            ' the stocktake row limit and the number of serials expected per unit of quantity. For
            ' example, unit 19 multiplies by 2.
            Dim LocationList As New System.Collections.Specialized.NameValueCollection

            LocationList.Add("ID:" & CInt(1), CInt(1))
            LocationList.Add("ID:" & CInt(19), CInt(2))
            LocationList.Add("ID:" & CInt(17), CInt(3))
            LocationList.Add("ID:" & CInt(20), CInt(4))
            LocationList.Add("ID:" & CInt(18), CInt(5))
            LocationList.Add("ID:" & CInt(21), CInt(6))

            Dim iLoopAdjust As Integer = 1

            Dim nLoaderOB As New RalleBex.Tables.CYMELIA_19.Item
            nLoaderOB._ConnectedDatabase = MYOB_Database

            Dim bGood As Boolean = True


            ' Only active MYOB items are loaded. Items missing from this set are reported later as
            ' "Can't find item".
            Dim rstItems As ADODB.Recordset = nLoaderOB.GetBasicRecords("WHERE IsInactive = 'N'", "", True)

            Dim costs As New Collections.Specialized.NameValueCollection

            While Not rstItems.EOF
                Dim AverageCost As Double = 0

                If Val(rstItems.Fields("QuantityOnHand").Value) > 0 Then
                    ' The average cost is ValueOnHand divided by QuantityOnHand, so a value of 150
                    ' over 3 units gives 50. A zero or negative quantity leaves the cost at 0 and
                    ' avoids dividing by zero.
                    AverageCost = Val(rstItems.Fields("ValueOnHand").Value) / Val(rstItems.Fields("QuantityOnHand").Value)
                End If

                ' Stored as "quantity:cost" keyed by MYOB ItemNumber, for example "3:50". The
                ' string is split back apart when NetSuite item IDs are matched against it.
                costs.Add(rstItems.Fields("ItemNumber").Value, rstItems.Fields("QuantityOnHand").Value & ":" & AverageCost)

                rstItems.MoveNext()
            End While

            Dim nItem As New SerializedNetsuiteItem
            nItem._NetSuiteConnection = NetsuiteDB._NetsuiteConnection

            lblStatusLabel.Text = "Transfering Items (Getting Items from Netsuite)"
            Application.DoEvents()


            Dim sAdv As New ItemSearchAdvanced

            sAdv.criteria = New ItemSearch
            sAdv.criteria.basic = New ItemSearchBasic
            sAdv.criteria.basic.itemId = New SearchStringField
            sAdv.criteria.basic.itemId.operator = SearchStringFieldOperator.isNot
            sAdv.criteria.basic.itemId.operatorSpecified = True
            sAdv.criteria.basic.itemId.searchValue = "*"


            sAdv.savedSearchScriptId = "customsearch_allitems"

            Dim savedSearch As New ItemSearchAdvanced

            savedSearch.savedSearchId = 93

            Dim sItems As List(Of SerializedNetsuiteItem.StockLevelResult) = nItem.getAllItemsFromSavedSearch(savedSearch)

            Dim sFailure As String = ""

            Dim nBin As New NetsuiteBin
            nBin._NetSuiteConnection = NetsuiteDB._NetsuiteConnection

            Dim BinList As New System.Collections.Specialized.NameValueCollection

            ' Builds a lookup from bin number to NetSuite internal ID. Stocktake rows name bins by
            ' number, and assignments need the internal ID.
            Dim bList As List(Of Bin) = nBin.getItems(New String() {""})

            For Each nBinItem In bList
                BinList.Add(nBinItem.binNumber, nBinItem.internalId)
            Next

            Dim NewAdjustment As InventoryAdjustment = CreateNewAdjustment(iLoopAdjust)
            ' Pipe-delimited record of every serial assigned so far in this run, across all items.
            ' The leading "z|" makes every entry, including the first, searchable as "|serial|".
            ' After ABC and DEF are added it reads "z|ABC|DEF|".
            Dim serialFound As String = "z" & "|"
            ' The saved search can return several rows for one item. Only the first of each run of
            ' consecutive rows with the same itemId builds an adjustment line.
            Dim prevSku As String = ""
            FormProgressBar.Value = 0
            FormProgressBar.Maximum = sItems.Count

            Application.DoEvents()

            ' A batch is posted once it holds more than this many lines, so each adjustment
            ' carries at most 100 lines.
            Dim maxInventoryItem As Integer = 99
            For Each nStockLevel As SerializedNetsuiteItem.StockLevelResult In sItems
                lblStatusLabel.Text = "Processing " & nStockLevel.itemId & "(" & CInt(FormProgressBar.Value + 1) & "/" & FormProgressBar.Maximum & ")"
                Application.DoEvents()

                If nStockLevel.itemId <> prevSku Then
                    prevSku = nStockLevel.itemId

                    Dim NewInventoryLine As New InventoryAdjustmentInventory
                    ' Only inventory items (case-insensitive match) get a line. Other types leave
                    ' adjustQtyBy at 0, and the line is dropped at the positive-quantity check.
                    If nStockLevel.type.ToString.ToLower = "_InventoryItem".ToLower Then
                        Dim ItemComponents As String = costs(nStockLevel.itemId)
                        Dim itemData() As String = {}

                        If Not IsNothing(ItemComponents) Then
                            itemData = ItemComponents.ToString.Split(":")

                            Dim bincapacity As Integer = LocationList.Item("ID:" & nStockLevel.stockunit_internalid)

                            ' The SKU is escaped for a MySQL string literal: backslashes are
                            ' doubled and quotes doubled. The row limit is the multiplier times
                            ' the MYOB quantity, at least 1. A quantity of 3 at unit 19 gives
                            ' LIMIT 0, 6.
                            Dim dTable As DataTable = MYSQLDB.getDataTable("SELECT * FROM serial_bin_stocktake WHERE sku = '" & Replace(Replace(nStockLevel.itemId, "\", "\\"), "'", "''") & "' LIMIT 0, " & bincapacity * Math.Max(1, Val(itemData(0))), "")

                            If Not IsNothing(dTable) Then


                                ' Non-serial items always pass this check. For serial items the
                                ' stocktake rows must not exceed quantity times multiplier. With
                                ' quantity 0 and multiplier 1, a single row fails and is logged as
                                ' too many serials.
                                If dTable.Rows.Count <= Val(itemData(0)) * LocationList.Item("ID:" & nStockLevel.stockunit_internalid) Or nStockLevel.isSerial = False Then
                                    With NewInventoryLine
                                        .item = New RecordRef
                                        .item.internalId = nStockLevel.internalId

                                        .location = New RecordRef
                                        ' Location, department and class are copied from the
                                        ' header that CreateNewAdjustment built for the current
                                        ' batch.
                                        .location.internalId = NewAdjustment.location.internalId


                                        .inventoryDetail = New InventoryDetail
                                        .inventoryDetail.inventoryAssignmentList = New InventoryAssignmentList

                                        Dim nAssign As New InventoryAssignment
                                        nAssign.binNumber = New RecordRef
                                        ' A non-serial line uses the bin of the first stocktake
                                        ' row, or the fixed bin ID 309 when no row exists.
                                        If dTable.Rows.Count > 0 Then
                                            nAssign.binNumber.internalId = BinList.Item(dTable.Rows(0).Item("bin"))
                                        Else

                                            nAssign.binNumber.internalId = 309
                                        End If

                                        ' Only non-serial items get a plain quantity assignment.
                                        ' Serial items get one assignment per serial below, and
                                        ' this nAssign is discarded for them.
                                        If nStockLevel.isSerial = False Then
                                            nAssign.quantity = itemData(0)
                                            nAssign.quantitySpecified = True
                                        End If

                                        If nStockLevel.isSerial = False Then

                                            clCommon.AddToArray(.inventoryDetail.inventoryAssignmentList.inventoryAssignment, nAssign)
                                        End If

                                        .department = New RecordRef
                                        .department.internalId = NewAdjustment.department.internalId

                                        .class = New RecordRef
                                        .class.internalId = NewAdjustment.class.internalId

                                        ' adjustQtyBy is the MYOB quantity and unitCost is the
                                        ' average cost, both converted from the "quantity:cost"
                                        ' parts.
                                        .adjustQtyBy = itemData(0)
                                        .adjustQtyBySpecified = True
                                        .unitCost = itemData(1)
                                        .unitCostSpecified = True


                                    End With


                                    If nStockLevel.isSerial Then
                                        For i As Integer = 0 To dTable.Rows.Count - 1
                                            ' A serial already recorded anywhere in this run is
                                            ' reported in a message box and skipped, so it is
                                            ' never assigned twice.
                                            If InStr(serialFound, "|" & dTable.Rows(i).Item("serial").trim & "|") > 0 Then
                                                MsgBox("Sorry, that serial " & dTable.Rows(i).Item("serial").trim & " is already in the serials list, I can't add it again!")
                                            Else

                                                serialFound &= dTable.Rows(i).Item("serial").trim & "|"
                                                Dim nAssign As New InventoryAssignment

                                                nAssign.receiptInventoryNumber = dTable.Rows(i).Item("serial").trim
                                                nAssign.binNumber = New RecordRef
                                                nAssign.binNumber.internalId = BinList.Item(dTable.Rows(i).Item("bin").ToString)

                                                clCommon.AddToArray(NewInventoryLine.inventoryDetail.inventoryAssignmentList.inventoryAssignment, nAssign)
                                            End If

                                        Next

                                        Dim currentSerialCount As Integer = 0
                                        If Not IsNothing(NewInventoryLine.inventoryDetail.inventoryAssignmentList.inventoryAssignment) Then
                                            currentSerialCount = NewInventoryLine.inventoryDetail.inventoryAssignmentList.inventoryAssignment.Count
                                        End If


                                        ' Fills the gap between the real serials and adjustQtyBy
                                        ' times the multiplier with generated placeholder serials
                                        ' in bin 309. With quantity 3, multiplier 2 and 4
                                        ' stocktake rows, i runs over 4 and 5 and produces
                                        ' sku_Unknown_1 and sku_Unknown_2.
                                        For i As Double = currentSerialCount To (NewInventoryLine.adjustQtyBy * LocationList.Item("ID:" & nStockLevel.stockunit_internalid)) - 1
                                            If InStr(serialFound, "|" & nStockLevel.itemId & "_Unknown_" & i - dTable.Rows.Count + 1 & "|") > 0 Then
                                                MsgBox("Sorry, that serial " & nStockLevel.itemId & "_Unknown_" & CStr(i - dTable.Rows.Count + 1) & " is already in the serials list, I can't add it again!")
                                            Else

                                                serialFound &= nStockLevel.itemId & "_Unknown_" & i - dTable.Rows.Count + 1 & "|"

                                                Dim nAssign As New InventoryAssignment

                                                nAssign.receiptInventoryNumber = nStockLevel.itemId & "_Unknown_" & i - dTable.Rows.Count + 1
                                                nAssign.binNumber = New RecordRef
                                                nAssign.binNumber.internalId = 309

                                                clCommon.AddToArray(NewInventoryLine.inventoryDetail.inventoryAssignmentList.inventoryAssignment, nAssign)

                                            End If
                                        Next

                                    End If

                                Else
                                    ' Logs the stocktake row count against the MYOB quantity. No
                                    ' line is built in this case, so adjustQtyBy stays 0 and the
                                    ' item is skipped.
                                    sFailure &= "There are too many serials available for item " & nStockLevel.itemId & " (" & dTable.Rows.Count & "/" & itemData(0) & ")" & vbCrLf
                                End If

                            End If


                        Else

                            sFailure &= "Can't find item " & nStockLevel.itemId & " in MYOB list" & vbCrLf
                            bGood = False
                        End If

                    End If

                    ' Lines with zero or negative quantity are never added, including items that
                    ' failed any check above.
                    If NewInventoryLine.adjustQtyBy > 0 Then
                        clCommon.AddToArray(NewAdjustment.inventoryList.inventory, NewInventoryLine)
                    End If
                End If

                ' Posts the full batch and starts a fresh adjustment with the next loop counter.
                ' An exception from RunAdd shows a message, and the status check that follows then
                ' reads the result.
                If Not IsNothing(NewAdjustment.inventoryList.inventory) AndAlso NewAdjustment.inventoryList.inventory.Count > maxInventoryItem Then
                    Dim res = Nothing

                    Try
                        res = NetsuiteDB._NetsuiteConnection.RunAdd(NewAdjustment)
                    Catch ex As Exception
                        MsgBox("Error adding inventory adjustment, " & ex.Message)
                    End Try

                    If res.status.isSuccess = True Then
                        bGood = True
                    Else
                        MsgBox(res.status.statusDetail(0).message)
                        bGood = False
                    End If

                    iLoopAdjust += 1

                    NewAdjustment = CreateNewAdjustment(iLoopAdjust)
                End If

                ' Advances the progress bar once per saved-search row, including repeated itemIds,
                ' so it matches the Maximum set from sItems.Count.
                If FormProgressBar.Value <= FormProgressBar.Maximum Then FormProgressBar.Value += 1
                Application.DoEvents()
            Next

            ' Posts the remaining partial batch only if it holds at least one line.
            If Not IsNothing(NewAdjustment.inventoryList.inventory) AndAlso NewAdjustment.inventoryList.inventory.Count > 0 Then
                Dim res = Nothing
                Try
                    res = NetsuiteDB._NetsuiteConnection.RunAdd(NewAdjustment)
                Catch ex As Exception
                    MsgBox("Error adding inventory adjustment, " & ex.Message)
                End Try

                If res.status.isSuccess = True Then
                    bGood = True
                Else
                    MsgBox(res.status.statusDetail(0).message)
                    bGood = False
                End If
            End If


            ' All collected failures are shown together in one dialog after posting, and the
            ' dialog blocks until it is closed.
            If sFailure.Trim.Length > 0 Then
                Dim frmWarning As New frmWarnings
                frmWarning.StringOnlyOutputErrors = sFailure
                frmWarning.ShowDialog()
            End If


            Return bGood

        Catch ex As Exception
            MsgBox("Unhandled error adding values, " & ex.Message)
            Return False
        End Try
    End Function


End Module
