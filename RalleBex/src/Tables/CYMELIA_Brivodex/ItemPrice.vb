' Keeps a per-profile CSV cache of MYOB AccountRight item price matrices, keyed by item UID text,
' and refreshes it from MYOB when item versions change. getItemPrices first loads the CSV into
' _MYOB_Item_Prices through RetrieveFromCache. It then collects the supplied items whose version
' differs from the cached rowversion, or which have no entry, into _MYOB_Item_Prices_To_Update. If
' any are stale, it fetches from MYOB and rewrites the CSV through SaveToCache. SDK results arrive
' through callbacks into oMYOBBrivodexObject, which is polled with DoEvents and waits, so
' RetrieveFromCache must run before the fetch methods, which rely on both fields.
Imports RalleBex.Tables.GenericEntites
Imports MYOB.AccountRight.SDK.Contracts
Imports MYOB.AccountRight.SDK.Services
Imports MYOB.AccountRight.SDK.Services.Query
Imports MYOB.AccountRight.SDK
Imports MYOB.AccountRight.SDK.Contracts.Version2.Inventory
Imports System.Collections.Generic
Imports System.Linq

Namespace Tables.CYMELIA_Brivodex
    Public Class ItemPrice
        Inherits Tables.CYMELIA.ItemPrice

        ''' <summary>
        ''' Keyed by the UID as Guid.ToString text; each entry pairs the item version seen when
        ''' fetched with its price matrix, whose selling prices are sorted by QuantityOver after a
        ''' MYOB load.
        ''' </summary>
        Protected _MYOB_Item_Prices As Dictionary(Of String, PricingMatrixEntry)
        ''' <summary>
        ''' Rebuilt on every getItemPrices call and read by LoadItemPricesFromMYOB to choose between
        ''' per-item and paged fetching.
        ''' </summary>
        Protected _MYOB_Item_Prices_To_Update As List(Of GEItem)


        Public Sub New()
        End Sub

        ''' <summary>
        ''' Returns the whole cache dictionary, which can also hold entries for items not in
        ''' clItemsList; every failure path logs and returns Nothing instead.
        ''' </summary>
        Public Function getItemPrices(ByVal clItemsList As List(Of GEItem), ByVal oParams As GEItemParams) As Dictionary(Of String, PricingMatrixEntry)
            Try
                ' A missing cache file is not a failure here: RetrieveFromCache still returns True
                ' with an empty dictionary, so every item becomes stale.
                If Not RetrieveFromCache(oParams) Then
                    LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MajorError, "Unable to process cache file, can't load items", "")
                    Return Nothing
                End If
                _MYOB_Item_Prices_To_Update = New List(Of GEItem)
                If IsNothing(clItemsList) Then
                    LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MajorError, "Missing Item List supplied to getItemPrices()", "")
                    Return Nothing
                End If
                For Each clItem In clItemsList
                    ' internalIdField must match the Guid.ToString form of the MYOB UID; any other
                    ' spelling never finds a cache entry, so that item is refetched on every call.
                    If _MYOB_Item_Prices.ContainsKey(clItem.internalIdField) Then
                        Dim clCache As PricingMatrixEntry = _MYOB_Item_Prices.Item(clItem.internalIdField)
                        If IsNothing(clCache) Then
                            LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MajorError, "Missing Item Price", clItem.sku)
                            Return Nothing
                        End If
                        ' Example: cached rowversion "12345" against item version "12346" marks
                        ' the item stale; equal text keeps the cached prices.
                        If clCache.rowversion <> clItem.version Then
                            _MYOB_Item_Prices_To_Update.Add(clItem)
                        End If
                    Else
                        _MYOB_Item_Prices_To_Update.Add(clItem)
                    End If
                Next
                ' The full list is passed rather than only the stale items, because the paged path
                ' needs every item to match UIDs back to versions.
                If _MYOB_Item_Prices_To_Update.Count > 0 Then
                    ' Its result is not checked, so SaveToCache writes whatever the dictionary
                    ' holds after the attempt.
                    LoadItemPricesFromMYOB(clItemsList)
                    SaveToCache(oParams)
                End If
                Return _MYOB_Item_Prices
            Catch ex As Exception
                LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MajorError, "Unhandled error loading pricing", "")
                Return Nothing
            End Try
        End Function

        Protected Function LoadItemPricesFromMYOB(ByVal clItemsList As List(Of GEItem)) As Boolean
            Try
                If _MYOB_Item_Prices_To_Update.Count = 0 Then Return True

                Dim ItemPricePricingService As MYOB.AccountRight.SDK.Services.Inventory.ItemPriceMatrixService
                ' A company file served from localhost is opened without the OAuth key service;
                ' any other host passes it.
                If _ConnectedDatabase._company_file.Uri.Host = "localhost" Then
                    ItemPricePricingService = New MYOB.AccountRight.SDK.Services.Inventory.ItemPriceMatrixService(_ConnectedDatabase._configuration, Nothing, Nothing)
                Else
                    ItemPricePricingService = New MYOB.AccountRight.SDK.Services.Inventory.ItemPriceMatrixService(_ConnectedDatabase._configuration, Nothing, _ConnectedDatabase._oAuthKeyService)
                End If
                ' Under 20 stale items, each is fetched by its own filtered request and merged
                ' into the existing dictionary; with 20 or more, one paged read replaces the
                ' dictionary.
                If _MYOB_Item_Prices_To_Update.Count < 20 Then
                    For Each item As GEItem In _MYOB_Item_Prices_To_Update
                        getItemPriceFromMYOB(ItemPricePricingService, item)
                    Next
                Else
                    ' getAllItemPricesFrom assigns a fresh dictionary before fetching, so this
                    ' reference lets a failed paged load restore the earlier cache contents.
                    Dim clPreviousPrices As Dictionary(Of String, PricingMatrixEntry) = _MYOB_Item_Prices
                    If Not getAllItemPricesFrom(ItemPricePricingService, clItemsList) Then
                        _MYOB_Item_Prices = clPreviousPrices
                    End If
                End If
            Catch ex As Exception
                LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MajorError, "Unhandled error loading item prices", "")
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Rebuilds _MYOB_Item_Prices from scratch in pages of 500, keeping only matrices whose UID
        ''' matches an item in clItemsList.
        ''' </summary>
        Protected Function getAllItemPricesFrom(ByRef myItem As MYOB.AccountRight.SDK.Services.Inventory.ItemPriceMatrixService, ByVal clItemsList As List(Of GEItem)) As Boolean
            Try
                Dim intRetries As Integer = 0
                _MYOB_Item_Prices = New Dictionary(Of String, PricingMatrixEntry)
                Dim skipCount As Int32 = 0
                Dim hasMoreItems As Boolean
                Do
' Label sits inside the paging loop, so a retry re-requests the same page; up to three attempts
' are made when no result object arrives.
Retry_GetItemTaxesFromMYOB:
                    Dim collection As New Contracts.Version2.PagedCollection(Of ItemPriceMatrix)()
                    Dim queryString As String = "?$skip=" & skipCount & "&$top=500"
                    bMYOBBrivodexStillRunning = True
                    ' GetRange reports through the two callbacks rather than a return value, and
                    ' the checks that follow read the state those callbacks leave.
                    myItem.GetRange(_ConnectedDatabase._company_file, queryString, _ConnectedDatabase._credentials, AddressOf MYOBHuxleyonGetComplete, AddressOf MYOBBrivodexOnError)
                    Application.DoEvents()
                    ' A False from output processing ends the whole load without retrying, and the
                    ' caller restores the earlier dictionary.
                    If ProcessMYOBBrivodexOutput(Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, "", LogErrors.LogEntries) = False Then
                        Return False
                    End If
                    Application.DoEvents()
                    ' An empty result gets one more wait before it counts as a failed attempt.
                    If IsNothing(oMYOBBrivodexObject) Then
                        wait(2)
                        Application.DoEvents()
                        If IsNothing(oMYOBBrivodexObject) Then
                            intRetries += 1
                            If intRetries < 3 Then
                                GoTo Retry_GetItemTaxesFromMYOB
                            End If
                            Return False
                        End If
                    End If
                    ' The result is not returned by GetRange; it arrives through the
                    ' MYOBHuxleyonGetComplete callback in oMYOBBrivodexObject.
                    collection = oMYOBBrivodexObject
                    Application.DoEvents()
                    Dim i As Integer = 0
                    ' At most two further short waits; if the collection is still Nothing, reading
                    ' collection.Items throws and the Catch returns False.
                    Do While IsNothing(collection) And i < 2
                        Application.DoEvents()
                        i += 1
                        wait(1)
                    Loop
                    For Each itemPriceMatrixEntry In collection.Items
                        ' Sorting puts the price breaks in ascending QuantityOver order, which is
                        ' also the row order SaveToCache later writes.
                        itemPriceMatrixEntry.SellingPrices = itemPriceMatrixEntry.SellingPrices.OrderBy(Function(f) f.QuantityOver)
                        ' The blank GEItem is a sentinel: if no list item has this UID, its
                        ' internalIdField stays unset and the check below drops the matrix.
                        Dim clItem As New GEItem
                        ' Linear scan over the whole list for every matrix, so the cost grows with
                        ' page size times list size; the last matching item wins.
                        For Each clItemMaster In clItemsList
                            If clItemMaster.internalIdField = itemPriceMatrixEntry.UID.ToString Then
                                clItem = clItemMaster
                            End If
                        Next
                        If Not IsNothing(clItem.internalIdField) Then
                            Dim clNewItem As New PricingMatrixEntry With {
                                .itemid = itemPriceMatrixEntry.UID,
                                .rowversion = clItem.version,
                                .pricematrix = itemPriceMatrixEntry
                            }
                            If _MYOB_Item_Prices.ContainsKey(itemPriceMatrixEntry.UID.ToString) Then
                                _MYOB_Item_Prices.Item(itemPriceMatrixEntry.UID.ToString) = clNewItem
                            Else
                                _MYOB_Item_Prices.Add(itemPriceMatrixEntry.UID.ToString, clNewItem)
                            End If
                            Application.DoEvents()
                        End If
                    Next
                    ' Paging compares the skip offset with collection.Count. Example with Count
                    ' 1200: requests go out at skip 0, 500, 1000 and 1500, and the loop stops
                    ' after the 1500 page because 1500 is not below 1200.
                    hasMoreItems = skipCount < collection.Count
                    If hasMoreItems Then
                        skipCount += 500
                        ' Each page gets its own three attempts.
                        intRetries = 0
                    End If
                Loop While hasMoreItems
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Fetches one item's matrix by UID filter and merges it into the existing dictionary
        ''' without clearing other entries.
        ''' </summary>
        Protected Function getItemPriceFromMYOB(ByRef myItem As MYOB.AccountRight.SDK.Services.Inventory.ItemPriceMatrixService, ByVal clItemToAdd As GEItem) As Boolean
            Try
                Dim intRetries As Integer = 0
                Dim collection As New Contracts.Version2.PagedCollection(Of ItemPriceMatrix)()
                ' internalIdField is placed inside the guid'' literal unchanged, so it must be
                ' GUID text for the filter to match.
                Dim queryString As String = "?$filter=UID eq guid'" & clItemToAdd.internalIdField & "'"
                ' Set once before the retry label, so retried requests reuse the flag value from
                ' the first attempt.
                bMYOBBrivodexStillRunning = True
Retry_GetItemTaxesFromMYOB:
                myItem.GetRange(_ConnectedDatabase._company_file, queryString, _ConnectedDatabase._credentials, AddressOf MYOBHuxleyonGetComplete, AddressOf MYOBBrivodexOnError)
                Application.DoEvents()
                If ProcessMYOBBrivodexOutput(Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, "", LogErrors.LogEntries) = False Then
                    Return False
                End If
                Application.DoEvents()
                If IsNothing(oMYOBBrivodexObject) Then
                    wait(2)
                    Application.DoEvents()
                    If IsNothing(oMYOBBrivodexObject) Then
                        intRetries += 1
                        If intRetries < 3 Then
                            GoTo Retry_GetItemTaxesFromMYOB
                        End If
                        Return False
                    End If
                End If
                collection = oMYOBBrivodexObject
                Application.DoEvents()
                Dim i As Integer = 0
                Do While IsNothing(collection) And i < 2
                    Application.DoEvents()
                    i += 1
                    wait(1)
                Loop
                ' A UID filter normally yields at most one matrix; an empty result leaves the
                ' cache untouched, so the item stays stale and is fetched again next call.
                For Each itemPriceMatrixEntry In collection.Items
                    itemPriceMatrixEntry.SellingPrices = itemPriceMatrixEntry.SellingPrices.OrderBy(Function(f) f.QuantityOver)
                    Dim clNewItem As New PricingMatrixEntry With {
                        .itemid = itemPriceMatrixEntry.UID,
                        .rowversion = clItemToAdd.version,
                        .pricematrix = itemPriceMatrixEntry
                    }
                    If _MYOB_Item_Prices.ContainsKey(itemPriceMatrixEntry.UID.ToString) Then
                        _MYOB_Item_Prices.Item(itemPriceMatrixEntry.UID.ToString) = clNewItem
                    Else
                        _MYOB_Item_Prices.Add(itemPriceMatrixEntry.UID.ToString, clNewItem)
                    End If
                    Application.DoEvents()
                Next
            Catch ex As Exception
                Return False
            End Try
        End Function


        ''' <summary>
        ''' Reads the CSV through the Jet OLEDB text driver, where Data Source is the folder and the
        ''' file name acts as the table. Each row is one price break, and rows sharing a UID are
        ''' merged into one entry.
        ''' </summary>
        Protected Function RetrieveFromCache(ByVal oParams As GEItemParams) As Boolean
            _MYOB_Item_Prices = New Dictionary(Of String, PricingMatrixEntry)
            Try
                ' Must build the same path as SaveToCache; the profile text is prefixed directly
                ' to the file name.
                Dim strCacheFile = oParams.ProgramDataPath & "\" & oParams.Profile & "myob_price_cache.csv"
                If System.IO.File.Exists(strCacheFile) Then
                    ' HDR=Yes takes column names from the header line SaveToCache writes,
                    ' CharacterSet=65001 reads UTF-8, and IMEX=1 asks the driver to read
                    ' mixed-type columns as text.
                    Dim strSourceConnectionString As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & clCommon.ExtractPath(strCacheFile) & ";Extended Properties='text;HDR=Yes;FMT=Delimited;CharacterSet=65001;IMEX=1;'"

                    Dim sourceConnection = New OleDb.OleDbConnection(strSourceConnectionString)
                    Try
                        sourceConnection.Open()
                        Dim selectCommand As New OleDb.OleDbCommand("SELECT * FROM [" & clCommon.ExtractName(strCacheFile) & "]", sourceConnection)
                        Dim adapter = New OleDb.OleDbDataAdapter
                        adapter.SelectCommand = selectCommand

                        Dim objDataset = New DataSet()

                        adapter.Fill(objDataset)
                        adapter.Dispose()

                        For Each row In objDataset.Tables(0).Rows
                            Dim clNewItem As New PricingMatrixEntry With {
                                .itemid = Guid.Parse(row("UID")),
                                .rowversion = row("rowversion").ToString.Remove(0, 1)
                            }
                            clNewItem.pricematrix = New ItemPriceMatrix With {
                                .RowVersion = row("rowversion").ToString.Remove(0, 1),
                                .Item = New ItemLink With {
                                    .UID = Guid.Parse(row("UID"))
                                }
                            }
                            Dim clItemPriceMatrixSellingPrice As SellingPrice
                            clItemPriceMatrixSellingPrice = New SellingPrice() With {
                                .QuantityOver = row("QuantityOver"),
                                .Levels = New Levels() With {
                                    .LevelA = row("LevelA"),
                                    .LevelB = row("LevelB"),
                                    .LevelC = row("LevelC"),
                                    .LevelD = row("LevelD"),
                                    .LevelE = row("LevelE"),
                                    .LevelF = row("LevelF")
                                }
                            }
                            clNewItem.pricematrix.SellingPrices = {clItemPriceMatrixSellingPrice}
                            ' Merge example: two rows for one UID with QuantityOver 0 and 10 yield
                            ' one entry holding both selling prices, in file order.
                            If _MYOB_Item_Prices.ContainsKey(clNewItem.itemid.ToString) Then
                                Dim SellingPricesCollection As New List(Of SellingPrice)
                                For Each lvl In _MYOB_Item_Prices.Item(clNewItem.itemid.ToString).pricematrix.SellingPrices
                                    SellingPricesCollection.Add(lvl)
                                Next
                                SellingPricesCollection.Add(clItemPriceMatrixSellingPrice)
                                _MYOB_Item_Prices.Item(clNewItem.itemid.ToString).pricematrix.SellingPrices = SellingPricesCollection.ToArray
                            Else
                                _MYOB_Item_Prices.Add(clNewItem.itemid.ToString, clNewItem)
                            End If
                        Next
                    Catch ex As Exception
                        ' A bad row, such as an unparsable UID, returns False without logging, and
                        ' getItemPrices then logs the cache failure and returns Nothing.
                        Return False
                    Finally
                        sourceConnection.Close()
                    End Try
                End If
                Return True
            Catch ex As Exception
                LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MajorError, "Unhandled error loading cache", "")
                Return False
            End Try
        End Function


        ''' <summary>
        ''' Writes one quoted CSV line per selling price per item, in the column order
        ''' RetrieveFromCache reads back.
        ''' </summary>
        Protected Function SaveToCache(ByVal oParams As GEItemParams) As Boolean
            Try
                Dim strCacheFile = oParams.ProgramDataPath & "\" & oParams.Profile & "myob_price_cache.csv"
                If System.IO.File.Exists(strCacheFile) Then
                End If
                ' CreateText truncates any existing file, so the cache always reflects only the
                ' current dictionary.
                Dim swFile As System.IO.StreamWriter = System.IO.File.CreateText(strCacheFile)
                swFile.WriteLine("UID,rowversion,QuantityOver,LevelA,LevelB,LevelC,LevelD,LevelE,LevelF")
                For Each clItem As KeyValuePair(Of String, PricingMatrixEntry) In _MYOB_Item_Prices
                    Dim clItemPriceMatrix As ItemPriceMatrix = clItem.Value.pricematrix
                    For Each clItemPriceMatrixSellingPrice As SellingPrice In clItemPriceMatrix.SellingPrices
                        swFile.Write("""" & clItemPriceMatrix.Item.UID.ToString & """,""")
                        ' The "v" prefix is what RetrieveFromCache removes; item version 12345 is
                        ' stored as "v12345".
                        swFile.Write("v" & clItem.Value.rowversion & """,""")
                        swFile.Write(clItemPriceMatrixSellingPrice.QuantityOver & """,""")
                        swFile.Write(clItemPriceMatrixSellingPrice.Levels.LevelA & """,""")
                        swFile.Write(clItemPriceMatrixSellingPrice.Levels.LevelB & """,""")
                        swFile.Write(clItemPriceMatrixSellingPrice.Levels.LevelC & """,""")
                        swFile.Write(clItemPriceMatrixSellingPrice.Levels.LevelD & """,""")
                        swFile.Write(clItemPriceMatrixSellingPrice.Levels.LevelE & """,""")
                        swFile.Write(clItemPriceMatrixSellingPrice.Levels.LevelF & """")
                        swFile.Write(System.Environment.NewLine)
                    Next
                    clItemPriceMatrix = Nothing
                Next
                swFile.Close()
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

    End Class
End Namespace
