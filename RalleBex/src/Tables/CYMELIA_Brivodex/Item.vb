Imports System.Web
Imports System.Windows.Forms
Imports MYOB.AccountRight.SDK
Imports MYOB.AccountRight.SDK.Contracts.Version2
Imports MYOB.AccountRight.SDK.Contracts.Version2.Inventory
Imports MYOB.AccountRight.SDK.Services
Imports MYOB.AccountRight.SDK.Services.Inventory
Imports RalleBex.Tables.GenericEntites
Imports RalleBex.Tables.GenericEntites.MYOBBrivodex
Imports RalleBex.Tables.CYMELIA
Imports PrisaVel

Namespace Tables.CYMELIA_Brivodex
''' <summary>
''' Maps the base CYMELIA.Item fields to and from the SDK's Contracts.Version2.Inventory.Item;
''' Number and Name mirror SDK property names so that Store's reflection copy carries them across.
''' </summary>
Public Class Item
    Inherits RalleBex.Tables.CYMELIA.Item

    Private _convertObjectsToDataTable As DataTable
    ''' <summary>
    ''' Created on first need by whichever account-ID getter runs first and then shared by all
    ''' three, so account text lookups reuse one Account bound to the same _ConnectedDatabase.
    ''' </summary>
    Protected _AccountRef As Account
    ''' <summary>
    ''' Tax code cache, filled by GetTaxCodes (directly or through convertToGEItem) or by Store and
    ''' not refreshed afterwards, so tax rates for conversion and tax UIDs for saving come from the
    ''' same list for the life of this instance.
    ''' </summary>
    Protected _tax_rates As List(Of GETax)
    ''' <summary>
    ''' Prices from the pricing matrix, keyed by GEItem.internalIdField; replaced on every pricing
    ''' pass of GetGenericItems and left holding the last pass's result.
    ''' </summary>
    Protected _ItemPrices As Dictionary(Of String, PricingMatrixEntry)
    ''' <summary>
    ''' Locations loaded once by convertToGEItem, on the first item converted, and passed to
    ''' LoadMYOBItem for every later item of this instance.
    ''' </summary>
    Protected _ItemLocations As List(Of CYMELIA.Location)

    ''' <summary>
    ''' Explicit account GUIDs; while one is Nothing, its getter falls back to looking up the
    ''' matching account text field instead.
    ''' </summary>
    Protected _IncomeAccountID As Guid?
    Protected _ExpenseAccountID As Guid?
    Protected _AssetAccountID As Guid?

    Public Sub New()
        MyBase.New("MYOB.Items", "ItemNumber", "MYOB.Import_Items")
    End Sub

    Private Property ConvertObjectsToDataTable(ByVal oItems As Object) As DataTable
        Get
            Return _convertObjectsToDataTable
        End Get
        Set(ByVal Value As DataTable)
            _convertObjectsToDataTable = Value
        End Set
    End Property

    ''' <summary>
    ''' Exposes ItemNumber under the SDK's property name, so Store's reflection copy sets the SDK
    ''' item's Number from it.
    ''' </summary>
    Public Property Number As String
        Get
            Return ItemNumber
        End Get
        Set(value As String)
            ItemNumber = value
        End Set
    End Property

    ''' <summary>
    ''' Reads back at most the first 30 characters of ItemName while the setter keeps the full text;
    ''' Store copies this getter, so a 40-character name reaches the SDK item as its first 30
    ''' characters.
    ''' </summary>
    Public Property Name As String
        Get
            Return Left(ItemName, 30)
        End Get
        Set(value As String)
            ItemName = value
        End Set
    End Property

    ''' <summary>
    ''' An explicit ID wins; otherwise a non-blank _IncomeAccount is resolved through
    ''' _AccountRef.GetAccountID on every read, because the result is not stored back into
    ''' _IncomeAccountID. With no ID and blank text, Nothing comes back.
    ''' </summary>
    Public Property IncomeAccountID As Guid?
        Get
            If IsNothing(_IncomeAccountID) And _IncomeAccount.Trim.Length > 0 Then
                If IsNothing(_AccountRef) Then
                    _AccountRef = New Account With {._ConnectedDatabase = _ConnectedDatabase}
                End If
                Return _AccountRef.GetAccountID(_IncomeAccount)

            Else
                Return _IncomeAccountID
            End If

        End Get
        Set(value As Guid?)
            _IncomeAccountID = value
        End Set
    End Property

    ''' <summary>
    ''' Same rule as IncomeAccountID, with _ExpenseAccount as the fallback text; Store reads this
    ''' getter, so an expense account given only as text is looked up at save time.
    ''' </summary>
    Public Property ExpenseAccountID As Guid?
        Get
            If IsNothing(_ExpenseAccountID) And _ExpenseAccount.Trim.Length > 0 Then
                If IsNothing(_AccountRef) Then
                    _AccountRef = New Account With {._ConnectedDatabase = _ConnectedDatabase}
                End If
                Return _AccountRef.GetAccountID(_ExpenseAccount)

            Else
                Return _ExpenseAccountID
            End If
        End Get
        Set(value As Guid?)
            _ExpenseAccountID = value
        End Set
    End Property

    ''' <summary>
    ''' Same rule with _AssetAccount as the fallback text; the lookup runs again each time the
    ''' getter is read.
    ''' </summary>
    Public Property AsetAccountID As Guid?
        Get
            If IsNothing(_AssetAccountID) And _AssetAccount.Trim.Length > 0 Then
                If IsNothing(_AccountRef) Then
                    _AccountRef = New Account With {._ConnectedDatabase = _ConnectedDatabase}
                End If
                Return _AccountRef.GetAccountID(_AssetAccount)

            Else
                Return _AssetAccountID
            End If
        End Get
        Set(value As Guid?)
            _AssetAccountID = value
        End Set
    End Property

    ''' <summary>
    ''' Finds the one item whose Number equals sSKU, or Nothing. Single quotes are doubled before
    ''' URL encoding so the value stays one OData string literal: O'Brien becomes the literal
    ''' 'O''Brien'. Zero matches and several matches both give Nothing, which Store treats as a new
    ''' item to insert.
    ''' </summary>
    Public Function GetItemBySku(ByVal sSKU As String) As Contracts.Version2.Inventory.Item
        Try
            Dim oItemService As ItemService
            ' A company file addressed at localhost gets no OAuth key service, while any other
            ' host passes _oAuthKeyService; most services built in this class use the same test.
            If _ConnectedDatabase._company_file.Uri.Host = "localhost" Then
                oItemService = New ItemService(_ConnectedDatabase._configuration, Nothing, Nothing)
            Else
                oItemService = New ItemService(_ConnectedDatabase._configuration, Nothing, _ConnectedDatabase._oAuthKeyService)
            End If
            ' One counter shared by all three failure paths (a False from
            ' ProcessMYOBBrivodexOutput, a Nothing result, an exception): failures one and two
            ' jump back to Again and the third returns Nothing, so at most three requests are
            ' sent.
            Dim i As Integer = 0
            Dim oItemPage As PagedCollection(Of Contracts.Version2.Inventory.Item)

' Retries re-enter here, so the filter is rebuilt and the running flag set again before the
' request is resent.
Again:
            Try
                Dim sCriteria As String = "$filter=Number eq '" & HttpUtility.UrlEncode(Replace(sSKU, "'", "''")) & "'"
                ' Set before every request, including each retry, because each request is followed
                ' by a wait in ProcessMYOBBrivodexOutput.
                bMYOBBrivodexStillRunning = True
                oItemService.GetRange(_ConnectedDatabase._company_file, sCriteria, _ConnectedDatabase._credentials, AddressOf MYOBHuxleyonGetComplete, AddressOf MYOBBrivodexOnError, Nothing)
                ' This will wait until response comes back from the server
                If Not ProcessMYOBBrivodexOutput(Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, "Sku: " & sSKU, __LogErrors.LogEntries) Then
                    i += 1
                    If i < 3 Then
                        GoTo Again
                    Else
                        ' Only this path logs; a Nothing result or an exception on the third try
                        ' returns without a log entry.
                        __LogErrors.AddGenericError(Nothing, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Caught: Unable to search for item", "Sku: " & sSKU)
                        Return Nothing
                    End If
                End If
                ' The result comes back through the shared oMYOBBrivodexObject, so only one request
                ' may be in flight at a time.
                oItemPage = oMYOBBrivodexObject
                If IsNothing(oMYOBBrivodexObject) Then
                    i += 1
                    If i < 3 Then
                        GoTo Again
                    Else
                        Return Nothing
                    End If
                End If
            Catch ex As Exception
                i += 1
                If i < 3 Then
                    GoTo Again
                Else
                    Return Nothing
                End If
            End Try

            If oItemPage.Items.Count = 1 Then
                Return oItemPage.Items(0)
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Maps each SKU to its internal id from a full GetGenericItems pass with default parameters. A
    ''' SKU seen twice makes Dictionary.Add throw, which is caught, so the whole result becomes
    ''' Nothing rather than a partial map; a failed item load also gives Nothing.
    ''' </summary>
    Public Overrides Function GetSkuList() As Dictionary(Of String, String)
        Try
            Dim aItems As List(Of GEItem)
            aItems = GetGenericItems(New GEItemParams)
            If Not IsNothing(aItems) Then
                Dim ogskus As New Dictionary(Of String, String)
                For Each itm As GEItem In aItems
                    ogskus.Add(itm.sku, itm.internalIdField)
                Next
                Return ogskus
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Loads every item matching oParams as GEItem objects, 500 per request, then optionally
    ''' attaches price breaks. The filter from GetJsonCriteria gets a $filter= prefix; ordering is
    ''' $orderby=Number when oParams.Ordering is Nothing, dropped when it is an empty string, and
    ''' taken verbatim otherwise. With no criteria the first query reads
    ''' ?&amp;$orderby=Number&amp;$skip=0&amp;$top=500. A failed request, a page that stays empty
    ''' after retries or a pricing failure returns Nothing, discarding items already gathered.
    ''' </summary>
    Public Overrides Function GetGenericItems(ByVal oParams As GEItemParams) As List(Of GEItem)
        Try
            Dim sCriteria As String = oParams.GetJsonCriteria
            ' i is the $skip offset; Attempt counts empty replies for the current page and is
            ' reset each time the loop moves on to the next page.
            Dim i As Integer = 0
            Dim oItemPage As PagedCollection(Of Contracts.Version2.Inventory.Item)
            Dim Attempt As Integer = 0

            Dim oItemService As ItemService
            If _ConnectedDatabase._company_file.Uri.Host = "localhost" Then
                oItemService = New ItemService(_ConnectedDatabase._configuration, Nothing, Nothing)
            Else
                oItemService = New ItemService(_ConnectedDatabase._configuration, Nothing, _ConnectedDatabase._oAuthKeyService)
            End If
            Dim oItems As New List(Of GEItem)
            If Trim(sCriteria).Length > 0 Then
                sCriteria = "$filter=" & Trim(sCriteria)
            End If
            Dim sOrdering As String = ""
            If Not IsNothing(oParams.Ordering) Then
                If oParams.Ordering.Length > 0 Then
                    sOrdering = oParams.Ordering
                End If
            Else
                sOrdering = "$orderby=Number"
            End If
            ' Paging ends when the offset just fetched is no longer below the page's Count, so a
            ' non-empty result is followed by one request that returns no items: for Count 1200
            ' requests go out at skip 0, 500, 1000 and 1500, the last returning nothing, while
            ' Count 0 sends a single request.
            Do
' GoTo Again resends the same page because i is unchanged; the label sits inside the Do so the
' query string is rebuilt.
Again:
                Dim sFinalCriteria As String = "?" & Trim(sCriteria) & "&" & sOrdering & "&$skip=" & i & "&$top=500"
                bMYOBBrivodexStillRunning = True
                oItemService.GetRange(_ConnectedDatabase._company_file, sFinalCriteria, _ConnectedDatabase._credentials, AddressOf MYOBHuxleyonGetComplete, AddressOf MYOBBrivodexOnError, Nothing)
                ' This will wait until response comes back from the server
                Application.DoEvents()

                ' Unlike GetItemBySku, a failed request is not retried here; the whole load
                ' returns Nothing.
                If Not ProcessMYOBBrivodexOutput(Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, "", __LogErrors.LogEntries) Then
                    Return Nothing
                End If
                Application.DoEvents()
                ' A reply that left no result gets one wait(2) and a second look before the same
                ' page is requested again; the third such miss on one page ends the load with
                ' Nothing.
                If IsNothing(oMYOBBrivodexObject) Then
                    wait(2)
                    Application.DoEvents()
                    If IsNothing(oMYOBBrivodexObject) Then
                        Attempt += 1
                        If Attempt < 3 Then
                            GoTo Again
                        Else
                            Return Nothing
                        End If
                    End If
                End If
                oItemPage = oMYOBBrivodexObject
                If Not IsNothing(oItemPage) Then
                    For Each itm As Contracts.Version2.Inventory.Item In oItemPage.Items
                        ' convertToGEItem returns Nothing for an item it cannot load, and that
                        ' item is left out without a log entry here.
                        Dim oGEItem As GEItem = convertToGEItem(itm, oParams)
                        If Not IsNothing(oGEItem) Then oItems.Add(oGEItem)
                        Application.DoEvents()
                    Next
                Else
                    __LogErrors.AddGenericError(Nothing, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Unable to load items", "")
                    Return Nothing
                End If

                If CLng(i) < oItemPage.Count Then
                    i += 500
                    Attempt = 0
                Else
                    Exit Do
                End If
            Loop

            ' The pricing pass runs only with IncludePricing set and a PricingMatrix supplied;
            ' getItemPrices receives the full converted list at once.
            If oParams.IncludePricing Then
                If Not IsNothing(oParams.PricingMatrix) Then
                    Dim oItemPriceMatrix As ItemPrice = oParams.PricingMatrix
                    _ItemPrices = oItemPriceMatrix.getItemPrices(oItems, oParams)
                    ' On a pricing failure the matrix's own log entries are copied into this log
                    ' before the MajorError is added, and the items loaded so far are discarded.
                    If IsNothing(_ItemPrices) Then
                        If Not IsNothing(oItemPriceMatrix.__LogErrors) Then
                            If Not IsNothing(oItemPriceMatrix.__LogErrors.LogEntries) Then
                                For Each entry In oItemPriceMatrix.__LogErrors.LogEntries
                                    clCommon.AddToArray(__LogErrors.LogEntries, entry)
                                Next
                            End If
                        End If
                        __LogErrors.AddGenericError(Nothing, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MajorError, "Unable to load pricing for items", "")
                        Return Nothing
                    End If
                    If Not IsNothing(oItems) Then
                        For Each itm As GEItem In oItems
                            ' IncTax is decided again per item just before LoadPricing, replacing
                            ' what convertToGEItem left in oParams: it is True only when the item
                            ' already carries a first price with exPrice 0, and False in every
                            ' other case.
                            If _ItemPrices.ContainsKey(itm.internalIdField) Then
                                oParams.IncTax = False
                                If Not IsNothing(itm.pricing) Then
                                    If itm.pricing.Count > 0 Then
                                        If itm.pricing(0).exPrice <> 0 Then
                                            oParams.IncTax = False
                                        Else
                                            oParams.IncTax = True
                                        End If
                                    End If
                                End If
                                ' A matched entry without a price matrix aborts the whole list
                                ' with a MajorError naming the SKU.
                                If IsNothing(_ItemPrices(itm.internalIdField).pricematrix) Then
                                    __LogErrors.AddGenericError(Nothing, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MajorError, "No pricing found for item", itm.sku)
                                    Return Nothing
                                Else
                                    itm.pricing = LoadPricing(_ItemPrices(itm.internalIdField).pricematrix, oParams)
                                End If
                            Else
                                ' Items with no entry in _ItemPrices lose any pricing set during
                                ' conversion.
                                itm.pricing = Nothing
                            End If
                        Next
                    End If
                End If
            End If
            Return oItems
        Catch ex As Exception
            __LogErrors.AddGenericError(ex, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Unhandled Error", "")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Builds an in-memory ADODB recordset from one GetDataObject request, shaping columns by
    ''' reflection over the first item's SDK properties and renaming many of them to the table's
    ''' column names. strCriteria goes to GetDataObject as the query string and there is no paging
    ''' loop, so only the items of that one reply are included. No items, or any failure outside the
    ''' per-property handlers, gives Nothing.
    ''' </summary>
    Public Overrides Function GetRecords(Optional strCriteria As String = "", Optional sCustomListNumber As String = "", Optional MakeSafe As Boolean = True) As ADODB.Recordset
        Try
            ' Val reads the leading number, so "2" selects CustomList2 for ID translation, while
            ' an empty or non-numeric argument gives 0 and no CustomList column is translated.
            Dim iCustomListNumber As Integer = CInt(Val(sCustomListNumber))
            Dim oCustomListTable As New CustomList
            oCustomListTable._ConnectedDatabase = _ConnectedDatabase
            oCustomListTable.Profile = _ConnectedDatabase.PROFILE
            oCustomListTable.AppName = "Valralia"
            Dim dtItems As New RalleBex.Tables.CYMELIA_Brivodex.Item
            dtItems._ConnectedDatabase = _ConnectedDatabase

            Dim objItems As Object = Nothing

            objItems = dtItems.GetDataObject(strCriteria)
            If Not IsNothing(objItems) Then
                Dim ogitems As New ADODB.Recordset
                ' Column layout comes from the first item; when the reply has no items, items(0)
                ' throws and the outer handler returns Nothing instead of an empty recordset.
                Dim propertyInfos As System.Reflection.PropertyInfo() = objItems.items(0).GetType().GetProperties()

                Dim index As Integer = 0
                Dim clientProperty As System.Reflection.PropertyInfo
                Dim pName As String

                ' Each SDK property becomes one column, except SellingDetails (five) and
                ' BuyingDetails (three); anything not named below is a 50-character text column
                ' under its own name. A failed Append, such as a duplicate name, is logged as a
                ' Warning and that column is skipped.
                For index = 0 To propertyInfos.Length - 1
                    clientProperty = propertyInfos(index)
                    Try

                        pName = clientProperty.Name

                        Select Case pName
                            Case "UID"
                                ogitems.Fields.Append("ItemID", ADODB.DataTypeEnum.adVarChar, 36, ADODB.FieldAttributeEnum.adFldUnspecified)
                            Case "Number"
                                ogitems.Fields.Append("ItemNumber", ADODB.DataTypeEnum.adVarChar, 50, ADODB.FieldAttributeEnum.adFldUnspecified)
                            Case "Name"
                                ogitems.Fields.Append("ItemName", ADODB.DataTypeEnum.adVarChar, 50, ADODB.FieldAttributeEnum.adFldUnspecified)
                            Case "Description"
                                ogitems.Fields.Append("Item" & clientProperty.Name, ADODB.DataTypeEnum.adVarChar, 255, ADODB.FieldAttributeEnum.adFldUnspecified)
                            Case "IsSold", "IsBought", "IsInventoried"
                                ogitems.Fields.Append("Item" & clientProperty.Name, ADODB.DataTypeEnum.adVarChar, 50, ADODB.FieldAttributeEnum.adFldUnspecified)
                            ' Account properties become text columns with an ID suffix, e.g.
                            ' IncomeAccount becomes IncomeAccountID; the fill step writes the
                            ' account's DisplayId into the IncomeAccount and ExpenseAccount ones.
                            Case "IncomeAccount", "CostofSalesAccount", "ExpenseAccount"
                                ogitems.Fields.Append(clientProperty.Name & "ID", ADODB.DataTypeEnum.adVarChar, 50, ADODB.FieldAttributeEnum.adFldUnspecified)
                            ' On-order quantities are kept as integer columns under the table's
                            ' SellOnOrder and PurchaseOnOrder names.
                            Case "QuantityCommitted"
                                ogitems.Fields.Append("SellOnOrder", ADODB.DataTypeEnum.adInteger, 11, ADODB.FieldAttributeEnum.adFldUnspecified)
                            Case "QuantityOnOrder"
                                ogitems.Fields.Append("PurchaseOnOrder", ADODB.DataTypeEnum.adInteger, 11, ADODB.FieldAttributeEnum.adFldUnspecified)
                            Case "SellingDetails"
                                ogitems.Fields.Append("SellUnitMeasure", ADODB.DataTypeEnum.adVarChar, 10, ADODB.FieldAttributeEnum.adFldUnspecified)
                                ogitems.Fields.Append("SellUnitQuantity", ADODB.DataTypeEnum.adVarChar, 10, ADODB.FieldAttributeEnum.adFldUnspecified)
                                ogitems.Fields.Append("SellTaxCodeID", ADODB.DataTypeEnum.adVarChar, 10, ADODB.FieldAttributeEnum.adFldUnspecified)
                                ' PriceIsInclusive and SellPriceInclusive are one-character
                                ' columns, both filled with Y or N from the same IsTaxInclusive
                                ' value.
                                ogitems.Fields.Append("PriceIsInclusive", ADODB.DataTypeEnum.adVarChar, 1, ADODB.FieldAttributeEnum.adFldUnspecified)
                                ogitems.Fields.Append("SellPriceInclusive", ADODB.DataTypeEnum.adVarChar, 1, ADODB.FieldAttributeEnum.adFldUnspecified)
                            Case "BuyingDetails"
                                ogitems.Fields.Append("BuyUnitMeasure", ADODB.DataTypeEnum.adVarChar, 10, ADODB.FieldAttributeEnum.adFldUnspecified)
                                ogitems.Fields.Append("BuyUnitQuantity", ADODB.DataTypeEnum.adVarChar, 10, ADODB.FieldAttributeEnum.adFldUnspecified)
                                ogitems.Fields.Append("BuyTaxCodeID", ADODB.DataTypeEnum.adVarChar, 10, ADODB.FieldAttributeEnum.adFldUnspecified)
                            Case "CustomList1", "CustomList2", "CustomList3"
                                ogitems.Fields.Append(clientProperty.Name & "ID", ADODB.DataTypeEnum.adVarChar, 50, ADODB.FieldAttributeEnum.adFldUnspecified)
                            Case "RowVersion"
                                ogitems.Fields.Append("ChangeControl", ADODB.DataTypeEnum.adVarChar, 50, ADODB.FieldAttributeEnum.adFldUnspecified)
                            Case "Picture"
                                ogitems.Fields.Append("Picture", ADODB.DataTypeEnum.adVarChar, 150, ADODB.FieldAttributeEnum.adFldUnspecified)
                            Case Else
                                ogitems.Fields.Append(clientProperty.Name, ADODB.DataTypeEnum.adVarChar, 50, ADODB.FieldAttributeEnum.adFldUnspecified)
                        End Select

                    Catch ex As Exception
                        __LogErrors.AddGenericError(ex, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.Warning, "Mapping " & clientProperty.Name & "failed", "")
                    End Try

                Next

                ' Appended after the property loop and written by no fill branch, so every row
                ' leaves it unset.
                ogitems.Fields.Append("DefaultReorderQuantity", ADODB.DataTypeEnum.adInteger, 11, ADODB.FieldAttributeEnum.adFldUnspecified)

                ' Opening a recordset that has appended fields and no connection creates a
                ' disconnected in-memory recordset; fields cannot be appended after this point.
                ogitems.Open()

                ' Each item gets AddNew, a property-by-property fill and Update, so a row is
                ' written even when some of its properties fail.
                For Each clObj As Object In objItems.items
                    ogitems.AddNew()


                    Dim oItemTypeProperites As System.Reflection.PropertyInfo() = objItems.items(0).GetType.GetProperties()
                    For Each itmProperty As System.Reflection.PropertyInfo In oItemTypeProperites
                        Try
                            ' Properties whose value is Nothing are skipped and their column keeps
                            ' its default.
                            If Not IsNothing(CallByName(clObj, itmProperty.Name, CallType.Get)) Then
                                Select Case itmProperty.Name
                                    Case "UID"
                                        ogitems.Fields("ItemID").Value = CallByName(clObj, itmProperty.Name, CallType.Get).ToString
                                    Case "Number", "Name", "Description"
                                        ogitems.Fields("Item" & itmProperty.Name).Value = CallByName(clObj, itmProperty.Name, CallType.Get).ToString
                                    Case "IsSold", "IsBought", "IsInventoried"
                                        ' The boolean goes through ToString and CBool before
                                        ' BooleanToYN, giving Y or N.
                                        ogitems.Fields("Item" & itmProperty.Name).Value = BooleanToYN(CBool(CallByName(clObj, itmProperty.Name, CallType.Get).ToString))
                                    Case "CostofSalesAccount"
                                        ogitems.Fields("Item" & itmProperty.Name).Value = CallByName(clObj, itmProperty.Name, CallType.Get).UID.value
                                    Case "IncomeAccount", "ExpenseAccount"
                                        ' Accounts are written as their DisplayId rather than
                                        ' their UID.
                                        ogitems.Fields(itmProperty.Name & "ID").Value = CallByName(clObj, itmProperty.Name, CallType.Get).DisplayId
                                    Case "QuantityCommitted"
                                        ' Val turns the quantity into a Double for the integer
                                        ' column.
                                        ogitems.Fields("SellOnOrder").Value = Val(CallByName(clObj, itmProperty.Name, CallType.Get))
                                    Case "QuantityOnOrder"
                                        ogitems.Fields("PurchaseOnOrder").Value = Val(CallByName(clObj, itmProperty.Name, CallType.Get))
                                    Case "SellingDetails"
                                        ' Each line reads deeper into SellingDetails; if a part
                                        ' such as TaxCode is Nothing, the exception is swallowed
                                        ' and the remaining sell columns of this row stay unset,
                                        ' while columns already written keep their values.
                                        Try
                                            ogitems.Fields("SellUnitMeasure").Value = CallByName(clObj, itmProperty.Name, CallType.Get).SellingUnitOfMeasure.ToString
                                            ogitems.Fields("SellUnitQuantity").Value = CallByName(clObj, itmProperty.Name, CallType.Get).ItemsPerSellingUnit.ToString
                                            ogitems.Fields("SellTaxCodeID").Value = CallByName(clObj, itmProperty.Name, CallType.Get).TaxCode.Code.ToString
                                            ogitems.Fields("PriceIsInclusive").Value = BooleanToYN(CBool(CallByName(clObj, itmProperty.Name, CallType.Get).IsTaxInclusive.ToString))
                                            ogitems.Fields("SellPriceInclusive").Value = BooleanToYN(CBool(CallByName(clObj, itmProperty.Name, CallType.Get).IsTaxInclusive.ToString))
                                        Catch ex As Exception

                                        End Try
                                    ' Same pattern for the three buy columns: a failure part-way
                                    ' leaves the later ones unset.
                                    Case "BuyingDetails"
                                        Try
                                            ogitems.Fields("BuyUnitMeasure").Value = CallByName(clObj, itmProperty.Name, CallType.Get).BuyingUnitOfMeasure.ToString
                                            ogitems.Fields("BuyUnitQuantity").Value = CallByName(clObj, itmProperty.Name, CallType.Get).ItemsPerBuyingUnit.ToString
                                            ogitems.Fields("BuyTaxCodeID").Value = CallByName(clObj, itmProperty.Name, CallType.Get).TaxCode.Code.ToString
                                        Catch ex As Exception

                                        End Try
                                    Case "RowVersion"
                                        ' Only the last five characters of RowVersion are kept,
                                        ' e.g. 8804741230014658560 becomes 58560.
                                        ogitems.Fields("ChangeControl").Value = Right(CallByName(clObj, itmProperty.Name, CallType.Get).ToString, 5)
                                    Case "CustomList1", "CustomList2", "CustomList3"
                                        ' The list whose digit equals iCustomListNumber is
                                        ' translated to an ID by oCustomListTable.getValueID; the
                                        ' other lists store their raw value text. With
                                        ' sCustomListNumber "2", CustomList2 holds an ID while
                                        ' CustomList1 and CustomList3 hold text.
                                        If CDbl(Right(itmProperty.Name, 1)) = iCustomListNumber Then
                                            If IsNothing(CallByName(clObj, itmProperty.Name, CallType.Get)) Then
                                                ogitems.Fields(itmProperty.Name & "ID").Value = "0"
                                            Else
                                                ogitems.Fields(itmProperty.Name & "ID").Value = oCustomListTable.getValueID(CallByName(clObj, itmProperty.Name, CallType.Get).value.ToString)
                                            End If
                                        Else
                                            If IsNothing(CallByName(clObj, itmProperty.Name, CallType.Get)) Then
                                                ogitems.Fields(itmProperty.Name & "ID").Value = "0"
                                            Else
                                                ogitems.Fields(itmProperty.Name & "ID").Value = CallByName(clObj, itmProperty.Name, CallType.Get).value.ToString
                                            End If
                                        End If
                                    ' Custom fields are written under their own names, into the
                                    ' columns the default case of the schema loop created.
                                    Case "CustomField1", "CustomField2", "CustomField3"
                                        If IsNothing(CallByName(clObj, itmProperty.Name, CallType.Get)) Then
                                            ogitems.Fields(itmProperty.Name).Value = ""
                                        Else
                                            ogitems.Fields(itmProperty.Name).Value = CallByName(clObj, itmProperty.Name, CallType.Get).value.ToString
                                        End If
                                    Case "URI"
                                        ogitems.Fields(itmProperty.Name).Value = CallByName(clObj, itmProperty.Name, CallType.Get).ToString
                                    Case "AssetAccount", "CostOfSalesAccount"
                                        ogitems.Fields(itmProperty.Name).Value = CallByName(clObj, itmProperty.Name, CallType.Get).DisplayID
                                    ' Other properties are assigned as they are; a value the
                                    ' column rejects is written to the console and the row carries
                                    ' on.
                                    Case Else
                                        Try
                                            ogitems.Fields(itmProperty.Name).Value = CallByName(clObj, itmProperty.Name, CallType.Get)
                                        Catch ex As Exception
                                            System.Console.Write("Got Here" & ex.Message)
                                        End Try

                                End Select
                            End If

                        Catch ex As Exception
                            ' Anything else failing for one property is logged as a MinorError and
                            ' the fill continues with the next property.
                            __LogErrors.AddGenericError(ex, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Unhandled Error", "")

                        End Try


                    Next

                    ogitems.Update()

                Next
                ' MoveFirst leaves the returned recordset at its first row.
                ogitems.MoveFirst()
                Return ogitems
            Else
                Return Nothing
            End If
        Catch ex As Exception
            __LogErrors.AddGenericError(ex, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Unhandled Error", "")
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Returns every matching SDK item, untranslated, in an ArrayList, 500 per request. A non-blank
    ''' strCriteria is used verbatim and must carry its own $filter or $orderby parts; a blank one
    ''' becomes $orderby=Number. Paging stops as in GetGenericItems, and there is no retry: a failed
    ''' request returns Nothing.
    ''' </summary>
    Public Function getBaseItems(Optional strCriteria As String = "", Optional Ordering As String = "", Optional MakeSafe As Boolean = True)
        Try
            Dim oItemService As New ItemService(_ConnectedDatabase._configuration, Nothing, _ConnectedDatabase._oAuthKeyService)
            Dim oItemPage As MYOB.AccountRight.SDK.Contracts.Version2.PagedCollection(Of MYOB.AccountRight.SDK.Contracts.Version2.Inventory.Item)
            Dim i As Integer = 0

            Dim baseItems As New ArrayList
            If Trim(strCriteria).Length > 0 Then
                strCriteria = Trim(strCriteria)
            Else
                strCriteria = "$orderby=Number"
            End If
            Do
                Dim sCriteria As String = "?" & Trim(strCriteria) & "&$skip=" & i & "&$top=500"
                bMYOBBrivodexStillRunning = True
                oItemService.GetRange(_ConnectedDatabase._company_file, sCriteria, _ConnectedDatabase._credentials, AddressOf MYOBHuxleyonGetComplete, AddressOf MYOBBrivodexOnError, Nothing)
                ' This will wait until response comes back from the server
                If Not ProcessMYOBBrivodexOutput(Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, "", __LogErrors.LogEntries) Then
                    Return Nothing
                End If
                oItemPage = oMYOBBrivodexObject

                ' If the reply left no result, oItemPage is Nothing and this loop throws, ending
                ' in the logged Unhandled Error and a Nothing return.
                For Each itm As Contracts.Version2.Inventory.Item In oItemPage.Items
                    baseItems.Add(itm)
                    Application.DoEvents()
                Next

                If CLng(i) < oItemPage.Count Then
                    i += 500
                Else
                    Exit Do
                End If
            Loop

            Return baseItems

        Catch ex As Exception
            __LogErrors.AddGenericError(ex, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Unhandled Error", "")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Turns one SDK item into a GEMYOBBrivodexItem via LoadMYOBItem, then fills tax, category,
    ''' manufacturer, parent SKU and margin from custom lists and fields that oParams selects by
    ''' number, e.g. CategoryListID 2 reads CustomList2. It writes IncTax and TaxRate into the
    ''' shared oParams, so each item's values replace the previous item's for anything that reads
    ''' oParams later. Any exception is logged and the item is dropped by returning Nothing.
    ''' </summary>
    Protected Overridable Function convertToGEItem(ByVal clItem As Contracts.Version2.Inventory.Item, ByVal oParams As GEItemParams) As GEItem
        Try
            Dim itm As New GEMYOBBrivodexItem
            If Not IsNothing(oParams.WeightField) Then
                itm.iWeightField = oParams.WeightField.Value
            End If
            If Not IsNothing(oParams.DimensionsField) Then
                itm.iDimensionField = oParams.DimensionsField.Value
            End If

            If IsNothing(_ItemLocations) Then
                Dim LocationTable As New Location With {._ConnectedDatabase = _ConnectedDatabase}
                _ItemLocations = LocationTable.getLocations(New GEItemParams)
            End If

            If Not itm.LoadMYOBItem(clItem, _ItemLocations, oParams) Then
                Return Nothing
            Else
                With itm
                    ' Tax details are taken only when a pricing matrix is supplied. If no cached
                    ' tax code matches the item's code, TaxRate keeps whatever an earlier item
                    ' left in oParams.
                    If Not IsNothing(oParams.PricingMatrix) Then
                        If Not IsNothing(clItem.SellingDetails) Then
                            If Not IsNothing(clItem.SellingDetails.IsTaxInclusive) Then
                                oParams.IncTax = clItem.SellingDetails.IsTaxInclusive
                            End If
                            If IsNothing(_tax_rates) Then
                                _tax_rates = GetTaxCodes(New GETaxParams)
                            End If
                            For Each tRate In _tax_rates
                                If tRate.tax_code = clItem.SellingDetails.TaxCode.Code Then
                                    oParams.TaxRate = tRate.tax_percentage_rate
                                End If
                            Next
                        End If
                    End If
                    If Not IsNothing(oParams.CategoryListID) Then
                        Dim iCategory As New GEDepartment
                        ' The list value is matched by display name against oParams.Categories;
                        ' the first match supplies its ids, and the category is added only if it
                        ' ends up with an internal or external id.
                        If Not IsNothing(CallByName(clItem, "CustomList" & oParams.CategoryListID, CallType.Get)) Then
                            iCategory.displayNameField = CallByName(clItem, "CustomList" & oParams.CategoryListID, CallType.Get).value
                            If Not IsNothing(oParams.Categories) Then
                                For Each cat In oParams.Categories
                                    If cat.displayNameField = iCategory.displayNameField Then
                                        If Not IsNothing(cat.internalIdField) Then
                                            iCategory.internalIdField = cat.internalIdField
                                        End If
                                        If Not IsNothing(cat.externalIdField) Then
                                            iCategory.externalIdField = cat.externalIdField
                                        End If
                                        Exit For
                                    End If
                                Next
                            End If
                            If Not IsNothing(iCategory.internalIdField) Or Not IsNothing(iCategory.externalIdField) Then
                                clCommon.AddToArray(.webCategoryIDs, iCategory)
                            End If
                        End If
                    End If
                    ' Manufacturer list numbers of zero or below are ignored; a manufacturer is
                    ' set only when a name match supplies an internal id.
                    If Not IsNothing(oParams.ManufacturerListID) Then
                        If oParams.ManufacturerListID > 0 Then
                            Dim iManufacturer As New GEManufacturer
                            If Not IsNothing(CallByName(clItem, "CustomList" & oParams.ManufacturerListID, CallType.Get)) Then
                                iManufacturer.displayNameField = CallByName(clItem, "CustomList" & oParams.ManufacturerListID, CallType.Get).value
                                If Not IsNothing(oParams.Manufacturers) Then
                                    For Each mfg In oParams.Manufacturers
                                        If mfg.displayNameField = iManufacturer.displayNameField Then
                                            iManufacturer.internalIdField = mfg.internalIdField
                                            Exit For
                                        End If
                                    Next
                                End If
                                If Not IsNothing(iManufacturer.internalIdField) Then
                                    .manufacturer = iManufacturer
                                End If
                            End If
                        End If
                    End If
                    If Not IsNothing(oParams.ParentSkuField) Then
                        If oParams.ParentSkuField > 0 Then
                            If Not IsNothing(CallByName(clItem, "CustomField" & oParams.ParentSkuField, CallType.Get)) Then
                                ' The blank test trims, but the parent SKU is stored untrimmed.
                                Dim strParentSku As String = CallByName(clItem, "CustomField" & oParams.ParentSkuField, CallType.Get).value
                                If strParentSku.Trim.Length > 0 Then
                                    .parent_sku = strParentSku
                                End If
                            End If
                        End If
                    End If
                    If Not IsNothing(oParams.CategoryIDField) Then
                        If oParams.CategoryIDField > 0 Then
                            If Not IsNothing(CallByName(clItem, "CustomField" & oParams.CategoryIDField, CallType.Get)) Then
                                Dim strCategories As String = CallByName(clItem, "CustomField" & oParams.CategoryIDField, CallType.Get).value
                                If strCategories.Trim.Length > 0 Then
                                    ' Each comma-separated piece becomes an external category id
                                    ' exactly as written, untrimmed and including empty pieces:
                                    ' "12, 15" gives "12" and " 15".
                                    Dim aCats() As String = strCategories.Split(",")
                                    For Each strCat In aCats
                                        Dim iCategory As New GEDepartment With {.externalIdField = strCat}
                                        clCommon.AddToArray(.webCategoryIDs, iCategory)
                                    Next
                                End If
                            End If
                        End If
                    End If
                    If Not IsNothing(oParams.MarginListID) Then
                        Try
                            If Not IsNothing(CallByName(clItem, "CustomList" & oParams.MarginListID, CallType.Get)) Then
                                Dim strMargin As String = CallByName(clItem, "CustomList" & oParams.MarginListID, CallType.Get).value
                                If strMargin.Trim.Length > 0 Then
                                    ' The margin is the last space-separated word before the first
                                    ' %: "Retail 35% off" gives 35, "35%" gives 35, and text
                                    ' without % leaves selling_margin unset. Failures here are
                                    ' ignored and do not drop the item.
                                    If strMargin.Contains("%") Then
                                        Dim aMarg = strMargin.Split("%")
                                        aMarg = aMarg(0).Split(" ")
                                        .selling_margin = Val(aMarg(UBound(aMarg)))
                                    End If
                                End If
                            End If
                        Catch ex As Exception

                        End Try
                    End If
                End With
                Return itm
            End If

        Catch ex As Exception
            __LogErrors.AddGenericError(ex, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Unhandled Error", "")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Expands one price matrix into six GEItemPrice entries per quantity break, one per level A to
    ''' F. Each break runs from its own QuantityOver plus 1 (0 for the first break) up to the next
    ''' break's QuantityOver, and the last break has no maxQty: QuantityOver values 0, 10 and 50
    ''' give ranges 0-10, 11-50 and 51 upward. An empty SellingPrices list returns an empty list;
    ''' any exception returns Nothing.
    ''' </summary>
    Protected Overridable Function LoadPricing(ByVal oItemPriceMatrix As Contracts.Version2.Inventory.ItemPriceMatrix, ByVal oParams As GEItemParams) As List(Of GEItemPrice)
        Try
            ' Missing options fall back to PLA as the base level, no special level, a zero tax
            ' rate and tax-exclusive levels.
            Dim DefaultLevel As String = "PLA"
            If Not IsNothing(oParams.DefaultLevel) Then
                DefaultLevel = oParams.DefaultLevel
            End If
            Dim SpecialLevel As String = ""
            If Not IsNothing(oParams.SpecialLevel) Then
                SpecialLevel = oParams.SpecialLevel
            End If
            Dim tax_rate As Double = 0
            If Not IsNothing(oParams.TaxRate) Then
                tax_rate = oParams.TaxRate
            End If
            Dim IncTax As Boolean = False
            If Not IsNothing(oParams.IncTax) Then
                IncTax = oParams.IncTax
            End If
            Dim prices As New List(Of GEItemPrice)
            For i As Integer = 1 To oItemPriceMatrix.SellingPrices.Count
                Dim MinQty As Integer = 0
                Dim MaxQty As Integer = 0
                If i = 1 Then
                    MinQty = 0
                    If i <> oItemPriceMatrix.SellingPrices.Count Then
                        MaxQty = CInt(oItemPriceMatrix.SellingPrices(i).QuantityOver)
                    Else
                        MaxQty = 0
                    End If
                Else
                    MinQty = CInt(oItemPriceMatrix.SellingPrices(i - 1).QuantityOver + 1)
                    If i <> oItemPriceMatrix.SellingPrices.Count Then
                        MaxQty = CInt(oItemPriceMatrix.SellingPrices(i).QuantityOver)
                    Else
                        MaxQty = 0
                    End If
                End If
                For j = 1 To 6
                    Dim oPricing As New GEItemPrice
                    oPricing.minQty = MinQty
                    If MaxQty > 0 Then
                        oPricing.maxQty = MaxQty
                    End If
                    ' Level values are read as inclusive or exclusive according to IncTax and the
                    ' other figure is derived at tax_rate: inclusive 11.00 at rate 10 gives
                    ' exclusive 10.00, and exclusive 10.00 gives inclusive 11.00.
                    If IncTax Then
                        ' Chr(64 + j) maps j 1 to 6 onto A to F, so j 2 reads property LevelB and
                        ' the entry is named PLB.
                        oPricing.incPrice = Val(CallByName(oItemPriceMatrix.SellingPrices(i - 1).Levels, "Level" & Chr(64 + j), CallType.Get))
                        oPricing.exPrice = oPricing.incPrice / (1 + (tax_rate / 100))
                    Else
                        oPricing.exPrice = Val(CallByName(oItemPriceMatrix.SellingPrices(i - 1).Levels, "Level" & Chr(64 + j), CallType.Get))
                        oPricing.incPrice = oPricing.exPrice * (1 + (tax_rate / 100))
                    End If
                    oPricing.PriceLevel = "PL" & Chr(64 + j)
                    ' Only the first break's entry at DefaultLevel is the base price, because
                    ' later breaks start at a previous QuantityOver plus 1.
                    oPricing.isBasePrice = oPricing.PriceLevel = DefaultLevel And MinQty = 0
                    ' Names come from the price level map only when oParams.PriceLevel is set;
                    ' getNameByLevel loads the map file on first use.
                    If Not IsNothing(oParams.PriceLevel) Then
                        oPricing.PriceName = getNameByLevel(j, oParams).ToUpper.Trim
                    End If
                    ' A configured SpecialLevel wins: that level is named SPECIAL and flagged,
                    ' every other level is unflagged. Without one, a level is special when its
                    ' mapped name is SPECIAL, ignoring case and surrounding spaces.
                    If SpecialLevel.Trim.Length > 0 Then
                        If oPricing.PriceLevel = SpecialLevel Then
                            oPricing.PriceName = "SPECIAL"
                            oPricing.isSpecialPrice = True
                        Else
                            oPricing.isSpecialPrice = False
                        End If
                    Else
                        If Not IsNothing(oPricing.PriceName) Then
                            oPricing.isSpecialPrice = oPricing.PriceName.ToUpper.Trim = "SPECIAL"
                        Else
                            oPricing.isSpecialPrice = False
                        End If
                    End If
                    prices.Add(oPricing)
                Next
            Next
            Return prices
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Loads _PriceLevelMap from the profile's pricelevelmap.txt under ProgramDataPath, the file
    ''' setPricingLevels writes. Lines are taken in order for letters A to F, and the text between a
    ''' line's first and second | becomes that letter's name, so a second line PriceLevelB|Trade
    ''' maps PriceLevelB to Trade whatever its key part says. A line without | keeps the default
    ''' PriceLevelX name, lines after the sixth are ignored, and letters with no line get defaults.
    ''' A missing file also gives defaults and returns True.
    ''' </summary>
    Public Function getPricingLevels(ByVal oParams As GEParams) As Boolean
        Try
            Dim bSuccess As Boolean = True
            Dim s As System.IO.StreamReader
            Dim sFileName As String = ""
            Dim sLine As String
            Dim iErrorCounter As Integer = 0

            sFileName = oParams.ProgramDataPath & "\" & oParams.Profile & "pricelevelmap.txt"

            If clCommon.FileExists(sFileName) Then
                Try
                    s = System.IO.File.OpenText(sFileName)
                Catch ex As Exception
                    __LogErrors.AddGenericError(ex, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Unable to open Price Level Map  (" & sFileName & ") for reading", "")
                    Return False
                End Try
                _PriceLevelMap = New Dictionary(Of String, String)
                ' i starts one before A and is raised before each read, so a line that fails to
                ' read still uses up its letter and leaves that key absent; bSuccess then becomes
                ' False.
                Dim i As Integer = Asc("A") - 1
                Do While Not s.Peek = -1 And i < Asc("F")
                    i += 1
                    Try
                        sLine = s.ReadLine
                        If InStr(sLine, "|") > 0 Then
                            _PriceLevelMap.Add("PriceLevel" & Chr(i), sLine.Split("|")(1))
                        Else
                            _PriceLevelMap.Add("PriceLevel" & Chr(i), "PriceLevel" & Chr(i))
                        End If
                    Catch ex As Exception
                        iErrorCounter += 1
                        __LogErrors.AddGenericError(ex, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Unable to read " & iErrorCounter & " from Price Level Map", "")
                        bSuccess = False
                    End Try
                Loop

                Do While i < Asc("F")
                    i += 1
                    _PriceLevelMap.Add("PriceLevel" & Chr(i), "PriceLevel" & Chr(i))
                Loop

                Try
                    s.Close()
                Catch ex As Exception
                    __LogErrors.AddGenericError(ex, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Unable to close  Price Level Map (" & sFileName & ") after reading", "")
                    Return False
                End Try
            Else
                _PriceLevelMap = New Dictionary(Of String, String)
                ' A missing file gives the default names under "PriceLevel" keys.
                For i As Integer = Asc("A") To Asc("F")
                    _PriceLevelMap.Add("PriceLevel" & Chr(i), "PriceLevel" & Chr(i))
                Next
            End If

            Return bSuccess
        Catch ex As Exception
            __LogErrors.AddGenericError(ex, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Unhandled Error", "")

            Return False
        End Try
    End Function

    ''' <summary>
    ''' Writes the six lines PriceLevelA to PriceLevelF as key|name, replacing the file
    ''' getPricingLevels reads. A letter missing from _PriceLevelMap, or a map that is Nothing, is
    ''' written with its default name, e.g. PriceLevelC|PriceLevelC. A failed close is logged and
    ''' returns False.
    ''' </summary>
    Public Function setPricingLevels(ByVal oParams As GEParams) As Boolean
        Try
            Dim bSuccess As Boolean = True
            Dim s As System.IO.StreamWriter
            Dim sFileName As String = ""
            Dim sCurrentValue As String

            sFileName = oParams.ProgramDataPath & "\" & oParams.Profile & "pricelevelmap.txt"
            Try
                s = New System.IO.StreamWriter(sFileName)
            Catch ex As Exception
                __LogErrors.AddGenericError(ex, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Unable to open Price Level Map  (" & sFileName & ") for writing", "")
                Return False
            End Try

            Dim i As Integer = Asc("A")
            For i = Asc("A") To Asc("F")
                Try
                    sCurrentValue = _PriceLevelMap("PriceLevel" & Chr(i))
                Catch ex As Exception
                    sCurrentValue = "PriceLevel" & Chr(i)
                End Try
                s.WriteLine("PriceLevel" & Chr(i) & "|" & sCurrentValue)
            Next

            Try
                s.Close()
            Catch ex As Exception
                __LogErrors.AddGenericError(ex, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Unable to close  Price Level Map (" & sFileName & ") after writing", "")
                bSuccess = False
            End Try
            Return bSuccess
        Catch ex As Exception
            __LogErrors.AddGenericError(ex, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Unhandled Error", "")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Saves this item's fields to the company file: the existing item with the same ItemNumber is
    ''' fetched so the save updates it, otherwise a new one is built and inserted. First every
    ''' readable SDK property whose name also exists here with a non-Nothing value is copied by
    ''' CallByName; names this object lacks or values the SDK property refuses are skipped silently.
    ''' The explicit mappings below then overwrite selling, buying, tax, flag and account fields, so
    ''' they win over that copy. Returns True only when both the save and UpdatePricing succeed.
    ''' </summary>
    Public Overrides Function Store(Optional ByVal bolUpdateDuplicates As Boolean = False, Optional ByVal SpecifiedKeyValue As String = "", Optional ByVal SaveParent As Boolean = False) As Boolean
        Try
            ' The tax list must be loaded before the tax-code lookups below, which need each
            ' code's UID.
            If IsNothing(_tax_rates) Then
                Dim taxTable As New RalleBex.Tables.GenericEntites.MYOBBrivodex.GEBrivodexAccountingSystem With
                {._ConnectedDatabase = _ConnectedDatabase}
                _tax_rates = taxTable.GetTaxCodes(New GETaxParams)
            End If

            Dim oItemService As ItemService
            If _ConnectedDatabase._company_file.Uri.Host = "localhost" Then
                oItemService = New ItemService(_ConnectedDatabase._configuration, Nothing, Nothing)
            Else
                oItemService = New ItemService(_ConnectedDatabase._configuration, Nothing, _ConnectedDatabase._oAuthKeyService)
            End If

            Dim oMYOBItem As New Contracts.Version2.Inventory.Item
            If Not IsNothing(ItemNumber) Then
                oMYOBItem = GetItemBySku(ItemNumber)
            End If
            ' A Nothing ItemNumber skips the lookup; a lookup that finds nothing or fails also
            ' ends with a fresh item, whose UID is unset and which is inserted below.
            If IsNothing(oMYOBItem) Then
                oMYOBItem = New Contracts.Version2.Inventory.Item
            End If
            Dim itemProperty As System.Reflection.PropertyInfo
            Dim itemPropertyInfos As System.Reflection.PropertyInfo() = oMYOBItem.GetType().GetProperties()

            For Each itemProperty In itemPropertyInfos
                If itemProperty.CanRead Then
                    Try
                        If Not IsNothing(CallByName(Me, itemProperty.Name, CallType.Get)) Then
                            CallByName(oMYOBItem, itemProperty.Name, CallType.Set, CallByName(Me, itemProperty.Name, CallType.Get))
                        End If
                    Catch ex As Exception
                    End Try
                End If
            Next

            If Not IsNothing(SellingPrice) Then
                oMYOBItem.BaseSellingPrice = SellingPrice
            End If
            If IsNothing(oMYOBItem.SellingDetails) Then
                oMYOBItem.SellingDetails = New Contracts.Version2.Inventory.ItemSellingDetails
            End If
            If Not IsNothing(SellingPrice) Then
                ' Val reads the leading number, so "12.50" gives 12.5; an empty string leaves the
                ' fetched price unchanged.
                If SellingPrice <> "" Then
                    oMYOBItem.SellingDetails.BaseSellingPrice = Val(SellingPrice)
                End If
            End If
            If Not IsNothing(SellPriceInclusive) Then
                ' Only Y, in either case, makes the price tax-inclusive; any other non-Nothing
                ' text makes it exclusive.
                oMYOBItem.SellingDetails.IsTaxInclusive = SellPriceInclusive.ToUpper.ToString = "Y"
            End If
            If Not IsNothing(TaxCodeWhenSold) Then
                oMYOBItem.SellingDetails.TaxCode = New Contracts.Version2.GeneralLedger.TaxCodeLink With {.Code = TaxCodeWhenSold}
            End If
            ' The UID comes from the cached tax list by code; a code absent from that list makes
            ' Find return Nothing, the lookup throws, and Store logs it and returns False. This
            ' also applies to a code already on the fetched item.
            If Not IsNothing(oMYOBItem.SellingDetails.TaxCode) Then
                oMYOBItem.SellingDetails.TaxCode.UID = Guid.Parse(_tax_rates.Find(Function(l As GEMYOBBrivodexTax) l.tax_code = oMYOBItem.SellingDetails.TaxCode.Code).internalIdField)
            End If
            ' A Nothing flag keeps the fetched value; Y in either case, 1 or -1 set it, and any
            ' other text clears it, so N gives False and -1 gives True.
            If Not IsNothing(Sell) Then
                oMYOBItem.IsSold = True
                Dim sSell As String = Sell.ToUpper
                If sSell <> "Y" AndAlso sSell <> "1" AndAlso sSell <> "-1" Then
                    oMYOBItem.IsSold = False
                End If
            End If
            If Not IsNothing(IncomeAccountID) Then
                Try
                    ' A lookup or assignment failure is ignored, leaving the fetched income
                    ' account in place.
                    oMYOBItem.IncomeAccount = New Contracts.Version2.GeneralLedger.AccountLink With {.UID = IncomeAccountID.Value}
                Catch ex As Exception
                End Try
            End If
            If Not IsNothing(Buy) Then
                oMYOBItem.IsBought = True      'We must set to this for MYOB to ignore the buy flag in v121 onwards
                Dim sBuy As String = Buy.ToUpper
                If sBuy <> "Y" AndAlso sBuy <> "1" AndAlso sBuy <> "-1" Then
                    oMYOBItem.IsBought = False
                End If
            End If
            ' BuyingDetails must exist before its tax code and standard cost are set.
            If IsNothing(oMYOBItem.BuyingDetails) Then
                oMYOBItem.BuyingDetails = New Contracts.Version2.Inventory.ItemBuyingDetails
            End If
            If Not IsNothing(TaxCodeWhenBought) Then
                oMYOBItem.BuyingDetails.TaxCode = New Contracts.Version2.GeneralLedger.TaxCodeLink With {.Code = TaxCodeWhenBought}
            End If
            If Not IsNothing(oMYOBItem.BuyingDetails.TaxCode) Then
                oMYOBItem.BuyingDetails.TaxCode.UID = Guid.Parse(_tax_rates.Find(Function(l As GEMYOBBrivodexTax) l.tax_code = oMYOBItem.BuyingDetails.TaxCode.Code).internalIdField)
            End If

            ' StandardCost follows the same Val rule as SellingPrice.
            If Not IsNothing(StandardCost) Then
                If StandardCost <> "" Then
                    oMYOBItem.BuyingDetails.StandardCost = Val(StandardCost)
                End If
            End If
            If Not IsNothing(ExpenseAccountID) Then
                Try
                    oMYOBItem.ExpenseAccount = New Contracts.Version2.GeneralLedger.AccountLink With {.UID = ExpenseAccountID.Value}
                Catch ex As Exception
                End Try
            End If
            ' Inventory follows the same Y, 1 or -1 rule as Sell and Buy.
            If Not IsNothing(Inventory) Then
                oMYOBItem.IsInventoried = True
                Dim sInventory As String = Inventory.ToUpper
                If sInventory <> "Y" AndAlso sInventory <> "1" AndAlso sInventory <> "-1" Then
                    oMYOBItem.IsInventoried = False
                End If
            End If
            If Not IsNothing(_AssetAccountID) Then
                Try
                    oMYOBItem.AssetAccount = New Contracts.Version2.GeneralLedger.AccountLink With {.UID = _AssetAccountID.Value}
                Catch ex As Exception
                End Try
            End If
            Dim bRetVal As Boolean

            Dim bnew As Boolean = False
            ' An unset or Guid.Empty UID, as on a newly built item, selects Insert; a fetched item
            ' keeps its UID and is updated.
            If IsNothing(oMYOBItem.UID) Then
                bnew = True
            ElseIf oMYOBItem.UID = Guid.Empty Then
                bnew = True
            End If

            bMYOBBrivodexStillRunning = True
            If bnew Then ' Create item
                ' if UID is not assigned, this is a brand new item

                oItemService.Insert(_ConnectedDatabase._company_file, oMYOBItem, _ConnectedDatabase._credentials, AddressOf MYOBHuxleyonSaveComplete, AddressOf MYOBBrivodexOnError, Services.ErrorLevel.Detailed)
            Else
                oItemService.Update(_ConnectedDatabase._company_file, oMYOBItem, _ConnectedDatabase._credentials, AddressOf MYOBHuxleyonSaveComplete, AddressOf MYOBBrivodexOnError, Services.ErrorLevel.Detailed)
            End If

            ' Pricing is updated only after a successful save, because UpdatePricing looks the
            ' item up again by SKU and a newly inserted item is found only once it exists.
            bRetVal = ProcessMYOBBrivodexOutput(Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, "DisplayID: " & ItemNumber, __LogErrors.LogEntries)

            If bRetVal Then     ' Update Pricing
                bRetVal = UpdatePricing()
            End If

            Return bRetVal

        Catch ex As Exception
            __LogErrors.AddGenericError(ex, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Unhandled Error", "")
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Writes this item's level prices into its price matrix. The item is fetched again by
    ''' ItemNumber to reach its UID and PriceMatrixURI; without a matrix URI a fresh matrix carrying
    ''' only the item link is sent. Levels in every break whose QuantityOver is below 2 are replaced
    ''' by the non-Nothing PriceLevelXQtyBreak1 values, and CDec throws on non-numeric text. Any
    ''' exception, including an item that is not found, returns False without a log entry.
    ''' </summary>
    Public Function UpdatePricing() As Boolean
        Try
            Dim oItemPriceMatrixService As ItemPriceMatrixService
            If _ConnectedDatabase._company_file.Uri.Host = "localhost" Then
                oItemPriceMatrixService = New ItemPriceMatrixService(_ConnectedDatabase._configuration, Nothing, Nothing)
            Else
                oItemPriceMatrixService = New ItemPriceMatrixService(_ConnectedDatabase._configuration, Nothing, _ConnectedDatabase._oAuthKeyService)
            End If

            Dim clItem As New Contracts.Version2.Inventory.Item
            clItem = GetItemBySku(ItemNumber)

            Dim prices As New Contracts.Version2.Inventory.ItemPriceMatrix
            If Not IsNothing(clItem.SellingDetails) Then
                If Not IsNothing(clItem.SellingDetails.PriceMatrixURI) Then
                    prices = oItemPriceMatrixService.[Get](_ConnectedDatabase._company_file, New Uri(clItem.SellingDetails.PriceMatrixURI.AbsoluteUri), _ConnectedDatabase._credentials, Nothing)
                End If
            End If

            If IsNothing(prices.Item) Then
                prices.Item = New Contracts.Version2.Inventory.ItemLink
                If Not IsNothing(clItem.UID) Then
                    prices.Item.UID = clItem.UID
                Else
                    prices.Item.Number = clItem.Number
                End If
            End If

            If Not IsNothing(prices.SellingPrices) Then

                ' SellingPrice goes into LevelA of the first break, and a PriceLevelAQtyBreak1
                ' value written in the loop below replaces it when that break's QuantityOver is
                ' below 2.
                If Not IsNothing(SellingPrice) AndAlso SellingPrice <> "" Then
                    prices.SellingPrices(0).Levels.LevelA = CDec(SellingPrice)
                End If

                For i As Integer = 0 To prices.SellingPrices.Count - 1
                    If prices.SellingPrices(i).QuantityOver < 2 Then

                        If Not IsNothing(PriceLevelAQtyBreak1) Then
                            prices.SellingPrices(i).Levels.LevelA = CDec(PriceLevelAQtyBreak1)
                        End If
                        If Not IsNothing(PriceLevelBQtyBreak1) Then
                            prices.SellingPrices(i).Levels.LevelB = CDec(PriceLevelBQtyBreak1)
                        End If
                        If Not IsNothing(PriceLevelCQtyBreak1) Then
                            prices.SellingPrices(i).Levels.LevelC = CDec(PriceLevelCQtyBreak1)
                        End If
                        If Not IsNothing(PriceLevelDQtyBreak1) Then
                            prices.SellingPrices(i).Levels.LevelD = CDec(PriceLevelDQtyBreak1)
                        End If
                        If Not IsNothing(PriceLevelEQtyBreak1) Then
                            prices.SellingPrices(i).Levels.LevelE = CDec(PriceLevelEQtyBreak1)
                        End If
                        If Not IsNothing(PriceLevelFQtyBreak1) Then
                            prices.SellingPrices(i).Levels.LevelF = CDec(PriceLevelFQtyBreak1)
                        End If
                    End If

                Next

            End If

            ' A matrix with no UID, or with Guid.Empty, is inserted; one read from the server is
            ' updated.
            bMYOBBrivodexStillRunning = True
            If IsNothing(prices.UID) Then ' Create item
                ' if UID is not assigned, this is a brand new item

                oItemPriceMatrixService.Insert(_ConnectedDatabase._company_file, prices, _ConnectedDatabase._credentials, AddressOf MYOBHuxleyonSaveComplete, AddressOf MYOBBrivodexOnError, Services.ErrorLevel.Detailed)
            ElseIf prices.UID = Guid.Empty Then
                oItemPriceMatrixService.Insert(_ConnectedDatabase._company_file, prices, _ConnectedDatabase._credentials, AddressOf MYOBHuxleyonSaveComplete, AddressOf MYOBBrivodexOnError, Services.ErrorLevel.Detailed)
            Else
                oItemPriceMatrixService.Update(_ConnectedDatabase._company_file, prices, _ConnectedDatabase._credentials, AddressOf MYOBHuxleyonSaveComplete, AddressOf MYOBBrivodexOnError, Services.ErrorLevel.Detailed)
            End If

            Return ProcessMYOBBrivodexOutput(Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, "DisplayID: " & ItemNumber, __LogErrors.LogEntries)

        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Returns the mapped name for levels 1 to 6, e.g. 2 reads key PriceLevelB; the map file is
    ''' loaded when _PriceLevelMap is Nothing or empty. Other levels, a missing key or a map that
    ''' could not be loaded all give an empty string.
    ''' </summary>
    Public Function getNameByLevel(ByVal iLevel As Integer, ByVal oParams As GEParams) As String
        Try
            If IsNothing(_PriceLevelMap) Then
                getPricingLevels(oParams)
            End If
            If _PriceLevelMap.Count < 1 Then
                getPricingLevels(oParams)
            End If
            If iLevel > 0 And iLevel < 7 Then
                Return _PriceLevelMap.Item("PriceLevel" & Chr(64 + iLevel)).Trim
            Else
                Return ""
            End If

        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Reverse of getNameByLevel: compares trimmed, upper-cased names and returns the first level
    ''' from 1 to 6 that matches, so " trade" finds a level mapped to Trade. No match or any error
    ''' gives 0, and a name mapped to two letters returns the lower one.
    ''' </summary>
    Public Function getLevelByname(ByVal sPricingLevel As String, ByVal oParams As GEParams) As Integer
        Try

            If IsNothing(_PriceLevelMap) Then
                getPricingLevels(oParams)
            End If
            If _PriceLevelMap.Count < 1 Then
                getPricingLevels(oParams)
            End If

            For i As Integer = 1 To 6
                If _PriceLevelMap.Item("PriceLevel" & Chr(i + 64)).ToString.ToUpper.Trim = sPricingLevel.ToUpper.Trim Then
                    Return i
                End If
            Next
            Return 0
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Sends one GetDataObject request through a separate instance on this connection and converts
    ''' the returned page with DatabaseFunctions.ConvertObjectsToDataTable; a failed request or any
    ''' error gives Nothing.
    ''' </summary>
    Public Overrides Function GetDataRecords(Optional strCriteria As String = "", Optional Ordering As String = "", Optional MakeSafe As Boolean = True) As DataTable
        Try
            Dim dtItems As New RalleBex.Tables.CYMELIA_Brivodex.Item
            dtItems._ConnectedDatabase = _ConnectedDatabase

            Dim objItems As Object = Nothing

            objItems = dtItems.GetDataObject(strCriteria, Ordering)
            If Not IsNothing(objItems) Then
                Return RalleBex.Common.DatabaseFunctions.ConvertObjectsToDataTable(objItems)
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Loads tax codes through the Tax table and stores them in _tax_rates, so the cache is
    ''' replaced even by a Nothing result; an exception returns Nothing and leaves the cache as it
    ''' was.
    ''' </summary>
    Public Overridable Function GetTaxCodes(ByVal oParams As GETaxParams) As List(Of GETax)
        Dim TaxTable As New Tax With {._ConnectedDatabase = _ConnectedDatabase}
        Try
            _tax_rates = TaxTable.GetGenericItems(oParams)
            Return _tax_rates
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Gives the Y or N text that GetRecords stores for boolean flags.
    ''' </summary>
    Public Function BooleanToYN(ByVal bValue As Boolean) As String
        Try
            If bValue Then
                Return "Y"
            Else
                Return "N"
            End If
        Catch ex As Exception
            Return ""
        End Try


    End Function

    ''' <summary>
    ''' Sends one asynchronous GetRange with sCriteria as the complete query string, so callers
    ''' supply the ?, $filter and paging parts themselves, then waits and returns the shared result
    ''' cast to a page of items. A failed request, or a result of another type, gives Nothing.
    ''' </summary>
    Public Overrides Function GetDataObject(Optional sCriteria As String = "", Optional sOrdering As String = "") As Object
        Try
            Dim objItemService As ItemService
            If _ConnectedDatabase._company_file.Uri.Host = "localhost" Then
                objItemService = New ItemService(_ConnectedDatabase._configuration, Nothing, Nothing)
            Else
                objItemService = New ItemService(_ConnectedDatabase._configuration, Nothing, _ConnectedDatabase._oAuthKeyService)
            End If
            bMYOBBrivodexStillRunning = True
            objItemService.GetRange(_ConnectedDatabase._company_file, sCriteria, _ConnectedDatabase._credentials, AddressOf MYOBHuxleyonGetComplete, AddressOf MYOBBrivodexOnError, Nothing)
            ' This will wait until response comes back from the server
            If Not ProcessMYOBBrivodexOutput(Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, "", __LogErrors.LogEntries) Then
                Return Nothing
            End If
            Return CType(oMYOBBrivodexObject, PagedCollection(Of Contracts.Version2.Inventory.Item))
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Fetches the item's photo bytes with the synchronous GetPhoto call and returns them as Base64
    ''' text; any failure, including a Nothing byte array, which Convert.ToBase64String rejects,
    ''' returns Nothing.
    ''' </summary>
    Public Function getPhoto(ByVal uid As Guid) As String
        Try
            Dim objItemService As ItemService

            If _ConnectedDatabase._company_file.Uri.Host = "localhost" Then
                objItemService = New MYOB.AccountRight.SDK.Services.Inventory.ItemService(_ConnectedDatabase._configuration, Nothing, Nothing)
            Else
                objItemService = New MYOB.AccountRight.SDK.Services.Inventory.ItemService(_ConnectedDatabase._configuration, Nothing, _ConnectedDatabase._oAuthKeyService)
            End If
            Dim bytes() As Byte = objItemService.GetPhoto(_ConnectedDatabase._company_file, uid, _ConnectedDatabase._credentials)

            Return Convert.ToBase64String(bytes)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Collects the Number of every item, 500 per request, using the synchronous GetRange overload,
    ''' so neither bMYOBBrivodexStillRunning nor oMYOBBrivodexObject is involved. The query carries
    ''' no filter, so items are included whatever their IsInventoried flag, and paging stops as in
    ''' GetGenericItems.
    ''' </summary>
    Public Overrides Function getInventoriedItems() As System.Collections.ArrayList
        Try
            Dim oItemService As ItemService
            If _ConnectedDatabase._company_file.Uri.Host = "localhost" Then
                oItemService = New ItemService(_ConnectedDatabase._configuration, Nothing, Nothing)
            Else
                oItemService = New ItemService(_ConnectedDatabase._configuration, Nothing, _ConnectedDatabase._oAuthKeyService)
            End If
            Dim oItemPage As Contracts.Version2.PagedCollection(Of Contracts.Version2.Inventory.Item)
            Dim i As Integer = 0

            Dim invItems As New ArrayList
            Do
                Dim sCriteria As String = "?$skip=" & i & "&$top=500"
                oItemPage = oItemService.GetRange(_ConnectedDatabase._company_file, sCriteria, _ConnectedDatabase._credentials, Nothing)

                For Each itm As Contracts.Version2.Inventory.Item In oItemPage.Items
                    invItems.Add(itm.Number)
                    Application.DoEvents()
                Next

                If CLng(i) < oItemPage.Count Then
                    i += 500
                Else
                    Exit Do
                End If
            Loop

            Return invItems

        Catch ex As Exception
            __LogErrors.AddGenericError(ex, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Unhandled Error", "")
            Return Nothing
        End Try
    End Function


    ' The SQL-side members of the item base; the AccountRight SDK offers no counterpart here.
    Public Overrides Function DeactivateItems(varItemList As ArrayList) As Boolean
        Throw New NotImplementedException()
    End Function
    Public Overrides Function GetBasicRecords(Optional ByVal strCriteria As String = "", Optional Ordering As String = "", Optional MakeSafe As Boolean = True) As ADODB.Recordset
        Throw New NotImplementedException()
    End Function
    Public Overrides Function getNonSellableItemLocationQuantities() As Specialized.NameValueCollection
        Throw New NotImplementedException()
    End Function
    Public Overrides Function GetRecordsWithPricingLevels(Optional strCriteria As String = "") As MYOBPricingItems()
        Throw New NotImplementedException()
    End Function
    Public Overrides Function getReorderInfo(ByRef pbProgressBar As ProgressBar, Optional sCriteria As String = "", Optional sOrdering As String = " ORDER BY ItemID ") As ItemHistoryLine()
        Throw New NotImplementedException()
    End Function
    Public Overrides Function setItemDimensionField(intCustomFieldID As Integer) As Boolean
        Throw New NotImplementedException()
    End Function
End Class
End Namespace
