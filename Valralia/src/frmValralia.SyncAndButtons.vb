' Runs the main form's sync, startup and button handling. At startup the profile is chosen from
' the command line, the registry or a profile dialog, in that order. The accounting system and
' shopping cart objects for that profile are then created, and the form is shown. RunTransferSync
' locks the sync buttons, hands the form's status controls to a ProgressWindow and runs
' modTransfer.RunTransfer, then restores the buttons whatever the outcome. Cancelling works only
' through shared flags (bolGlobalCancel, pwProgressWindow.IsCancelled, the transfer object's
' IsCancelled) that the running transfer is expected to read.
Imports RalleBex
Imports Valralia.GenericTransfers

Partial Public Class frmValralia
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Becomes True after the first LoadMainForm pass over the command line, so a later reload
    ''' keeps the profile chosen in the dialog instead of re-applying the PROFILE argument.
    ''' </summary>
    Private bCommandLineProfileRead As Boolean

    ''' <summary>
    ''' The flags are passed straight through to modTransfer.RunTransfer. The full-sync button
    ''' passes neither, the quick buttons pass bQuickSync and the continuous button passes
    ''' bContinuousSync.
    ''' </summary>
    Protected Sub RunTransferSync(Optional bQuickSync As Boolean = False, Optional bContinuousSync As Boolean = False)
        If UNIFIED_LICENCING.IsExpired Then
            MsgBox("Unable to sync, this version of Valralia is expired")
            Return
        End If
        ' Volume discount state is cleared before each run so nothing from a previous transfer
        ' carries over.
        bVolumeDiscountTransferred = False
        sVolumeDiscountLevels = Nothing
        Try
            ' UpdateMultiuser(True) gates the run: when it returns False no transfer starts, but
            ' the clean-up after the Try still runs.
            If UpdateMultiuser(True) Then
                bolGlobalCancel = False
                btnFullSync.Enabled = False
                btnFullSync.BackColor = Color.LightGray
                btnQuickSync.Enabled = False
                btnQuickSync.BackColor = Color.LightGray

                btnCancel.Visible = True
                btnCancel.Enabled = True

                btnContinuous.Enabled = False
                btnContinuous.BackColor = Color.LightGray

                prgTaskProgress.Visible = True
                pnlStatus.Visible = True

                ' DoEvents lets the greyed buttons and status panel repaint before the long
                ' RunTransfer call starts on this same UI thread.
                Application.DoEvents()
                ' The ProgressWindow holds references to the form's own labels, bar and pictures,
                ' so the transfer reports progress by updating these controls directly.
                ' IsCancelled starts False and is set by btnCancel_Click.
                pwProgressWindow = New ProgressWindow() With {
                    .ProcessName = lblStatusProcessName,
                    .ProcessTaskProgressBar = prgTaskProgress,
                    .ProcessTaskProgress = labTaskProgress,
                    .ProcessTask = lblStatusTaskOutput,
                    .ProcessImage = picProcess,
                    .AccountingImage = picAccounting,
                    .AccountingConnectionImage = pic_accounting_connect,
                    .CartImage = picCart,
                    .CartConnectionImage = pic_cart_connect,
                    .TransferDirectionImage = picTransferDirection,
                    .IsCancelled = False
                }

                pwProgressWindow.Reset()

                pic_cart_connect.Visible = True
                pic_accounting_connect.Visible = True

                Application.DoEvents()

                'start the transfer
                modTransfer.RunTransfer(pwProgressWindow, prgTaskProgress, lsvSyncTasks, lblVersion, bQuickSync, bContinuousSync, tmrDelay)
                pic_cart_connect.Visible = False
                pic_accounting_connect.Visible = False

                Application.DoEvents()
                pnlStatus.Visible = False

                ' Zeroing the bar means the next run starts from an empty bar.
                prgTaskProgress.Value = 0
                prgTaskProgress.Visible = False
                btnQuickSync.Enabled = True
                btnFullSync.Enabled = True

                btnCancel.Visible = False

            End If
        Catch ex As Exception
            MsgBox("Unhandled error running Transfer Sync, " & ex.Message)
        End Try
        ' Runs after success, after a caught exception and after a refused UpdateMultiuser, so the
        ' buttons always come back enabled in their normal colours. The multiuser flag is released
        ' with UpdateMultiuser(False).
        btnCancel.Visible = False
        btnQuickSync.Enabled = True
        btnQuickSync.BackColor = Color.LightSkyBlue
        btnFullSync.Enabled = True
        btnFullSync.BackColor = Color.LightSkyBlue
        btnCancel.Visible = False
        btnContinuous.Enabled = True
        btnContinuous.BackColor = Color.ForestGreen
        modTransfer.UpdateMultiuser(False)
    End Sub


    ''' <summary>
    ''' Works on an options form that is only typed as Form: tabOptions is fetched by late binding
    ''' with CallByName, and its pages are walked by Name.
    ''' </summary>
    Protected Sub AdditionalTasks(ByRef OptionsForm As Form)

        Try
            ' If a named control is missing, Controls(...) returns Nothing and the next property
            ' access throws. The outer Catch then shows one message, and any remaining pages are
            ' skipped.
            For Each ExtraPage As TabPage In CType(CallByName(OptionsForm, "tabOptions", CallType.Get).tabpages, TabControl.TabPageCollection)
                Select Case ExtraPage.Name
                    Case "tabCart"
                        ' Each cart panel is placed on the Virtuemart panel's spot so they all
                        ' share one area. The Ubercart panel is only moved, while the others also
                        ' take its size.
                        ExtraPage.Controls("Panel_Ubercart").Left = ExtraPage.Controls("Panel_Virtuemart").Left
                        ExtraPage.Controls("Panel_Ubercart").Top = ExtraPage.Controls("Panel_Virtuemart").Top

                        ExtraPage.Controls("Panel_OpenCart").Width = ExtraPage.Controls("Panel_Virtuemart").Width
                        ExtraPage.Controls("Panel_OpenCart").Height = ExtraPage.Controls("Panel_Virtuemart").Height
                        ExtraPage.Controls("Panel_OpenCart").Left = ExtraPage.Controls("Panel_Virtuemart").Left
                        ExtraPage.Controls("Panel_OpenCart").Top = ExtraPage.Controls("Panel_Virtuemart").Top

                        ExtraPage.Controls("Panel_OsCommerce").Width = ExtraPage.Controls("Panel_Virtuemart").Width
                        ExtraPage.Controls("Panel_OsCommerce").Height = ExtraPage.Controls("Panel_Virtuemart").Height
                        ExtraPage.Controls("Panel_OsCommerce").Left = ExtraPage.Controls("Panel_Virtuemart").Left
                        ExtraPage.Controls("Panel_OsCommerce").Top = ExtraPage.Controls("Panel_Virtuemart").Top

                        ExtraPage.Controls("Panel_Magento").Top = ExtraPage.Controls("Panel_Virtuemart").Top
                        ExtraPage.Controls("Panel_Magento").Left = ExtraPage.Controls("Panel_Virtuemart").Left
                        ExtraPage.Controls("Panel_Magento").Width = ExtraPage.Controls("Panel_Virtuemart").Width
                        ExtraPage.Controls("Panel_Magento").Height = ExtraPage.Controls("Panel_Virtuemart").Height

                        ' Only these two profile IDs get the WooCommerce panel aligned with the
                        ' others; for any other profile it is hidden.
                        If PROFILE_ID = 41 Or PROFILE_ID = 46 Then
                            ExtraPage.Controls("Panel_WooCommerce").Top = ExtraPage.Controls("Panel_Virtuemart").Top
                            ExtraPage.Controls("Panel_WooCommerce").Left = ExtraPage.Controls("Panel_Virtuemart").Left
                            ExtraPage.Controls("Panel_WooCommerce").Width = ExtraPage.Controls("Panel_Virtuemart").Width
                            ExtraPage.Controls("Panel_WooCommerce").Height = ExtraPage.Controls("Panel_Virtuemart").Height
                        Else
                            ExtraPage.Controls("Panel_WooCommerce").Visible = False
                        End If


                    Case "tabCustomLists"
                        'get the custom list data
                        LoadCustomListInfo(ExtraPage)
                End Select
            Next
        Catch ex As Exception
            MsgBox("Error loading form " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' CustomTab is late bound, so any object with a Controls collection holding
    ''' "lstPricingLevelNames" works. Any failure, such as a missing list or a failed lookup, is
    ''' swallowed and leaves the list as it was.
    ''' </summary>
    Private Sub LoadCustomListInfo(ByRef CustomTab As Object)
        Try
            Dim myMYOBPricingLevel As New IxraVel.clsOldMYOBPricingLevel
            myMYOBPricingLevel.GetList(CustomTab.Controls("lstPricingLevelNames"))
        Catch ex As Exception
            'ignore this
        End Try
    End Sub

    Private Sub MainForm_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        'close resources before exitting
        Try
            ' Disconnects only when a database object exists; an error while disconnecting does
            ' not stop the shutdown.
            If Not IsNothing(MYOB_Database) Then
                MYOB_Database.Disconnect()
            End If
        Catch ex As Exception
            'do nothing
        End Try

        ' End stops the whole process at once, which also ends other open forms and threads.
        Try
            End
        Catch ex As Exception
            'ignore
        End Try
    End Sub

    Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Scaling is read and the elements are resized before centring, so the centred position
        ' uses the final size.
        GetScreenScaling()

        ResizeFormElements()

        Me.CenterToScreen()


        ' The tab control is hidden before LoadMainForm; the app's pages are the panels below
        ' instead.
        tabPages.Visible = False
        LoadMainForm()

        'resize the panels to fit the sync home page
        pnlHome.Size = pnlSync.Size
        ' Every page panel takes pnlSync's size and position so the panels stack on one area and
        ' the selected one fills it.
        pnlHome.Location = pnlSync.Location

        pnlUpdates.Size = pnlSync.Size
        pnlUpdates.Location = pnlSync.Location

        pnlProfile.Size = pnlSync.Size
        pnlProfile.Location = pnlSync.Location

        pnlOptions.Size = pnlSync.Size
        pnlOptions.Location = pnlSync.Location

        UpdateButton(btnHome)
        Application.DoEvents()
        ' The start timer is enabled last so its tick cannot run before the form and profile are
        ' loaded.
        TimerStart.Enabled = True
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Called from MainForm_Load and again from btnProfile_Click after a profile change, so each
    ''' step must be safe to repeat. The form is hidden while loading and shown at the end even if
    ''' an error was caught.
    ''' </summary>
    Private Sub LoadMainForm()
        Try
            MyBase.Visible = False

            ' Both helpers read and write under the current user hive, and the options and login
            ' keys follow clCommon's hive.
            clCommon.RegistryKey = "HKEY_CURRENT_USER"
            clEncryption.RegistryKey = "HKEY_CURRENT_USER"

            REGKEY_OPTIONS.RegistryKey = clCommon.RegistryKey
            REGKEY_LOGIN.RegistryKey = clCommon.RegistryKey

            ConnectToUnifiedSystems()

            Application.DoEvents()

            UpdateButton(btnHome)

            Dim sParam() As String, sProfileParam As String
            Dim sSep As String

            sSep = "-"
            ' Slashes are turned into dashes and the line is uppercased, so "/profile=3 /auto"
            ' becomes "-PROFILE=3 -AUTO" and splits into "", "PROFILE=3 " and "AUTO".
            sProfileParam = UCase(Replace(Command(), "/", "-"))
            sParam = sProfileParam.Split(sSep.ToCharArray)

            pnlCurrentUser.Top = 0
            pnlCurrentUser.Left = _FORM_WIDTH - pnlCurrentUser.Width - 16
            pnlLogin.Visible = False
            pnlLogin.Left = Me.Width - pnlLogin.Width - 16
            pnlLogin.Top = pnlCurrentUser.Height + 1

            AutoLoginUser()

            labApplication.Text = My.Application.Info.Title

            ' This loop runs on every call, including the reload from btnProfile_Click, but a
            ' PROFILE argument sets PROFILE_ID and sProfile only on the first call.
            For Each s As String In sParam
                Try
                    ' Tokens shorter than seven characters, such as the empty first token, make
                    ' Substring throw; the Catch skips them. For "PROFILE=3 " the text after "="
                    ' gives Val 3.
                    If Trim(s).Substring(0, 7) = "PROFILE" Then
                        Dim iProfile As Integer
                        iProfile = Val(Trim(s).Split("="c)(1))
                        If iProfile > 0 AndAlso Not bCommandLineProfileRead Then
                            PROFILE_ID = iProfile
                            sProfile = "Profiles\Profile" & PROFILE_ID & "\"
                            REGKEY_OPTIONS.RegKey = sProfile & "General"
                        End If
                    End If
                Catch ex As Exception
                    'ignore
                End Try
            Next
            ' Set even when no PROFILE argument was given, so later reloads never take a profile
            ' from the command line.
            bCommandLineProfileRead = True
            Call CheckResolution()

            ' Without a command-line profile, the registry's default_profile value with its
            ' "Profile" prefix stripped gives the ID: "Profile5" becomes 5.
            If PROFILE_ID < 1 Then
                PROFILE_ID = clCommon.GetRegValue({"Profiles"}, "default_profile", -1).replace("Profile", "")
                sProfile = "Profiles\Profile" & PROFILE_ID & "\"
                REGKEY_OPTIONS.RegKey = sProfile & "General"
            End If

            ' Still no profile, so the user is asked to pick one in the profile dialog.
            If PROFILE_ID < 1 Then
                Dim prof As New frmProfile
                prof.ShowDialog()
            End If


            ' If the dialog also leaves no valid profile, End exits the application here.
            If PROFILE_ID < 1 Then
                End
            End If
            ' Records the active profile as "Profile" plus its ID, for example "Profile5".
            clCommon.SaveReg("Profiles", "CurrentProfile", "Profile" & PROFILE_ID)

            CheckOldVersion()

            ' RalleBex reads the profile path and its encryption settings from its own globals.
            RalleBex.ModTransfer.PROFILE = sProfile
            ' clsValraliaOptions is built after the RalleBex globals are set, so it is created for
            ' the profile just chosen.
            RalleBex.ModTransfer.REGKEY_OPTIONS = REGKEY_OPTIONS
            VALRALIA_OPTIONS = New clsValraliaOptions(PROFILE_ID)

            Dim ListOfExtraPages As New ArrayList
            With My.Application.Info
                labHomeAppTitle.Text = .Title
                labHomeVersion.Text = "Version: " & .Version.Major & "." & .Version.Minor & "." & .Version.Build & "." & .Version.Revision
                lblVersion.Text = "Version: " & .Version.Major & "." & .Version.Minor & "." & .Version.Build & "." & .Version.Revision
            End With

            LoadSubscriptionStatus()

            Try
                ' Each level of the temp tree is created in turn: the root, then Profiles, then
                ' the profile folder. Failures are ignored, so loading goes on without them.
                If Not IO.Directory.Exists(VALRALIA_TEMP_PATH) Then
                    IO.Directory.CreateDirectory(VALRALIA_TEMP_PATH)
                End If

                If Not IO.Directory.Exists(VALRALIA_TEMP_PATH & "\Profiles") Then
                    IO.Directory.CreateDirectory(VALRALIA_TEMP_PATH & "\Profiles")
                End If

                If Not IO.Directory.Exists(VALRALIA_TEMP_PATH & "\" & sProfile) Then
                    IO.Directory.CreateDirectory(VALRALIA_TEMP_PATH & "\" & sProfile)
                End If

            Catch ex As Exception

            End Try

            'load the correct accounting system
            Select Case VALRALIA_OPTIONS.accounting_product
                ' With no Case Else, an accounting type that matches none of these cases leaves
                ' ConnectedAccountingSystem as it was.
                Case RalleBex.Tables.GenericEntites.GEAccountingSystem.AccountingSystemType.MYOB19
                    ConnectedAccountingSystem = New RalleBex.Tables.GenericEntites.MYOB19.MYOB19AccountingSystem
                Case RalleBex.Tables.GenericEntites.GEAccountingSystem.AccountingSystemType.MYOBBrivodex
                    ConnectedAccountingSystem = New RalleBex.Tables.GenericEntites.MYOBBrivodex.GEBrivodexAccountingSystem
                Case RalleBex.Tables.GenericEntites.GEAccountingSystem.AccountingSystemType.NETSUITE
                    ConnectedAccountingSystem = New RalleBex.Tables.GenericEntites.Netsuite.NetsuiteAccountingSystem
                Case RalleBex.Tables.GenericEntites.GEAccountingSystem.AccountingSystemType.XERO
                    ConnectedAccountingSystem = New RalleBex.Tables.GenericEntites.Xero.XeroAccountingSystem
            End Select

            ' The accounting option picture is only shown when an accounting system object exists.
            If Not IsNothing(ConnectedAccountingSystem) Then
                picAccountingOption.Image = ConnectedAccountingSystem.Logo
                picButtonOptionsAccounting.Visible = True
            End If

            ' cart_type is stored as a number; when missing, the "" default gives Val 0, which
            ' matches no cart, so ConnectedShoppingCart is cleared.
            Select Case Val(clCommon.GetRegValue({sProfile, "ShoppingCart"}, "cart_type", ""))
                Case UnifiedShoppingCarts.clsGECartRegistryUpgrades.ShoppingCartTypes.Fairscan
                    ConnectedShoppingCart = New Fairscan.GCFairscan
                Case UnifiedShoppingCarts.clsGECartRegistryUpgrades.ShoppingCartTypes.Magento1
                    ConnectedShoppingCart = New Magento.V1.GCMagentoV1
                Case UnifiedShoppingCarts.clsGECartRegistryUpgrades.ShoppingCartTypes.Magento2
                    ConnectedShoppingCart = New Magento.V2.GCMagentoV2
                Case UnifiedShoppingCarts.clsGECartRegistryUpgrades.ShoppingCartTypes.Opencart
                    ConnectedShoppingCart = New Opencart.GCOpenCart
                Case UnifiedShoppingCarts.clsGECartRegistryUpgrades.ShoppingCartTypes.OsCommerce
                    ConnectedShoppingCart = New OsCommerce.OSCommerceCart
                Case UnifiedShoppingCarts.clsGECartRegistryUpgrades.ShoppingCartTypes.Shopify
                    ConnectedShoppingCart = New Shopify.GCShopify
                Case UnifiedShoppingCarts.clsGECartRegistryUpgrades.ShoppingCartTypes.SPLynx
                    ConnectedShoppingCart = New SPLynx.GCSPLynx
                Case UnifiedShoppingCarts.clsGECartRegistryUpgrades.ShoppingCartTypes.Virtuemart
                    ConnectedShoppingCart = New Virtuemart.GCVirtuemart
                Case UnifiedShoppingCarts.clsGECartRegistryUpgrades.ShoppingCartTypes.WooCommerce
                    ConnectedShoppingCart = New GenericTransfers.Woocommerce.GCWooCommerce
                Case UnifiedShoppingCarts.clsGECartRegistryUpgrades.ShoppingCartTypes.Zencart
                    ConnectedShoppingCart = New Zencart.ZCZenCart
                Case Else
                    ConnectedShoppingCart = Nothing
            End Select

            ' The cart option button is shown or hidden to match whether a cart object was
            ' created.
            If Not IsNothing(ConnectedShoppingCart) Then
                picCartOption.Image = ConnectedShoppingCart.CartLogo
                picButtonOptionsCart.Visible = True
            Else
                picButtonOptionsCart.Visible = False
            End If

            btnCancel.Visible = False
            ' A semicolon-separated list of the option areas turned on for this form.
            strEnabledOptions = "General;Custom;MYSQL;Netsuite;MYOB;Cart;FTP;LOG;Profiles;CustomLists;"

            'got to load the task list and custom tabs prior to showing the form
            'added exclude for light version
            Try
                ' In light mode no option pages are copied, so ExtraPages becomes an empty array.
                If Not VALRALIA_OPTIONS.Transfers.enable_light Then
                    For Each xtrapage As TabPage In frmOptionForm.tabOptions.TabPages
                        ListOfExtraPages.Add(xtrapage)
                    Next
                End If


                ' Passing GetType(TabPage) makes ToArray return a TabPage array.
                ExtraPages = ListOfExtraPages.ToArray(GetType(TabPage))

                ' Unlike PROFILE, the AUTO and QUICK flags are read on every call. Tokens are
                ' trimmed and must match exactly, so "AUTO " counts but "AUTOMATIC" does not.
                For Each s As String In sParam
                    Select Case Trim(s).ToUpper
                        Case "AUTO"
                            bolAutomatic = True
                            bolGlobalCancel = False
                        Case "QUICK"
                            bolQuick = True
                    End Select
                Next
            Catch ex As Exception
                MsgBox("Error: " & ex.Message, MsgBoxStyle.Exclamation)
            End Try
        Catch ex As Exception
            MsgBox("Unable to launch program settings " & ex.Message)
        End Try
        MyBase.Visible = True
    End Sub

    Protected Sub btnOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        MoreOptions(sender, e)
    End Sub

    ''' <summary>
    ''' Disabled right away so it is not clicked twice; RunTransferSync enables it again at the
    ''' start of the next run.
    ''' </summary>
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Try
            btnCancel.Enabled = False
            bolGlobalCancel = True
            ' Stopping tmrDelay and clearing iMinutes also stops a continuous sync from scheduling
            ' its next run.
            tmrDelay.Enabled = False
            iMinutes = 0
            pwProgressWindow.IsCancelled = True
            sCancelledMessage = "Transfer aborted at users request "
            ' The transfer object is reached by late binding. If it, or pwProgressWindow, is
            ' Nothing (for example before any sync), the exception is swallowed, but the earlier
            ' flags are already set.
            CallByName(myTransferobject, "IsCancelled", CallType.Set, True)
        Catch ex As Exception
            'ignore
        End Try
    End Sub

    Private Sub btnContinuous_Click(sender As Object, e As EventArgs) Handles btnContinuous.Click
        RunTransferSync(bContinuousSync:=True)
    End Sub

    Private Sub btnHelp_Click(sender As Object, e As EventArgs) Handles btnHelp.Click
        ' The help button is disabled while the help file opens and enabled again on every path
        ' out.
        Try
            btnHelp.Enabled = False
            ' The help file is looked for in a Help folder beside the executable.
            Dim sHelpFile As String = My.Application.Info.DirectoryPath & "\Help\valralia.chm"
            Try
                If clCommon.FileExists(sHelpFile) Then
                    Help.ShowHelp(Me, sHelpFile)
                Else
                    MsgBox("Error loading help file " & sHelpFile, MsgBoxStyle.Exclamation)
                End If
            Catch ex As Exception
                MsgBox("Error loading help file " & sHelpFile & vbCrLf & ex.Message, MsgBoxStyle.Exclamation)
            End Try
            btnHelp.Enabled = True
        Catch ex As Exception
            MsgBox("Unhandled error launching help" & ex.Message, MsgBoxStyle.Critical)
            btnHelp.Enabled = True
        End Try
        btnHelp.Enabled = True
    End Sub

    Private Sub btnHome_Click(sender As Object, e As EventArgs) Handles btnHome.Click
        UpdateButton(btnHome)
    End Sub

    Private Sub btnLoginForgotPassword_Click(sender As Object, e As EventArgs) Handles btnLoginForgotPassword.Click
        ' Process.Start with a web address opens it in the default browser.
        Process.Start("https://www.cartsync.example/lost-password.html")
    End Sub

    Private Sub btnLoginCreateAccount_Click(sender As Object, e As EventArgs) Handles btnLoginCreateAccount.Click
        Process.Start("https://www.cartsync.example/create-an-account.html")
    End Sub

    Private Sub btnLoginLogin_Click(sender As Object, e As EventArgs) Handles btnLoginLogin.Click
        AttemptLogin()
    End Sub

    ''' <summary>
    ''' Also callable from outside this event, for example by automatic login. Failures inside the
    ''' Try leave the login fields unchanged and show no message.
    ''' </summary>
    Protected Sub AttemptLogin()
        Try
            ' The user object is created once and reused on later login attempts.
            If IsNothing(UNIFIED_USER) Then
                UNIFIED_USER = New Unified.users
            End If
            If UNIFIED_LICENCING.LoginUser(login_username.Text, login_password.Text) Then
                login_username.BackColor = Color.White
                login_password.BackColor = Color.White

                ' The subscription is loaded first, then the status display is refreshed from it.
                LoadSubscription()

                'do a refresh
                LoadSubscriptionStatus()

            Else
                ' A refused login is shown only by colouring both fields red.
                login_username.BackColor = _UNIFIED_RED_COLOUR
                login_password.BackColor = _UNIFIED_RED_COLOUR
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnMoreOptions_Click(sender As Object, e As EventArgs) Handles btnMoreOptions.Click
        MoreOptions(sender, e)
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs)
    End Sub

    Private Sub btnOptionPanel_Click(sender As Object, e As EventArgs) Handles btnOptionPanel.Click
        UpdateButton(btnOptionPanel)
    End Sub

    Private Sub btnQuickSync_Click(sender As Object, e As EventArgs) Handles btnQuickSync.Click
        RunTransferSync(bQuickSync:=True)
    End Sub

    Private Sub btnProfile_Click(sender As Object, e As EventArgs) Handles btnProfile.Click
        Dim prof As New frmProfile
        prof.ShowDialog()
        ' A new options object replaces the old one so the key follows sProfile. Its RegistryKey
        ' is filled in by LoadMainForm, which must run next.
        REGKEY_OPTIONS = New PrisaVel.Crypting.EncryptionProperties With {
            .RegKey = sProfile & "General",
            .RegSubKey = "enc"
        }
        LoadMainForm()
    End Sub

    Private Sub btnQuickSyncNow_Click(sender As Object, e As EventArgs) Handles btnQuickSyncNow.Click
        ' The expiry check here avoids switching views when no licence is valid; RunTransferSync
        ' checks again itself.
        btnSyncNow.Enabled = False
        btnQuickSyncNow.Enabled = False
        If Not UNIFIED_LICENCING.IsExpired Then
            UpdateButton(btnSync)
            RunTransferSync(bQuickSync:=True)
        Else
            MsgBox("Sorry, unable to sync.  No valid licence found.")
        End If
        ' Re-enabled after RunTransferSync returns, since that call runs the whole transfer before
        ' returning.
        btnSyncNow.Enabled = True
        btnQuickSyncNow.Enabled = True
    End Sub

    Private Sub btnRunSync_Click(sender As Object, e As EventArgs) Handles btnFullSync.Click
        RunTransferSync()
    End Sub

    Private Sub btnSync_Click(sender As Object, e As EventArgs) Handles btnSync.Click
        UpdateButton(btnSync)
    End Sub

    Private Sub btnSyncNow_Click(sender As Object, e As EventArgs) Handles btnSyncNow.Click
        btnSyncNow.Enabled = False
        btnQuickSyncNow.Enabled = False
        ' This path also locks btnContinuous; RunTransferSync already restores it, and the line
        ' below does so again for the expired case.
        btnContinuous.Enabled = False
        If Not UNIFIED_LICENCING.IsExpired Then
            UpdateButton(btnSync)
            RunTransferSync()
        Else
            MsgBox("Sorry, unable to sync.  No valid licence found.")
        End If
        btnSyncNow.Enabled = True
        btnQuickSyncNow.Enabled = True
        btnContinuous.Enabled = True
    End Sub

    Private Sub btnUpdates_Click(sender As Object, e As EventArgs) Handles btnUpdates.Click
        ' The update check runs before the updates panel is shown.
        CheckForUpdate()
        UpdateButton(btnUpdates)
    End Sub

    Private Sub btnUpdate_Click(sender As Object, e As EventArgs) Handles btnUpdate.Click
        Try
            Dim versioning As New RalleBex.Version
            ' The latest supported version is looked up for the subscription's expiry; the
            ' download name below comes from lab_version.
            versioning.getLatestSupportedVersion(UNIFIED_LICENCING.SubscriptionExpiry)
            Dim url As New System.Text.StringBuilder

            ' Dots in the displayed version become underscores, so "4.2.0" gives the file name
            ' "valralia_4_2_0.zip".
            url.Append("https://www.cartsync.example/updates/valralia/" & "valralia_" & lab_version.Text.Replace(".", "_") & ".zip")
            ' The download is opened in the default browser, after which End exits the app whether
            ' or not the launch worked.
            Process.Start(url.ToString)

            'close this instance of valralia
            End
        Catch ex As Exception
            Try
                MsgBox("Unable to launch your browser.  Please manually open your browser window and go to https://www.cartsync.example")
            Catch ex1 As Exception
            End Try
            'close this instance of valralia
            End
        End Try
    End Sub

End Class
