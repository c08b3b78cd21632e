' Runs one sync pass between a shopping cart and an accounting system, and can repeat it on a
' timer for continuous sync. RunTransfer reads the options and the last sync time, then builds the
' ordered TransferItems list from three sources: custom DLLs, the cart's factory methods, or the
' fixed Netsuite task classes. It then connects to the accounting system and to the cart;
' MySQL-backed carts connect in a second block after the cart switch. Only when both sides
' connected does each task receive the shared connections and a list row, and the tasks then run
' in order. Each task's log is merged into one clsErrorLogging, which is stored or posted at the
' end. The sub then waits and jumps back for continuous runs, disconnects, and either shows the
' warnings dialog or saves the new LastSync.
Imports System.ComponentModel
Imports System.Data.Odbc
Imports System.IO

Imports com.netsuite.webservices
Imports RalleBex
Imports RalleBex.Tables
Imports RalleBex.RegOptions.clsApplicationOptions.AccountingOptions

Imports Microsoft.Win32.TaskScheduler
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.Rebar
Imports MYOB.AccountRight.SDK.Contracts.Version2.Sale
Imports UnifiedShoppingCarts
Imports RalleBex.Tables.GenericEntites
Imports RalleBex.com.netsuite.webservices
Imports UnifiedShoppingCarts.Virtuemart
Imports System.Security.Policy
Imports Valralia.GenericTransfers.Opencart
Imports System.Web
Imports ComponentOwl.BetterListView
Imports RalleBex.RegOptions
Imports IxraVel

Partial Module modTransfer

    '''<summary>Performs a less destructive transfer of data to ensure data is in sync.</summary>
    ''' <param name="pwProgressWindow"></param>
    ''' <param name="lsvListView"></param>
    ''' <param name="bQuickSync">Sync only critical sycned data</param>
    ''' <param name="bContinuousSync">Do not end, repeat</param>
    Public Sub RunTransfer(ByRef pwProgressWindow As ProgressWindow, ByRef MyProgressBar As ProgressBar,
                ByVal lsvListView As BetterListView, ByRef MyStatusLabel As ToolStripStatusLabel, ByVal bQuickSync As Boolean, ByVal bContinuousSync As Boolean, ByRef tmrDelay As Timer)
        ' Everything here runs on the calling UI thread. Application.DoEvents follows each visible
        ' change so the progress window can repaint between steps. Any exception that escapes the
        ' body lands in the outer handler at the end, which shows a warnings dialog instead of
        ' finishing the run.
        Try
            ' This is taken before any work starts, and it is the value saved as LastSync on a
            ' clean finish, so changes made during the run fall after the stored time. In
            ' continuous mode it is set only once and is not refreshed between passes.
            dCurrentSync = Now 'Set the current sync back
            Dim cLogTable As cbErrorLog = Nothing
            Try
                ' This reads the options object as it stood before this call, because
                ' VALRALIA_OPTIONS is rebuilt from the profile only further down. And does not
                ' short-circuit, so both operands are evaluated. Database logging needs MYSQLDB to
                ' exist.
                If VALRALIA_OPTIONS.Logging.log_to_db And Not IsNothing(MYSQLDB) Then
                    cLogTable = New cbErrorLog("valralia_errorlog", "id", "valralia_errorlog") With {
                        ._ConnectedDatabase = MYSQLDB
                    }
                    pwProgressWindow.DBLog = cLogTable
                    pwProgressWindow.DBLogFrequency = 5
                End If
                ' LastSync is first parsed with the current culture. If that fails, or anything
                ' earlier in this Try threw, it is retried in the fixed "dd/MM/yyyy h:mm tt zzz"
                ' form with the invariant culture. When both parses fail, dLastSync keeps whatever
                ' value it already held.
                dLastSync = DateTime.Parse(clCommon.GetRegValue({sProfile, "General"}, "LastSync", Nothing))
            Catch ex As Exception
                Try
                    dLastSync = DateTime.ParseExact(clCommon.GetRegValue({sProfile, "General"}, "LastSync", Nothing), "dd/MM/yyyy h:mm tt zzz", System.Globalization.CultureInfo.InvariantCulture)
                Catch exc As Exception
                End Try
            End Try


            'Load our CD Settings
            VALRALIA_OPTIONS = New clsValraliaOptions(PROFILE_ID)


            ' StatusToAbort comes from the freshly loaded options. The AbortSync flag checked
            ' before a continuous repeat belongs to this same log object.
            Dim cErrorLogging As New clsErrorLogging With {
                .StatusToAbort = VALRALIA_OPTIONS.Logging.abort_sync_status
            }
            ' The log starts empty with a StartOfRun notice, and the continuous-sync path repeats
            ' the same two calls before each new pass.
            cErrorLogging.ResetLog()
            cErrorLogging.AddNotice("Valralia", "Run Transfer", "StartOfRun", "", "")
            sCancelledMessage = ""
            ' This records the active profile in the registry as "Profile" followed by the id, so
            ' PROFILE_ID 3 is saved as "Profile3".
            clCommon.SaveReg("Profiles", "CurrentProfile", "Profile" & PROFILE_ID)

            ' Only the accounting side is prepared here. Netsuite has its endpoint rewritten
            ' before any login, Xero gets only its progress images, and MYOB types match no Case
            ' and do nothing.
            Select Case VALRALIA_OPTIONS.accounting_product
                Case Tables.GenericEntites.GEAccountingSystem.AccountingSystemType.Netsuite
                    pwProgressWindow.ProcessName.Text = "Connecting to Netsuite"
                    pwProgressWindow.ProcessTaskProgress.Text = "Getting unique URL"
                    pwProgressWindow.CartImage.Image = My.Resources.cart_virtuemart
                    pwProgressWindow.AccountingImage.Image = My.Resources.netsuite
                    pwProgressWindow.AccountingConnectionImage.Image = My.Resources.plugs_connecting
                    ' This lets the window paint the new text and images before the network call
                    ' that follows.
                    Application.DoEvents()
                    ' The service object is created on first use and then kept on NetsuiteDB, so
                    ' later runs reuse it and its current Url.
                    If IsNothing(NetsuiteDB._NetsuiteConnection) Then
                        NetsuiteDB._NetsuiteConnection = New clsUSNetsuiteService
                    End If
                    'GET THE URL
                    Dim account_id As String = VALRALIA_OPTIONS.Accounting.Netsuite.NetsuiteConnection.account_id
                    ' The current Url is split case-insensitively at "netsuite.com/", and index 1
                    ' keeps the path that follows. The next line prefixes that path with the
                    ' account's webservicesDomain and a slash. The Url must contain that marker;
                    ' otherwise index 1 is out of range and the outer handler reports the run as
                    ' an unhandled error.
                    Dim strURL As String() = Split(NetsuiteDB._NetsuiteConnection.Url, "netsuite.com/", -1, CompareMethod.Text)
                    NetsuiteDB._NetsuiteConnection.Url = NetsuiteDB._NetsuiteConnection.getDataCenterUrls(account_id).dataCenterUrls.webservicesDomain & "/" & strURL(1)
                    ' The connection options are attached only after the Url has been rewritten.
                    NetsuiteDB._NetsuiteConnection.NetsuiteConnectionOptions = VALRALIA_OPTIONS.Accounting.Netsuite.NetsuiteConnection
                Case Tables.GenericEntites.GEAccountingSystem.AccountingSystemType.Xero
                    pwProgressWindow.ProcessName.Text = "Connecting to Xero"
                    pwProgressWindow.ProcessTaskProgress.Text = "Getting unique URL"
                    pwProgressWindow.AccountingImage.Image = My.Resources.accounting_xero
                    pwProgressWindow.AccountingConnectionImage.Image = My.Resources.plugs_connecting
                    Application.DoEvents()
            End Select

            ' greproVersion gets a database only for Fairscan (Access) or for a MySQL connection.
            ' It is asked to check versions only for Virtuemart under Netsuite.
            Dim greproVersion As New DBVersionControl
            ' The value -1 means no step has run yet. Afterwards it holds the most recent step
            ' result and is passed to ChangeStep to mark list rows.
            Dim txResult As TransferStatus = -1
            ' After SetupSteps this becomes 1, the number of list rows that sit ahead of the task
            ' rows.
            Dim iCnt As Integer = 0 'Used for skips for first steps
            Dim iItem As Integer
            Dim bolConnectedToMYOB As Boolean = True
            ' This becomes True only through a successful cart connect or version check, or by
            ' being forced in light mode.
            Dim bolConnectedToShoppingCart As Boolean = False
            ' Any failed connection, accounting or cart, sets this. It prevents the tasks from
            ' running, the final step update and the disconnect status block.
            Dim bHasConnectionError As Boolean = False


            Application.DoEvents()

            'Reset Mysqldb so old connections restart
            MYSQLDB.RegistryKey = "HKEY_CURRENT_USER"
            ' These are applied before any MySQL connection is opened further down.
            MYSQLDB.PROFILE = sProfile


            ' The list's background is set before rows are added for this run.
            lsvListView.BackColor = Color.FromArgb(250, 250, 250)

            'Setup the transfer
            TransferItems = New List(Of clsUSTransfer)

            'Get CUSTOM dlls to be added to the sync process and load them first
            Dim lstAddedAfter As New List(Of clsUSTransfer)
            ' Custom DLLs load before any standard task is added. A custom task without RunAfter
            ' therefore lands ahead of all standard tasks, or wherever its PreviousClass points
            ' among the customs already loaded. Both conditions are evaluated because And does not
            ' short-circuit.
            If VALRALIA_OPTIONS.Customs.enable_custom And VALRALIA_OPTIONS.Customs.custom_path.Length > 0 Then
                pwProgressWindow.ProcessName.Text = "Loading Custom Tasks"
                Application.DoEvents()
                Try
                    Dim cDir As String = VALRALIA_OPTIONS.Customs.custom_path
                    ' A missing folder is skipped without logging. A failure inside one file is
                    ' logged, and the loop moves on to the next DLL.
                    If Directory.Exists(cDir) Then
                        For Each cFile As String In Directory.GetFiles(cDir, "*.dll")
                            Try
                                'Just do everything/anything
                                Dim path As String = (clCommon.ExtractName(cFile).ToUpper.Substring(0, clCommon.ExtractName(cFile).LastIndexOf(".")))

                                ' Only DLLs whose key is enabled in the profile's custom settings
                                ' are opened.
                                If VALRALIA_OPTIONS.Customs.is_enabled(path) Then
                                    Dim M As Reflection.Assembly = Reflection.Assembly.LoadFrom(cFile)
                                    Dim cTypes As Type() = M.GetTypes
                                    For iCnt1 As Integer = 0 To cTypes.Length - 1
                                        ' Only types whose names start with "cls" are
                                        ' instantiated. A type name shorter than three characters
                                        ' throws from Substring, which ends processing of that DLL
                                        ' through the per-file handler.
                                        If cTypes(iCnt1).Name.Substring(0, 3) = "cls" Then
                                            Dim bPostRun As Boolean = False
                                            Try
                                                ' The presence of a public RunAfter property, of any
                                                ' type, marks the task to run after every standard
                                                ' task. Its value is never read here.
                                                If Not cTypes(iCnt1).GetProperty("RunAfter") Is Nothing Then
                                                    bPostRun = True
                                                End If
                                            Catch ex As Exception
                                                bPostRun = False
                                            End Try

                                            'Load the custom dll
                                            Dim [myClass] As clsUSTransfer = DirectCast(Activator.CreateInstance(cTypes(iCnt1)), clsUSTransfer)
                                            [myClass].PROFILE_ID = VALRALIA_OPTIONS.ProfileID
                                            ' A disabled task is still created and still receives
                                            ' RunningOnAuto below, but it joins neither list.
                                            If [myClass].IsEnabled Then

                                                Dim PrevClassCount As Integer = -1
                                                ' Placement works the same way in both lists. If the
                                                ' list holds tasks whose REGISTRY_KEY values are "A"
                                                ' and "B", a new task with PreviousClass "A" gets
                                                ' FindIndex 0 and is inserted at 1, giving A, new,
                                                ' B. A PreviousClass of Nothing, or one not found,
                                                ' leaves PrevClassCount at -1 and appends the task.
                                                If bPostRun Then
                                                    If lstAddedAfter.Count = 0 Then
                                                        lstAddedAfter.Add([myClass])
                                                    Else
                                                        If Not IsNothing([myClass].PreviousClass) Then PrevClassCount = lstAddedAfter.FindIndex(Function(p) p.REGISTRY_KEY = [myClass].PreviousClass)
                                                        If PrevClassCount >= 0 Then
                                                            lstAddedAfter.Insert(PrevClassCount + 1, [myClass])
                                                        Else
                                                            lstAddedAfter.Add([myClass])
                                                        End If
                                                    End If
                                                Else
                                                    If TransferItems.Count = 0 Then
                                                        TransferItems.Add([myClass])
                                                    Else
                                                        If Not IsNothing([myClass].PreviousClass) Then PrevClassCount = TransferItems.FindIndex(Function(p) p.REGISTRY_KEY = [myClass].PreviousClass)
                                                        If PrevClassCount >= 0 Then
                                                            TransferItems.Insert(PrevClassCount + 1, [myClass])
                                                        Else
                                                            TransferItems.Add([myClass])
                                                        End If
                                                    End If
                                                End If

                                            End If
                                            Try
                                                ' The automatic-run flag is set by late binding. A
                                                ' class without a writable RunningOnAuto throws, and
                                                ' that error is ignored.
                                                CallByName([myClass], "RunningOnAuto", CallType.Set, bolAutomatic)
                                            Catch ex As Exception
                                            End Try

                                        End If
                                    Next
                                End If
                            Catch ex As Exception
                                ' The message carries the DLL's full path so the failing file can
                                ' be identified in the report.
                                cErrorLogging.AddGenericError(ex, "modTransfer", Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.error, "Error loading custom dll (" & cFile.ToString & ") ", "")
                            End Try
                        Next
                    End If
                Catch ex As Exception
                    cErrorLogging.AddGenericError(ex, "modTransfer", Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.error, "Error loading custom dll", "")
                End Try
            End If


            Dim GCartObject As GenericTransfers.GenericCart = Nothing
            ' Light mode skips cart selection and every standard task. It also skips both
            ' connection blocks further down, so only custom tasks run.
            If VALRALIA_OPTIONS.Transfers.enable_light = False Then
                ' This maps the configured cart type to its GenericCart object, which supplies the
                ' standard task objects below. A cart type with no Case leaves GCartObject as
                ' Nothing.
                Select Case VALRALIA_OPTIONS.ShoppingCart.cart_type
                    Case UnifiedShoppingCarts.clsGECartRegistryUpgrades.ShoppingCartTypes.cFairscan
                        GCartObject = New GenericTransfers.Fairscan.GCFairscan()
                    Case UnifiedShoppingCarts.clsGECartRegistryUpgrades.ShoppingCartTypes.cMagento_1
                        GCartObject = New GenericTransfers.Magento.V1.GCMagentoV1
                    Case UnifiedShoppingCarts.clsGECartRegistryUpgrades.ShoppingCartTypes.cMagento_2
                        GCartObject = New GenericTransfers.Magento.V2.GCMagentoV2
                    Case UnifiedShoppingCarts.clsGECartRegistryUpgrades.ShoppingCartTypes.cOpenCart
                        GCartObject = New GenericTransfers.Opencart.GCOpenCart
                    Case UnifiedShoppingCarts.clsGECartRegistryUpgrades.ShoppingCartTypes.cOsCommerce
                        GCartObject = New GenericTransfers.OsCommerce.OSCommerceCart
                    Case UnifiedShoppingCarts.clsGECartRegistryUpgrades.ShoppingCartTypes.cShopify
                        GCartObject = New GenericTransfers.Shopify.GCShopify
                    Case UnifiedShoppingCarts.clsGECartRegistryUpgrades.ShoppingCartTypes.cSPLynx
                        GCartObject = New GenericTransfers.SPLynx.GCSPLynx
                    Case UnifiedShoppingCarts.clsGECartRegistryUpgrades.ShoppingCartTypes.cVirtuemart_3
                        GCartObject = New GenericTransfers.Virtuemart.GCVirtuemart
                    Case UnifiedShoppingCarts.clsGECartRegistryUpgrades.ShoppingCartTypes.cWoocommerce
                        GCartObject = New GenericTransfers.Woocommerce.GCWooCommerce
                    Case UnifiedShoppingCarts.clsGECartRegistryUpgrades.ShoppingCartTypes.cZenCart
                        GCartObject = New GenericTransfers.Zencart.ZCZenCart
                End Select


                pwProgressWindow.ProcessName.Text = "Loading Standard Tasks"
                pwProgressWindow.CartImage.Image = GCartObject.CartLogo


                ' Without a cart object the sub returns here, before any connection is made or any
                ' result is shown.
                If IsNothing(GCartObject) Then
                    Exit Sub
                Else
                    ' Under Netsuite the fixed clsVM_to_NS_ task classes are used whatever the
                    ' cart is; otherwise the cart object's get...Class methods supply the tasks.
                    ' The order in which tasks are added is the order in which they run.
                    If VALRALIA_OPTIONS.accounting_product = Tables.GenericEntites.GEAccountingSystem.AccountingSystemType.Netsuite Then

                        'Setup the transfer
                        If Not bQuickSync Then
                            If VALRALIA_OPTIONS.Transfers.enable_departments Then _
                                    TransferItems.Add((New clsVM_to_NS_TransferDepartments))

                            If VALRALIA_OPTIONS.Transfers.enable_manufacturers Then _
                                TransferItems.Add((New clsVM_to_NS_TransferManufacturers))
                            If VALRALIA_OPTIONS.Transfers.enable_items Then _
                                TransferItems.Add((New clsVM_to_NS_TransferItems))

                            ' A continuous sync leaves out the pricing transfer but still adds
                            ' pricing levels.
                            If Not bContinuousSync Then
                                If VALRALIA_OPTIONS.Transfers.enable_pricing Then _
                                        TransferItems.Add((New clsVM_to_NS_TransferPricing))
                            End If

                            If VALRALIA_OPTIONS.Transfers.enable_pricing_levels Then _
                                TransferItems.Add((New clsVM_to_NS_TransferPricingLevels))
                        End If

                        If VALRALIA_OPTIONS.Accounting.Netsuite.GetItemOpts.transfer_receipt Then _
                            TransferItems.Add((New clsVM_to_NS_TransferItemReceipts))


                        If VALRALIA_OPTIONS.Accounting.Netsuite.GetSalesOpts.transfer_dispatch Then _
                            TransferItems.Add((New clsVM_to_NS_TransferItemFulfillments))


                        If VALRALIA_OPTIONS.Accounting.Netsuite.GetSalesOpts.transfer_payments Then _
                            TransferItems.Add((New clsVM_to_NS_TransferPayments))

                        If VALRALIA_OPTIONS.Transfers.enable_customers Then _
                            TransferItems.Add((New clsVM_to_NS_TransferCustomers))

                        If VALRALIA_OPTIONS.Transfers.enable_sales Then _
                            TransferItems.Add((New clsVM_to_NS_TransferOrders))

                        If VALRALIA_OPTIONS.Transfers.enable_stock Then _
        TransferItems.Add((New clsVM_to_NS_TransferStock))


                        ' Reports are added when either search-id setting is non-blank after
                        ' trimming. For example, blank item ids (length 0) plus transaction ids
                        ' "12" (length 2) sum to 2, which is greater than 0.
                        If (VALRALIA_OPTIONS.Accounting.Netsuite.Dashboard.dashboard_item_search_ids.Trim.Length + VALRALIA_OPTIONS.Accounting.Netsuite.Dashboard.dashboard_transaction_search_ids.Trim.Length) > 0 Then
                            TransferItems.Add((New clsVM_to_NS_DashboardReports))
                        End If
                    Else
                        ' For the other accounting systems, QuickSync drops tax, manufacturers,
                        ' departments, items and pricing, leaving customers, sales and stock.
                        If Not bQuickSync Then _
                            If VALRALIA_OPTIONS.Transfers.enable_tax Then _
                                TransferItems.Add(GCartObject.getTaxClass)

                        If Not bQuickSync Then _
                            If VALRALIA_OPTIONS.Transfers.enable_manufacturers Then _
                                TransferItems.Add(GCartObject.getManufacturerClass)

                        'Setup the transfer
                        If Not bQuickSync Then If VALRALIA_OPTIONS.Transfers.enable_departments Then TransferItems.Add(GCartObject.getDepartmentClass)
                        If Not bQuickSync Then If VALRALIA_OPTIONS.Transfers.enable_items Then TransferItems.Add(GCartObject.getItemClass)
                        If Not bQuickSync Then If VALRALIA_OPTIONS.Transfers.enable_pricing Then TransferItems.Add(GCartObject.getPricingClass)
                        'Do pricing last to save anoying values

                        If VALRALIA_OPTIONS.Transfers.enable_customers Then TransferItems.Add(GCartObject.getCustomerClass)
                        If VALRALIA_OPTIONS.Transfers.enable_sales Then TransferItems.Add(GCartObject.getSaleClass)
                        If VALRALIA_OPTIONS.Transfers.enable_stock Then TransferItems.Add(GCartObject.getStockClass)
                    End If
                End If

                Application.DoEvents()
            End If

            ' Post-run custom tasks go last, after every standard task, in the order they were
            ' arranged while loading.
            For Each lstItem In lstAddedAfter
                TransferItems.Add(lstItem)
            Next


            ' This creates the list's leading step row. The text has no comma, so Split returns a
            ' one-element array and exactly one row precedes the task rows.
            SetupSteps(Split("Update Website Database", ","), lsvListView)

            ' Task rows are later inserted at iCnt + iItem, so with one leading row the first task
            ' sits at row 1.
            iCnt = 1


            Application.DoEvents()

            ' This shows the logo of the accounting object already held. The Select below replaces
            ' that object before connecting for Netsuite and Xero, but for MYOB only after a
            ' successful connect.
            pwProgressWindow.AccountingImage.Image = ConnectedAccountingSystem.Logo


            If Not VALRALIA_OPTIONS.Transfers.enable_light Then


                Select Case VALRALIA_OPTIONS.accounting_product
                    Case Tables.GenericEntites.GEAccountingSystem.AccountingSystemType.Netsuite

                        pwProgressWindow.ProcessName.Text = "Connecting To Netsuite..."
                        pwProgressWindow.AccountingConnectionImage.Image = My.Resources.plugs_connecting

                        ' The object exists even if the login fails; its _ConnectedDatabase is set
                        ' only on success.
                        ConnectedAccountingSystem = New Tables.GenericEntites.Netsuite.NetsuiteAccountingSystem

                        Application.DoEvents()
                        NetsuiteDB.PROFILE = sProfile
                        Dim parameters As New GENetsuiteParams With {.Email = VALRALIA_OPTIONS.Accounting.Netsuite.NetsuiteConnection.email, .AccountID = VALRALIA_OPTIONS.Accounting.Netsuite.NetsuiteConnection.account_id, .SandboxMode = VALRALIA_OPTIONS.Accounting.Netsuite.NetsuiteConnection.sandbox_mode}
                        parameters.Password = VALRALIA_OPTIONS.Accounting.Netsuite.NetsuiteConnection.password
                        parameters.ProgramDataPath = VALRALIA_TEMP_PATH
                        ' A failed login is reported in a message box and recorded in
                        ' bHasConnectionError, which later stops the tasks from running. The code
                        ' still goes on to try the cart connection.
                        If Not NetsuiteDB.NewConnect(parameters) Then
                            pwProgressWindow.ProcessName.Text = "Connecting To Netsuite...failed."
                            pwProgressWindow.AccountingConnectionImage.Image = My.Resources.plugs_failed
                            Application.DoEvents()
                            MsgBox("Unable to connect to Netsuite")
                            bHasConnectionError = True
                        Else
                            ConnectedAccountingSystem._ConnectedDatabase = NetsuiteDB
                            pwProgressWindow.ProcessName.Text = "Connecting To Netsuite...done"
                            pwProgressWindow.AccountingConnectionImage.Image = My.Resources.plugs_connected
                            Application.DoEvents()
                        End If
                    Case Tables.GenericEntites.GEAccountingSystem.AccountingSystemType.Xero

                        pwProgressWindow.ProcessName.Text = "Connecting To Xero..."
                        pwProgressWindow.AccountingConnectionImage.Image = My.Resources.plugs_connecting
                        ConnectedAccountingSystem = New Tables.GenericEntites.Xero.XeroAccountingSystem
                        Application.DoEvents()

                        XeroDB.PROFILE = sProfile
                        ' This form instance is handed to XeroDB.NewConnect through the parameters
                        ' as AuthenticationForm.
                        Dim fAuth As New frmXeroAuth
                        Dim parameters As New GEXeroParams With {.client_id = VALRALIA_OPTIONS.Accounting.Xero.XeroConnection.client_id, .client_secret = VALRALIA_OPTIONS.Accounting.Xero.XeroConnection.client_secret}
                        parameters.ProgramDataPath = VALRALIA_TEMP_PATH
                        parameters.AuthenticationForm = fAuth

                        If Not XeroDB.NewConnect(parameters) Then
                            pwProgressWindow.ProcessName.Text = "Connecting To Xero...failed."
                            pwProgressWindow.AccountingConnectionImage.Image = My.Resources.plugs_failed
                            Application.DoEvents()
                            MsgBox("Unable to connect to Xero")
                            bHasConnectionError = True
                        Else
                            ConnectedAccountingSystem._ConnectedDatabase = XeroDB
                            pwProgressWindow.ProcessName.Text = "Connecting To Xero...done"
                            pwProgressWindow.AccountingConnectionImage.Image = My.Resources.plugs_connected
                            Application.DoEvents()
                        End If

                    ' Any other accounting type is treated as MYOB. MYOBClassic and MYOBBrivodex
                    ' each get a fresh database object, built with parameters from their own
                    ' connection options.
                    Case Else
                        pwProgressWindow.ProcessName.Text = "Connecting To MYOB..."
                        pwProgressWindow.AccountingConnectionImage.Image = My.Resources.plugs_connecting
                        Application.DoEvents()

                        ' This stays Nothing when the product is neither MYOBClassic nor
                        ' MYOBBrivodex.
                        Dim parameters As GEDBConnectionParams = Nothing
                        If VALRALIA_OPTIONS.accounting_product = Tables.GenericEntites.GEAccountingSystem.AccountingSystemType.MYOBClassic Then
                            MYOB_Database = New clsMYOBClassic
                            Dim MYOBConnect As AccountingOptionsClassicConnection = VALRALIA_OPTIONS.Accounting.MYOB19.MYOB19Connection
                            Dim MYOB19Params As New GEMYOB19Params With {.Location = MYOBConnect.data_file, .EXELocation = MYOBConnect.exe_file}
                            MYOB19Params.Username = MYOBConnect.username
                            MYOB19Params.Password = MYOBConnect.password
                            MYOB19Params.Driver = MYOBConnect.driver
                            parameters = MYOB19Params
                        ElseIf VALRALIA_OPTIONS.accounting_product = Tables.GenericEntites.GEAccountingSystem.AccountingSystemType.MYOBBrivodex Then
                            MYOB_Database = New clsMYOBBrivodex
                            Dim MYOBConnect As AccountingOptionsBrivodexConnection = VALRALIA_OPTIONS.Accounting.MYOBBrivodex.MYOBBrivodexConnection
                            ' The Brivodex data_location setting is used twice, both as
                            ' DataLocations and as Server.
                            Dim BrivodexParams As New GEMYOBBrivodexParams With {.DataLocations = MYOBConnect.data_location, .brivodex_data_file = MYOBConnect.data_file}
                            BrivodexParams.Username = MYOBConnect.username
                            BrivodexParams.Password = MYOBConnect.password
                            BrivodexParams.Server = MYOBConnect.data_location
                            BrivodexParams.mymyob_username = MYOBConnect.mymyob_username
                            BrivodexParams.mymyob_password = MYOBConnect.mymyob_password
                            parameters = BrivodexParams
                        End If



                        ' On failure the Failed text, plug image and message box follow the same
                        ' pattern as the other systems, and the failure is recorded in
                        ' bHasConnectionError.
                        If Not MYOB_Database.NewConnect(parameters) Then
                            pwProgressWindow.ProcessTaskProgress.Text = "Failed"
                            pwProgressWindow.AccountingConnectionImage.Image = My.Resources.plugs_failed
                            Application.DoEvents()
                            MsgBox("Unable to connect to MYOB")
                            bHasConnectionError = True
                        Else
                            ' Present MYOB19 options select the classic accounting system object;
                            ' otherwise Brivodex is used.
                            If Not IsNothing(VALRALIA_OPTIONS.Accounting.MYOB19) Then
                                ConnectedAccountingSystem = New Tables.GenericEntites.MYOB19.MYOB19AccountingSystem
                            Else
                                ConnectedAccountingSystem = New Tables.GenericEntites.MYOBBrivodex.GEBrivodexAccountingSystem
                            End If
                            ConnectedAccountingSystem._ConnectedDatabase = MYOB_Database
                            pwProgressWindow.ProcessTaskProgress.Text = "Connected Successfully"
                            pwProgressWindow.AccountingConnectionImage.Image = My.Resources.plugs_connected
                            Application.DoEvents()
                        End If

                End Select

            End If

            ' Row 0, the leading "Update Website Database" step, is shown as processing while the
            ' cart connects.
            lsvListView.Items(0).ImageIndex = _PROCESSING_IMAGE
            ChangeStep(0, lsvListView, TransferStatus.NotSet)

            Dim VMParams As GEParams = Nothing
            Dim cartVersion As UnifiedShoppingCarts.clsGEVersionControl = Nothing

            If VALRALIA_OPTIONS.Transfers.enable_light = False Then

                ' Fairscan, Magento 1 and 2, WooCommerce, Shopify and SPLynx connect inside this
                ' Select. OpenCart, osCommerce, ZenCart and Virtuemart only receive MySQL
                ' parameters and a version object built with their table prefix. Their connection
                ' and version check happen after the Select.
                Select Case VALRALIA_OPTIONS.ShoppingCart._selected_cart_type
                    Case UnifiedShoppingCarts.clsGECartRegistryUpgrades.ShoppingCartTypes.cFairscan
                        VMParams = VALRALIA_OPTIONS.ShoppingCart.Fairscan._getCon
                        'Connect to Fairscan
                        pwProgressWindow.ProcessName.Text = "Connecting To Fairscan"

                        ACCESS_Database = New clsAccessDatabase
                        ' Fairscan uses an Access database. On success, both greproVersion and the
                        ' cart's version object point at it.
                        If Not ACCESS_Database.NewConnect(VMParams) Then
                            bHasConnectionError = True
                        Else
                            pwProgressWindow.ProcessTaskProgress.Text = "Connected Successfully"
                            pwProgressWindow.CartConnectionImage.Image = My.Resources.plugs_connected
                            Application.DoEvents()
                            greproVersion._ConnectedDatabase = ACCESS_Database
                            cartVersion = New UnifiedShoppingCarts.GEFairscanVersion("") With {._ConnectedDatabase = ACCESS_Database}

                            ' Here it is the version check result, not the connection itself, that
                            ' decides whether the cart counts as connected.
                            bolConnectedToShoppingCart = cartVersion.CheckVersion(pwProgressWindow)


                        End If
                    Case UnifiedShoppingCarts.clsGECartRegistryUpgrades.ShoppingCartTypes.cOpenCart
                        VMParams = VALRALIA_OPTIONS.ShoppingCart.Opencart._getDB
                        cartVersion = New UnifiedShoppingCarts.GEOpenCartVersion(VALRALIA_OPTIONS.ShoppingCart.Opencart.OpencartConnection.table_prefix)

                    Case UnifiedShoppingCarts.clsGECartRegistryUpgrades.ShoppingCartTypes.cOsCommerce
                        VMParams = VALRALIA_OPTIONS.ShoppingCart.OsCommerce._getDB
                        cartVersion = New UnifiedShoppingCarts.GEOsCommerceVersion(VALRALIA_OPTIONS.ShoppingCart.OsCommerce.GetConnectionOpt.table_prefix)

                    Case UnifiedShoppingCarts.clsGECartRegistryUpgrades.ShoppingCartTypes.cZenCart
                        VMParams = VALRALIA_OPTIONS.ShoppingCart.Zencart._getDB
                        cartVersion = New UnifiedShoppingCarts.GEZenCartVersion(VALRALIA_OPTIONS.ShoppingCart.Zencart.GetConnectionOpt.table_prefix)

                    Case UnifiedShoppingCarts.clsGECartRegistryUpgrades.ShoppingCartTypes.cVirtuemart_3
                        VMParams = VALRALIA_OPTIONS.ShoppingCart.Virtuemart._getDB
                        cartVersion = New UnifiedShoppingCarts.GEVirtuemartVersion(VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix)

                    Case UnifiedShoppingCarts.clsGECartRegistryUpgrades.ShoppingCartTypes.cMagento_1
                        VMParams = VALRALIA_OPTIONS.ShoppingCart.Magento1._getCon

                        If Not MagnetoConn.Connect(VMParams) Then
                            pwProgressWindow.CartConnectionImage.Image = My.Resources.plugs_failed

                            ' Errors raised while connecting are copied into this run's log so
                            ' they appear in the final report. The WooCommerce and Shopify
                            ' branches do the same.
                            If Not IsNothing(MagnetoConn.LogErrors.LogEntries) Then
                                For Each p As ErrorLogEntry In MagnetoConn.LogErrors.LogEntries
                                    AddToArray(cErrorLogging.LogEntries, p)
                                Next
                            End If
                            MsgBox("Unable to connect to Magento 1")
                            bHasConnectionError = True
                        Else
                            pwProgressWindow.CartConnectionImage.Image = My.Resources.plugs_connected
                            bolConnectedToShoppingCart = True
                        End If
                    Case UnifiedShoppingCarts.clsGECartRegistryUpgrades.ShoppingCartTypes.cMagento_2
                        VMParams = VALRALIA_OPTIONS.ShoppingCart.Magento2._getCon
                        ' Both the connected flag and the error flag are taken straight from the
                        ' Connect result. A failure is logged as critical with the connection
                        ' response text and shows no message box.
                        bolConnectedToShoppingCart = Magento2Conn.Connect(VMParams)
                        bHasConnectionError = Not bolConnectedToShoppingCart

                        If bolConnectedToShoppingCart Then
                            pwProgressWindow.CartConnectionImage.Image = My.Resources.plugs_connected
                        Else
                            pwProgressWindow.CartConnectionImage.Image = My.Resources.plugs_failed
                            cErrorLogging.AddGenericError(New Exception("Cannot connect to Magento 2"), "modTransfer", Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.critical, Magento2Conn.connection_response, "")
                        End If


                    Case UnifiedShoppingCarts.clsGECartRegistryUpgrades.ShoppingCartTypes.cWoocommerce
                        VMParams = VALRALIA_OPTIONS.ShoppingCart.Woocommerce._getCon
                        'SERVER CONNECT
                        pwProgressWindow.ProcessName.Text = "Connecting To WooCommerce"
                        If Not WooCommerceConnection.NewConnect(VMParams) Then
                            pwProgressWindow.ProcessTaskProgress.Text = "Failed"
                            pwProgressWindow.CartConnectionImage.Image = My.Resources.plugs_failed
                            Application.DoEvents()
                            MsgBox("Unable to connect to WooCommerce")
                            bHasConnectionError = True

                            If Not IsNothing(WooCommerceConnection.LogErrors) Then
                                For Each p As ErrorLogEntry In WooCommerceConnection.LogErrors.LogEntries
                                    AddToArray(cErrorLogging.LogEntries, p)
                                Next
                            End If

                        Else
                            pwProgressWindow.CartConnectionImage.Image = My.Resources.plugs_connected
                            bolConnectedToShoppingCart = True
                        End If

                    Case UnifiedShoppingCarts.clsGECartRegistryUpgrades.ShoppingCartTypes.cShopify
                        VMParams = VALRALIA_OPTIONS.ShoppingCart.Shopify._getCon
                        'SERVER CONNECT
                        pwProgressWindow.ProcessName.Text = "Connecting To Shopify"

                        If Not ShopifyConnection.Connect(VMParams) Then
                            pwProgressWindow.ProcessTaskProgress.Text = "Failed"
                            pwProgressWindow.CartConnectionImage.Image = My.Resources.plugs_failed
                            Application.DoEvents()
                            MsgBox("Unable to connect to Shopify")
                            bHasConnectionError = True

                            If Not IsNothing(ShopifyConnection.LogErrors) Then
                                For Each p As ErrorLogEntry In ShopifyConnection.LogErrors.LogEntries
                                    AddToArray(cErrorLogging.LogEntries, p)
                                Next
                            End If
                        Else
                            pwProgressWindow.CartConnectionImage.Image = My.Resources.plugs_connected
                            bolConnectedToShoppingCart = True
                        End If

                    Case UnifiedShoppingCarts.clsGECartRegistryUpgrades.ShoppingCartTypes.cSPLynx
                        VMParams = VALRALIA_OPTIONS.ShoppingCart.SPLynx._getCon
                        'SERVER CONNECT
                        pwProgressWindow.ProcessName.Text = "Connecting To SPLynx"

                        If Not SPLynxConnection.Connect(VMParams) Then
                            pwProgressWindow.ProcessTaskProgress.Text = "Failed"
                            pwProgressWindow.CartConnectionImage.Image = My.Resources.plugs_failed
                            Application.DoEvents()
                            MsgBox("Unable to connect to SPLynx")
                            bHasConnectionError = True

                            If Not IsNothing(ShopifyConnection.LogErrors) Then
                                For Each p As ErrorLogEntry In ShopifyConnection.LogErrors.LogEntries
                                    AddToArray(cErrorLogging.LogEntries, p)
                                Next
                            End If
                        Else
                            pwProgressWindow.CartConnectionImage.Image = My.Resources.plugs_connected
                            bolConnectedToShoppingCart = True
                        End If

                    Case Else
                        ' An unrecognised cart type throws. The outer handler shows it as an
                        ' unhandled error, and nothing is disconnected.
                        Throw New Exception("Unknown Shopping Cart")
                End Select
            Else
                ' Light mode has no cart connection, so the cart is treated as connected.
                bolConnectedToShoppingCart = True
            End If

            If Not IsNothing(VMParams) Then
                ' Only MySQL parameter objects, matched by runtime type name, connect in this
                ' block.
                If VMParams.GetType.Name = "GEMysqlParams" Then
                    'Connect to SQL first
                    pwProgressWindow.CartConnectionImage.Image = My.Resources.plugs_connecting

                    If Not MYSQLDB.NewConnect(VMParams) Then
                        MsgBox("Unable to connect to MySQL Server")
                        bHasConnectionError = True
                    Else
                        pwProgressWindow.ProcessTaskProgress.Text = "Connected Successfully"
                        pwProgressWindow.CartConnectionImage.Image = My.Resources.plugs_connected
                        Application.DoEvents()
                        greproVersion._ConnectedDatabase = MYSQLDB
                    End If


                    ' bHasConnectionError may also have been set by the accounting connection. In
                    ' that case the cart plug shows as failed here even when MySQL itself
                    ' connected.
                    If bHasConnectionError Then
                        pwProgressWindow.ProcessTaskProgress.Text = "Failed"
                        pwProgressWindow.CartConnectionImage.Image = My.Resources.plugs_failed

                        Application.DoEvents()
                        bHasConnectionError = True
                    Else
                        pwProgressWindow.CartConnectionImage.Image = My.Resources.plugs_connected

                        ' Once MySQL is connected, the cart's version object runs against it, and
                        ' its result decides bolConnectedToShoppingCart.
                        Select Case VALRALIA_OPTIONS.ShoppingCart._selected_cart_type
                            Case UnifiedShoppingCarts.clsGECartRegistryUpgrades.ShoppingCartTypes.cOpenCart
                                cartVersion._ConnectedDatabase = MYSQLDB
                                bolConnectedToShoppingCart = cartVersion.CheckVersion(pwProgressWindow)
                            Case UnifiedShoppingCarts.clsGECartRegistryUpgrades.ShoppingCartTypes.cZenCart
                                cartVersion._ConnectedDatabase = MYSQLDB
                                bolConnectedToShoppingCart = cartVersion.CheckVersion(pwProgressWindow)
                            Case UnifiedShoppingCarts.clsGECartRegistryUpgrades.ShoppingCartTypes.cOsCommerce
                                cartVersion._ConnectedDatabase = MYSQLDB
                                bolConnectedToShoppingCart = cartVersion.CheckVersion(pwProgressWindow)
                            Case UnifiedShoppingCarts.clsGECartRegistryUpgrades.ShoppingCartTypes.cVirtuemart_3
                                ' Virtuemart under Netsuite uses greproVersion.oldCheckVersion,
                                ' which was pointed at MYSQLDB just above, instead of the cart's
                                ' version object.
                                If VALRALIA_OPTIONS.accounting_product <> Tables.GenericEntites.GEAccountingSystem.AccountingSystemType.Netsuite Then
                                    cartVersion._ConnectedDatabase = MYSQLDB
                                    bolConnectedToShoppingCart = cartVersion.CheckVersion(pwProgressWindow)
                                Else
                                    bolConnectedToShoppingCart = greproVersion.oldCheckVersion(pwProgressWindow)
                                End If
                            ' Any other cart that reaches this block counts as connected without a
                            ' version check.
                            Case Else
                                bolConnectedToShoppingCart = True
                        End Select


                    End If


                End If
            End If


            Application.DoEvents()

            ' Tasks run only when the cart counted as connected and no connection failed.
            ' Otherwise the first task row, at index iCnt, gets the Errors status.
            If bolConnectedToShoppingCart And Not bHasConnectionError Then

                For iItem = 0 To TransferItems.Count - 1
                    ' Key is the task's 1-based position, so the third task gets 3.
                    TransferItems(iItem).Key = iItem + 1

                    ' Every task's REGISTRY_KEY is overwritten with the common registry key. The
                    ' per-task values used earlier for PreviousClass placement no longer apply
                    ' after this point.
                    TransferItems(iItem).REGISTRY_KEY = clCommon.RegistryKey
                    TransferItems(iItem).MYOBDB = MYOB_Database
                    ' Assignments that may throw are wrapped so that one unavailable connection
                    ' does not stop the rest; the failure is ignored.
                    Try
                        TransferItems(iItem)._ConnectedAccountingProduct = ConnectedAccountingSystem
                    Catch ex As Exception
                    End Try

                    Try
                        TransferItems(iItem).NETSUITE_CONNECTION = NetsuiteDB._NetsuiteConnection
                    Catch ex As Exception
                    End Try

                    ' The Virtuemart table prefix is handed to every task whenever Virtuemart
                    ' options exist, whichever cart is selected.
                    If Not IsNothing(VALRALIA_OPTIONS.ShoppingCart.Virtuemart) Then
                        TransferItems(iItem).JOOMLA_TABLE_HEADER = VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix
                    End If

                    ' Magento tasks get the matching Magento connection. Every other cart's tasks
                    ' get whichever of MYSQLDB and ACCESS_Database exist.
                    Select Case VALRALIA_OPTIONS.ShoppingCart._selected_cart_type
                        Case UnifiedShoppingCarts.clsGECartRegistryUpgrades.ShoppingCartTypes.cMagento_1
                            TransferItems(iItem).MAGENTO_CONNECTION = MagnetoConn
                        Case UnifiedShoppingCarts.clsGECartRegistryUpgrades.ShoppingCartTypes.cMagento_2
                            TransferItems(iItem).MAGENTO_CONNECTION = Magento2Conn
                        Case Else
                            Try
                                If Not IsNothing(MYSQLDB) Then TransferItems(iItem).MYSQLDB = MYSQLDB
                                If Not IsNothing(ACCESS_Database) Then TransferItems(iItem).AccessDB = ACCESS_Database

                            Catch ex As Exception
                            End Try
                    End Select

                    TransferItems(iItem).PROFILE_ID = PROFILE_ID

                    'Load the customer settings
                    TransferItems(iItem).SetupCustomLists()

                    'Ready
                    Dim lsv As New BetterListViewItem
                    ' The task's Description becomes the text of its row in the list.
                    lsv.Text = TransferItems(iItem).Description.ToString
                    lsv.ImageIndex = 0
                    ' With three tasks, rows are inserted at 1, 2 and 3, after the single leading
                    ' step row.
                    lsvListView.Items.Insert(iCnt + iItem, lsv)
                    Application.DoEvents()
                Next

' This is the GoTo target for continuous sync. Later passes restart here and reuse the task list,
' its rows and the open connections rather than rebuilding them.
ContinuousSync:
                For iItem = 0 To TransferItems.Count - 1
                    'Reload Connection
                    CheckConnectionIsValid(VMParams, bHasConnectionError, pwProgressWindow, txResult, cErrorLogging)


                    Try
                        ' ChangeStep receives this task's row together with txResult. At this
                        ' point txResult holds the previous step's result, or the initial -1
                        ' before the first task.
                        ChangeStep(iItem + iCnt, lsvListView, txResult)
                        Application.DoEvents()

                        Dim myTransfer As clsUSTransfer = TransferItems(iItem)
                        ' The current task is kept in the module-level myTransferobject so the
                        ' handler below can name the task that failed.
                        myTransferobject = myTransfer

                        ' The progress bar is reset before the task and set to Maximum after it,
                        ' so each task shows as one full bar.
                        MyProgressBar.Value = 0
                        Application.DoEvents()

                        Try

                            ' The task's own log is cleared before each run, so on a continuous
                            ' repeat only entries from the current pass are merged.
                            If Not IsNothing(myTransfer.LogErrors) Then myTransfer.LogErrors.ResetLog()

                            txResult = myTransfer.RunFunction(pwProgressWindow, MyProgressBar, MyStatusLabel)

                            MyProgressBar.Value = MyProgressBar.Maximum
                            Application.DoEvents()

                        Catch ex As Exception
                            ' A task that throws counts as Errors, and the loop carries on with
                            ' the next task.
                            txResult = TransferStatus.Errors
                            cErrorLogging.AddGenericError(ex, "modTransfer", Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.error, "Unable To initialize Step " & lsvListView.Items(iItem).Text, "")
                        End Try
                        Application.DoEvents()

                        ' After each task finishes, whatever its result, its log entries are
                        ' appended to the run log.
                        If Not IsNothing(myTransfer.LogErrors) Then
                            If Not IsNothing(myTransfer.LogErrors.LogEntries) Then
                                For Each p As ErrorLogEntry In myTransfer.LogErrors.LogEntries
                                    AddToArray(cErrorLogging.LogEntries, p)
                                Next
                            End If
                        End If

                        ' Cancel is checked only between tasks. The current row is marked skipped
                        ' and no later task runs; a task already running is not interrupted here.
                        If bolGlobalCancel Then

                            lsvListView.Items(iItem + iCnt).ImageIndex = _SKIPPED_IMAGE
                            Exit For
                        End If

                    Catch ex As Exception
                        txResult = TransferStatus.Errors
                        cErrorLogging.AddGenericError(ex, "modTransfer", Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.error, "Unhandled Error In transfer sync at Step " & myTransferobject.GetType.Name, "")
                    End Try
                Next
            Else
                ChangeStep(iCnt, lsvListView, TransferStatus.Errors)
            End If

            If Not bolGlobalCancel And Not bHasConnectionError Then
                ' ChangeStep is given an index equal to the row count, one past the last row,
                ' together with the final txResult.
                ChangeStep(lsvListView.Items.Count, lsvListView, txResult)
            End If


            Try
                ' The pass closes with an EndOfRun notice before the log is stored or posted.
                cErrorLogging.AddNotice("Valralia", "Run Transfer", "EndOfRun", "", "")

                'Reload Connection
                CheckConnectionIsValid(VMParams, bHasConnectionError, pwProgressWindow, txResult, cErrorLogging)

                ' The log table was built at the start under the same two conditions. With
                ' use_mysql_db, a separate connection is opened once and kept in clDBMySQLLog for
                ' later runs and passes. Otherwise the table keeps writing through MYSQLDB.
                If (VALRALIA_OPTIONS.Logging.log_to_db And Not IsNothing(MYSQLDB)) Then
                    cErrorLogging.AddNotice("Valralia", "None", "CurrentProcess", "", "")
                    If VALRALIA_OPTIONS.Logging.mysql.use_mysql_db Then
                        If IsNothing(clDBMySQLLog) Then
                            clDBMySQLLog = New clsMYSQL_NET
                            Dim myParams As New GEMysqlParams With {
                                    .Database = VALRALIA_OPTIONS.Logging.mysql.database,
                                    .Driver = VALRALIA_OPTIONS.Logging.mysql.driver
                                }
                            myParams.Password = VALRALIA_OPTIONS.Logging.mysql.password
                            myParams.Port = VALRALIA_OPTIONS.Logging.mysql.port
                            myParams.Server = VALRALIA_OPTIONS.Logging.mysql.server
                            myParams.Username = VALRALIA_OPTIONS.Logging.mysql.username
                            clDBMySQLLog.NewConnect(myParams)
                            cLogTable._ConnectedDatabase = clDBMySQLLog
                        Else
                            cLogTable._ConnectedDatabase = clDBMySQLLog
                        End If
                    End If
                    ' All entries of this pass are stored. A failed store adds a warning that
                    ' appears only in the final dialog or in a later post.
                    If Not cLogTable.StoreLog(cErrorLogging.LogEntries) Then
                        cErrorLogging.AddGenericError(Nothing, "modTransfer", Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.warning, "Unable To save log To database", "")
                    End If
                End If

                ' Slack and Teams are posted only when the log holds errors. Both receive the same
                ' text, so any change to OutputErrorsToSlackString affects both.
                If VALRALIA_OPTIONS.Logging.log_to_slack And cErrorLogging.ErrorCount > 0 Then
                    SendSlackMessage(cErrorLogging.OutputErrorsToSlackString(ErrorSeverity.notice))
                End If

                If VALRALIA_OPTIONS.Logging.log_to_teams And cErrorLogging.ErrorCount > 0 Then
                    SendTeamsMessage(cErrorLogging.OutputErrorsToSlackString(ErrorSeverity.notice))
                End If

            Catch ex As Exception
                ' A failure anywhere in storing or posting is logged as a warning and does not
                ' stop the run.
                cErrorLogging.AddGenericError(ex, "modTransfer", Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.warning, "Unable To send Log To slack", "")
            End Try

            ' A new pass starts only for continuous sync, and only when the user has not cancelled
            ' and the log has not flagged an abort.
            If Not bolGlobalCancel And Not cErrorLogging.AbortSync And bContinuousSync Then
                'RUN AGAIN 
                iMinutes = 0
                ' iMinutes is reset and tmrDelay enabled, and the loop below waits until the timer
                ' is disabled elsewhere. The countdown text is continuous_delay minus iMinutes, so
                ' a delay of 15 shows "Starting again In 15 minutes", and it is written only once
                ' here.
                tmrDelay.Enabled = True
                pwProgressWindow.ProcessName.Text = "Delay For continous sync"
                pwProgressWindow.ProcessTaskProgress.Text = "Starting again In " & VALRALIA_OPTIONS.Transfers.continuous_delay - iMinutes & " minutes"

                ' The loop polls once per second and pumps messages so the window stays responsive
                ' while it waits. A cancel ends the wait early.
                While tmrDelay.Enabled
                    If bolGlobalCancel Then Exit While
                    Application.DoEvents()
                    Threading.Thread.Sleep(1000)
                End While
                If Not bolGlobalCancel Then
                    ' A fresh pass starts with an empty log and a StartOfRun notice, as at the
                    ' start of the sub. LastSync is not saved between passes, only after the loop
                    ' ends.
                    cErrorLogging.ResetLog()
                    cErrorLogging.AddNotice("Valralia", "Run Transfer", "StartOfRun", "", "")
                    GoTo ContinuousSync
                End If
            End If


            Application.DoEvents()

            ' Disconnecting covers only the accounting side: Netsuite through NetsuiteDB, and any
            ' other type through MYOB_Database when one exists.
            If VALRALIA_OPTIONS.accounting_product = Tables.GenericEntites.GEAccountingSystem.AccountingSystemType.Netsuite Then
                'Disconnect from Netsuite
                Try
                    pwProgressWindow.ProcessTaskProgress.Text = "Disconnected from Netsuite"

                    NetsuiteDB.Disconnect()
                Catch ex As Exception
                    pwProgressWindow.ProcessTaskProgress.Text = "Failed"
                    cErrorLogging.AddGenericError(ex, "modTransfer", Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.error, "Unable To disconnect from Netsuite", "")
                End Try
            Else

                'Disconnect from MYOB
                Try
                    If Not IsNothing(MYOB_Database) Then
                        pwProgressWindow.ProcessTaskProgress.Text = "Disconnecting from MYOB"

                        MYOB_Database.Disconnect()
                    End If
                Catch ex As Exception
                    pwProgressWindow.ProcessTaskProgress.Text = "Failed"
                    cErrorLogging.AddGenericError(ex, "modTransfer", Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.error, "Unable To disconnect from MYOB", "")
                End Try

            End If

            ' Both plug images are returned to their idle picture once the run's connections are
            ' done with.
            pwProgressWindow.AccountingConnectionImage.Image = My.Resources.plugs

            Application.DoEvents()

            ' This block runs only when every connection succeeded. Its two branches set the
            ' status text inside handlers that log any failure.
            If Not bHasConnectionError Then
                ChangeStep(lsvListView.Items.Count, lsvListView, txResult)
                Application.DoEvents()

                If bolConnectedToMYOB Then
                    'Disconnect from SQL

                    Try
                        pwProgressWindow.ProcessName.Text = "Disconnecting from MYSQL"
                    Catch ex As Exception
                        pwProgressWindow.ProcessName.Text = "Failed"
                        cErrorLogging.AddGenericError(ex, "modTransfer", Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.error, "Unable To disconnect from MySQL", "")

                    End Try
                Else
                    'Disconnect from Magento

                    Try
                        pwProgressWindow.ProcessName.Text = "Disconnecting from Magento"
                    Catch ex As Exception
                        pwProgressWindow.ProcessTaskProgress.Text = "Failed"
                        cErrorLogging.AddGenericError(ex, "modTransfer", Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.error, "Unable To disconnect from Magento", "")

                    End Try
                End If

            End If


            pwProgressWindow.CartConnectionImage.Image = My.Resources.plugs

            Application.DoEvents()

            ' Any logged error, or a cancel, shows the warnings dialog, with a cancel notice added
            ' first. LastSync is saved only on a clean run, so after a failed run the next sync
            ' still starts from the old LastSync.
            If cErrorLogging.ErrorCount > 0 Or bolGlobalCancel Then

                pwProgressWindow.TransferDirectionImage.Image = My.Resources.transfer_failed
                Application.DoEvents()


                If bolGlobalCancel Then
                    cErrorLogging.AddGenericError(Nothing, "modTransfer", Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.notice, "Sync cancelled at users request", "")
                End If
                ' ShowDialog blocks until the user closes the warnings form, which is given this
                ' run's log and shows the email option.
                Dim e As New frmWarnings
                Dim cInfo = My.Application.Info
                e.OutputErrors = cErrorLogging
                e.ShowEmail = True
                e.ShowDialog()
            Else
                'Save the registry date so we can check on it next time
                clCommon.SaveReg(sProfile & "General", "LastSync", dCurrentSync)
                ' The success image is shown only after LastSync has been written.
                pwProgressWindow.TransferDirectionImage.Image = My.Resources.transfer_succeeded
                Application.DoEvents()

            End If

        Catch ex As Exception
            ' For unhandled errors a new log is built holding only this exception. Entries already
            ' gathered in cErrorLogging are not shown in this dialog.
            Dim w As New frmWarnings() With {
                .OutputErrors = New clsErrorLogging
            }
            w.OutputErrors.AddGenericError(ex, "modTransfer", "RunTransfer", ErrorSeverity.warning, "Unhandled Error running sync", "")
            w.ShowDialog()
        End Try

    End Sub

End Module
