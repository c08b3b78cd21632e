' Runs NetSuite item and inventory-number searches through the inherited _NetSuiteConnection,
' follows the result pages with RunSearchMoreWithId, and hands back raw rows, records or flattened
' StockLevelResult objects. Each method replaces the connection's searchPreferences before it
' searches, because that object is shared by every call on the connection. For kits, getKitItems
' groups member rows per kit, getKitStockLevels turns a dictionary of component stock keyed by
' internal ID into a count of buildable kits, and LoadStockLevelResult stamps the kit's identity
' onto that count. Failures are logged through DatabaseFunctions._LogErrors and reported to
' callers as Nothing. Several methods retry through a Retry label, guided by clNSErrorHandler.
Imports RalleBex.com.netsuite.webservices
Imports RalleBex.Common
Imports System.Web.Services.Protocols

Namespace Tables.NetsuiteTables
''' <summary>
''' Every public search method blocks on web-service calls and calls Application.DoEvents between
''' them so the Windows Forms message loop keeps running. Because all methods write to the same
''' inherited connection's searchPreferences, two searches on one instance must not run at the same
''' time.
''' </summary>
Public Class SerializedNetsuiteItem
    Inherits NetsuiteTable

#Region "Stock Item  - Search"
    ''' <summary>
    ''' One member line of a kit, built by getKitItems from a kit search row: the member's internal
    ''' ID, its SKU read through memberItemJoin, and the units of that member one kit consumes.
    ''' ExternalID is not filled by the shown code.
    ''' </summary>
    Public Class KitItemSummary
        ''' <summary>
        ''' Used as the divisor in getKitStockLevels. A value of 0 makes the division yield infinity
        ''' or NaN, and the Integer conversion there then throws.
        ''' </summary>
        Public Quantity As Integer
        Public InternalID As Integer
        Public ExternalID As Integer
        Public SKU As String
    End Class
    ''' <summary>
    ''' Flat stock record for one item or kit. getAllItemsFromSavedSearch fills every field from
    ''' search columns. getKitItems fills only the quantities and identity fields. A
    ''' quantityAvailable of -1 is the marker getKitStockLevels uses for a kit with a member missing
    ''' from the stock dictionary.
    ''' </summary>
    Public Class StockLevelResult
        Public internalId As Integer
        Public externalId As String
        Public itemId As String
        Public quantityAvailable As Integer
        Public quantityCommitted As Integer
        Public quantityOnHand As Integer
        Public quantityOnOrder As Integer
        Public quantityBackOrdered As Integer
        ''' <summary>
        ''' Filled from inventoryDetailJoin or binNumberJoin by getAllItemsFromSavedSearch. It is 0
        ''' when neither join is present.
        ''' </summary>
        Public bin_InternalID As Integer
        Public bin_Number As String
        Public type As String
        Public isSerial As Boolean
        ''' <summary>
        ''' Mirrors the boolean custom field custitem_item_modified. It stays False when the field
        ''' is absent or cannot be read.
        ''' </summary>
        Public isModified As Boolean
        ''' <summary>
        ''' Internal ID of the item's sale unit. It defaults to 1 when the column is absent or
        ''' cannot be converted to Integer.
        ''' </summary>
        Public stockunit_internalid As Integer
    End Class

    ''' <summary>
    ''' Pages through an advanced inventory-number search and returns every SearchRow gathered, in
    ''' page order. When MaxPages is above 0, it stops after that many pages. A page with fewer than
    ''' 1000 rows is treated as the last. Returns Nothing on a failed page, except when pages were
    ''' already gathered and NetSuite reports an invalid page index. Exceptions are retried through
    ''' the Retry label.
    ''' </summary>
    Public Function getSearchResults(nsSearch As InventoryNumberSearchAdvanced, Optional MaxPages As Integer = 0) As SearchRow()
        Dim nsResult As SearchResult
        Dim iErrCount = 0
        Dim clResults As SearchRow()
        ' The Catch jumps back here. aResults is declared inside the Try, so each retry runs the
        ' search again from page one with an empty buffer.
        Retry:
        Try
            Dim aResults As SearchRow() = Nothing

            ' A fresh SearchPreferences object drops any setting left by an earlier call on the
            ' shared connection. bodyFieldsOnly False asks for more than the body fields.
            _NetSuiteConnection.searchPreferences = New SearchPreferences
            _NetSuiteConnection.searchPreferences.bodyFieldsOnly = False
            ' Lets queued UI messages run before the blocking web-service call.
            Application.DoEvents()
            nsResult = _NetSuiteConnection.RunSearch(nsSearch)

            Dim clmore As SearchResult
            'While response list has values
            Do
                Application.DoEvents()

                If nsResult.status.isSuccess Then
                    If Not IsNothing(aResults) Then
                        ' Grows the buffer by hand. Example: 1000 rows held and 250 new gives an
                        ' upper bound of 1249, which is a length of 1250. The old rows land at
                        ' 0..999 and the new ones at 1000..1249.
                        clResults = New SearchRow(aResults.Length + nsResult.searchRowList.ToArray.Length - 1) {}
                        Array.Copy(aResults, clResults, aResults.Length)
                        Array.Copy(nsResult.searchRowList.ToArray, 0, clResults, aResults.Length, nsResult.searchRowList.ToArray.Length)
                        aResults = clResults

                    Else
                        aResults = nsResult.searchRowList.ToArray
                    End If

                    ' Example with MaxPages = 2: after page 1, 2 > 1 holds and paging continues.
                    ' After page 2, 2 > 2 fails and the loop exits, so exactly MaxPages pages are
                    ' read. With 0 there is no limit.
                    If MaxPages = 0 Or MaxPages > nsResult.pageIndex Then

                        ' A page holding fewer than 1000 rows is taken as the final page. If the
                        ' final page holds exactly 1000 rows, one more request is made, and
                        ' NetSuite may answer it with the invalid-page-index status handled below.
                        If nsResult.searchRowList.Count < 1000 Then Exit Do
                        clmore = _NetSuiteConnection.RunSearchMoreWithId(nsResult.searchId, nsResult.pageIndex + 1)
                        nsResult = clmore

                        Application.DoEvents()
                    Else
                        Exit Do
                    End If
                Else
                    ' Only the first status detail is checked. An invalid page index after pages
                    ' were already gathered counts as the end of the data and returns what was
                    ' collected. Any other code falls through to the loop below.
                    If nsResult.status.statusDetail(0).code = StatusDetailCodeType.INVALID_SEARCH_PAGE_INDEX Then
                        If Not IsNothing(aResults) Then
                            Return aResults
                        Else
                            DatabaseFunctions._LogErrors.AddGenericError(Nothing, Me.GetType().Name,
                                                 System.Reflection.MethodInfo.GetCurrentMethod().Name, ErrorSeverity.MinorError,
                                                  "Unable to retreive stock levels, " & CStr(nsResult.status.statusDetail(0).code) & " " & nsResult.status.statusDetail(0).message, "")
                            Return Nothing
                        End If
                    End If
                    ' Logs every status detail of the failed page, then discards any rows already
                    ' gathered.
                    For Each sd As StatusDetail In nsResult.status.statusDetail
                        DatabaseFunctions._LogErrors.AddGenericError(Nothing, Me.GetType().Name,
                                                 System.Reflection.MethodInfo.GetCurrentMethod().Name, ErrorSeverity.MinorError, sd.message, "")
                    Next
                    Return Nothing
                End If

            Loop


            Return aResults
        Catch ex As Exception
            ' The count is tested before it is raised, so failures occur with counts 0, 1 and 2
            ' and are retried. The fourth failure is logged and returns Nothing. VB's Or evaluates
            ' both sides, so HandleNetsuiteError still runs when the count is already above 2.
            If iErrCount > 2 Or clNSErrorHandler.HandleNetsuiteError(ex.Message) = clsNSErrorHandler.NetsuiteErrorHandling.Fail Then
                DatabaseFunctions._LogErrors.AddGenericError(ex, Me.GetType().Name,
                                                 System.Reflection.MethodInfo.GetCurrentMethod().Name, ErrorSeverity.MinorError,
                                                  "Unhandled Error", "")
                Return Nothing
            Else
                iErrCount += 1
                GoTo Retry
            End If
        End Try
    End Function

    ''' <summary>
    ''' Pages through an advanced item search and concatenates every page's rows. It uses the same
    ''' short-page stop rule and invalid-page-index handling as getSearchResults. It has no MaxPages
    ''' limit and no retry: any exception is logged once and returns Nothing.
    ''' </summary>
    Public Function getInventoryDetailResults(nsItem As ItemSearchAdvanced) As SearchRow()
        Dim aResults As SearchRow() = Nothing
        Dim nsResult As SearchResult
        Try

            _NetSuiteConnection.searchPreferences = New SearchPreferences
            _NetSuiteConnection.searchPreferences.bodyFieldsOnly = False
            Application.DoEvents()
            nsResult = _NetSuiteConnection.RunSearch(nsItem)

            'While response list has values
            Do
                Application.DoEvents()

                If nsResult.status.isSuccess Then
                    If Not IsNothing(aResults) Then
                        ' LINQ Concat followed by ToArray builds a new array of old rows followed
                        ' by new rows on each page, so row order matches page order.
                        aResults = aResults.Concat(nsResult.searchRowList.ToArray).ToArray
                    Else
                        aResults = nsResult.searchRowList.ToArray
                    End If
                    ' A page of fewer than 1000 rows ends paging. A full page triggers a request
                    ' for the next page index.
                    If nsResult.searchRowList.Count < 1000 Then Exit Do

                    nsResult = _NetSuiteConnection.RunSearchMoreWithId(nsResult.searchId, nsResult.pageIndex + 1)

                    Application.DoEvents()

                Else
                    ' The invalid-page-index status after data was gathered ends paging normally.
                    ' With no data gathered it is logged and reported as Nothing, like any other
                    ' status below.
                    If nsResult.status.statusDetail(0).code = StatusDetailCodeType.INVALID_SEARCH_PAGE_INDEX Then
                        If Not IsNothing(aResults) Then
                            Return aResults
                        Else
                            DatabaseFunctions._LogErrors.AddGenericError(Nothing, Me.GetType().Name,
                                                 System.Reflection.MethodInfo.GetCurrentMethod().Name, ErrorSeverity.MinorError,
                                                  "Unable to retreive stock levels, " & CStr(nsResult.status.statusDetail(0).code) & " " & nsResult.status.statusDetail(0).message, "")
                            Return Nothing
                        End If
                    Else

                        ' Any other failure code logs only the first status detail. Rows already
                        ' gathered are dropped.
                        DatabaseFunctions._LogErrors.AddGenericError(Nothing, Me.GetType().Name,
                                                 System.Reflection.MethodInfo.GetCurrentMethod().Name, ErrorSeverity.MinorError,
                                                  "Unable to retreive stock levels, " & CStr(nsResult.status.statusDetail(0).code) & " " & nsResult.status.statusDetail(0).message, "")
                        Return Nothing
                    End If
                End If

            Loop


            Return aResults
        Catch ex As Exception
            ' Any exception here, including one from a later page, loses every page already read.
            DatabaseFunctions._LogErrors.AddGenericError(ex, Me.GetType().Name,
                                                 System.Reflection.MethodInfo.GetCurrentMethod().Name, ErrorSeverity.MinorError,
                                                  "Unhandled Error", "")
            Return Nothing
        End Try
    End Function


    ''' <summary>
    ''' Runs an advanced item search and maps each ItemSearchRow to a StockLevelResult with location
    ''' quantities, bin, type, serial flag, modified flag and sale unit. Paging continues while
    ''' pages come back full and below totalPages. An empty search gives an empty list. Nothing is
    ''' returned only after a failed page or an exception the retry logic gives up on.
    ''' </summary>
    Public Function getAllItemsFromSavedSearch(ByVal nsItem As ItemSearchAdvanced) As List(Of StockLevelResult)
        Dim aItems As StockLevelResult() = Nothing
        Dim iErrCount = 0
        Dim nsResult As SearchResult
        Retry:
        Try
            _NetSuiteConnection.searchPreferences = New SearchPreferences
            _NetSuiteConnection.searchPreferences.bodyFieldsOnly = False
            Application.DoEvents()

            nsResult = _NetSuiteConnection.RunSearch(nsItem)


            'While response list has values
            Do
                Application.DoEvents()
                If nsResult.status.isSuccess Then

                    ' Each field is read inside its own Try, so an absent or malformed column
                    ' defaults only that field. Only the first value (index 0) of each search
                    ' column is used.
                    For Each Item As ItemSearchRow In nsResult.searchRowList

                        Dim clRecord As New StockLevelResult

                        With clRecord
                            Try
                                ' The RecordRef internalId is converted implicitly to Integer. A
                                ' non-numeric value raises an exception, and the catch then sets
                                ' the field to 0.
                                If Not IsNothing(Item.basic.internalId) Then
                                    .internalId = Item.basic.internalId(0).searchValue.internalId
                                Else
                                    .internalId = 0
                                End If

                            Catch ex As Exception
                                .internalId = 0
                            End Try

                            Try
                                If Not IsNothing(Item.basic.externalId) Then
                                    .externalId = Item.basic.externalId(0).searchValue.externalId
                                Else
                                    .externalId = ""
                                End If

                            Catch ex As Exception
                                .externalId = ""
                            End Try

                            Try
                                If Not IsNothing(Item.basic.itemId) Then
                                    .itemId = Item.basic.itemId(0).searchValue
                                Else
                                    .itemId = ""
                                End If
                            Catch ex As Exception
                                .itemId = ""
                            End Try

                            Try
                                ' Location quantity columns are stored as read. Drop-ship items
                                ' override quantityAvailable and quantityOnHand at the end of the
                                ' row.
                                If Not IsNothing(Item.basic.locationQuantityAvailable) Then
                                    .quantityAvailable = Item.basic.locationQuantityAvailable(0).searchValue
                                Else
                                    .quantityAvailable = 0
                                End If
                            Catch ex As Exception
                                .quantityAvailable = 0
                            End Try
                            Try
                                If Not IsNothing(Item.basic.locationQuantityCommitted) Then
                                    .quantityCommitted = Item.basic.locationQuantityCommitted(0).searchValue
                                Else
                                    .quantityCommitted = 0
                                End If

                                ' quantityBackOrdered is reset to 0 for each row before the column
                                ' is added. An exception while reading either the committed or the
                                ' back-ordered column lands in the catch below, which sets
                                ' quantityCommitted to 0.
                                .quantityBackOrdered = 0
                                If Not IsNothing(Item.basic.quantityBackOrdered) Then
                                    .quantityBackOrdered += Item.basic.quantityBackOrdered(0).searchValue
                                End If

                            Catch ex As Exception
                                .quantityCommitted = 0
                            End Try
                            Try
                                If Not IsNothing(Item.basic.locationQuantityOnHand) Then
                                    .quantityOnHand = Item.basic.locationQuantityOnHand(0).searchValue
                                Else
                                    .quantityOnHand = 0
                                End If
                            Catch ex As Exception
                                .quantityOnHand = 0
                            End Try
                            Try
                                If Not IsNothing(Item.basic.locationQuantityOnOrder) Then
                                    .quantityOnOrder = Item.basic.locationQuantityOnOrder(0).searchValue
                                Else
                                    .quantityOnOrder = 0
                                End If
                            Catch ex As Exception
                                .quantityOnOrder = 0
                            End Try

                            Try
                                ' bin_InternalID is assigned again by the binNumberJoin block
                                ' below when that join is present.
                                If Not IsNothing(Item.inventoryDetailJoin) Then
                                    .bin_InternalID = Item.inventoryDetailJoin.binNumber(0).searchValue.internalId
                                Else
                                    .bin_Number = Nothing
                                End If
                            Catch ex As Exception
                                .bin_Number = Nothing
                            End Try

                            Try
                                ' Bin precedence: binNumberJoin wins when present. When only
                                ' inventoryDetailJoin is present, the ID set in the block above is
                                ' kept, because the ElseIf skips the reset. When neither join is
                                ' present, the result is 0.
                                If Not IsNothing(Item.binNumberJoin) Then
                                    .bin_InternalID = Item.binNumberJoin.internalId(0).searchValue.internalId
                                ElseIf IsNothing(Item.inventoryDetailJoin) Then
                                    .bin_InternalID = 0
                                End If
                            Catch ex As Exception
                                .bin_InternalID = 0
                            End Try

                            Try
                                If Not IsNothing(Item.basic.type) Then
                                    .type = Item.basic.type(0).searchValue
                                Else
                                    .type = Nothing
                                End If
                            Catch ex As Exception
                                .type = Nothing
                            End Try

                            Try
                                If Not IsNothing(Item.basic.isSerialItem) Then
                                    ' Assigning Nothing to a Boolean gives False, so a missing
                                    ' serial column reads as not serial.
                                    .isSerial = Item.basic.isSerialItem(0).searchValue
                                Else
                                    .isSerial = Nothing
                                End If
                            Catch ex As Exception
                                .isSerial = Nothing
                            End Try

                            Try
                                .isModified = False
                                If Not IsNothing(Item.basic.customFieldList) Then

                                    ' Stops at the first custom field whose scriptId matches. The
                                    ' implicit cast throws if that field is not a boolean custom
                                    ' field, and the catch then leaves isModified False.
                                    For Each cfItem As SearchColumnCustomField In Item.basic.customFieldList
                                        If cfItem.scriptId = "custitem_item_modified" Then
                                            Dim cbItem As SearchColumnBooleanCustomField = cfItem
                                            .isModified = cbItem.searchValue
                                            Exit For
                                        End If
                                    Next
                                Else
                                    .isModified = False
                                End If
                            Catch ex As Exception
                                .isModified = False
                            End Try

                            Try
                                ' Starts from 1 so the default holds even if the conversion below
                                ' throws partway. CInt fails on a non-numeric internal ID, and the
                                ' catch then restores 1.
                                .stockunit_internalid = 1
                                If Not IsNothing(Item.basic.saleUnit) Then
                                    .stockunit_internalid = CInt(Item.basic.saleUnit(0).searchValue.internalId)
                                Else
                                    .stockunit_internalid = 1
                                End If
                            Catch ex As Exception
                                .stockunit_internalid = 1
                            End Try
                            ' Runs after all other fields, so it overwrites the location
                            ' quantities read above with 99999. It has no Try of its own: an error
                            ' here goes to the outer Catch and the search may be retried.
                            If Not IsNothing(Item.basic.isDropShipItem) Then
                                If Item.basic.isDropShipItem(0).searchValue = True Then
                                    .quantityAvailable = 99999
                                    .quantityOnHand = 99999
                                End If
                            End If

                        End With
                        clCommon.AddToArray(aItems, clRecord)
                    Next

                    ' Paging continues only when the page was full (at least 1000 rows) and
                    ' pageIndex is still below totalPages. If either test fails, the loop ends.
                    If nsResult.searchRowList.Count >= 1000 And nsResult.pageIndex < nsResult.totalPages Then
                        Application.DoEvents()
                        nsResult = _NetSuiteConnection.RunSearchMoreWithId(nsResult.searchId, nsResult.pageIndex + 1)

                        Application.DoEvents()

                    Else
                        Exit Do
                    End If
                Else
                    ' A failed page discards everything mapped so far. Only the first status
                    ' detail is logged.
                    DatabaseFunctions._LogErrors.AddGenericError(Nothing, Me.GetType().Name,
                                             System.Reflection.MethodInfo.GetCurrentMethod().Name, ErrorSeverity.MinorError,
                                              "Unable to retreive stock levels, " & CStr(nsResult.status.statusDetail(0).code) & " " & nsResult.status.statusDetail(0).message, "")
                    Return Nothing


                End If

            Loop

            ' An empty search yields an empty list, so in this method Nothing always means
            ' failure.
            If Not IsNothing(aItems) Then
                Return (From e As StockLevelResult In aItems.ToList Select e).ToList
            Else
                Return New List(Of StockLevelResult)
            End If


        Catch ex As Exception
            ' The count is raised before the test, so two failures are retried and the third is
            ' logged and returns Nothing.
            iErrCount += 1
            If iErrCount > 2 Or clNSErrorHandler.HandleNetsuiteError(ex.Message) = clsNSErrorHandler.NetsuiteErrorHandling.Fail Then
                DatabaseFunctions._LogErrors.AddGenericError(ex, Me.GetType().Name,
                                                 System.Reflection.MethodInfo.GetCurrentMethod().Name, ErrorSeverity.MinorError,
                                                  "Unhandled Error", "")
                Return Nothing
            Else
                GoTo Retry
            End If
        End Try
    End Function

#End Region

#Region "Kit - Stock Level Processing"
    ''' <summary>
    ''' Works out how many whole kits the component stock supports. For each member it floors the
    ''' member's available, committed and on-hand stock divided by the units per kit, keeps the
    ''' minimum of each across members, then clamps the result at 0. Members absent from
    ''' dicProductStockLevels are logged, and the result becomes a marker with quantityAvailable -1.
    ''' Any exception returns Nothing, which nothing here logs.
    ''' </summary>
    Public Function getKitStockLevels(CurrentKitItem As KeyValuePair(Of Integer, KitItemSummary()), dicProductStockLevels As Dictionary(Of Integer, StockLevelResult)) As StockLevelResult
        Try
            Dim dicComponentQuantities As New Dictionary(Of Integer, Integer)
            Dim bMissingItem As Boolean = False
            ' -9999999 is a sentinel meaning that no member has been counted yet. The first
            ' counted member's value replaces it, and later members are combined with Math.Min.
            Dim dblItemPerKitMin As Integer = -9999999
            Dim dblItemPerKitCommitted As Integer = -9999999
            Dim dblItemPerKitOnHand As Integer = -9999999
            Dim dblAvailable As Integer
            Dim dblCommitted As Integer
            Dim dblOnHand As Integer
            For Each KitMember In CurrentKitItem.Value
                Dim prItem As RecordRef = New RecordRef()

                If dicProductStockLevels.ContainsKey(KitMember.InternalID) Then
                    ' The VB / operator divides as Double, so Math.Floor rounds down. Example: 10
                    ' available with 3 per kit gives 3, and 7 available with 2 per kit gives 3.
                    ' The kit minimum is 3. Negative stock such as -5 with 2 per kit floors to -3.
                    dblAvailable = Math.Floor(dicProductStockLevels(KitMember.InternalID).quantityAvailable / Val(KitMember.Quantity))
                    dblCommitted = Math.Floor(dicProductStockLevels(KitMember.InternalID).quantityCommitted / Val(KitMember.Quantity))
                    dblOnHand = Math.Floor(dicProductStockLevels(KitMember.InternalID).quantityOnHand / Val(KitMember.Quantity))

                    If dblItemPerKitMin > -9999999 Then
                        dblItemPerKitMin = Math.Min(dblAvailable, dblItemPerKitMin)
                    Else
                        dblItemPerKitMin = dblAvailable
                    End If

                    If dblItemPerKitCommitted > -9999999 Then
                        dblItemPerKitCommitted = Math.Min(dblCommitted, dblItemPerKitCommitted)
                    Else
                        dblItemPerKitCommitted = dblCommitted
                    End If

                    If dblItemPerKitOnHand > -9999999 Then
                        dblItemPerKitOnHand = Math.Min(dblOnHand, dblItemPerKitOnHand)
                    Else
                        dblItemPerKitOnHand = dblOnHand
                    End If
                Else
                    ' Logging continues through the loop, so every missing member is reported, not
                    ' just the first.
                    DatabaseFunctions._LogErrors.AddGenericError(Nothing, Me.GetType().Name,
                                                System.Reflection.MethodInfo.GetCurrentMethod().Name, ErrorSeverity.MinorError,
                                                "Unable to find item on website",
                                               "Item Internal ID: " & KitMember.InternalID & ", SKU: " & KitMember.SKU)
                    bMissingItem = True
                End If

            Next
            Dim objKitInventory As New StockLevelResult
            With objKitInventory
                ' Math.Max clamps negative stock to 0. If no member was found at all, the sentinel
                ' remains and is clamped to 0 here too, but the missing flag below then applies.
                .quantityAvailable = Math.Max(0, dblItemPerKitMin)
                .quantityCommitted = Math.Max(0, dblItemPerKitCommitted)
                .quantityOnHand = Math.Max(0, dblItemPerKitOnHand)

            End With
            If Not bMissingItem Then
                Return objKitInventory
            Else
                ' A missing member overrides the computed counts with a new record whose
                ' quantityAvailable is -1. getKitItems checks for that value.
                Return New StockLevelResult() With {.quantityAvailable = -1}
            End If
        Catch ex As Exception
            ' This also catches the Integer conversion failure caused by a member quantity of 0.
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Reads kit member rows from one search call and returns one StockLevelResult per kit, with
    ''' stock computed from dicStockLevels. Only the rows of the first result page are processed; no
    ''' further pages are requested. If any kit has a member missing from dicStockLevels, the whole
    ''' call returns Nothing. An empty search gives an empty list.
    ''' </summary>
    Public Function getKitItems(nsItem As ItemSearchAdvanced, dicStockLevels As Dictionary(Of Integer, StockLevelResult)) As List(Of StockLevelResult)
        Dim aItems As StockLevelResult() = Nothing
        Try

            Dim nsResult As SearchResult
            Dim bMissingKitMember As Boolean = False
            _NetSuiteConnection.searchPreferences = New SearchPreferences
            _NetSuiteConnection.searchPreferences.bodyFieldsOnly = False
            Application.DoEvents()

            nsResult = _NetSuiteConnection.RunSearch(nsItem)
            Application.DoEvents()
            If nsResult.status.isSuccess Then
                Dim nsRecords As New StockLevelResult

                Dim CurrentComponents() As RecordRef = Nothing
                Dim iCurKitID As Integer = -1
                Dim dicKitItemLists As New Dictionary(Of Integer, KitItemSummary())
                Dim CurrentKitItems() As KitItemSummary = Nothing
                For Each Item As ItemSearchRow In nsResult.searchRowList

                    ' Groups rows by kit internal ID, relying on each kit's rows arriving one
                    ' after another. Example: rows kit 5/A, kit 5/B, kit 9/C give {5: [A, B], 9:
                    ' [C]}. If a kit ID reappears after another kit, Dictionary.Add throws on the
                    ' duplicate key, and the outer Catch logs it and returns Nothing.
                    If iCurKitID > 0 And Not iCurKitID = Item.basic.internalId(0).searchValue.internalId Then
                        dicKitItemLists.Add(iCurKitID, CurrentKitItems)
                        CurrentKitItems = Nothing
                    End If
                    Dim KitItemavp = New KitItemSummary
                    ' Each row must carry memberItem, memberItemJoin.itemId and memberQuantity
                    ' columns. Without any of them, indexing throws and the whole call fails
                    ' through the outer Catch.
                    KitItemavp.InternalID = Item.basic.memberItem(0).searchValue.internalId
                    KitItemavp.SKU = Item.memberItemJoin.itemId(0).searchValue
                    KitItemavp.Quantity = Item.basic.memberQuantity(0).searchValue
                    clCommon.AddToArray(CurrentKitItems, KitItemavp)

                    iCurKitID = Item.basic.internalId(0).searchValue.internalId
                Next
                ' Flushes the last group, which the loop itself never adds because no later kit ID
                ' follows it.
                If iCurKitID > 0 Then
                    dicKitItemLists.Add(iCurKitID, CurrentKitItems)

                End If
                ' Second pass over the same rows. iLastKit skips the repeated rows of a kit, so
                ' each kit yields at most one result.
                Dim iLastKit As Integer = -1
                For Each Item As ItemSearchRow In nsResult.searchRowList
                    Dim CurrentKitItem As KeyValuePair(Of Integer, KitItemSummary()) = Nothing
                    If CLng(Item.basic.internalId(0).searchValue.internalId) = iLastKit Then

                    Else
                        For Each pr In dicKitItemLists
                            If CLng(pr.Key) = CLng(Item.basic.internalId(0).searchValue.internalId) Then
                                CurrentKitItem = pr
                                ' If getKitStockLevels returns Nothing after an exception, reading
                                ' quantityAvailable throws NullReferenceException, and the outer
                                ' Catch logs it.
                                Dim objSR As StockLevelResult = getKitStockLevels(CurrentKitItem, dicStockLevels)
                                If objSR.quantityAvailable < 0 Then
                                    bMissingKitMember = True
                                Else
                                    ' LoadStockLevelResult writes the kit's ID, SKU, type and
                                    ' flags into objSR and returns that same object, so the
                                    ' computed kit quantities are kept. The bin, on-order and
                                    ' back-ordered fields stay at 0.
                                    nsRecords = LoadStockLevelResult(Item.basic, objSR)
                                    clCommon.AddToArray(aItems, nsRecords)
                                End If
                                iLastKit = CLng(pr.Key)
                                Exit For
                            End If
                        Next

                    End If

                Next

                ' Kits computed before a missing member was found are discarded along with the
                ' rest.
                If Not bMissingKitMember Then
                    If Not IsNothing(aItems) Then
                        Return (From e As StockLevelResult In aItems.ToList Select e).ToList
                    Else
                        Return New List(Of StockLevelResult)
                    End If
                Else
                    Return Nothing
                End If
            Else

                DatabaseFunctions._LogErrors.AddGenericError(Nothing, Me.GetType().Name,
                                             System.Reflection.MethodInfo.GetCurrentMethod().Name, ErrorSeverity.MinorError,
                                              "Unable to retreive stock levels, " & CStr(nsResult.status.statusDetail(0).code) & " " & nsResult.status.statusDetail(0).message, "")
                Return Nothing
            End If


        Catch ex As Exception
            DatabaseFunctions._LogErrors.AddGenericError(ex, Me.GetType().Name, System.Reflection.MethodInfo.GetCurrentMethod().Name,
                                          ErrorSeverity.MinorError, "Unhandled Error", "")
            Return Nothing
        End Try
    End Function

#End Region

    ''' <summary>
    ''' Copies the identity and classification fields of a search row (IDs, itemId, type, serial
    ''' flag, modified flag, sale unit) onto an existing StockLevelResult and returns that same
    ''' instance. Quantity and bin fields are left untouched, which is what lets getKitItems keep
    ''' the kit counts. With no As clause, the declared return type is Object.
    ''' </summary>
    Protected Function LoadStockLevelResult(ByVal clBasicRecord As ItemSearchRowBasic,
                                             ByVal clItemRecord As StockLevelResult)
        With clItemRecord
            Try
                If Not IsNothing(clBasicRecord.internalId) Then
                    .internalId = clBasicRecord.internalId(0).searchValue.internalId
                Else
                    .internalId = 0
                End If

            Catch ex As Exception
                .internalId = 0
            End Try

            Try
                If Not IsNothing(clBasicRecord.externalId) Then
                    .externalId = clBasicRecord.externalId(0).searchValue.externalId
                Else
                    .externalId = ""
                End If

            Catch ex As Exception
                .externalId = ""
            End Try
            Try
                If Not IsNothing(clBasicRecord.itemId) Then
                    .itemId = clBasicRecord.itemId(0).searchValue
                Else
                    .itemId = ""
                End If
            Catch ex As Exception
                .itemId = ""
            End Try
            Try
                If Not IsNothing(clBasicRecord.type) Then
                    .type = clBasicRecord.type(0).searchValue
                Else
                    .type = Nothing
                End If
            Catch ex As Exception
                .type = Nothing
            End Try

            Try
                If Not IsNothing(clBasicRecord.isSerialItem) Then
                    .isSerial = clBasicRecord.isSerialItem(0).searchValue
                Else
                    .isSerial = Nothing
                End If
            Catch ex As Exception
                .isSerial = Nothing
            End Try

            Try
                .isModified = False
                If Not IsNothing(clBasicRecord.customFieldList) Then

                    For Each cfItem As SearchColumnCustomField In clBasicRecord.customFieldList
                        If cfItem.scriptId = "custitem_item_modified" Then
                            Dim cbItem As SearchColumnBooleanCustomField = cfItem

                            .isModified = cbItem.searchValue
                            Exit For
                        End If
                    Next
                Else
                    .isModified = False
                End If
            Catch ex As Exception
                .isModified = False
            End Try

            Try
                .stockunit_internalid = 1
                If Not IsNothing(clBasicRecord.saleUnit) Then
                    ' The sale-unit internal ID is converted implicitly to Integer. A value that
                    ' cannot be converted ends in the catch, which restores 1.
                    .stockunit_internalid = clBasicRecord.saleUnit(0).searchValue.internalId
                Else
                    .stockunit_internalid = 1
                End If
            Catch ex As Exception
                .stockunit_internalid = 1
            End Try

        End With

        Return clItemRecord

    End Function


    ''' <summary>
    ''' Runs a basic item search and returns the single matching record. Zero matches and multiple
    ''' matches both return Nothing, as do failures. Failures are logged; a count other than one is
    ''' not.
    ''' </summary>
    Public Function getItemBySearch(esb As ItemSearchBasic) As Object
        Try
            Dim nsResult As SearchResult

            _NetSuiteConnection.searchPreferences = New SearchPreferences
            _NetSuiteConnection.searchPreferences.bodyFieldsOnly = False
            Application.DoEvents()
            nsResult = _NetSuiteConnection.RunSearch(esb)
            Application.DoEvents()
            If nsResult.status.isSuccess Then
                If nsResult.recordList.Count = 1 Then
                    Return nsResult.recordList(0)
                Else
                    Return Nothing
                End If
            Else
                DatabaseFunctions._LogErrors.AddGenericError(Nothing, Me.GetType().Name,
                                         System.Reflection.MethodInfo.GetCurrentMethod().Name, ErrorSeverity.MinorError,
                                          "Unable to retreive item, " & CStr(nsResult.status.statusDetail(0).code) & " " & nsResult.status.statusDetail(0).message, "")
                Return Nothing
            End If
        Catch ex As Exception
            DatabaseFunctions._LogErrors.AddGenericError(ex, Me.GetType().Name,
                                         System.Reflection.MethodInfo.GetCurrentMethod().Name, ErrorSeverity.MinorError,
                                          "Unhandled Error", "")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Delegates to ItemsSearch, which already logs and returns Nothing on failure. The Catch here
    ''' covers anything that escapes it, such as errors raised while updating the progress bar.
    ''' </summary>
    Public Function getItems(esb As ItemSearchBasic, ByRef prgProgressBar As ProgressBar, Optional bBodyFieldsOnly As Boolean = True) As List(Of Object)
        Try
            Return ItemsSearch(esb, prgProgressBar, bBodyFieldsOnly)
        Catch ex As Exception
            DatabaseFunctions._LogErrors.AddGenericError(ex, Me.GetType().Name,
                                         System.Reflection.MethodInfo.GetCurrentMethod().Name, ErrorSeverity.MinorError,
                                          "Unhandled Error", "")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Reads every page of an advanced item search and returns only the basic section of each row;
    ''' joined columns are dropped. A failed page at any point discards earlier pages and returns
    ''' Nothing. Exceptions are retried up to two times.
    ''' </summary>
    Public Function GetAllItemsFromSearch(esa As ItemSearchAdvanced, Optional bBodyFieldsOnly As Boolean = True) As ItemSearchRowBasic()
        Dim iErrCount = 0
        Retry:
        Try

            _NetSuiteConnection.searchPreferences = New SearchPreferences
            _NetSuiteConnection.searchPreferences.bodyFieldsOnly = bBodyFieldsOnly
            Dim nsResult As SearchResult = _NetSuiteConnection.RunSearch(esa)
            If nsResult.status.isSuccess Then
                Dim prGetItems As ItemSearchRowBasic() = Nothing
                ' Page 1 is the result already in hand, so only pages 2 and up are requested. When
                ' totalPages is 0 the loop does not run and Nothing is returned, the same value
                ' used for failure.
                For ii = 1 To nsResult.totalPages
                    If ii > 1 Then
                        nsResult = _NetSuiteConnection.RunSearchMoreWithId(nsResult.searchId, ii)
                        If Not nsResult.status.isSuccess Then
                            For Each sd As StatusDetail In nsResult.status.statusDetail
                                DatabaseFunctions._LogErrors.AddGenericError(Nothing, Me.GetType().Name, System.Reflection.MethodInfo.GetCurrentMethod().Name, ErrorSeverity.MinorError, sd.message, "")
                            Next
                            Return Nothing
                        End If
                    End If
                    Dim aResults As SearchRow() = nsResult.searchRowList
                    ' A page with a missing or empty row list adds nothing but does not stop
                    ' paging.
                    If Not IsNothing(aResults) AndAlso aResults.Length > 0 Then
                        For Each ign As ItemSearchRow In aResults
                            clCommon.AddToArray(prGetItems, ign.basic)
                        Next
                    End If
                Next
                Return prGetItems
            Else
                For Each sd As StatusDetail In nsResult.status.statusDetail
                    DatabaseFunctions._LogErrors.AddGenericError(Nothing, Me.GetType().Name,
                                             System.Reflection.MethodInfo.GetCurrentMethod().Name, ErrorSeverity.MinorError,
                                             sd.message, "")
                Next
                Return Nothing

            End If

        Catch ex As Exception
            ' prGetItems lives inside the Try, so a retry starts over from page 1 with an empty
            ' buffer.
            iErrCount += 1
            If iErrCount > 2 Or clNSErrorHandler.HandleNetsuiteError(ex.Message) = clsNSErrorHandler.NetsuiteErrorHandling.Fail Then
                DatabaseFunctions._LogErrors.AddGenericError(ex, Me.GetType().Name,
                                                 System.Reflection.MethodInfo.GetCurrentMethod().Name, ErrorSeverity.MinorError,
                                                  "Unhandled Error", "")
                Return Nothing
            Else
                GoTo Retry
            End If
        End Try

    End Function

    ''' <summary>
    ''' Reads every page of a basic item search as full Record objects, then rebuilds them into a
    ''' List(Of Object) while stepping prgProgressBar once per record. A failed page logs all its
    ''' status details and returns Nothing. An empty search gives an empty list. Exceptions are
    ''' retried up to two times.
    ''' </summary>
    Protected Function ItemsSearch(esb As ItemSearchBasic, ByRef prgProgressBar As ProgressBar, Optional bBodyFieldsOnly As Boolean = True) As List(Of Object)
        Dim nsResult As SearchResult
        Dim nsRecords As Record() = Nothing
        Dim iErrCount = 0
        Retry:
        Try
            ' Cleared at the top of the Try so that a retry does not append its pages to records
            ' left over from the failed attempt.
            nsRecords = Nothing
            _NetSuiteConnection.searchPreferences = New SearchPreferences
            _NetSuiteConnection.searchPreferences.bodyFieldsOnly = bBodyFieldsOnly
            Application.DoEvents()
            nsResult = _NetSuiteConnection.RunSearch(esb)
            Application.DoEvents()

            nsResult.pageSize = 1000

            nsResult.pageSizeSpecified = True

            'While response list has values
            Do
                If Not nsResult.status.isSuccess Then
                    'print errors
                    For Each sd As StatusDetail In nsResult.status.statusDetail
                        DatabaseFunctions._LogErrors.AddGenericError(Nothing, Me.GetType().Name,
                                             System.Reflection.MethodInfo.GetCurrentMethod().Name, ErrorSeverity.MinorError,
                                             sd.message, "")
                    Next
                    Return Nothing

                Else
                    ' The first page's array is kept directly. Later pages are appended one record
                    ' at a time.
                    If IsNothing(nsRecords) Then
                        nsRecords = nsResult.recordList
                    Else
                        For Each ign As Record In nsResult.recordList()
                            clCommon.AddToArray(nsRecords, ign)
                            Application.DoEvents()
                        Next
                    End If
                    ' The page at totalPages is treated as the last one.
                    If nsResult.pageIndex >= nsResult.totalPages Then
                        Exit Do
                    Else

                        nsResult = _NetSuiteConnection.RunSearchMoreWithId(nsResult.searchId, nsResult.pageIndex + 1)
                        Application.DoEvents()
                    End If

                End If
            Loop
            ' Maximum is set to the record count and Value starts at 0. The loop then runs exactly
            ' Count times, ending with Value equal to Maximum, which the guard never lets it pass.
            If Not IsNothing(nsRecords) AndAlso nsRecords.Length > 0 Then

                Dim prgEM As Record() = Nothing
                With prgProgressBar
                    .Value = 0
                    .Maximum = nsRecords.Count
                    Application.DoEvents()
                End With
                For Each ign As Record In nsRecords
                    clCommon.AddToArray(prgEM, ign)
                    With prgProgressBar
                        If Not .Value > .Maximum Then
                            .Value += 1
                        End If
                        Application.DoEvents()
                    End With
                Next

                ' The LINQ query only widens the element type to Object. The order of the gathered
                ' records is preserved.
                Dim lstNsRecords As List(Of Object) = (From e As Object In prgEM Select e).ToList
                Return lstNsRecords
            Else
                Return New List(Of Object)
            End If


        Catch ex As Exception
            iErrCount += 1
            If iErrCount > 2 Or clNSErrorHandler.HandleNetsuiteError(ex.Message) = clsNSErrorHandler.NetsuiteErrorHandling.Fail Then
                DatabaseFunctions._LogErrors.AddGenericError(ex, Me.GetType().Name,
                                                 System.Reflection.MethodInfo.GetCurrentMethod().Name, ErrorSeverity.MinorError,
                                                  "Unhandled Error", "")
                Return Nothing
            Else
                GoTo Retry
            End If
        End Try
    End Function

#Region "Inventory Detail"
    ''' <summary>
    ''' Same paging, logging, retry and progress-bar pattern as ItemsSearch, applied to a basic
    ''' inventory-number search. The outer Try returns Nothing without logging for anything the
    ''' inner handler lets through. esb is passed ByRef but is only read here.
    ''' </summary>
    Public Function getInventoryNumbers(ByRef esb As InventoryNumberSearchBasic, ByRef prgProgressBar As ProgressBar, Optional bBodyFieldsOnly As Boolean = True) As List(Of Object)
        Try
            Dim nsRecords As Record() = Nothing
            Dim iErrCount = 0
            Retry:
            Try
                ' Reset on each retry so that records from a failed attempt are not counted twice.
                nsRecords = Nothing
                _NetSuiteConnection.searchPreferences = New SearchPreferences
                _NetSuiteConnection.searchPreferences.bodyFieldsOnly = bBodyFieldsOnly
                Application.DoEvents()
                Dim nsResult As SearchResult = _NetSuiteConnection.RunSearch(esb)
                Application.DoEvents()

                nsResult.pageSize = 1000

                nsResult.pageSizeSpecified = True

                'While response list has values
                Do
                    If Not nsResult.status.isSuccess Then
                        'print errors
                        For Each sd As StatusDetail In nsResult.status.statusDetail
                            DatabaseFunctions._LogErrors.AddGenericError(Nothing, Me.GetType().Name,
                                                 System.Reflection.MethodInfo.GetCurrentMethod().Name, ErrorSeverity.MinorError,
                                                 sd.message, "")
                        Next
                        Return Nothing

                    Else
                        If IsNothing(nsRecords) Then
                            nsRecords = nsResult.recordList
                        Else
                            For Each ign As Record In nsResult.recordList()
                                clCommon.AddToArray(nsRecords, ign)
                                Application.DoEvents()
                            Next
                        End If
                        ' The page at totalPages ends the paging.
                        If nsResult.pageIndex >= nsResult.totalPages Then
                            Exit Do
                        Else

                            nsResult = _NetSuiteConnection.RunSearchMoreWithId(nsResult.searchId, nsResult.pageIndex + 1)
                            Application.DoEvents()
                        End If

                    End If
                Loop
                ' An empty result returns an empty list and leaves the progress bar untouched.
                If Not IsNothing(nsRecords) AndAlso nsRecords.Length > 0 Then

                    Dim prgEM As Record() = Nothing
                    With prgProgressBar
                        .Value = 0
                        .Maximum = nsRecords.Count
                        Application.DoEvents()
                    End With
                    For Each ign As Record In nsRecords
                        clCommon.AddToArray(prgEM, ign)
                        With prgProgressBar
                            If Not .Value > .Maximum Then
                                .Value += 1
                            End If
                            Application.DoEvents()
                        End With
                    Next

                    Dim lstNsRecords As List(Of Object) = (From e As Object In prgEM Select e).ToList
                    Return lstNsRecords
                Else
                    Return New List(Of Object)
                End If


            Catch ex As Exception
                iErrCount += 1
                ' Same limit as ItemsSearch: the third failure is logged and returns Nothing.
                If iErrCount > 2 Or clNSErrorHandler.HandleNetsuiteError(ex.Message) = clsNSErrorHandler.NetsuiteErrorHandling.Fail Then
                    DatabaseFunctions._LogErrors.AddGenericError(ex, Me.GetType().Name,
                                                     System.Reflection.MethodInfo.GetCurrentMethod().Name, ErrorSeverity.MinorError,
                                                      "Unhandled Error", "")
                    Return Nothing
                Else
                    GoTo Retry
                End If
            End Try
        Catch ex As Exception
            Return Nothing
        End Try


    End Function

#End Region

End Class
End Namespace
