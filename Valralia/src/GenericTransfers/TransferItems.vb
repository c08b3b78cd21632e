' Synchronises item records from the accounting data source to a shopping-cart website and uploads
' item images by FTP. RunFunction drives the run in phases: it loads the website's SKU and version
' list through GetProductItems, builds one GEItemParams from saved options, pulls candidate items
' from the connected accounting product, opens FTP when images are enabled, calls
' DeactivateProducts, then sends each new or changed item to AddGenericItem. Items with web
' categories collect in ActiveProducts, which ActivateProducts receives after the loop. Derived
' carts supply the site-specific parts by overriding GetProductItems, AddGenericItem,
' getCartCacheDepartments and ActivateProducts; the base versions of the first two return Nothing
' and False. A clean run records its start time, less one minute, as the next run's change cutoff.
Imports RalleBex
Imports IxraVel

Namespace GenericTransfers
Public MustInherit Class TransferItems
    Inherits clsTransferItems
    Protected ChildProducts As New Hashtable
    ''' <summary>
    ''' Website product list loaded at the start of each RunFunction call; kept in a field so
    ''' overrides called later in the same run can read it.
    ''' </summary>
    Protected ExistingWebsiteProductList As List(Of Tables.GenericEntites.GEItem)

    ''' <summary>
    ''' Holds the items that ended the run with web category IDs and, after a cancel, placeholders
    ''' for website SKUs. It is recreated empty at the start of each run and handed to
    ''' ActivateProducts afterwards.
    ''' </summary>
    Public ActiveProducts As New List(Of RalleBex.Tables.GenericEntites.GEItem)

#Region "Abstract Methods"

    ''' <summary>
    ''' The base version returns Nothing, which RunFunction logs as critical and turns into
    ''' GracefulFailure, so a cart must override it. An empty list is accepted and makes every
    ''' accounting item count as new.
    ''' </summary>
    Protected Overridable Function GetProductItems() As List(Of RalleBex.Tables.GenericEntites.GEItem)
        Return Nothing
    End Function
    ''' <summary>
    ''' Called once after the item loop, even when the run was cancelled. A False result is only
    ''' logged: it does not change the run status or stop the sync time from being saved.
    ''' </summary>
    Public MustOverride Function ActivateProducts(ByVal oParams As GEItemParams, ByRef pwProgressWindow As ProgressWindow) As Boolean
    ''' <summary>
    ''' Its result becomes GEItemParams.Categories before the accounting items are fetched, so
    ''' GetItems and AddGenericItem both receive the cart's current departments through the params.
    ''' </summary>
    Protected MustOverride Function getCartCacheDepartments() As List(Of RalleBex.Tables.GenericEntites.GEDepartment)
    ''' <summary>
    ''' Called for every item that is new or whose version differs from the website's; True counts
    ''' as Succeeded, False counts as Failed and marks the run GracefulFailure. The base returns
    ''' False, so without an override every changed item fails.
    ''' </summary>
    Protected Overridable Function AddGenericItem(ByVal clItem As Tables.GenericEntites.GEItem, ByRef MySQLDB As Tables.clsDatabase, ByRef MyFTPControl As clsFTP, oParams As GEItemParams, ByRef FormProgressBar As ProgressBar, ByRef lblStatusLabel As ToolStripStatusLabel, Optional intRunNumber As Integer = 1) As Boolean
        Return False
    End Function
    ''' <summary>
    ''' The base version does nothing and returns False; RunFunction does not call it.
    ''' </summary>
    Protected Overridable Function SaveChildrenToCache(clDepartments As List(Of RalleBex.Tables.GenericEntites.GEItem)) As Boolean
        Return False
    End Function

#End Region

#Region "Run Function"

    Protected _transferlogo As System.Drawing.Image
    ''' <summary>
    ''' When True, RunFunction requests every accounting item instead of only those changed since
    ''' the last successful sync.
    ''' </summary>
    Protected _getAllProducts As Boolean = False

    Overridable ReadOnly Property TransferLogo() As System.Drawing.Image
        Get
            Return _transferlogo
        End Get
    End Property

    ''' <summary>
    ''' Possible results are Cancelled at any cancel checkpoint, NoRecords for an empty accounting
    ''' list, GracefulFailure for setup failures, failed items or unhandled errors, and otherwise
    ''' the -1 sentinel held in transferGood.
    ''' </summary>
    Public Overrides Function RunFunction(ByRef pwProgressWindow As ProgressWindow, ByRef FormProgressBar As ProgressBar, ByRef lblStatusLabel As ToolStripStatusLabel) As TransferStatus
        '***************************************************
        'Purpose:
        ' This function transfers and syncronizes the items from myob current company to the Shopping Cart Company
        'Arguments:
        ' FormProgressBar:  Reference to the Progress Bar on the main application.  This routine updates this control 
        '                  with it's progress.
        ' lblStatusLabel:  Reference to the Label for the status bar.  it's updated here when the routine starts
        '***************************************************
        Dim transferGood As TransferStatus
        Dim lastSyncTime As Date
        ' Records the phase reached, from 0 to 7, so the outer Catch can log "Step n" and show
        ' where an unhandled error happened.
        Dim intCurrentStep As Integer = 0

        Try
            'Reset the ActiveProducts List
            'Track the products that are successfully put on the website so that we can set categories later.
            ActiveProducts = New List(Of RalleBex.Tables.GenericEntites.GEItem)

            'Reset the progress window
            pwProgressWindow.Reset()
            pwProgressWindow.ProcessName.Text = "Transferring Items"
            pwProgressWindow.ProcessImage.Image = My.Resources.transfer_items
            pwProgressWindow.TransferDirectionImage.Image = My.Resources.transfer_direction_left
            ' DoEvents lets pending window messages run, so the progress window repaints while
            ' this long method keeps the thread busy.
            Application.DoEvents()
            'get the last sync time
            transferGood = -1
            ' Start time minus 60 seconds, saved as last_successful_item_sync after a clean run
            ' and used as the change cutoff next time. Items edited in the minute before this run
            ' started are therefore fetched again; for example, a run starting at 10:00:00 stores
            ' 09:59:00.
            lastSyncTime = Now.AddSeconds(-60)
            ' Maps each website SKU to its website version. In phase 5, an accounting item whose
            ' SKU is here with the same version is skipped.
            Dim gcWebItems As New Dictionary(Of String, String)

            'get the custom list number
            Dim intItemCategoryCustomListNumber As Integer = GetCustomListNumberID("Item Category")
            Dim intItemManufacturerCustomListNumber As Integer = GetCustomListNumberID("Item Manufacturer")
            ' Only the category list is required; a manufacturer list ID of 0 passes through
            ' unchecked.
            If intItemCategoryCustomListNumber = 0 Then
                _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Critical, "Unable to transfer items.  You haven't selected a custom list in MYOB for the categories")
                Return False
            End If
            bolNeedsSecondRun = False
            ' *** PHASE 1:  get a list of all the item SKU numbers off the Website
            pwProgressWindow.ProcessTask.Text = "Loading Item list from Website"
            Application.DoEvents()
            ExistingWebsiteProductList = GetProductItems()
            If bolGlobalCancel = True Then Return TransferStatus.Cancelled

            ' Nothing means the website load failed; an empty list is valid and simply leaves
            ' gcWebItems empty.
            If ExistingWebsiteProductList Is Nothing Then
                _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Critical, "Unable to retrieve product list from the website, cannot transfer items")
                Return TransferStatus.GracefulFailure
            End If

            intCurrentStep = 1
            'put webprod into a dictionary
            For Each oItem As Tables.GenericEntites.GEItem In ExistingWebsiteProductList
                ' Items without a SKU are dropped, and when the website returns a SKU twice only
                ' the first version is kept, so duplicates cannot make Add throw.
                If Not IsNothing(oItem.sku) AndAlso Not gcWebItems.ContainsKey(oItem.sku) Then
                    gcWebItems.Add(oItem.sku, oItem.version)
                End If
                Application.DoEvents()
            Next
            If bolGlobalCancel = True Then Return TransferStatus.Cancelled
            If IsNothing(gcWebItems) Then
                _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Critical, "I couldn't retrieve the list of products from the website, cannot sync items")
                Return TransferStatus.GracefulFailure
            End If
            intCurrentStep = 2


            '*** PHASE 2:  get a list of all the item SKU numbers off the Accounting
            pwProgressWindow.ProcessTask.Text = "Loading Item list from " & _ConnectedAccountingProduct.AccountingName
            Application.DoEvents()
            Dim clAItemParams As New RalleBex.GEItemParams
            With clAItemParams
                ' Custom field and list numbers are resolved by their display labels. Every option
                ' the accounting and cart code need travels to them in this one GEItemParams
                ' object.
                .CategoryIDField = modTransfer.GetCustomFieldNumberID("Extra Categories")
                .CategoryListID = intItemCategoryCustomListNumber
                .DimensionsField = Val(GetCustomFieldNumberID("Item Dimensions (L: D: H: W:)"))
                .DefaultPriceLevel = VALRALIA_OPTIONS.Accounting.Current.Items.default_price_level
                .FullImageHeight = VALRALIA_OPTIONS.ShoppingCart.Current.Items.image_height
                .FullImageWidth = VALRALIA_OPTIONS.ShoppingCart.Current.Items.image_width
                .ItemCategory = intItemCategoryCustomListNumber
                .ItemManufacturer = intItemManufacturerCustomListNumber
                .PricingByStore = modTransfer.VALRALIA_OPTIONS.ShoppingCart.Current.Items.pricing_by_store
                .ManufacturerListID = intItemManufacturerCustomListNumber
                .MYOFile = VALRALIA_OPTIONS.Accounting.Current.Connection.data_file
                .ResizeImage = VALRALIA_OPTIONS.ShoppingCart.Current.Items.resize_images
                .TempPath = VALRALIA_OPTIONS.Transfers.temp_path
                .ThumbnailImageHeight = VALRALIA_OPTIONS.ShoppingCart.Current.Items.thumbnail_height
                .ThumbnailImageWidth = VALRALIA_OPTIONS.ShoppingCart.Current.Items.thumbnail_width
                .TransferImages = VALRALIA_OPTIONS.ShoppingCart.Current.Items.transfer_images
                .UpdateCategoriesOnExisting = VALRALIA_OPTIONS.ShoppingCart.Current.Items.update_categories_on_existing
                .UpdateDescriptionOnExisting = VALRALIA_OPTIONS.Accounting.Current.Items.update_descriptions
                .UpdateNamesOnExisting = VALRALIA_OPTIONS.Accounting.Current.Items.update_names
                .WebImagePath = VALRALIA_OPTIONS.ShoppingCart.Current.Items.web_image_path
                ' The weight field number is read from the registry under sProfile & "MYOB",
                ' defaulting to 0, and converted with Val.
                .WeightField = Val(clCommon.GetReg(sProfile & "MYOB", "item_weight_field", 0))
                .ParentSkuField = modTransfer.GetCustomFieldNumberID("Parent SKU")
                .ProgramDataPath = VALRALIA_TEMP_PATH
                .Profile = sProfile
                .qty_breaks_are_variations = VALRALIA_OPTIONS.ShoppingCart.Current.Items.qty_breaks_are_variations
                .UpdateDisabled = VALRALIA_OPTIONS.ShoppingCart.Current.Items.disable_inactive_products
                .qty_stock_on_hand = VALRALIA_OPTIONS.Accounting.Current.Items.qty_stock_on_hand
            End With

            ' The FTP paths stay unset when the cart has no FTP settings; the remote path and the
            ' remote base both start at the same configured folder.
            If Not IsNothing(VALRALIA_OPTIONS.ShoppingCart.Current.FTP) Then
                clAItemParams.RemotePath = VALRALIA_OPTIONS.ShoppingCart.Current.FTP.ftp_remote_path
                clAItemParams.RemoteBasePath = VALRALIA_OPTIONS.ShoppingCart.Current.FTP.ftp_remote_path
            End If

            ' Passing Nothing as the date asks for every item regardless of change time. Otherwise
            ' only items changed since last_successful_item_sync are requested.
            If clAItemParams.UpdateDisabled OrElse _getAllProducts = True Then
                'for oscommerce, we need to sync all the products each time
                clAItemParams.Criteria = _ConnectedAccountingProduct.GetItemCriteria(intItemCategoryCustomListNumber, clAItemParams.ParentSkuField.Value, Nothing)
            Else
                'For most sites, you sync wecoms and ecoms changed since the last time we ran.
                clAItemParams.Criteria = _ConnectedAccountingProduct.GetItemCriteria(intItemCategoryCustomListNumber, clAItemParams.ParentSkuField.Value, VALRALIA_OPTIONS.Transfers.last_successful_item_sync)
            End If
            ' Resolves the name of the default price level ID through the accounting product,
            ' using the params built so far.
            clAItemParams.DefaultPriceLevelName = _ConnectedAccountingProduct.GetPriceLevelNameByID(clAItemParams.DefaultPriceLevel, clAItemParams)

            Dim strCriteria As String = ""
            For Each oCriteria In clAItemParams.Criteria
                strCriteria &= oCriteria & vbNewLine
            Next

            intCurrentStep = 3
            ' The price matrix reads from MYOBDB and is attached only if the params have none. The
            ' lines after it fill the price levels and profile only while they are still Nothing;
            ' PriceLevel and DefaultLevel both fall back to default_price_level.
            Dim oPricingMatrix = New Tables.CYMELIA_Brivodex.ItemPrice()
            oPricingMatrix._ConnectedDatabase = MYOBDB
            If IsNothing(clAItemParams.PricingMatrix) Then
                clAItemParams.PricingMatrix = oPricingMatrix
            End If
            If IsNothing(clAItemParams.PriceLevel) Then clAItemParams.PriceLevel = VALRALIA_OPTIONS.Accounting.Current.Items.default_price_level
            If IsNothing(clAItemParams.Profile) Then clAItemParams.Profile = sProfile
            If IsNothing(clAItemParams.DefaultLevel) Then clAItemParams.DefaultLevel = VALRALIA_OPTIONS.Accounting.Current.Items.default_price_level
            If IsNothing(clAItemParams.SpecialLevel) Then clAItemParams.SpecialLevel = VALRALIA_OPTIONS.Accounting.Current.Items.special_price_level

            'get the list of categories
            clAItemParams.Categories = getCartCacheDepartments()


            ' *** PHASE 3:  Get the initial items we can work with
            Dim gcAAllItems As List(Of RalleBex.Tables.GenericEntites.GEItem) = _ConnectedAccountingProduct.GetItems(clAItemParams)
            ' Nothing means the load failed. The accounting product's own log entries are copied
            ' into this log so the cause is reported with this transfer's errors, and the run ends
            ' as GracefulFailure.
            If IsNothing(gcAAllItems) Then
                If Not IsNothing(_ConnectedAccountingProduct._LogErrors) AndAlso Not IsNothing(_ConnectedAccountingProduct._LogErrors.LogEntries) Then
                    For Each oError In _ConnectedAccountingProduct._LogErrors.LogEntries
                        clCommon.AddToArray(_LogErrors.LogEntries, oError)
                    Next
                End If

                _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Warning, "Unable to load item list from " & _ConnectedAccountingProduct.AccountingName)
                Return TransferStatus.GracefulFailure
            End If

            ' An empty list returns NoRecords before FTP or deactivation run, and the sync time is
            ' not saved.
            If gcAAllItems.Count = 0 Then
                Return TransferStatus.NoRecords
            End If

            intCurrentStep = 4

            'Set up the progress window
            pwProgressWindow.ProcessTaskProgressBar.Maximum = gcAAllItems.Count
            pwProgressWindow.ProcessTaskProgress.Text = "Transferring Items " & pwProgressWindow.ProcessTaskProgressBar.Value & " of " & pwProgressWindow.ProcessTaskProgressBar.Maximum
            If bolGlobalCancel = True Then Return TransferStatus.Cancelled

            'open the FTP connection
            If clAItemParams.TransferImages AndAlso Not IsNothing(VALRALIA_OPTIONS.ShoppingCart.Current.FTP) Then
                Try
                    With MyFTPControl
                        .hostname = VALRALIA_OPTIONS.ShoppingCart.Current.FTP.ftp_host
                        If .hostname.Trim.Length > 0 Then
                            .username = VALRALIA_OPTIONS.ShoppingCart.Current.FTP.ftp_username
                            .password = VALRALIA_OPTIONS.ShoppingCart.Current.FTP.ftp_password
                            .port = VALRALIA_OPTIONS.ShoppingCart.Current.FTP.ftp_port
                            .Passive = VALRALIA_OPTIONS.ShoppingCart.Current.FTP.use_passive
                            .Connect()
                            If Not .IsConnected() Then
                                _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Normal, "Unable to connect to FTP server:  " & .LastErrorText)
                                Return TransferStatus.GracefulFailure
                            End If
                        End If
                    End With
                    clAItemParams.FtpControl = MyFTPControl
                Catch ex As Exception
                    _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Normal, "Unable to connect to FTP server")
                    Return TransferStatus.GracefulFailure
                End Try
            End If

            ' *** PHASE 4:  We have a list of accounting items and website items, deactivate the ones we need to deactivate
            Try
                ' Deactivation is called by name on DatabaseItemRecord. Any exception from it, or
                ' from RemoveOrphans, is logged and marks the run as failed, and the item loop still runs.
                If Not IsNothing(DatabaseItemRecord) Then
                    ' DeactivateProducts is invoked late-bound by name, so DatabaseItemRecord only
                    ' needs a public method of that name. RemoveOrphans in this class just returns
                    ' True unless a derived class overrides it.
                    CallByName(DatabaseItemRecord, "DeactivateProducts", vbMethod)

                    'set up the category deletion list
                    RemoveOrphans()
                End If
            Catch ex As Exception
                _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Warning, "Unable to deactivate products")
                transferGood = TransferStatus.GracefulFailure
            End Try
            Application.DoEvents()

            ' *** PHASE 5:  Iterate through and transfer the items that need to be transferred
            intCurrentStep = 5
            ' Each accounting item is checked against gcWebItems: a missing SKU means a new
            ' record, a differing version means an update, and an equal version is skipped. For
            ' example, if the web has ABC at "3", accounting ABC at "3" is Skipped, while "4" is
            ' sent with NewRecord False.
            For Each Item As RalleBex.Tables.GenericEntites.GEItem In gcAAllItems

                ' Produces task text such as "Transferring Items(3/10) [ABC]".
                pwProgressWindow.ProcessTask.Text = pwProgressWindow.ProcessName.Text & "(" & pwProgressWindow.ProcessTaskProgressBar.Value & "/" & pwProgressWindow.ProcessTaskProgressBar.Maximum & ") [" & Item.sku & "]"
                Application.DoEvents()
                ' After a cancel, the loop keeps walking the remaining items without sending them
                ' and counts each one as Skipped.
                If bolGlobalCancel = False Then
                    'For each item, check to see if it already exists on the website
                    Dim bolAddRecord As Boolean = False
                    If gcWebItems.ContainsKey(Item.sku) = False Then
                        clAItemParams.NewRecord = True
                        bolAddRecord = True
                    Else
                        clAItemParams.NewRecord = False


                        'The record is on the web, but it needs update.
                        If gcWebItems(Item.sku) <> Item.version Then
                            bolAddRecord = True
                        End If
                    End If

                    'Add the item
                    If bolAddRecord Then
                        ' clAItemParams is shared by every item, so these per-item fields are
                        ' reset here; otherwise the previous item's categories or thumbnail flag
                        ' would carry over.
                        clAItemParams.ExistingCategories = ""
                        clAItemParams.UploadThumbnail = False

                        'Get the image and convert it to base64
                        _ConnectedAccountingProduct.getItemPhoto(Item)

                        If AddGenericItem(Item, MYSQLDB, MyFTPControl, clAItemParams, FormProgressBar, lblStatusLabel) = True Then
                            'set the active products to hold the products that changed so we only deactivate changed products
                            If Not IsNothing(Item.webCategoryIDs) AndAlso Item.webCategoryIDs.Count > 0 Then ActiveProducts.Add(Item)
                            pwProgressWindow.Succeeded += 1
                        Else
                            transferGood = TransferStatus.GracefulFailure
                            pwProgressWindow.Failed += 1
                        End If
                    Else
                        ' Unchanged items with web categories are tracked too, so ActiveProducts
                        ' covers both sent and skipped items.
                        If Not IsNothing(Item.webCategoryIDs) AndAlso Item.webCategoryIDs.Count > 0 Then ActiveProducts.Add(Item)
                        pwProgressWindow.Skipped += 1
                    End If
                    ' Exceptions raised while pumping window messages are discarded here so they
                    ' do not end the item loop.
                    Try
                        Application.DoEvents()
                    Catch ex As Exception

                    End Try
                Else
                    ' For a cancelled item already on the website, a placeholder holding only the
                    ' SKU and web version, with no categories, is tracked so ActivateProducts
                    ' still receives it.
                    If gcWebItems.ContainsKey(Item.sku) Then
                        Dim x As New Tables.GenericEntites.GEItem
                        x.sku = Item.sku
                        x.version = gcWebItems(Item.sku)
                        ActiveProducts.Add(x)
                    End If
                    pwProgressWindow.Skipped += 1
                    pwProgressWindow.ProcessTaskProgress.Text = "Cancelled..."
                End If
                Application.DoEvents()
            Next
            intCurrentStep = 6
            If ActivateProducts(clAItemParams, pwProgressWindow) = False Then
                _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Warning, "Unable to perform activate products")
            End If
            Application.DoEvents()

            'Finish up the sync
            If Not IsNothing(MyFTPControl) AndAlso MyFTPControl.IsConnected() Then MyFTPControl.Disconnect()
            If bolGlobalCancel Then
                Return TransferStatus.Cancelled
            End If

            If transferGood = -1 Then
                ' The start-of-run time is stored in the registry under sProfile & "Transfers".
                clCommon.SaveReg(sProfile & "Transfers", "last_successful_item_sync", lastSyncTime)
            End If
            intCurrentStep = 7

            Return transferGood
        Catch ex As Exception
            ' Logs the phase reached, for example "Step 5" for an error inside the item loop. It
            ' then closes any open FTP connection before returning GracefulFailure.
            _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Critical, "Unhandled Error", "Step " & intCurrentStep)
            If Not IsNothing(MyFTPControl) AndAlso MyFTPControl.IsConnected() Then MyFTPControl.Disconnect()
            Return TransferStatus.GracefulFailure
        End Try

    End Function

#End Region

#Region "Sync"

#End Region

    ''' <summary>
    ''' Adapts the base class's recordset-based signature to the GEItem path. The recordset and
    ''' progress window are not used, and the call goes straight to AddGenericItem with the run
    ''' number.
    ''' </summary>
    Protected Overrides Function AddItem(ByVal gcItem As RalleBex.Tables.GenericEntites.GEItem, ByVal rstRecordset As ADODB.Recordset, ByRef MySQLDB As Tables.clsDatabase, oParams As RalleBex.GEItemParams, ByRef MyFTPControl As clsFTP, ByRef pwProgressWindow As ProgressWindow, ByRef FormProgressBar As ProgressBar, ByRef lblStatusLabel As ToolStripStatusLabel, Optional intRunNumber As Integer = 1) As Boolean
        Return AddGenericItem(gcItem, MySQLDB, MyFTPControl, oParams, FormProgressBar, lblStatusLabel, intRunNumber)
    End Function
    ''' <summary>
    ''' Does nothing here and reports success; it is called in phase 4 after deactivation.
    ''' </summary>
    Protected Overrides Function RemoveOrphans() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Reads the item's Picture file from the Graphics folder beside the accounting data file and
    ''' resizes or copies it. It then uploads temp_path\original.jpg as &lt;sku&gt;.jpg and
    ''' temp_path\small.jpg as resized/&lt;sku&gt;_r.jpg, but only when the local file is newer than
    ''' the remote one. True means the files were uploaded or were already current.
    ''' </summary>
    Public Overrides Function TransferImage(rstRecordset As ADODB.Recordset, ProductSku As String, ByRef ftpcontrol As clsFTP, Optional CreateThumbnail As Boolean = True) As Boolean
        '-------------------------------------------
        'Purpose:
        ' Transfers an images to the web, resizes it, etc
        'Arguments:
        ' rstReocrdset:  An ADODB open recordset with the item we're transferring an image to the web for
        ' ftpcontrol:  An ftp control
        ' CreateThumbnail:  True if the web product uses a thumbnail
        '-------------------------------------------
        Try
            Dim strImagePathBase As String = VALRALIA_OPTIONS.ShoppingCart.Current.FTP.ftp_remote_path
            Dim blnRescale As Boolean = VALRALIA_OPTIONS.ShoppingCart.Current.Items.resize_images
            Dim tempsmallpath As String
            Dim strFtpPath As String
            Dim sResult As Net.FtpStatusCode
            Dim dtOriginalImageStamp As Date
            Dim dtSmallImageStamp As Date

            'Put the image to the webserver
            TransferImage = False
            ' A False from ResizeImage or CopyImage logs modImages.ImageErrors as a warning and
            ' stops before any FTP work.
            If blnRescale = True Then
                'resize the image
                If ResizeImage(clCommon.ExtractPath(VALRALIA_OPTIONS.Accounting.MYOB19.MYOB19Connection.data_file) & "Graphics\" & rstRecordset.Fields("Picture").Value, "") Then

                Else
                    _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, RalleBex.ErrorSeverity.Warning, modImages.ImageErrors)
                    TransferImage = False
                    Exit Function
                End If
            Else
                'copy the image to the web server
                If CopyImage(clCommon.ExtractPath(VALRALIA_OPTIONS.Accounting.MYOB19.MYOB19Connection.data_file) & "Graphics\" & rstRecordset.Fields("Picture").Value, "") = False Then
                    _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, RalleBex.ErrorSeverity.Warning, modImages.ImageErrors)
                    TransferImage = False
                    Exit Function
                End If
            End If


            'put the file into the ftp location
            tempsmallpath = VALRALIA_OPTIONS.Transfers.temp_path & "\original.jpg"

            'we need to check to see if the file exists on the web
            'First check the date on the original image
            'set the ftp folder back to the new item record folder
            strFtpPath = strImagePathBase & VALRALIA_OPTIONS.ShoppingCart.Current.Items.web_image_path & ProductSku & ".jpg"
            Try
                dtOriginalImageStamp = FileDateTime(clCommon.ExtractPath(VALRALIA_OPTIONS.Accounting.MYOB19.MYOB19Connection.data_file) & "Graphics\" & rstRecordset.Fields("Picture").Value)
                ' Cutting off the file name's length leaves the folder: "/www/images/ABC.jpg"
                ' minus the 7 characters of "ABC.jpg" is "/www/images/". That becomes the current
                ' remote folder before the listing pattern is set to the file name.
                ftpcontrol.ChangeRemoteDir(Left(strFtpPath, Len(strFtpPath) - Len(ProductSku & ".jpg")))
                ftpcontrol.ListPattern = ProductSku & ".jpg"
                dtSmallImageStamp = ftpcontrol.GetLastModifiedTime
            Catch ex As Exception
                ' If reading the remote time fails, the remote stamp becomes one day before the
                ' local one, so the file is uploaded. If the local time was never read, it is
                ' still the minimum Date, subtracting a day throws, and one year before now is
                ' used instead; the difference is then positive, so no upload happens and True is
                ' returned.
                Try
                    dtSmallImageStamp = DateAdd(DateInterval.Day, -1, dtOriginalImageStamp)
                Catch exxx As Exception
                    dtSmallImageStamp = DateAdd(DateInterval.Year, -1, Now())
                End Try
            End Try

            'Get the difference between the original image time stamp and the web server time stamp
            'if the original file is newer, then upload it to the web.
            If DateDiff(DateInterval.Second, dtOriginalImageStamp, dtSmallImageStamp) < 0 Then
                'original is newer, put the file into the ftp location and put it online
                sResult = ftpcontrol.PutFile(tempsmallpath, strFtpPath)
                ' Any of these three FTP status codes counts as success at each step.
                Select Case sResult
                    Case Net.FtpStatusCode.FileActionOK, Net.FtpStatusCode.CommandOK, Net.FtpStatusCode.ClosingData
                        ' This path includes strImagePathBase, so it does not depend on the
                        ' current remote folder.
                        sResult = ftpcontrol.ChangeRemoteDir(strImagePathBase & VALRALIA_OPTIONS.ShoppingCart.Current.Items.web_image_path & "resized/")
                        Select Case sResult
                            Case Net.FtpStatusCode.FileActionOK, Net.FtpStatusCode.CommandOK, Net.FtpStatusCode.ClosingData
                                'set the ftp folder back to the new item record folder
                                strFtpPath = strImagePathBase & VALRALIA_OPTIONS.ShoppingCart.Current.Items.web_image_path & "resized/" & ProductSku & "_r.jpg"
                                tempsmallpath = VALRALIA_OPTIONS.Transfers.temp_path & "\small.jpg"
                                ' The small file goes to resized/ with an _r suffix, for example
                                ' resized/ABC_r.jpg. Success jumps to transferDone, the only place
                                ' that sets True after an upload.
                                sResult = ftpcontrol.PutFile(tempsmallpath, strFtpPath)
                                Select Case sResult
                                    Case Net.FtpStatusCode.FileActionOK, Net.FtpStatusCode.CommandOK, Net.FtpStatusCode.ClosingData
                                        'no worries
                                        GoTo transferDone
                                    Case Else
                                        _LogErrors.AddGenericError(Nothing, "modNetsuiteFunctions", System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Major, "FTP Error - Can't upload file (" & tempsmallpath & " to " & strFtpPath & ") : " & ftpcontrol.LastErrorText())
                                        Exit Function
                                End Select
                            Case Else
                                _LogErrors.AddGenericError(Nothing, "modNetsuiteFunctions", System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Major, "FTP Error - Change change to resized folder " & VALRALIA_OPTIONS.ShoppingCart.Current.Items.web_image_path & "resized/" & ": " & ftpcontrol.LastErrorText())
                                TransferImage = False
                                Exit Function
                        End Select
                    Case Else
                        _LogErrors.AddGenericError(Nothing, "modNetsuiteFunctions", System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Major, "FTP Error - Can't upload file (" & tempsmallpath & " to " & strFtpPath & ") : " & ftpcontrol.LastErrorText())
                        TransferImage = False
                End Select
            Else
                'the small file is newer than the updated item, so we're done, good to go, no need to transfer again.
                TransferImage = True
            End If

            ' Reached after the first upload fails or when the file is already current; it exits
            ' without running transferDone, so the result set in those branches stands.
            Exit Function
transferDone:
            TransferImage = True
        Catch ex As Exception
            _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Major, "Unhandled Error")
            TransferImage = False
        End Try
    End Function
End Class
End Namespace
