' Transfers items from a NetSuite saved search into a Virtuemart product database over MySQL, and
' uploads images and spec sheets by FTP. RunFunction drives the run: it loads the search rows and
' the website list, calls DeactivateProducts, and sends each modified row through
' AddVirtuemartItem. It then reactivates the kept SKUs, finalizes specials and repairs missing
' slugs. AddVirtuemartItem fetches the full NetSuite record and fills and stores a product. It
' rebuilds the product's category and manufacturer links, runs a pricing transfer, and writes
' custom-field values and SEF URLs. Last, it clears the item's modified flag in NetSuite.
' Promotions and add-on values are cached in fields on first use: the promotion cache is reset
' every run, while the add-on cache lasts until a load fails.
Imports System.Reflection.MethodBase
Imports ADODB
Imports MYOB.AccountRight.SDK
Imports MYOB.AccountRight.SDK.Contracts.Version2.Inventory
Imports RalleBex
Imports RalleBex.Common
Imports RalleBex.com.netsuite.webservices
Imports RalleBex.Tables
Imports RalleBex.Tables.GenericEntites
Imports RalleBex.Tables.NetsuiteTables
Imports RalleBex.Tables.NetsuiteTables.SerializedNetsuiteItem
Imports UnifiedShoppingCarts.Virtuemart.V2
Imports IxraVel
''' <summary>
''' Extends clsTransferItems for the NetSuite-to-Virtuemart direction. The record hooks AddItem,
''' TransferImage, AddBrivodexItem and RemoveOrphans are overridden with stubs, and the real work
''' goes through RunFunction and AddVirtuemartItem.
''' </summary>
Public Class clsVM_to_NS_TransferItems : Inherits clsTransferItems

    Protected ChildProducts As Hashtable = New Hashtable
    ''' <summary>
    ''' Shared manufacturer lookup used by AddProductResources. Its NetSuite connection is assigned
    ''' only in RunFunction, so description templating that needs manufacturer resources depends on
    ''' RunFunction having started on this instance.
    ''' </summary>
    Protected NetSuiteMF As New NetsuiteManufacturer
    Protected nvcWarrantyItems As Specialized.NameValueCollection
    ''' <summary>
    ''' Cache of add-on values keyed by external_id, built by TransferAddOnProductValues and handed
    ''' to SaveCustomFieldsForAll. RunFunction does not clear it, so it survives between runs of the
    ''' same instance unless a load fails and sets it back to Nothing.
    ''' </summary>
    Protected dicAddOnProducts As Dictionary(Of Integer, VM2_CustomsforAllValues) = Nothing
    ''' <summary>
    ''' Promotion records keyed by their NetSuite internal ID. RunFunction sets this to Nothing at
    ''' the start of every run, so getNetsuitePromotions reloads it the first time an item carries a
    ''' promotions field.
    ''' </summary>
    Protected dicNetsuitePromotions As Dictionary(Of Integer, RalleBex.Tables.NetsuiteTables.PromoCustomRecord) = Nothing

    Public Sub New()

        ' The item record is a vm_product built with the configured table prefix. RunFunction
        ' later casts it back to vm_product for FinalizeSpecials and calls DeactivateProducts and
        ' ActivateProducts on it late-bound through CallByName.
        Me.DatabaseItemRecord = New vm_product(VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix)

    End Sub

    Public Overrides ReadOnly Property IsEnabled As Boolean
        Get
            ' The whole transfer is switched on or off by the items option alone.
            Return VALRALIA_OPTIONS.Transfers.enable_items
        End Get
    End Property

    ''' <summary>
    ''' Returns Cancelled as soon as bolGlobalCancel is seen, and Failed on setup problems (no saved
    ''' search, no item list, FTP connection failure) or on any exception. Otherwise it returns the
    ''' combined success of every item, FinalizeSpecials and ValidateSlugs. Progress counters are
    ''' bumped once per row: Succeeded or Failed for modified items, Skipped for unmodified ones.
    ''' </summary>
    Public Overrides Function RunFunction(ByRef pwProgressWindow As ProgressWindow, ByRef FormProgressBar As System.Windows.Forms.ProgressBar, ByRef lblStatusLabel As System.Windows.Forms.ToolStripStatusLabel) As TransferStatus

        Const sTransferName As String = "Transferring Items"

        Try

            '=====================================================================================================
            ' Setup the Progress window
            '=====================================================================================================
            pwProgressWindow.Reset()
            pwProgressWindow.ProcessImage.Image = My.Resources.transfer_items
            pwProgressWindow.ProcessName.Text = sTransferName
            pwProgressWindow.TransferDirectionImage.Image = My.Resources.transfer_direction_left
            Application.DoEvents()

            Dim bolGlobalSuccess As Boolean = True
            Dim nsiNetsuiteItem As New SerializedNetsuiteItem
            ' Reset per run, so the promotion dictionary is fetched again from NetSuite on first
            ' need and picks up promotions changed since the last run.
            dicNetsuitePromotions = Nothing

            '=====================================================================================================
            ' Load the items from Netsuite
            '=====================================================================================================
            Const iFirstRecord As Integer = 0
            Dim lstStockRows As List(Of StockLevelResult)

            ' Check SavedSearchID
            Dim iSavedSearchID As Integer = VALRALIA_OPTIONS.Accounting.Netsuite.GetItemOpts.item_saved_search_id.GetValueOrDefault
            ' GetValueOrDefault turns an unset option into 0, and iFirstRecord is also 0, so this
            ' compare is an "is unset" test. Nothing is loaded from NetSuite or the website in
            ' that case.
            If iSavedSearchID = iFirstRecord Then
                _LogErrors.AddGenericError(Nothing, "clsVM_to_NS_TransferItems", "RunFunction", ErrorSeverity.ErrorFatal, "Can't sync Items, please select your saved search for items (Options > Netsuite > Item > Item Saved Search)", "")
                Return TransferStatus.Failed
            End If

            NetSuiteMF._NetSuiteConnection = NETSUITE_CONNECTION
            Dim clCommon As New RalleBex.Common.clsMYSQLNetConnection
            '=====================================================================================================

            pwProgressWindow.ProcessTask.Text = "Loading list of items from Netsuite"
            Application.DoEvents()

            Dim itmFirstItem As New SerializedNetsuiteItem
            itmFirstItem._NetSuiteConnection = NETSUITE_CONNECTION
            Dim SearchItemNames As New ItemSearchAdvanced
            SearchItemNames.savedSearchId = CStr(iSavedSearchID)
            ' Each returned row supplies the itemId, internalId and isModified values the main
            ' loop uses. A Nothing result, not an empty list, signals a load failure; an empty
            ' list passes through and simply processes no items.
            lstStockRows = itmFirstItem.getAllItemsFromSavedSearch(SearchItemNames)
            If IsNothing(lstStockRows) Then
                _LogErrors.AddGenericError(Nothing, MyClass.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod().Name, ErrorSeverity.ErrorFatal, "Unable to load Item list from Netsuite", "")
                Return TransferStatus.Failed
            End If


            '=====================================================================================================
            ' Setup the FTP Control
            '=====================================================================================================
            clCommon.BindDB(Me.MYSQLDB)
            Dim ftpcontrol As New clsFTP
            '=====================================================================================================
            ' Setup item list
            '=====================================================================================================
            Dim lstProductList As New List(Of GEItem)
            Me.bolNeedsSecondRun = False
            '=====================================================================================================

            pwProgressWindow.ProcessTask.Text = "Loading Item list from Website"
            Application.DoEvents()
            Me.DatabaseItemRecord._ConnectedDatabase = Me.MYSQLDB
            ' All website product rows are read (both filters empty) and handed to GetItemList
            ' with the row_version column, the same column AddVirtuemartItem fills from NetSuite's
            ' lastModifiedDate.
            Dim rstItemRecordset As DataTable = Me.DatabaseItemRecord.GetDataRecords("", "", True)
            Me.GetItemList(rstItemRecordset, "row_version")

            With pwProgressWindow.ProcessTaskProgressBar
                .Value = 0
                ' The bar's range is the number of NetSuite rows. The text shows value and
                ' maximum, e.g. "Transferring Items (0/250)" for 250 rows.
                .Maximum = lstStockRows.Count
                pwProgressWindow.ProcessTaskProgress.Text = pwProgressWindow.ProcessName.Text & " (" & .Value & "/" & .Maximum & ")"
                Application.DoEvents()
            End With

            ' Called before the item loop. After the loop, ActivateProducts receives only the SKUs
            ' that were either unmodified or transferred successfully, so a modified item that
            ' failed is not in that list.
            CallByName(Me.DatabaseItemRecord, "DeactivateProducts", CallType.Method)

            ' RemoveOrphans is overridden at the end of this class to return True, so in this
            ' direction the call has no effect.
            RemoveOrphans()

            ' FTP is opened only when there are items. An exception while connecting is logged and
            ' the step fails, as when the server refuses.
            If lstStockRows.Count > 0 Then

                Try

                    With ftpcontrol
                        .hostname = VALRALIA_OPTIONS.ShoppingCart.Virtuemart.FTP.ftp_host
                        .username = VALRALIA_OPTIONS.ShoppingCart.Virtuemart.FTP.ftp_username
                        .password = VALRALIA_OPTIONS.ShoppingCart.Virtuemart.FTP.ftp_password
                        .port = VALRALIA_OPTIONS.ShoppingCart.Virtuemart.FTP.ftp_port
                        .Passive = VALRALIA_OPTIONS.ShoppingCart.Virtuemart.FTP.use_passive
                        .Connect()
                        If Not .IsConnected() Then
                            _LogErrors.AddGenericError(Nothing, "clsVM_to_NS_TransferItems", "RunFunction", ErrorSeverity.ErrorFatal, "Unable to connect to FTP server: " & .LastErrorText())
                            Return TransferStatus.Failed
                        End If
                    End With

                Catch ex As Exception
                    _LogErrors.AddGenericError(ex, "clsVM_to_NS_TransferItems", "RunFunction", ErrorSeverity.ErrorFatal, "Unable to connect to FTP server", "")
                    Return TransferStatus.Failed
                End Try

            End If

            ' Every row from the saved search is visited in list order. Cancellation is checked at
            ' the top of each pass, so the item in progress finishes before the run stops, and the
            ' FTP session is closed before Cancelled is returned.
            For Each nsiiNetsuiteItem As StockLevelResult In lstStockRows

                If bolGlobalCancel Then
                    If ftpcontrol.IsConnected() Then ftpcontrol.Disconnect()
                    Return TransferStatus.Cancelled
                End If

                ' Only rows NetSuite flags as modified are written to the website; unmodified rows
                ' are still added to lstProductList so they are reactivated. A successful
                ' AddVirtuemartItem clears the flag in NetSuite, so the next run skips that item
                ' unless it changes again.
                If nsiiNetsuiteItem.isModified Then
                    ' The window's own task bar is passed as the form progress bar, and the run
                    ' number passed is iFirstRecord + 1, which is 1.
                    If (AddVirtuemartItem(nsiiNetsuiteItem, ftpcontrol, pwProgressWindow, pwProgressWindow.ProcessTaskProgressBar, lblStatusLabel, iFirstRecord + 1)) Then
                        lstProductList.Add(New GEItem With {.sku = nsiiNetsuiteItem.itemId})
                        pwProgressWindow.Succeeded += 1
                    Else
                        pwProgressWindow.Failed += 1
                        bolGlobalSuccess = False
                    End If
                Else
                    lstProductList.Add(New GEItem With {.sku = nsiiNetsuiteItem.itemId})
                    pwProgressWindow.Skipped += 1
                End If

                Application.DoEvents()

            Next


            '=====================================================================================================
            'Update the activate all active items
            '=====================================================================================================
            If bolGlobalCancel Then
                If ftpcontrol.IsConnected() Then ftpcontrol.Disconnect()
                Return TransferStatus.Cancelled
            End If
            ' ActivateProducts is reached only when at least one SKU is in the list; with an empty
            ' list nothing is reactivated after DeactivateProducts.
            If lstProductList.Count > 0 Then
                If bolGlobalCancel Then
                    Return TransferStatus.Cancelled
                End If
                CallByName(Me.DatabaseItemRecord, "ActivateProducts", CallType.Method, lstProductList)
            End If

            '=====================================================================================================
            Dim vmProductRecord As vm_product = Me.DatabaseItemRecord
            ' FinalizeSpecials runs once, after every item has been stored. Its failure lowers the
            ' overall result but does not stop the run.
            If vmProductRecord.FinalizeSpecials() = False Then bolGlobalSuccess = False

            ' FTP is closed before ValidateSlugs, which works only through the database.
            If ftpcontrol.IsConnected() Then
                ftpcontrol.Disconnect()
            End If

            ' Slug checking runs last and resets the progress window for its own counters. Any
            ' product that needed a slug makes the run report failure, even when the fix worked.
            If ValidateSlugs(pwProgressWindow) = False Then bolGlobalSuccess = False

            pwProgressWindow.ProcessTaskProgress.Text = "Done"
            Return bolGlobalSuccess

        Catch ex As Exception
            _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod().Name, ErrorSeverity.ErrorFatal, "Unhandled Error")
            Return TransferStatus.Failed
        End Try

    End Function

    ''' <summary>
    ''' Looks up products with invalid slugs and asks VM2_Product to repair each one by product ID
    ''' and SKU. Returns True only when the query found no such rows. It returns False when the
    ''' query fails, when an exception occurs, and whenever rows were found, even if every
    ''' FixProductSlug call succeeded. Both outcomes are logged per SKU, the repaired case at
    ''' critical severity.
    ''' </summary>
    Protected Function ValidateSlugs(ByRef pwProgressWindow As ProgressWindow) As Boolean

        Try

            pwProgressWindow.Reset()
            pwProgressWindow.ProcessTask.Text = "Checking and correcting product slugs"

            Dim v2_Product As New VM2_Product
            v2_Product._ConnectedDatabase = MYSQLDB
            Dim dtProducts As DataTable = v2_Product.getProductsWithInvalidSlugs()
            If IsNothing(dtProducts) Then
                _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.ErrorCritical, "Unable to retreive list of invalid slugs", "")
                Return False
            End If

            ' Progress is shown only when there is work; with zero rows the method goes straight
            ' to "Done" and True.
            If dtProducts.Rows.Count > 0 Then

                With pwProgressWindow.ProcessTaskProgressBar
                    .Value = 0
                    .Maximum = dtProducts.Rows.Count
                    pwProgressWindow.ProcessTaskProgress.Text = pwProgressWindow.ProcessTask.Text & " (" & .Value & "/" & .Maximum & ")"
                    Application.DoEvents()
                End With

                For Each drProduct As DataRow In dtProducts.Rows
                    If v2_Product.FixProductSlug(drProduct.Item("virtuemart_product_id"), drProduct.Item("product_sku")) Then
                        _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.ErrorCritical, "An item did not have a slug(alias) set, but I was able to add it", "SKU: " & drProduct.Item("product_sku").ToString)
                        pwProgressWindow.Succeeded += 1
                    Else
                        _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.ErrorWarning, "An item does not have a slug(alias) set and I was unable to correct it", "SKU: " & drProduct.Item("product_sku").ToString)
                        pwProgressWindow.Failed += 1
                    End If
                    Application.DoEvents()

                Next
                Return False

            End If

            pwProgressWindow.ProcessTaskProgress.Text = "Done"
            Return True

        Catch ex As Exception
            ' Exceptions here are logged; the caller sees False.
            _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.ErrorCritical, "Unhandled Error")
            Return False
        End Try

    End Function


    ''' <summary>
    ''' Items in this direction are transferred by AddVirtuemartItem from RunFunction. This
    ''' base-class hook returns Nothing, which a Boolean caller reads as False.
    ''' </summary>
    Protected Overrides Function AddItem(ByVal gcItem As GEItem, ByVal rstRecordset As Recordset, ByRef MySQLDB As clsDatabase, ByVal oParams As GEItemParams, ByRef MyFTPControl As clsFTP, ByRef pwProgressWindow As ProgressWindow, ByRef FormProgressBar As System.Windows.Forms.ProgressBar, ByRef lblStatusLabel As System.Windows.Forms.ToolStripStatusLabel, Optional ByVal intRunNumber As Integer = 1) As Boolean
        Return Nothing
    End Function

    ''' <summary>
    ''' Images are sent by TransferNetsuiteImage inside AddVirtuemartItem. This override returns
    ''' Nothing, read as False.
    ''' </summary>
    Public Overrides Function TransferImage(rstRecordset As Recordset, ProductSku As String, ByRef ftpcontrol As clsFTP, Optional CreateThumbnail As Boolean = True) As Boolean
        Return Nothing
    End Function

    ''' <summary>
    ''' Transfers one NetSuite row to Virtuemart. It returns True only when every step succeeded and
    ''' the modified flag was cleared in NetSuite. The steps run in a fixed order: fetch the full
    ''' record, fill and store the product, read its ID back, then clear and rebuild its links. Next
    ''' it handles the promotion, clearance and manufacturer fields, uploads images, runs pricing,
    ''' and writes custom fields and the SEF URL before updating NetSuite. Most failures only set
    ''' bGlobalSuccess to False so later steps still run, but the final three are skipped once it is
    ''' False.
    ''' </summary>
    Protected Overridable Function AddVirtuemartItem(ByVal nsiiNetsuiteItem As SerializedNetsuiteItem.StockLevelResult, ByRef MyFTPControl As clsFTP, ByRef pwProgressWindow As ProgressWindow, ByRef FormProgressBar As System.Windows.Forms.ProgressBar, ByRef lblStatusLabel As System.Windows.Forms.ToolStripStatusLabel, Optional ByVal intRunNumber As Integer = 1)

        Try

            '==========================================================================================================
            'Setup initialization variables
            '==========================================================================================================
            Dim iDescriptionFieldID As Integer = VALRALIA_OPTIONS.Accounting.Netsuite.GetItemOpts.website_description_field_id.GetValueOrDefault
            Dim bGlobalSuccess As Boolean = True
            Dim VMCategory As New VM2_Category
            Dim VMManufacturer As New VM2_Manufacturer
            Dim VMPricing As New VM2_ProductPrice
            Dim VMProduct As New VM2_Product
            Dim VMProductCategoryXref As New VM2_ProductCategoryXref
            Dim vm_ProductManufacturerXref As New VM2_ProductManufacturerXref
            Dim vm_Currency As New VM2_Currencies
            Dim nsiItem As Object = Nothing
            Dim iItemDescriptionTemplate As Integer = VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetItemOpt.description_template_id

            VMCategory._ConnectedDatabase = MYSQLDB
            VMManufacturer._ConnectedDatabase = MYSQLDB

            '==========================================================================================================
            ' Display the next record to be transferred
            '==========================================================================================================
            pwProgressWindow.ProcessTaskProgress.Text &= "[" & nsiiNetsuiteItem.itemId & "]"
            Application.DoEvents()

            Dim nsSearchItem As New SerializedNetsuiteItem
            nsSearchItem._NetSuiteConnection = NETSUITE_CONNECTION

            Dim i_internalId As New RecordRef With {.internalId = CStr(nsiiNetsuiteItem.internalId)}
            Dim searchUnique As New RalleBex.com.netsuite.webservices.ItemSearchBasic With {.internalId = New SearchMultiSelectField With {.operator = SearchMultiSelectFieldOperator.anyOf, .operatorSpecified = True, .searchValue = New RecordRef() {i_internalId}}}
            ' typeSpecified is True so that the type assigned inside the loop is sent along with
            ' the record reference.
            Dim recRecord As RecordRef = New RecordRef With {.internalId = CStr(nsiiNetsuiteItem.internalId), .typeSpecified = True}

            'Try to find the item
            For i As Integer = 1 To 8
                Select Case i
                    Case 1
                        recRecord.type = RecordType.assemblyItem
                    Case 2
                        recRecord.type = RecordType.noninventoryResaleItem
                    Case 3
                        recRecord.type = RecordType.inventoryItem
                    Case 4
                        recRecord.type = RecordType.kit
                    Case 5
                        recRecord.type = RecordType.item
                    Case 6
                        recRecord.type = RecordType.serviceSaleItem
                    Case 7
                        recRecord.type = RecordType.serviceResaleItem
                    Case Else
                        _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.ErrorWarning, "Unknown item type " & nsiiNetsuiteItem.GetType.ToString & ", " & nsiiNetsuiteItem.itemId)
                        Return False
                End Select

                nsiItem = nsSearchItem.getItem(recRecord)
                If Not IsNothing(nsiItem) Then Exit For
            Next

            ' Looks up the custom list by the name "Item Manufacturer". A result of zero or less
            ' later skips clearing the product's manufacturer links.
            Dim iManufacturer As Integer = GetCustomListNumberID("Item Manufacturer")

            '=====================================================================================================
            'Setup default values to use incase Netsuite does not have a value
            '==========================================================================================================
            Dim bIsFeatured As Boolean = VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetItemOpt.special_is_featured
            Dim bTransferNames As Boolean = VALRALIA_OPTIONS.Accounting.Netsuite.GetItemOpts.update_names
            Dim bUpdateDescription As Boolean = VALRALIA_OPTIONS.Accounting.Netsuite.GetItemOpts.update_descriptions
            Dim bTransferImages As Boolean = VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetItemOpt.transfer_images
            Dim bAddDateToSlug As Boolean = VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetItemOpt.add_date_to_slug

            '=====================================================================================================
            'Add Special schedule
            '=====================================================================================================
            Dim bolNeedsPriceUpdate As Boolean = False
            ' The option is a comma-separated list of quantity pricing schedule IDs. Each piece
            ' goes through Val, which skips leading spaces and yields 0 for text that is not a
            ' number, so "4, 9" gives the IDs 4 and 9.
            Dim lstSpecialSchedule As List(Of String) = VALRALIA_OPTIONS.Accounting.Netsuite.GetItemOpts.special_qty_schedule.Split(", ").ToList
            Dim lstSpecialIDs As New List(Of Integer)
            For Each sID As String In lstSpecialSchedule
                lstSpecialIDs.Add(Val(sID))
            Next

            '=====================================================================================================
            ' Create the unique Product sku if it doesn't exist
            '=====================================================================================================
            With VMProduct
                ._ConnectedDatabase = MYSQLDB
                ' The SKU comes from the full record, and GetProductID resolves it to the website
                ' product ID. A zero ID leads to the create branch further down, a non-zero one to
                ' an update.
                .product_sku = nsiItem.itemId
                .product_id = .GetProductID(.product_sku)
                .external_id = nsiiNetsuiteItem.internalId

                ' storeDisplayName takes priority over displayName. Every text value below passes
                ' through MYSQLText before it reaches the product record.
                If Not IsNothing(nsiItem.storeDisplayName) Then
                    .product_name = clCommon.MYSQLText(nsiItem.storeDisplayName)
                Else
                    .product_name = clCommon.MYSQLText(nsiItem.displayName)
                End If

                'Short Description
                Try
                    .product_s_desc = clCommon.MYSQLText(nsiItem.salesDescription)
                Catch ex As Exception
                    .product_s_desc = .product_name
                End Try

                'meta description
                .metadesc = clCommon.MYSQLText(nsiItem.metaTagHtml)
                .metakey = clCommon.MYSQLText(nsiItem.searchKeywords)
                ' row_version first gets the timestamp's string form. It is assigned again from
                ' the raw value further down, inside its own Try, where a failure is logged.
                .mdate = nsiItem.lastModifiedDate
                .row_version = nsiItem.lastModifiedDate.ToString


                'Full Description
                If iDescriptionFieldID = Nothing Then
                    If Not IsNothing(nsiItem.storeDescription) Then
                        .product_desc = clCommon.MYSQLText(nsiItem.storeDescription)
                    Else
                        .product_desc = .product_s_desc
                    End If
                Else
                    'Parse through the Item Fields to get the Description and Version
                    For Each ItemField As CustomFieldRef In nsiItem.customFieldList

                        If ItemField.internalId = iDescriptionFieldID Then
                            Dim CustomListValue As StringCustomFieldRef = ItemField

                            ' Only &lt; and &gt; are decoded; other entities stay as they are. If
                            ' several fields match, the last one wins.
                            .product_desc = clCommon.MYSQLText(CustomListValue.value.ToString.Replace("&lt;", "<").Replace("&gt;", ">"))

                        End If

                    Next
                End If
                ' Whichever source was chosen, a missing full description falls back to the short
                ' description before templating.
                If .product_desc Is Nothing Then .product_desc = .product_s_desc

                ' getProductDescription reports problems only by logging, so the error count is
                ' taken before the call. A higher count afterwards marks the item as failed, while
                ' the description built so far is still kept.
                Dim iInitialErrorCount As Integer = 0
                If IsNothing(_LogErrors) = False Then iInitialErrorCount = _LogErrors.ErrorCount
                If iItemDescriptionTemplate > 0 Then
                    .product_desc = getProductDescription(nsiItem, iItemDescriptionTemplate, .product_desc, .product_sku)
                    If iInitialErrorCount < _LogErrors.ErrorCount Then bGlobalSuccess = False
                End If

                'Set the is key(Probably not needed, as we should have found the item using the internal id
                If CDbl(.product_id) Then

                    .created_on = Nothing

                Else

                    .created_on = Now
                    ' With the date option on, the slug is the cleaned SKU plus "-" and the
                    ' current Unix time, so two new products whose SKUs clean to the same text
                    ' still get different aliases.
                    If bAddDateToSlug Then
                        .slug = CleanURL(.product_sku) & "-" & clCommon.ToUnixTime(Now.ToString)
                    Else
                        .slug = CleanURL(.product_sku)
                    End If
                    .product_ordered = 0
                    .layout = nsiItem.minimumQuantity
                    .low_stock_notification = 0
                    ' A new product is not stored without a usable slug. An empty, blank or
                    ' Nothing slug logs a warning and fails the item before anything is written.
                    If IsNothing(.slug) = False Then
                        If .slug.Trim.Length = 0 Then
                            _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod().Name, ErrorSeverity.ErrorWarning, "Unable to generate the alias for product ", "SKU: " & VMProduct.product_sku)
                            Return False
                        End If
                    Else
                        _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod().Name, ErrorSeverity.ErrorWarning, "Unable to generate the alias for the product ", "SKU: " & VMProduct.product_sku)
                        Return False
                    End If
                End If
                .modified_on = Now

                Try
                    ' Set late-bound, so the assignment is attempted only if the record exposes
                    ' product_mpn and accepts vendorname. Any exception is swallowed and the MPN
                    ' is left unset.
                    CallByName(VMProduct, "product_mpn", CallType.Set, nsiItem.vendorname)
                Catch ex As Exception
                End Try


                ' Setup product prices available
                .has_prices = 1

                'Setup For Categories To be Imported
                .has_categories = 1


                'Setup For Medias To be Imported
                If Not IsNothing(nsiItem.storeDisplayImage) And bTransferImages Then .has_medias = 1

                'Setup for manufacturer to be imported
                .has_manufacturers = 1


                ' Custom field internal IDs read in the loop below. Each match copies that field's
                ' value into the product column of the same name.
                Dim iLengthFieldID As Integer = 633
                Dim iWidthFieldID As Integer = 637
                Dim iHeightFieldID As Integer = 634
                Dim iWeightFieldID As Integer = 1413
                Dim iInStoreFieldID As Integer = 1086
                Dim iHasPriceFieldID As Integer = 1537


                ''Parse through the Item Fields to get the Description and Version
                For Each ItemField As CustomFieldRef In nsiItem.customFieldList

                    Select Case ItemField.internalId

                        Case iLengthFieldID
                            Dim DoubleCustomListValue As DoubleCustomFieldRef = ItemField
                            .product_length = Val(DoubleCustomListValue.value)

                        Case iWidthFieldID
                            Dim DoubleCustomListValue As DoubleCustomFieldRef = ItemField
                            .product_width = Val(DoubleCustomListValue.value)

                        Case iHeightFieldID
                            Dim DoubleCustomListValue As DoubleCustomFieldRef = ItemField
                            .product_height = Val(DoubleCustomListValue.value)

                        Case iWeightFieldID
                            Dim DoubleCustomListValue As DoubleCustomFieldRef = ItemField
                            .product_weight = Val(DoubleCustomListValue.value)

                        Case iInStoreFieldID
                            Dim DoubleCustomListValue As BooleanCustomFieldRef = ItemField
                            ' Val of a Boolean True is -1 and Math.Abs turns it into 1, so True
                            ' gives product_special 1 and False gives 0. A featured-schedule match
                            ' further down can overwrite this.
                            .product_special = Math.Abs(Val(DoubleCustomListValue.value))

                        Case iHasPriceFieldID
                            Dim DoubleCustomListValue As BooleanCustomFieldRef = ItemField
                            ' The flag is inverted here: True gives 1 - 1 = 0 and False gives 1 -
                            ' 0 = 1. has_prices is set to 1 again on the record just before the
                            ' pricing transfer.
                            .has_prices = 1 - Math.Abs(Val(DoubleCustomListValue.value))

                    End Select
                Next


                ' Kit and service records are recognised by their type name and always get an
                ' empty stock handle. Only the remaining types look at the special-order and
                ' drop-ship flags.
                If Not nsiItem.GetType.Name.ToLower.Contains("kititem") And Not nsiItem.GetType.Name.ToLower.Contains("servicesaleitem") And Not nsiItem.GetType.Name.ToLower.Contains("serviceresaleitem") Then

                    ' Special-order items get the "special_order" handle and zero stock, and
                    ' drop-ship items get a fixed stock of 99999. Other stocked items only have
                    ' their stock handle cleared here.
                    If nsiItem.isSpecialOrderItem Then
                        .product_stockhandle = "special_order"
                        .product_in_stock = 0
                        .product_ordered = 0 'nullable
                    ElseIf nsiItem.isdropshipitem Then
                        .product_stockhandle = ""
                        .product_in_stock = 99999
                        .product_ordered = 0
                    Else
                        .product_stockhandle = ""
                    End If

                Else
                    .product_stockhandle = ""
                End If


                'If one of the quantity scales is set as the default schedule (Sales Schedule) make the product featured
                If Not IsNothing(nsiItem.quantityPricingSchedule) Then
                    If bIsFeatured Then .product_special = lstSpecialIDs.Contains(Math.Abs(Val(CType(nsiItem.quantityPricingSchedule, RecordRef).internalId)))
                    .has_discount = lstSpecialIDs.Contains(Math.Abs(Val(CType(nsiItem.quantityPricingSchedule, RecordRef).internalId)))
                End If


                ' Publish state, vendor 1 and tax ID 2 are the same fixed values for every
                ' transferred product.
                .product_publish = "Y"
                .vendor_id = 1

                'Set the tax id
                .product_tax_id = 2

                Try
                    .row_version = nsiItem.lastModifiedDate
                Catch ex As Exception
                    _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.ErrorCritical, "Unable To Set row version, invalid timestamp value.", nsiItem.itemId)
                    bGlobalSuccess = False
                End Try

                '==========================================================================================================
                'Remove all messages
                '==========================================================================================================
                ._ConnectedDatabase.LogErrors.ResetLog()

                If .Store(True) = False Then

                    'Transfer the error to our log
                    If IsNothing(._ConnectedDatabase.LogErrors) = False Then
                        If IsNothing(._ConnectedDatabase.LogErrors.LogEntries) = False Then
                            For Each VirtuemartError As ErrorLogEntry In ._ConnectedDatabase.LogErrors.LogEntries
                                VirtuemartError.IDNumber = .product_sku
                                clCommon.AddToArray(_LogErrors.LogEntries, VirtuemartError)
                            Next
                        Else
                            _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.ErrorWarning, "Unable To add item To Virtuemart", nsiItem.itemId)
                        End If
                    Else
                        _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.ErrorWarning, "Unable To add item To Virtuemart", nsiItem.itemId)
                    End If

                    bGlobalSuccess = False

                Else
                    ' The ID is read back by SKU after storing, so a product created by this Store
                    ' now has its website ID for the link tables and the pricing transfer.
                    .product_id = .GetProductID(.product_sku)

                    'Setup product category
                    With VMProductCategoryXref
                        ._ConnectedDatabase = MYSQLDB
                        ' Existing category links are removed and then rebuilt in
                        ' ProcessCustomFields, so a category dropped in NetSuite disappears from
                        ' the site. Manufacturer links are cleared the same way, but only when the
                        ' manufacturer list was found.
                        .RemoveProductEntries(VMProduct.product_id)
                    End With

                    'Setup Manufacturer category
                    If iManufacturer > 0 Then
                        With vm_ProductManufacturerXref
                            ._ConnectedDatabase = MYSQLDB
                            .RemoveProductEntries(VMProduct.product_id)
                        End With
                    End If

                    If bolGlobalCancel Then Return False

                    ' One file helper serves both the spec-sheet download in ProcessCustomFields
                    ' and the image download below.
                    Dim objFile As New NetsuiteFile With {._NetSuiteConnection = NETSUITE_CONNECTION}


                    If Not bolNeedsPriceUpdate Then

                        Dim bhasCategory As Boolean = False

                        'Get all of the categories
                        Dim Categorylist As CustomFieldRef() = nsiItem.customfieldlist

                        VMProduct.created_on = Nothing
                        ' ProcessCustomFields adds category links and may set product_url from an
                        ' uploaded spec sheet. The product is stored again only when that
                        ' succeeds, which saves the new URL.
                        If ProcessCustomFields(Categorylist, VMProductCategoryXref, VMProduct, VMCategory, nsiItem, objFile, bTransferImages, bhasCategory, MyFTPControl) = False Then
                            bGlobalSuccess = False
                        Else

                            If VMProduct.Store(True) = False Then
                                bGlobalSuccess = False
                                _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.ErrorWarning, "Unable To update the product after adding custom fields", "SKU:" & VMProduct.product_sku)
                            End If


                        End If

                        ' bhasCategory comes back from ProcessCustomFields, which sets it when a
                        ' website category field was present. Without one, the product stays
                        ' stored but the item counts as failed.
                        If Not bhasCategory Then
                            _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.ErrorWarning, "Unable to retrieve category for the product ", "SKU: " & VMProduct.product_sku)
                            bGlobalSuccess = False
                        End If


                        Categorylist = nsiItem.customfieldlist

                        ' product_params is blanked before the field loop, so an item whose
                        ' promotion field is missing or empty loses its old promotion ID.
                        .product_params = ""
                        For Each cfItem In Categorylist

                            ' Each matching field stores the product again straight away, so
                            ' promotion and clearance values are saved even if a later step fails.
                            Select Case cfItem.scriptId

                                Case "custitem_promotions"

                                    If IsNothing(dicNetsuitePromotions) Then
                                        getNetsuitePromotions()
                                    End If
                                    ' A positive promotion internal ID is looked up in the cached
                                    ' dictionary. An ID that is not there throws, and the outer
                                    ' handler logs it and fails the item.
                                    If CDbl(CType(cfItem, SelectCustomFieldRef).value.internalId) > 0 Then
                                        .product_params = "promoid=" & dicNetsuitePromotions(CType(cfItem, SelectCustomFieldRef).value.internalId).custrecord_promo_module_id
                                    End If
                                    If .Store(True) = False Then
                                        bGlobalSuccess = False
                                    End If

                                Case "custitem_clearance_item"
                                    ' Same Boolean conversion as above: a ticked clearance box
                                    ' gives product_discontinued 1, an unticked one 0.
                                    .product_discontinued = Math.Abs(Val(CType(cfItem, BooleanCustomFieldRef).value))
                                    If .Store(True) = False Then
                                        bGlobalSuccess = False
                                    End If

                                Case "custitem_item_manufacturer_list"
                                    Dim mfCustom As SelectCustomFieldRef = cfItem
                                    .has_manufacturers = 1
                                    With vm_ProductManufacturerXref
                                        ._ConnectedDatabase = MYSQLDB
                                        .product_id = VMProduct.virtuemart_product_id
                                        ' The NetSuite list value is matched to a website
                                        ' manufacturer through its external_id column. A result of
                                        ' zero or less means no such manufacturer, which is logged
                                        ' without storing a link.
                                        .manufacturer_id = VMManufacturer.GetIDByField(mfCustom.value.internalId, "external_id")
                                        If CDbl(.manufacturer_id) > 0 Then
                                            If .Store(False) = False Then
                                                _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.ErrorCritical, "Unable to add manufacturer " & .manufacturer_id & " to product " & VMProduct.product_sku & ", update failed.", "")
                                                bGlobalSuccess = False
                                            End If
                                        Else
                                            _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.ErrorCritical, "Unable to add manufacturer " & .manufacturer_id & " to product " & VMProduct.product_sku & ", couldn't find manufacturer with external id " & mfCustom.internalId & " in the website", "")
                                            bGlobalSuccess = False
                                        End If

                                    End With
                                    bhasCategory = True

                            End Select

                        Next

                        'Add images
                        If Not IsNothing(nsiItem.storeDisplayImage) And bTransferImages Then

                            ' The image is fetched by internal ID through the file helper. The
                            ' thumbnail is optional and passed as Nothing when the item has none.
                            Dim nsfImage As File = objFile.getFileItem(nsiItem.storeDisplayImage.internalId)
                            Dim nsfThumbnail As File = Nothing
                            If Not IsNothing(nsiItem.storeDisplayThumbnail) Then
                                nsfThumbnail = objFile.getFileItem(nsiItem.storeDisplayThumbnail.internalId)
                            Else
                                nsfThumbnail = Nothing

                            End If

                            ' The file name is the cleaned, upper-cased SKU plus ".jpg", whatever
                            ' the source file type. The same base name goes to CreateMediaLink, so
                            ' the link matches the uploaded file.
                            Dim sFileExtension As String = ".jpg"
                            Dim sItemSKU As String = VMProduct.product_sku.ToUpper
                            sItemSKU = CleanURL(sItemSKU).ToUpper

                            If TransferNetsuiteImage(nsfImage, nsfThumbnail, MyFTPControl, VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetItemOpt.web_image_path, _LogErrors, True, sItemSKU & sFileExtension) Then
                                'Finished SuccessFully
                            Else
                                bGlobalSuccess = False
                            End If

                            ' The media link is created only while bGlobalSuccess is still True,
                            ' so a failure in any earlier step, not only the upload, also skips
                            ' it.
                            If bGlobalSuccess Then
                                If Not VMProduct.CreateMediaLink(sItemSKU) Then
                                    _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.ErrorCritical, "Unable to create link to media for product ", "SKU: " & VMProduct.product_sku)
                                    bGlobalSuccess = False
                                End If
                            End If


                        End If

                    End If

                    '=====================================================================================================================
                    ' Now transfer the item prices
                    '=====================================================================================================================
                    If bolGlobalCancel Then Return False

                    ' Prices go through a separate clsVM_to_NS_TransferPricing limited to this one
                    ' item and product ID, sharing the NetSuite connection and database. It gets
                    ' new, unshown progress controls so it does not touch the main window. Its log
                    ' entries are copied into this transfer's log afterwards.
                    Dim ttPricingTransfer As New clsVM_to_NS_TransferPricing
                    With ttPricingTransfer
                        .NETSUITE_CONNECTION = NETSUITE_CONNECTION
                        .SelectedItemID = VMProduct.product_id
                        .SelectedItems.Add(nsiItem) 'This created a lot of waste, but not so much that it needs to be optimised yet.
                        .MYSQLDB = MYSQLDB
                    End With
                    VMProduct.has_prices = 1
                    If ttPricingTransfer.RunFunction(New ProgressWindow, New System.Windows.Forms.ProgressBar, New System.Windows.Forms.ToolStripStatusLabel) <> TransferStatus.Success Then
                        bGlobalSuccess = False
                    End If
                    If Not IsNothing(ttPricingTransfer.LogErrors.LogEntries) Then
                        For Each VirtuemartError As ErrorLogEntry In ttPricingTransfer.LogErrors.LogEntries
                            clCommon.AddToArray(_LogErrors.LogEntries, VirtuemartError)
                        Next
                    End If

                End If

            End With

            ' Each of the last three steps runs only while everything before it has succeeded. One
            ' failure skips the rest, and the method returns False with the modified flag still
            ' set in NetSuite, so the item is sent again next run.
            If bGlobalSuccess Then
                bGlobalSuccess = TransferCustomFields(nsiItem, VMProduct)
            End If

            If bGlobalSuccess Then
                bGlobalSuccess = SetupSEFURLs(nsiItem, VMProduct)
            End If

            '=====================================================================================================================
            ' Because all items have been transferred on this import, we can reset the modified flag
            '=====================================================================================================================
            If bGlobalSuccess Then

                '=====================================================================================================================
                ' Set up the item to update the reset field
                '=====================================================================================================================
                Dim sdkUpdateStockItem As Object = Nothing
                ' The update is sent as the same record class as the fetched item, chosen by
                ' runtime type name. Any other name, such as an assembly item, falls back to
                ' SerializedInventoryItem.
                Select Case nsiItem.GetType.Name
                    Case "NonInventorySaleItem"
                        sdkUpdateStockItem = New NonInventorySaleItem
                    Case "NonInventoryResaleItem"
                        sdkUpdateStockItem = New NonInventoryResaleItem
                    Case "InventoryItem"
                        sdkUpdateStockItem = New InventoryItem
                    Case "KitItem"
                        sdkUpdateStockItem = New KitItem
                    Case "ServiceSaleItem"
                        sdkUpdateStockItem = New ServiceSaleItem
                    Case "ServiceResaleItem"
                        sdkUpdateStockItem = New ServiceResaleItem
                    Case Else
                        sdkUpdateStockItem = New SerializedInventoryItem
                End Select

                ' Apart from the two IDs, the update object carries only custitem_item_modified
                ' set to False.
                sdkUpdateStockItem.externalId = nsiItem.externalId
                sdkUpdateStockItem.internalId = nsiItem.internalId
                Dim bFlagIsNotModified As New BooleanCustomFieldRef With {.scriptId = "custitem_item_modified", .value = False}
                sdkUpdateStockItem.customFieldList = New BooleanCustomFieldRef() {bFlagIsNotModified}

                ' The update is retried after each exception unless the error handler classes it
                ' as permanent. With iRetry counting 0, 1, 2 and the test iRetry > 2, up to four
                ' attempts are made. The fourth failure, or any permanent error, is logged, and
                ' the method returns Nothing, which the caller's If treats as False.
                Dim iRetry As Integer = 0
                Dim retInvSDKActionResponse As WriteResponse
                Do
                    Try
                        retInvSDKActionResponse = NETSUITE_CONNECTION.RunUpdate(sdkUpdateStockItem)
                        Exit Do
                    Catch ex As Exception
                        If iRetry > 2 Or clNSErrorHandler.HandleNetsuiteError(ex.Message) = clsNSErrorHandler.NetsuiteErrorHandling.PermenantError Then
                            _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.ErrorWarning, "Unhandled Error")
                            Return Nothing
                        End If
                        iRetry += 1
                    End Try
                Loop

                ' A response that arrives but reports failure means the website holds the product
                ' while NetSuite still marks it modified, so the next run transfers it again.
                If retInvSDKActionResponse.status.isSuccess Then
                    Return True
                Else
                    _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.ErrorFatal, "The record was added in the website, but the modified was not updated in Netsuite", "NS Internal ID: " & nsiiNetsuiteItem.itemId)
                    Return False
                End If

            Else
                Return False
            End If

        Catch ex As Exception
            _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.ErrorFatal, "Unhandled Error", "Internal ID: " & nsiiNetsuiteItem.internalId)
            Return False
        End Try

    End Function


    ''' <summary>
    ''' Rewrites the product's custom-field values from the NetSuite record. Old values are deleted
    ''' first, then the add-on cache is ensured because SaveCustomFieldsForAll receives it. Only
    ''' fields whose scriptId contains "cust4all" and whose internal ID maps to a website custom via
    ''' external_id are written; unmapped fields are skipped without a log entry.
    ''' </summary>
    Protected Function TransferCustomFields(ByVal oFullItem As Object, ByVal clProduct As VM2_Product) As Boolean

        Try

            Dim bolGlobalSuccess As Boolean = True
            Dim v2_Customs As New VM2_Customs With {._ConnectedDatabase = MYSQLDB}
            Dim vmProductCustomsforall As New VM2_ProductCustomPlgCustomsforall With {._ConnectedDatabase = MYSQLDB}

            '=====================================================================================================================
            ' Remove all previous custom fields
            '=====================================================================================================================
            vmProductCustomsforall.RemoveByProduct(clProduct.virtuemart_product_id)


            '=====================================================================================================================
            ' Check to see if we need to transfer add-on products
            '=====================================================================================================================
            If Not TransferAddOnProductValues() Then
                _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.ErrorWarning, "Can't transfer add on products, custom field transfer aborted", "Internal ID: " & oFullItem.internalId)
                Return False
            End If

            Dim iCustomFieldID As Integer = 0
            For Each nsCustomField As CustomFieldRef In oFullItem.customfieldlist

                If InStr(nsCustomField.scriptId, "cust4all") > 0 Then
                    iCustomFieldID = v2_Customs.GetIDByField(nsCustomField.internalId, "external_id")
                    If iCustomFieldID > 0 Then
                        Dim sCustomValues As String = ""
                        Dim aCustomValues(-1) As Double
                        ' Values are encoded as a type prefix plus the value: a multi-select with
                        ' IDs 3, 5 and 8 gives "sel:3,5,8", a single select "sel:3", a number 2.5
                        ' "val:2.5", and text "str:Red". Types are compared by class name. Any
                        ' other type, or a multi-select with no entries, leaves the string empty,
                        ' which fails the item without writing.
                        If nsCustomField.GetType.Name = New MultiSelectCustomFieldRef().GetType.Name Then
                            For Each oCustomField As ListOrRecordRef In CType(nsCustomField, MultiSelectCustomFieldRef).value
                                If sCustomValues = "" Then
                                    sCustomValues = "sel:" & oCustomField.internalId
                                Else
                                    sCustomValues &= "," & oCustomField.internalId
                                End If
                            Next
                        ElseIf nsCustomField.GetType.Name = New SelectCustomFieldRef().GetType.Name Then
                            Dim oCustomField As ListOrRecordRef = CType(nsCustomField, SelectCustomFieldRef).value
                            sCustomValues = "sel:" & oCustomField.internalId
                        ElseIf nsCustomField.GetType.Name = New DoubleCustomFieldRef().GetType.Name Then
                            Dim oCustomValue As Double = CType(nsCustomField, DoubleCustomFieldRef).value
                            sCustomValues = "val:" & oCustomValue

                        ElseIf nsCustomField.GetType.Name = New LongCustomFieldRef().GetType.Name Then
                            Dim oCustomValue As Double = CType(nsCustomField, LongCustomFieldRef).value
                            sCustomValues = "val:" & oCustomValue
                        ElseIf nsCustomField.GetType.Name = New StringCustomFieldRef().GetType.Name Then
                            Dim oCustomValue As String = CType(nsCustomField, StringCustomFieldRef).value
                            sCustomValues = "str:" & oCustomValue
                        End If
                        If sCustomValues <> "" Then
                            If Not AddCustomFields(clProduct, iCustomFieldID, sCustomValues) Then
                                bolGlobalSuccess = False
                            End If
                        Else
                            bolGlobalSuccess = False
                        End If

                    End If

                End If


            Next

            Return bolGlobalSuccess

        Catch ex As Exception
            _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.ErrorWarning, "Unhandled Error", "Internal ID: " & oFullItem.internalId)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Calls the database's _create_sef_url stored procedure with the product ID. Whatever
    ''' ExecuteSQL returns is the step's result.
    ''' </summary>
    Protected Function SetupSEFURLs(ByVal oFullItem As Object, ByVal clProduct As VM2_Product) As Boolean

        Try

            Return MYSQLDB.ExecuteSQL("CALL _create_sef_url(" & clProduct.virtuemart_product_id & ");")

        Catch ex As Exception
            _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.ErrorWarning, "Unable to update SEF URL for item ", "Product ID: " & clProduct.virtuemart_product_id)
            Return False
        End Try

    End Function


    ''' <summary>
    ''' Wraps SaveCustomFieldsForAll with the add-on cache. Exceptions are rethrown as a new
    ''' Exception carrying the message and the original inner exception, so the handler in
    ''' TransferCustomFields logs them.
    ''' </summary>
    Protected Function AddCustomFields(ByVal clProduct As VM2_Product, ByVal iCustomField As Integer, ByVal sValues As String) As Boolean
        'Setup custom fields
        Try

            Return New VM2_ProductCustomFields With {._ConnectedDatabase = MYSQLDB}.SaveCustomFieldsForAll(clProduct, iCustomField, sValues, dicAddOnProducts)

        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function

    ''' <summary>
    ''' Loads every active promotion record of the configured custom record type, keyed by internal
    ''' ID. On any exception, including a duplicate ID in Add, the dictionary is replaced by an
    ''' empty one and False is returned. Because it is no longer Nothing, it is not reloaded during
    ''' the rest of the run, and each later promotion lookup then throws for its item.
    ''' </summary>
    Protected Function getNetsuitePromotions() As Boolean

        Try
            dicNetsuitePromotions = New Dictionary(Of Integer, RalleBex.Tables.NetsuiteTables.PromoCustomRecord)

            Dim nspModule As New RalleBex.Tables.NetsuiteTables.NetsuitePromotion
            nspModule._NetSuiteConnection = NETSUITE_CONNECTION
            Dim criteria As New CustomRecordSearchBasic With {
                .isInactive = New SearchBooleanField With {.searchValue = False, .searchValueSpecified = True}
            }
            Dim bcfCriteria As New SearchBooleanCustomField
            nspModule.custrecord_promo_internal_id = VALRALIA_OPTIONS.Accounting.Netsuite.GetItemOpts.promo_custom_record_id
            For Each Promo As RalleBex.Tables.NetsuiteTables.PromoCustomRecord In nspModule.getPromotions(criteria)
                dicNetsuitePromotions.Add(Promo.internalId, Promo)
            Next
            Return True


        Catch ex As Exception
            dicNetsuitePromotions = New Dictionary(Of Integer, RalleBex.Tables.NetsuiteTables.PromoCustomRecord)
            Return False
        End Try

    End Function


    ''' <summary>
    ''' Builds the add-on lookup once. The dictionary is assigned before loading and cleared again on
    ''' a failure, so a later call loads it again.
    ''' </summary>
    Protected Function TransferAddOnProductValues() As Boolean

        Try

            Dim bolGlobalSuccess As Boolean = True
            If Not IsNothing(dicAddOnProducts) Then Return True

            dicAddOnProducts = New Dictionary(Of Integer, VM2_CustomsforAllValues)

            Dim iCustomID As Integer = VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetItemOpt.addon_product_field
            Dim iSavedSearch As Integer = VALRALIA_OPTIONS.Accounting.Netsuite.GetItemOpts.addon_saved_search_id.GetValueOrDefault

            ' With no add-on saved search configured, the cache stays an empty dictionary and True
            ' is returned, so later calls return at once without reloading.
            If iSavedSearch = 0 Then Return True

            '=====================================================================================================
            ' First get a list of all items to be tranfserrd
            '=====================================================================================================

            'Using what ever technique is best for the accounting software, hook up the accounting connection and load all product information
            '=====================================================================================================


            Dim nsSearchItem As New SerializedNetsuiteItem
            nsSearchItem._NetSuiteConnection = NETSUITE_CONNECTION
            Dim SearchItemNames As New ItemSearchAdvanced With {.savedSearchId = CStr(iSavedSearch)}
            ' A Nothing result makes the item loop below throw. The outer handler then clears the
            ' cache and returns False, so the next call tries again.
            Dim lstStockRows As List(Of StockLevelResult) = nsSearchItem.getAllItemsFromSavedSearch(SearchItemNames)

            '=====================================================================================================
            ' Get a list of all product linked so that the same product is used for all option values
            '=====================================================================================================
            Dim vmPP As New VM2_ProductPrice With {._ConnectedDatabase = MYSQLDB}
            Dim dicProductMinPrices As New Dictionary(Of Integer, Double)
            ' One row per website product with a positive external_id, holding its lowest price
            ' across its price rows. Products with no price row are left out by the inner join.
            Dim dtAddonProductPrices As DataTable = vmPP.getGenericDataTable("SELECT p.virtuemart_product_id, external_id, min(product_price) as min_price FROM `" & VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "virtuemart_products` as p join " & VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "virtuemart_product_prices as pp on p.virtuemart_product_id = pp.virtuemart_product_id  WHERE external_id > 0 GROUP BY p.virtuemart_product_id")
            If Not IsNothing(dtAddonProductPrices) Then
                For Each drContent As DataRow In dtAddonProductPrices.Rows
                    ' A repeated external_id is logged, and the first minimum price seen for it is
                    ' kept.
                    If dicProductMinPrices.ContainsKey(drContent.Item("external_id")) Then
                        _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.ErrorCritical, "Duplicate External ID Ref (Maybe a SKU has been changed?)", "External ID:" & drContent.Item("external_id") & ", Product ID: " & drContent.Item("virtuemart_product_id"))
                    Else
                        dicProductMinPrices.Add(drContent.Item("external_id"), drContent.Item("min_price"))
                    End If
                    Application.DoEvents()
                Next
            End If

            Dim iRowCount As Integer = 1
            Dim vm_Product As New VM2_Product With {._ConnectedDatabase = MYSQLDB}

            '=====================================================================================================
            ' Create empty value
            '=====================================================================================================
            Dim vmCustomValue As New VM2_CustomsforAllValues
            ' Loads the website value whose external_id is -1 and caches it. If that lookup
            ' throws, the exception is ignored and the cache simply lacks that entry.
            Try

                With vmCustomValue
                    ._ConnectedDatabase = MYSQLDB
                    .Load(.GetIDByField(-1, "external_id"))
                    dicAddOnProducts.Add(.external_id, vmCustomValue)
                End With


            Catch ex As Exception
            End Try
            '=====================================================================================================
            ' Loop through each item and add a values
            '=====================================================================================================
            For Each nsiItem As StockLevelResult In lstStockRows
                ' iRowCount starts at 1 and is incremented before use, so the first item gets
                ' ordering 2, the next 3, and so on. Ordering is set only on newly created values.
                iRowCount += 1
                vmCustomValue = New VM2_CustomsforAllValues
                With vmCustomValue
                    ._ConnectedDatabase = MYSQLDB
                    ' An existing value for this custom and NetSuite ID is loaded. Otherwise a new
                    ' one is created from the website product whose external_id equals the
                    ' NetSuite internal ID, and it is named after that product.
                    .customsforall_value_id = .getID(iCustomID, nsiItem.internalId)
                    If .customsforall_value_id = 0 Then
                        vm_Product.Load(vm_Product.GetIDByField(CStr(nsiItem.internalId), "external_id"))
                        If Not IsNothing(vm_Product.product_name) Then
                            .customsforall_value_name = vm_Product.product_name
                            .virtuemart_custom_id = iCustomID
                            .external_id = vm_Product.external_id
                            .ordering = iRowCount
                            If .Store(True) = False Then
                                bolGlobalSuccess = False
                            End If
                        Else
                            ' An add-on item missing from the site aborts the whole load. The
                            ' cache goes back to Nothing so the next call rebuilds it, and
                            ' TransferCustomFields abandons the item's custom fields.
                            _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.ErrorCritical, "Can't find Netsuite product in Virtuemart", "Internal ID:" & nsiItem.internalId)
                            dicAddOnProducts = Nothing
                            Return False
                        End If
                    Else
                        .Load(Val(.customsforall_value_id))
                    End If

                    ' The linked product's lowest price, if it has one, is copied onto the cached
                    ' value in memory; it is not stored here.
                    If dicProductMinPrices.ContainsKey(.external_id) Then
                        .price_value = dicProductMinPrices(.external_id)
                    End If

                    ' Keyed by external_id. A second item with the same key throws, and the outer
                    ' handler clears the cache and returns False.
                    dicAddOnProducts.Add(.external_id, vmCustomValue)
                End With
                Application.DoEvents()

            Next

            Return bolGlobalSuccess


        Catch ex As Exception
            _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.ErrorCritical, "Unhandled error, product description not transferred")
            dicAddOnProducts = Nothing
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Fills a website content template with the product description and HTML built from NetSuite
    ''' custom fields. The template is the introtext of the content row with the given ID; if that
    ''' row is missing, or anything throws, the incoming description is returned unchanged. Sections
    ''' with no data are switched to the hidden-tabs class and their placeholders emptied. Example:
    ''' an item with specifications but no package contents or manufacturer gets a filled spec
    ''' table, while the contents and resources tabs are hidden.
    ''' </summary>
    Protected Function getProductDescription(ByVal clItemFields As Object, ByVal iProductTemplate As Integer, ByVal sProductDescription As String, ByVal sSKU As String) As String

        Try

            Dim bFoundSpecs As Boolean = False
            Dim bFoundContents As Boolean = False
            Dim bFoundResources As Boolean = False

            'Get Template
            'PRoduct specs options
            Dim sProductDescriptionTemplate As String = CStr(MYSQLDB.getDataTable("SELECT introtext FROM " & VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "content WHERE id = " & iProductTemplate & ";").Rows(0).Item("introtext"))

            Dim sproductfeatures As String = ""

            ' Every closing div tag is removed from the incoming description before insertion;
            ' opening tags are left as they are.
            sProductDescription = sProductDescription.Replace("</div>", "")

            For Each nsCustomField As CustomFieldRef In clItemFields.customFieldList
                'Get product specs
                Select Case nsCustomField.scriptId
                    Case "custitem_item_specifications"
                        bFoundSpecs = True
                        ' Specs, contents and resources are written straight into the template in
                        ' field order. Features are only collected here and added after the
                        ' description once the loop ends.
                        sProductDescriptionTemplate = AddProductSpecs(CType(nsCustomField, StringCustomFieldRef), sProductDescriptionTemplate, sSKU)
                    Case "custitem_item_features"
                        sproductfeatures = CType(nsCustomField, StringCustomFieldRef).value.ToString.Replace("&lt;", "<").Replace("&gt;", ">")
                    Case "custitem_item_package_contents"
                        bFoundContents = True
                        sProductDescriptionTemplate = AddProductContents(CType(nsCustomField, StringCustomFieldRef), sProductDescriptionTemplate, sSKU)
                    Case "custitem_item_manufacturer_list"
                        bFoundResources = True
                        sProductDescriptionTemplate = AddProductResources(CType(nsCustomField, SelectCustomFieldRef), sProductDescriptionTemplate, sSKU)
                End Select
            Next
            ' The description placeholder receives the description followed by the features block,
            ' which is an empty string when there are no features.
            sProductDescriptionTemplate = sProductDescriptionTemplate.Replace("{product_description}", sProductDescription & CorrectProductDescription(sproductfeatures, sSKU))

            '=== Hide the Specs if we did not get any specs from Netsuite ===
            If Not bFoundSpecs Then
                sProductDescriptionTemplate = sProductDescriptionTemplate.Replace("landera_pd_specs landera_pd_tabs", "landera_hidden_tabs")
                sProductDescriptionTemplate = sProductDescriptionTemplate.Replace("{tr_spec_row}", "")
                sProductDescriptionTemplate = sProductDescriptionTemplate.Replace("{sample_note}", "")
            End If

            '=== Hide the contents if we did not get added to NETSUITE
            If Not bFoundContents Then
                sProductDescriptionTemplate = sProductDescriptionTemplate.Replace("landera_pd_contents landera_pd_tabs", "landera_hidden_tabs")
                sProductDescriptionTemplate = sProductDescriptionTemplate.Replace("{tr_content_row}", "")
                sProductDescriptionTemplate = sProductDescriptionTemplate.Replace("{content_sample_note}", "")
            End If

            '=== Hide the Resources Divider
            If Not bFoundResources Then
                sProductDescriptionTemplate = sProductDescriptionTemplate.Replace("<span>Resources</span>", "")
                sProductDescriptionTemplate = sProductDescriptionTemplate.Replace("landera_pd_resources landera_pd_tabs", "landera_hidden_tabs")
                sProductDescriptionTemplate = sProductDescriptionTemplate.Replace("{product_resources}", "")
            End If

            Return sProductDescriptionTemplate

        Catch ex As Exception
            Return sProductDescription
        End Try

    End Function


    ''' <summary>
    ''' Turns newline-separated feature text into a bulleted list under a Features header. Blank or
    ''' whitespace-only input, including Nothing, returns an empty string. Example: "Waterproof" and
    ''' "USB charging" on two lines give two trimmed li items inside one ul. An empty line in the
    ''' middle still produces an empty li. On an exception the raw text is returned.
    ''' </summary>
    Function CorrectProductDescription(ByVal sProductFeatures As String, ByVal sSKU As String) As String


        Try

            If Trim(sProductFeatures).Length = 0 Then Return ""
            '============================================================================================================
            ' Convert bullets into list
            '============================================================================================================
            Dim sTableClassName As String = "landera_pd_det_desc_features"
            Dim aProductTDs As String() = sProductFeatures.Split(vbLf)
            Dim sTD As String = ""
            For Each sTableLine As String In aProductTDs
                sTD &= "<li>" & sTableLine.Trim & "</li>"
            Next
            Return "<div class='" & sTableClassName & "_header" & "'>Features</div><div class='" & sTableClassName & "'><ul>" & sTD & "</ul></div>"

        Catch ex As Exception
            _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.ErrorCritical, "Unhandled error, product description not transferred", sSKU)
            Return sProductFeatures
        End Try

    End Function

    ''' <summary>
    ''' Builds spec table rows from lines of the form "Label|Value" and writes them into
    ''' {tr_spec_row}. Rows with an empty value and header rows labelled FIELD or PRODUCT_SKU are
    ''' skipped. A SAMPLE_NOTE line supplies {sample_note} instead of a row. Labels are compared
    ''' trimmed and upper-cased, so "field" is also treated as a header.
    ''' </summary>
    Protected Function AddProductSpecs(ByVal sCustomField As StringCustomFieldRef, ByVal sTemplate As String, ByVal sSKU As String) As String

        Try

            Dim iCount As Integer = 0
            '============================================================================================================
            ' Convert bullets into list
            '============================================================================================================
            Dim aSpecs As String() = sCustomField.value.ToString.Split(vbLf)
            Dim sSampleNote As String = ""

            Dim sSpecTRs As String = ""
            For Each sSpecs As String In aSpecs
                ' Only the first two pieces are used; text after a second "|" is dropped. A line
                ' with no "|", including a blank line, is logged as invalid, and the remaining
                ' lines are still processed.
                Dim aSpec As String() = sSpecs.Split("|")
                If aSpec.Count > 1 Then
                    If aSpec(1).ToString.Trim <> "" And aSpec(0).ToString.Trim.ToUpper <> "PRODUCT_SKU" And aSpec(0).ToString.Trim.ToUpper <> "FIELD" Then
                        If aSpec(0).ToString.Trim.ToUpper <> "SAMPLE_NOTE" Then
                            ' iCount alternates 1, 0, 1 for each row actually written, giving
                            ' alternating row-number classes: "Weight|2kg" then "Colour|Red" get
                            ' the suffixes 1 and 0.
                            iCount = 1 - iCount
                            sSpecTRs &= "<tr class=""landera_pd_tb_spec_det_row landera_pd_tb_spec_row_num_" & iCount.ToString.Trim & """><td class=""landera_pd_tb_spec_det_td_desc"">" & aSpec(0).ToString.Trim & "</td><td class=""landera_pd_tb_spec_det_td_spec"">" & aSpec(1).ToString.Trim & "</td></tr>"
                        Else
                            sSampleNote = aSpec(1).ToString.Trim
                        End If
                    End If
                Else
                    _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.ErrorCritical, "Invalid specification found for item, the invalid text is: " & vbCrLf & "[" & sSpecs & "] ", sSKU)
                End If
            Next

            ' When no row was written, the spec tab is hidden even though the field existed.
            If sSpecTRs.Trim.Length > 0 Then
                sTemplate = sTemplate.Replace("{tr_spec_row}", sSpecTRs)
                sTemplate = sTemplate.Replace("{sample_note}", sSampleNote)
            Else
                sTemplate = sTemplate.Replace("landera_pd_specs landera_pd_tabs", "landera_hidden_tabs")
                sTemplate = sTemplate.Replace("{tr_spec_row}", "")
                sTemplate = sTemplate.Replace("{sample_note}", "")
            End If

            Return sTemplate

        Catch ex As Exception
            _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.ErrorCritical, "Unhandled error, specs Not transferred", sSKU)
            Return sTemplate
        End Try

    End Function

    ''' <summary>
    ''' Uses the same line format as the specs and fills {tr_content_row}. A line labelled LINK
    ''' DESCRIPTION, or one with an empty value, goes to {content_sample_note} instead of becoming a
    ''' row. Values starting with "_" are skipped. Blank lines are ignored, but a non-blank line
    ''' without "|" logs and returns the template untouched, so no contents are inserted at all.
    ''' </summary>
    Protected Function AddProductContents(ByVal sCustomField As StringCustomFieldRef, ByVal sTemplate As String, ByVal sSKU As String) As String

        Try

            Dim iCount As Integer = 0
            '============================================================================================================
            ' Convert bullets into list
            '============================================================================================================
            Dim aSpecs As String() = sCustomField.value.ToString.Split(vbLf)
            Dim sSampleNote As String = ""

            Dim sSpecTRs As String = ""
            For Each sSpecs As String In aSpecs
                Dim aSpec As String() = sSpecs.Split("|")
                If aSpec.Count > 1 Then
                    If aSpec(1).ToString.Trim <> "" And aSpec(0).ToString.Trim.ToUpper <> "LINK DESCRIPTION" Then
                        ' The value is known to be non-empty here, so taking its first character
                        ' cannot fail.
                        If Not aSpec(1).ToString.Trim.Substring(0, 1) = "_" Then
                            sSpecTRs &= "<tr Class=""landera_pd_tb_content_det_row landera_pd_tb_spec_row_num_" & iCount.ToString.Trim & """><td Class=""landera_pd_tb_content_det_td_desc"">" & aSpec(0).ToString.Trim & "</td><td Class=""landera_pd_tb_content_det_td_spec"">" & aSpec(1).ToString.Trim & "</td></tr>"
                        End If
                    Else
                        sSampleNote = aSpec(1).ToString.Trim
                    End If
                ElseIf sSpecs.Trim.Length > 0 Then
                    _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.ErrorCritical, "Unhandled Error, invalid product contents row, contents Not transferred (" & sSpecs & ")", sSKU)
                    Return sTemplate
                End If
                ' The stripe counter starts at 0 and flips after every line, including skipped
                ' ones. "Cable|1" then "Manual|1" get the suffixes 0 and 1, but a skipped line
                ' between them shifts the pattern.
                iCount = 1 - iCount
            Next

            If sSpecTRs.Trim.Length > 0 Then
                sTemplate = sTemplate.Replace("{tr_content_row}", sSpecTRs)
                sTemplate = sTemplate.Replace("{content_sample_note}", sSampleNote)
            Else
                sTemplate = sTemplate.Replace("landera_pd_contents landera_pd_tabs", "landera_hidden_tabs")
                sTemplate = sTemplate.Replace("{tr_content_row}", "")
                sTemplate = sTemplate.Replace("{content_sample_note}", "")
            End If

            Return sTemplate

        Catch ex As Exception
            _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.ErrorCritical, "Unhandled Error, product contents Not transferred", sSKU)
            Return sTemplate
        End Try

    End Function

    ''' <summary>
    ''' Reads the manufacturer selected on the item and finds its active custom record in NetSuite.
    ''' It turns that record's custrecord_mf_resources lines "Title|URL" into links inside
    ''' {product_resources}. The NetSuite query runs once per item that has the field. If the record
    ''' is not found, or a resource line lacks "|", the template is returned as it came in,
    ''' placeholders included.
    ''' </summary>
    Protected Function AddProductResources(ByVal selField As SelectCustomFieldRef, ByVal sTemplate As String, ByVal sSKU As String) As String
        Try
            Dim sProductList As String = ""

            'Get the manufacturer custom record id from the selected value
            Dim sManufacturerRecordID As String = selField.value.internalId

            'Get the new custom list id from the selected value
            Dim manufacturerCriteria As New CustomRecordSearchBasic With {
                .recType = New RecordRef With {.internalId = selField.value.typeId},
                .isInactive = New SearchBooleanField With {.searchValue = False, .searchValueSpecified = True}
         }

            ' Relies on NetSuiteMF having had its connection assigned in RunFunction.
            NetSuiteMF.manufacturer_list_internal_id = VALRALIA_OPTIONS.Accounting.Netsuite.GetManufacturerOpts.mf_custom_record_id

            'Get all custom lists of type "Item Manufacturer"
            Dim ManufacturerList As List(Of CustomRecord) = NetSuiteMF.getManufacturers(manufacturerCriteria)

            Dim nsMf As CustomRecord = Nothing
            'Get Manufacturer from the list records
            For Each nsManu As CustomRecord In ManufacturerList
                If nsManu.internalId = sManufacturerRecordID Then
                    nsMf = nsManu
                End If
            Next

            'Get the website manufacturer
            If IsNothing(nsMf) Then
                _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.ErrorFatal, "Unable To retrieve custom list from Netsuite, cannot transfer Manufacturers")
                Return sTemplate
            End If

            Dim clpResource As StringCustomFieldRef = Nothing

            'Loop through each custom field and get reference to product resources field
            For Each cfItem In nsMf.customFieldList
                If cfItem.scriptId = "custrecord_mf_resources" Then
                    clpResource = cfItem
                End If
            Next

            'Add product resource
            sProductList = ""
            If Not IsNothing(clpResource) Then
                Dim aMfResources As String() = clpResource.value.ToString.Split(vbLf)

                For Each sSpecs As String In aMfResources
                    Dim aSpec As String() = sSpecs.Split("|")
                    If aSpec.Count > 1 Then
                        If aSpec(1).ToString.Trim <> "" And aSpec(0).ToString.Trim.ToUpper <> "LINK DESCRIPTION" Then
                            ' Values starting with "_" are skipped. The URL and title are trimmed
                            ' and inserted as given, and the title also serves as alt text.
                            If Not aSpec(1).ToString.Trim.Substring(0, 1) = "_" Then
                                sProductList &= "<li Class= ""landera_pd_resource_row""><a Class=""landera_pd_resource_link"" target=""_blank"" href=""" & aSpec(1).ToString.Trim & """ alt=""" & aSpec(0).ToString.Trim & """>" & aSpec(0).ToString.Trim & "</a></li>"
                            End If
                        Else
                            Dim sSampleNote As String = aSpec(1).ToString.Trim
                        End If
                    ElseIf sSpecs.Trim.Length > 0 Then
                        _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.ErrorCritical, "Invalid product resource line detected, line was " & vbCrLf & "[" & sSpecs & "]", sSKU)
                        ' The throw lands in this method's own Catch, which logs a second, generic
                        ' message and returns the template still unmodified.
                        Throw New Exception("Invalid product resource line detected, line was [" & sSpecs & "]")
                    End If

                Next
            End If


            If sProductList.Trim.Length = 0 Then
                sTemplate = sTemplate.Replace("<span>Resources</span>", "")
                sTemplate = sTemplate.Replace("landera_pd_resources landera_pd_tabs", "landera_hidden_tabs")
                sTemplate = sTemplate.Replace("{product_resources}", "")
            Else
                sTemplate = sTemplate.Replace("{product_resources}", "<ul Class=""landera_pd_resource_list"">" & sProductList & "</ul>")
            End If

            Return sTemplate

        Catch ex As Exception
            _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.ErrorCritical, "Unhandled Error, product resources Not transferred", sSKU)
            Return sTemplate
        End Try

    End Function

    ''' <summary>
    ''' Handles the category and spec-sheet fields of a product that is already stored. Each
    ''' category in the multi-select is mapped to a site category by external_id and linked; a
    ''' failed link is logged but does not change the result. A spec-sheet file with a positive ID
    ''' is downloaded and sent by FTP, and product_url becomes the specs path plus the file name; an
    ''' upload failure returns False. bCategory is set whenever the category field exists, even if
    ''' it lists no categories.
    ''' </summary>
    Protected Function ProcessCustomFields(ByVal nsCustomFields() As CustomFieldRef, ByRef ProductCategory As VM2_ProductCategoryXref, ByRef clProduct As VM2_Product, ByRef clCategory As VM2_Category, ByRef sFullItem As Object, ByRef MyFile As NetsuiteFile, ByVal bolTransferImages As Boolean, ByRef bCategory As Boolean, ByRef cFTPControl As clsFTP) As Boolean
        Try
            Dim bolGlobalSuccess As Boolean = True
            With clProduct
                For Each nsCustomField As CustomFieldRef In nsCustomFields


                    Select Case nsCustomField.scriptId
                        Case "custitem_website_category"

                            Dim oCustomField As MultiSelectCustomFieldRef = CType(nsCustomField, MultiSelectCustomFieldRef)
                            For Each nsCategory As ListOrRecordRef In oCustomField.value
                                ' A new link object is created for each category and assigned to
                                ' the ByRef parameter, so the caller's variable ends up pointing
                                ' at the last one created.
                                ProductCategory = New VM2_ProductCategoryXref
                                ProductCategory._ConnectedDatabase = MYSQLDB
                                With ProductCategory
                                    .product_id = clProduct.virtuemart_product_id
                                    ' Categories are matched through the external_id column (customlistid before 3.0.3.9.1).
                                    .category_id = clCategory.GetIDByField(nsCategory.internalId, "external_id")
                                    If Not .Store(False) Then
                                        _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.ErrorCritical, "Unable To add category " & .category_id & " To product " & clProduct.product_sku)
                                    End If
                                End With
                            Next
                            bCategory = True
                            ' The loop goes on after the category field, so a spec sheet field
                            ' that comes after it in the list is still handled.
                            Exit Select

                        Case "custitem_item_specification_sheet"

                            Dim sSpecsPath As String = VALRALIA_OPTIONS.Accounting.Netsuite.GetItemOpts.specs_path
                            Dim oCustomField As SelectCustomFieldRef = CType(nsCustomField, SelectCustomFieldRef)
                            If CDbl(oCustomField.value.internalId) > 0 Then

                                Dim nsfSpecs As File
                                nsfSpecs = MyFile.getFileItem(oCustomField.value.internalId)
                                'Now Upload the file
                                If TransferNetsuiteFile(nsfSpecs, cFTPControl, sSpecsPath, _LogErrors, clProduct) Then
                                    'Product specs was transferred successfully, add the document to the product
                                    .product_url = sSpecsPath & nsfSpecs.name
                                Else
                                    _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.ErrorCritical, "Unable To upload the specs file " & nsfSpecs.name & " For product " & .product_sku)
                                    bolGlobalSuccess = False
                                End If

                            End If

                    End Select


                Next

            End With

            Return bolGlobalSuccess
        Catch ex As Exception
            _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.ErrorWarning, "Unhandled Error")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Another base-class hook not used in this direction; it returns Nothing, read as False.
    ''' </summary>
    Protected Overrides Function AddBrivodexItem(ByVal oitem As Item, ByRef MySQLDB As clsDatabase, ByRef MyFTPControl As clsFTP, ByRef FormProgressBar As System.Windows.Forms.ProgressBar, ByRef lblStatusLabel As System.Windows.Forms.ToolStripStatusLabel, Optional ByVal intRunNumber As Integer = 1) As Boolean
        Return Nothing
    End Function

    ''' <summary>
    ''' Adds a custom-list value labelled with the item number unless one with that label already
    ''' exists. A list ID of zero or less does nothing and returns True. The label is escaped for
    ''' the SQL literal by doubling backslashes and quotes, so O'Neil becomes O''Neil. A new value
    ''' gets the next ordering for its list.
    ''' </summary>
    Protected Function ExportItemToCustom(ByVal sItemNumber As String, ByVal sCustomListID As String, ByVal sProductName As String) As Boolean


        Try

            If Val(sCustomListID) > 0 Then
                Dim clCustomValues As New VM2_CustomsforAllValues
                clCustomValues._ConnectedDatabase = MYSQLDB
                Dim sSafeItemNumber As String = If(sItemNumber, "").Replace("\", "\\").Replace("'", "''")
                ' A match leaves the Try early. No Return is reached after that, so the function
                ' ends with its default value, False.
                If clCustomValues.GetDataRecords("WHERE customsforall_value_label = '" & sSafeItemNumber & "'").Rows.Count Then Exit Try

                clCustomValues.customsforall_value_label = sItemNumber
                clCustomValues.customsforall_value_name = sProductName
                clCustomValues.virtuemart_custom_id = Val(sCustomListID)
                clCustomValues.ordering = clCustomValues.getNextOrdering(clCustomValues.virtuemart_custom_id)
                If Not clCustomValues.Store(False) Then
                    _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.ErrorWarning, "Unable to add Custom List to the Custom Values (" & sItemNumber & ")")
                    Return False
                Else
                    Return True
                End If

            Else
                Return True
            End If

        Catch ex As Exception
            _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.ErrorWarning, "Unhandled Error")
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Returns True without doing anything; RunFunction calls it right after DeactivateProducts.
    ''' </summary>
    Protected Overrides Function RemoveOrphans() As Boolean
        Return True
    End Function



End Class
