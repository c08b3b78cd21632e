' Builds the lookup data for the option drop-downs and runs the options screen of the main form.
' SetupOptionCombos puts one lookup query per store combo into SQLCombos, using the connected
' cart's table prefix, and fills ComboItemList with fixed lists whose items take the form
' id|text|value. UpdateButton swaps the visible top-level panel. The picture-button handlers open
' modal option dialogs for the general, cart, accounting, custom and logging areas. After its
' dialog closes, each of those five handlers rebuilds VALRALIA_OPTIONS from PROFILE_ID, so later
' code reads the saved settings; the accounting handler does this only when a system is connected.
Imports System.Threading

Imports PrisaVel

Imports System.Runtime
Imports RalleBex.Tables.GenericEntites.MYOB19
Imports RalleBex.Tables.GenericEntites.MYOBBrivodex

Partial Public Class frmValralia
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sets the two shared fields SQLCombos and ComboItemList, so it must run before anything reads
    ''' them. The query part depends on both which cart connection object exists and
    ''' _selected_cart_type. The fixed lists are the same on every call except for the Magento list.
    ''' </summary>
    Protected Sub SetupOptionCombos()

        Dim sSQL As String = ""
        Dim sSQL_BUILD As String
        Dim c As New ComboBoxLists
        ' Stays empty unless a branch of the connection chain below sets it, and that empty prefix
        ' then goes straight into the table names.
        Dim sPrefix As String = ""

        ' The branches are tested in order, so the first non-Nothing cart connection wins even if
        ' later ones are also set.
        If Not IsNothing(VALRALIA_OPTIONS.ShoppingCart.Opencart) = True Then

            sPrefix = VALRALIA_OPTIONS.ShoppingCart.Opencart.OpencartConnection.table_prefix
            ' The query text starts with "|", so each entry reads name|query||id|name and ends
            ' with "}", the separator that is split on further down.
            sSQL_BUILD = "|SELECT order_status_id AS id, name FROM " & sPrefix & "order_status"
            ' The same query feeds both the order-status and transfer-status combos, so both show
            ' the same choices.
            sSQL = "oc_order_status" & sSQL_BUILD & "||id|name}" & _
                        "oc_transfer_status" & sSQL_BUILD & "||id|name}"


        ElseIf Not IsNothing(VALRALIA_OPTIONS.ShoppingCart.Virtuemart) = True Then

            sPrefix = VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix
            'order status


            Try
                ' Any exception while building the Virtuemart strings is caught below and empties
                ' sSQL, so no half-built query list survives.
                sSQL_BUILD = "|SELECT order_status_code AS id, REPLACE(order_status_name, 'COM_VIRTUEMART_ORDER_STATUS_', '') AS name FROM " & sPrefix & "virtuemart_orderstates"
                sSQL = "vm_order_status" & sSQL_BUILD & "||id|name}" & _
                            "vm_transfer_status" & sSQL_BUILD & "||id|name}"

                sSQL_BUILD = "|SELECT virtuemart_userfield_id AS id, name FROM " & sPrefix & "virtuemart_userfields WHERE type = 'select'"
                sSQL = sSQL & "ns_cust_industry" & sSQL_BUILD & "||id|name}"


                sSQL_BUILD = "|SELECT virtuemart_shoppergroup_id AS id, shopper_group_name AS name FROM " & sPrefix & "virtuemart_shoppergroups WHERE published = 1 "
                sSQL = sSQL & "ns_cust_account_shoppergroup" & sSQL_BUILD & "||id|name}"

                sSQL_BUILD = "|SELECT id, title AS name FROM " & sPrefix & "usergroups ORDER BY name "
                sSQL = sSQL & "ns_cust_website_usergroup" & sSQL_BUILD & "||id|name}"


                ' The UNION adds a placeholder row with id 0, so a choice of 0 means no template
                ' was picked.
                sSQL_BUILD = "|SELECT 0 AS id, ' - Select Template ' AS name UNION SELECT id, title AS name FROM " & sPrefix & "content ORDER BY name"

                sSQL = sSQL & "ns_item_description_template" & sSQL_BUILD & "||id|name}"




                ' The warranty and power-supply combos read the same customs table. Only their
                ' placeholder text and combo name differ.
                sSQL_BUILD = "|SELECT 0 AS id, ' - Select Warranty Field ' AS name UNION SELECT virtuemart_custom_id AS id, custom_title AS name FROM " & sPrefix & "virtuemart_customs ORDER BY name"
                sSQL = sSQL & "ns_warranty_field" & sSQL_BUILD & "||id|name}"


                sSQL_BUILD = "|SELECT 0 AS id, ' - Select Power Supply Field ' AS name UNION SELECT virtuemart_custom_id AS id, custom_title AS name FROM " & sPrefix & "virtuemart_customs ORDER BY name"
                sSQL = sSQL & "ns_addon_product_field" & sSQL_BUILD & "||id|name}"
            Catch ex As Exception
                sSQL = ""
            End Try

        ElseIf Not IsNothing(VALRALIA_OPTIONS.ShoppingCart.Woocommerce) = True Then

            ' WooCommerce gets no lookup queries here.
            sSQL = ""

        ElseIf Not IsNothing(VALRALIA_OPTIONS.ShoppingCart.Zencart) = True Then

            ' Only the prefix is set for Zencart. Its queries are built in the Select Case below,
            ' using this prefix.
            sPrefix = VALRALIA_OPTIONS.ShoppingCart.Zencart.GetConnectionOpt.table_prefix

        End If

        Dim sArray As String()
        ReDim sArray(-1)

        ' Each item is id|text|value. The ids 0 to 6 are the positions the combo will show.
        sArray = {"0|Magento|Magento", "1|OpenCart|OpenCart", "2|OsCommerce|OsCommerce", "3|Ubercart|Ubercart", _
                           "4|Virtuemart|Virtuemart", "5|Zencart|Zencart", "6|WooCommerce|WooCommerce"}

        c.name = "cart_type"
        c.Items = sArray

        ' This Select Case runs after the connection chain and replaces sSQL for OsCommerce,
        ' ZenCart, Magento1 and any unlisted type. OpenCart, Virtuemart and Woocommerce keep
        ' whatever the chain built. For example, a Virtuemart cart type with a Virtuemart
        ' connection keeps the vm_ queries, while an OsCommerce type discards them.
        Select Case VALRALIA_OPTIONS.ShoppingCart._selected_cart_type
            Case UnifiedShoppingCarts.clsGECartRegistryUpgrades.ShoppingCartTypes.OsCommerce

                ' sPrefix here is whatever the connection chain set, or empty if no branch
                ' matched.
                sSQL_BUILD = "|SELECT orders_status_id AS id, orders_status_name as name FROM " & sPrefix & "orders_status"
                sSQL = "os_order_status" & sSQL_BUILD & "||id|name}" & _
                            "os_transfer_status" & sSQL_BUILD & "||id|name}"

            Case UnifiedShoppingCarts.clsGECartRegistryUpgrades.ShoppingCartTypes.ZenCart

                ' ZenCart reuses the os_ combo names and the orders_status table, so both cart
                ' types fill the same combos.
                sSQL_BUILD = "|SELECT orders_status_id AS id, orders_status_name as name FROM " & sPrefix & "orders_status"
                sSQL = "os_order_status" & sSQL_BUILD & "||id|name}" & _
                            "os_transfer_status" & sSQL_BUILD & "||id|name}"

            Case UnifiedShoppingCarts.clsGECartRegistryUpgrades.ShoppingCartTypes.Magento1
                sSQL = ""

            Case UnifiedShoppingCarts.clsGECartRegistryUpgrades.ShoppingCartTypes.OpenCart

            Case UnifiedShoppingCarts.clsGECartRegistryUpgrades.ShoppingCartTypes.Virtuemart

            Case UnifiedShoppingCarts.clsGECartRegistryUpgrades.ShoppingCartTypes.Woocommerce

            Case Else
                sSQL = ""

        End Select

        ' The text ends with "}", so Split leaves a final empty element. "a|q||id|name}" gives
        ' {"a|q||id|name", ""}, and an empty sSQL gives a single empty element.
        SQLCombos = Split(sSQL, "}")

        ' Cleared first so each call rebuilds the list instead of adding to the previous one.
        ComboItemList = Nothing

        ' c is reused for every list, so each list is added as a ShallowCopy before c's name and
        ' Items are reassigned.
        clCommon.AddToArray(ComboItemList, CType(c.ShallowCopy(), ComboBoxLists))

        Dim av() As String


        'VIRTUEMART 
        av = {"1|Virtuemart 1.x|1", "2|Virtuemart 2.x|2"}

        c.name = "vm_version"
        c.Items = av

        clCommon.AddToArray(ComboItemList, CType(c.ShallowCopy(), ComboBoxLists))


        'UBERCART
        av = {"1|Ubercart 1 / Drupal 5.x|5", "2|Ubercart 2 / Drupal 6.x|6", "3|Ubercart 3 / Drupal 7.x|7"}

        c.name = "uc_version"
        c.Items = av

        clCommon.AddToArray(ComboItemList, CType(c.ShallowCopy(), ComboBoxLists))


        'MAGENTO
        Dim av_string As String = "1|1.5|1.5"

        ' The loop appends "2|1.6|6", "3|1.7|7", "4|1.8|8" and "5|1.9|9" after "1|1.5|1.5". Here +
        ' binds tighter than &, so 4 + i is added as a number first.
        Dim i As Integer = 0
        For i = 2 To 5
            av_string = av_string & "," & i & "|1." & 4 + i & "|" & 4 + i
        Next

        ' The host-name check adds one more entry only on one machine. After the loop i is 6, so
        ' that entry gets id 7, not 6.
        If System.Net.Dns.GetHostName.ToLower = "dev-station-01" Then
            i = i + 1
            av_string = av_string & "," & i & "|2.3|2.3"
        End If

        ' Splitting on commas gives five items, or six on the matching host.
        av = av_string.Split(",")
        c.name = "magento_version"
        c.Items = av
        clCommon.AddToArray(ComboItemList, CType(c.ShallowCopy(), ComboBoxLists))


        ' ReDim without Preserve drops the Magento strings and leaves one slot for the "No Delay"
        ' item.
        ReDim av(0)
        av(0) = "0|No Delay|0"

        Dim inter As Integer

        ' Values below 10 get a leading zero in the text only: 5 becomes "5|05 minutes|5", and 60
        ' becomes "60|60 minutes|60". The list ends with 61 items.
        For inter = 1 To 60
            If inter < 10 Then
                clCommon.AddToArray(av, inter & "|0" & inter & " minutes|" & inter)
            Else

                clCommon.AddToArray(av, inter & "|" & inter & " minutes|" & inter)
            End If
        Next

        c.name = "continuous_delay"
        c.Items = av

        ' c itself is added here rather than a copy, because nothing changes it after this point.
        clCommon.AddToArray(ComboItemList, c)


    End Sub

#Region "Options Screen"

    ''' <summary>
    ''' Shows one top-level panel and highlights its button. Every button is first reset to
    ''' transparent and every panel hidden, so exactly one button is grey afterwards.
    ''' </summary>
    Private Sub UpdateButton(ByVal bButton As System.Windows.Forms.Button)

        btnHome.BackColor = Color.Transparent
        btnProfile.BackColor = Color.Transparent
        btnUpdates.BackColor = Color.Transparent
        btnSync.BackColor = Color.Transparent
        btnOptionPanel.BackColor = Color.Transparent
        bButton.BackColor = Color.LightGray

        pnlSync.Visible = False
        pnlProfile.Visible = False
        pnlHome.Visible = False
        pnlOptions.Visible = False
        pnlUpdates.Visible = False

        ' The match is on the control's Name. A button with any other name stays highlighted but
        ' leaves all five panels hidden.
        Select Case bButton.Name
            Case "btnSync"
                pnlSync.Visible = True

            Case "btnProfile"
                pnlProfile.Visible = True

            Case "btnHome"
                pnlHome.Visible = True

            Case "btnUpdates"
                pnlUpdates.Visible = True

            Case "btnOptionPanel"
                pnlOptions.Visible = True

        End Select
    End Sub

    ''' <summary>
    ''' Opens the licence renewal link with Process.Start. That relies on the system's default
    ''' handler for the link.
    ''' </summary>
    Protected Sub UpdateSupport()

        Try
            Dim sb As New System.Text.StringBuilder
            sb.Append(UNIFIED_LICENCING.GetRenewalPurchaseLink)

            Process.Start(sb.ToString)
        Catch ex As Exception
            ' If the launch throws, the same link is shown in the message so the user can open it
            ' by hand.
            MsgBox("Unable to launch your browser.  Please manually open your browser window and go to " & UNIFIED_LICENCING.GetRenewalPurchaseLink)
        End Try

    End Sub

    ''' <summary>
    ''' Pressing Enter in the password box runs the same login as the form's login path.
    ''' </summary>
    Private Sub login_password_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles login_password.KeyDown

        If e.KeyCode = Keys.Enter Then
            AttemptLogin()
        End If

    End Sub

    ''' <summary>
    ''' Opens the MYOB 19 options with only REGKEY_OPTIONS set. Unlike AccountingOptionsClick, it
    ''' does not pass screen scaling.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As System.EventArgs) Handles Button1.Click
        With New MYOB19Options
            .REGKEY_OPTIONS = REGKEY_OPTIONS
            .ShowDialog()
        End With
    End Sub

    Private Sub picButtonOptionsAccounting_Click(sender As Object, e As System.EventArgs) Handles picButtonOptionsAccounting.Click
        AccountingOptionsClick()
    End Sub

    ''' <summary>
    ''' Picks the options dialog from the connected accounting system's name, shows it modally, then
    ''' reloads the profile options. A busy image is shown on the button while the dialog is open.
    ''' </summary>
    Protected Sub AccountingOptionsClick()

        Try

            picButtonOptionsAccounting.Image = My.Resources.loading_gears
            ' DoEvents lets the busy image paint before the modal dialog blocks the message loop.
            System.Windows.Forms.Application.DoEvents()

            If IsNothing(ConnectedAccountingSystem) = False Then
                ' Names are compared as exact, case-sensitive strings. A name with no Case opens
                ' no dialog, but the options are still reloaded.
                Select Case ConnectedAccountingSystem.AccountingName
                    Case "MYOB Accountright 19"
                        With New MYOB19Options
                            .REGKEY_OPTIONS = REGKEY_OPTIONS
                            .CURRENT_SCREEN_SCALING = CURRENT_SCREEN_SCALING
                            .ShowDialog()
                        End With
                    Case "MYOB Accountright Live"
                        With New MYOBBrivodexOptions
                            .REGKEY_OPTIONS = REGKEY_OPTIONS
                            .CURRENT_SCREEN_SCALING = CURRENT_SCREEN_SCALING
                            .ShowDialog()
                        End With
                    Case "Netsuite"
                        With New RalleBex.Tables.GenericEntites.Netsuite.NetsuiteOptions()
                            .REGKEY_OPTIONS = REGKEY_OPTIONS
                            .CURRENT_SCREEN_SCALING = CURRENT_SCREEN_SCALING
                            ' Only the Netsuite and Xero dialogs also receive the application
                            ' options object.
                            .APPLICATION_OPTIONS = VALRALIA_OPTIONS
                            .ShowDialog()
                        End With
                    Case "Xero"

                        With New RalleBex.Tables.GenericEntites.Xero.XeroOptions()
                            .REGKEY_OPTIONS = REGKEY_OPTIONS
                            .CURRENT_SCREEN_SCALING = CURRENT_SCREEN_SCALING
                            .APPLICATION_OPTIONS = VALRALIA_OPTIONS
                            .ShowDialog()
                        End With

                End Select

                picButtonOptionsAccounting.Image = My.Resources.gears_32
                System.Windows.Forms.Application.DoEvents()

                ' Rebuilt from PROFILE_ID so any values the dialog saved are read back into the
                ' shared options.
                VALRALIA_OPTIONS = New clsValraliaOptions(PROFILE_ID)
            End If

        Catch ex As Exception
            ' On any exception the button image is restored, so the busy icon does not stay on
            ' screen.
            MsgBox("Error loading options, " & ex.Message)

            picButtonOptionsAccounting.Image = My.Resources.gears_32
            System.Windows.Forms.Application.DoEvents()
        End Try

    End Sub

    Private Sub picButtonOptionsAccounting_MouseEnter(sender As Object, e As System.EventArgs) Handles picButtonOptionsAccounting.MouseEnter
        picButtonMouseOver(sender)
    End Sub

    Private Sub picButtonOptionsAccounting_MouseLeave(sender As Object, e As System.EventArgs) Handles picButtonOptionsAccounting.MouseLeave
        picButtonMouseLeave(sender)
    End Sub


    ''' <summary>
    ''' After the selection dialog closes, the logo reflects whatever ConnectedAccountingSystem now
    ''' holds. The options button is made visible in both branches.
    ''' </summary>
    Private Sub picAccountingOption_Click(sender As Object, e As System.EventArgs) Handles picAccountingOption.Click

        Dim f As New frmSelectAccounting

        f.ShowDialog()

        'Update accounting button
        If IsNothing(ConnectedAccountingSystem) = False Then
            picAccountingOption.Image = ConnectedAccountingSystem.Logo()
            picButtonOptionsAccounting.Visible = True
        Else
            picAccountingOption.Image = My.Resources.select_icon
            picButtonOptionsAccounting.Visible = True
        End If

    End Sub

    Private Sub picAccountingOption_MouseLeave(sender As Object, e As System.EventArgs) Handles picAccountingOption.MouseLeave
        picButtonMouseLeave(picAccountingOption)
    End Sub

    Private Sub picAccountingOption_MouseEnter(sender As Object, e As System.EventArgs) Handles picAccountingOption.MouseEnter
        picButtonMouseOver(picAccountingOption)
    End Sub

    ''' <summary>
    ''' Same pattern as the accounting picker: refresh the logo from ConnectedShoppingCart after the
    ''' selection dialog closes, or fall back to the select icon.
    ''' </summary>
    Private Sub picCartOption_Click(sender As Object, e As System.EventArgs) Handles picCartOption.Click


        Dim f As New frmSelectCart
        f.ShowDialog()

        'Update cart button
        If IsNothing(ConnectedShoppingCart) = False Then
            picCartOption.Image = ConnectedShoppingCart.CartLogo()
            picButtonOptionsCart.Visible = True
        Else
            picCartOption.Image = My.Resources.select_icon
            picButtonOptionsCart.Visible = True
        End If

    End Sub

    Private Sub picCartOption_MouseEnter(sender As Object, e As System.EventArgs) Handles picCartOption.MouseEnter
        picButtonMouseOver(picCartOption)
    End Sub

    Private Sub picCartOption_MouseLeave(sender As Object, e As System.EventArgs) Handles picCartOption.MouseLeave
        picButtonMouseLeave(picCartOption)
    End Sub
    Private Sub picButtonOptionsCart_Click(sender As Object, e As System.EventArgs) Handles picButtonOptionsCart.Click
        CartOptionsClick()
    End Sub

    ''' <summary>
    ''' Maps the connected cart type to its options form, passes scaling, registry key and profile
    ''' path, shows it modally, then reloads the profile options.
    ''' </summary>
    Protected Sub CartOptionsClick()

        Try

            picButtonOptionsCart.Image = My.Resources.loading_gears
            System.Windows.Forms.Application.DoEvents()

            ' Declared As Object, so the property sets and the ShowDialog call below are
            ' late-bound and resolved at run time against whichever form was created.
            Dim ofrmOptions As Object = Nothing

            ' If ConnectedShoppingCart is Nothing, reading CartType throws, and the Catch below
            ' shows the error and restores the image.
            Select Case ConnectedShoppingCart.CartType

                Case UnifiedShoppingCarts.clsGECartRegistryUpgrades.ShoppingCartTypes.Fairscan
                    ofrmOptions = New UnifiedShoppingCarts.Fairscan.FairscanOptions

                Case UnifiedShoppingCarts.clsGECartRegistryUpgrades.ShoppingCartTypes.Magento1
                    ofrmOptions = New UnifiedShoppingCarts.Magento.V1.MagentoOptions

                Case UnifiedShoppingCarts.clsGECartRegistryUpgrades.ShoppingCartTypes.Magento2XE
                    ofrmOptions = New UnifiedShoppingCarts.Magento.V2.MagentoOptions

                Case UnifiedShoppingCarts.clsGECartRegistryUpgrades.ShoppingCartTypes.OpenCart
                    ofrmOptions = New UnifiedShoppingCarts.OpenCart.OpencartOptions

                Case UnifiedShoppingCarts.clsGECartRegistryUpgrades.ShoppingCartTypes.OsCommerce
                    ofrmOptions = New UnifiedShoppingCarts.OsCommerce.OsCommerceOptions

                Case UnifiedShoppingCarts.clsGECartRegistryUpgrades.ShoppingCartTypes.Shopify
                    ofrmOptions = New UnifiedShoppingCarts.Shopify.ShopifyOptions

                Case UnifiedShoppingCarts.clsGECartRegistryUpgrades.ShoppingCartTypes.Splynx
                    ofrmOptions = New UnifiedShoppingCarts.Splynx.SPLynxOptions

                Case UnifiedShoppingCarts.clsGECartRegistryUpgrades.ShoppingCartTypes.Virtuemart
                    ofrmOptions = New UnifiedShoppingCarts.Virtuemart.VirtuemartOptions

                Case UnifiedShoppingCarts.clsGECartRegistryUpgrades.ShoppingCartTypes.Woocommerce
                    ofrmOptions = New UnifiedShoppingCarts.WooCommerce.WoocommerceOptions

                Case UnifiedShoppingCarts.clsGECartRegistryUpgrades.ShoppingCartTypes.ZenCart
                    ofrmOptions = New UnifiedShoppingCarts.ZenCart.ZencartOptions

                Case Else
                    'set error - then close
                    MsgBox("Unknown Cart")
                    ' The busy image is swapped back to gears_32 before returning.
                    picButtonOptionsCart.Image = My.Resources.gears_32
                    System.Windows.Forms.Application.DoEvents()
                    Exit Sub

            End Select


            If IsNothing(ofrmOptions) = False Then

                ' Each options form must expose these three members and ShowDialog. A missing
                ' member fails at run time and ends up in the Catch.
                ofrmOptions.CURRENT_SCREEN_SCALING = CURRENT_SCREEN_SCALING
                ofrmOptions.REGKEY_OPTIONS = REGKEY_OPTIONS
                ofrmOptions.PROFILE_PATH = sProfile

                ofrmOptions.ShowDialog()

            End If

            picButtonOptionsCart.Image = My.Resources.gears_32
            System.Windows.Forms.Application.DoEvents()

            ' Reloaded after the dialog so later transfers use the saved cart settings.
            VALRALIA_OPTIONS = New clsValraliaOptions(PROFILE_ID)

        Catch ex As Exception
            MsgBox("Error loading options, " & ex.Message)

            picButtonOptionsCart.Image = My.Resources.gears_32
            System.Windows.Forms.Application.DoEvents()
        End Try

    End Sub

    Private Sub picButtonOptionsCart_MouseEnter(sender As Object, e As System.EventArgs) Handles picButtonOptionsCart.MouseEnter
        picButtonMouseOver(picButtonOptionsCart)
    End Sub

    Private Sub picButtonOptionsCart_MouseLeave(sender As Object, e As System.EventArgs) Handles picButtonOptionsCart.MouseLeave
        picButtonMouseLeave(picButtonOptionsCart)
    End Sub

    Private Sub picButtonOptionsGeneral_Click(sender As Object, e As System.EventArgs) Handles picButtonOptionsGeneral.Click
        GeneralOptionsClick()
    End Sub

    ''' <summary>
    ''' Unlike the other option handlers, there is no Try here, so an exception from the dialog or
    ''' the reload reaches the caller with the busy image still showing.
    ''' </summary>
    Private Sub GeneralOptionsClick()

        picButtonOptionsGeneral.Image = My.Resources.loading_gears
        System.Windows.Forms.Application.DoEvents()

        With New frmSyncOptions
            .ShowDialog()
        End With

        picButtonOptionsGeneral.Image = My.Resources.gears_32
        System.Windows.Forms.Application.DoEvents()

        VALRALIA_OPTIONS = New clsValraliaOptions(PROFILE_ID)
    End Sub

    Private Sub picButtonOptionsGeneral_MouseEnter(sender As Object, e As System.EventArgs) Handles picButtonOptionsGeneral.MouseEnter
        picButtonMouseOver(picButtonOptionsGeneral)
    End Sub

    Private Sub picButtonOptionsGeneral_MouseLeave(sender As Object, e As System.EventArgs) Handles picButtonOptionsGeneral.MouseLeave
        picButtonMouseLeave(picButtonOptionsGeneral)
    End Sub

    Private Sub picButtonOptionsCustom_Click(sender As Object, e As System.EventArgs) Handles picButtonOptionsCustom.Click
        CustomOptionsClick()
    End Sub
    ''' <summary>
    ''' Same busy-image, modal-dialog and reload sequence as the other option areas, for the custom
    ''' options form.
    ''' </summary>
    Protected Sub CustomOptionsClick()

        Try

            picButtonOptionsCustom.Image = My.Resources.loading_gears
            System.Windows.Forms.Application.DoEvents()

            Dim d As New frmCustomOptions
            d.ShowDialog()

            picButtonOptionsCustom.Image = My.Resources.gears_32
            System.Windows.Forms.Application.DoEvents()

            VALRALIA_OPTIONS = New clsValraliaOptions(PROFILE_ID)
        Catch ex As Exception
            MsgBox("Error loading options, " & ex.Message)

            picButtonOptionsCustom.Image = My.Resources.gears_32
            System.Windows.Forms.Application.DoEvents()
        End Try

    End Sub

    Private Sub picButtonOptionsCustom_MouseEnter(sender As Object, e As System.EventArgs) Handles picButtonOptionsCustom.MouseEnter
        picButtonMouseOver(picButtonOptionsCustom)
    End Sub

    Private Sub picButtonOptionsCustom_MouseLeave(sender As Object, e As System.EventArgs) Handles picButtonOptionsCustom.MouseLeave
        picButtonMouseLeave(picButtonOptionsCustom)
    End Sub

    Private Sub picButtonOptionsLog_Click(sender As Object, e As System.EventArgs) Handles picButtonOptionsLog.Click
        LogOptionsClick()
    End Sub

    ''' <summary>
    ''' Same sequence again for the logging options form. The error path also restores the gears
    ''' image.
    ''' </summary>
    Protected Sub LogOptionsClick()

        Try

            picButtonOptionsLog.Image = My.Resources.loading_gears
            System.Windows.Forms.Application.DoEvents()

            Dim d As New frmLoggingOptions
            d.ShowDialog()

            picButtonOptionsLog.Image = My.Resources.gears_32
            System.Windows.Forms.Application.DoEvents()

            VALRALIA_OPTIONS = New clsValraliaOptions(PROFILE_ID)
        Catch ex As Exception
            MsgBox("Error loading options, " & ex.Message)

            picButtonOptionsLog.Image = My.Resources.gears_32
            System.Windows.Forms.Application.DoEvents()
        End Try

    End Sub

    ''' <summary>
    ''' Button2 starts hidden in this code path and is only made visible by lblUser_TextChanged.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As System.EventArgs) Handles Button2.Click
        With New frmTest
            .ShowDialog()
        End With
    End Sub

    ''' <summary>
    ''' Clicking the update-version label opens the updates panel through UpdateButton, so the
    ''' highlight stays in step with the panel shown.
    ''' </summary>
    Private Sub lblUpdateVersion_Click(sender As Object, e As System.EventArgs) Handles lblUpdateVersion.Click

        UpdateButton(btnUpdates)

    End Sub
    ''' <summary>
    ''' Counts ticks in iUpdateMinutes while version checking is set to "Always". Any exception is
    ''' swallowed so the timer keeps running.
    ''' </summary>
    Private Sub tmrUpdateDelay_Tick(sender As Object, e As System.EventArgs) Handles tmrUpdateDelay.Tick

        Try

            If VALRALIA_OPTIONS.Transfers.check_version = "Always" Then
                iUpdateMinutes = iUpdateMinutes + 1
                ' The test is strictly greater than 240, so the check fires on the 241st tick, and
                ' the counter is reset only after CheckForUpdate returns.
                If iUpdateMinutes > 240 Then
                    CheckForUpdate()
                    iUpdateMinutes = 0
                End If

            Else
                ' Any other setting turns the timer off. It does not restart here even if the
                ' setting later returns to "Always".
                tmrUpdateDelay.Enabled = False
            End If
            System.Windows.Forms.Application.DoEvents()

        Catch ex As Exception

        End Try
    End Sub
    Private Sub picIconOptionGeneral_Click(sender As Object, e As System.EventArgs) Handles picIconOptionGeneral.Click
        GeneralOptionsClick()
    End Sub

    Private Sub picIconOptionCart_Click(sender As Object, e As System.EventArgs) Handles picIconOptionCart.Click
        CartOptionsClick()
    End Sub

    Private Sub picIconOptionAccounting_Click(sender As Object, e As System.EventArgs) Handles picIconOptionAccounting.Click
        AccountingOptionsClick()
    End Sub

    Private Sub picIconOptionCustom_Click(sender As Object, e As System.EventArgs) Handles picIconOptionCustom.Click
        CustomOptionsClick()
    End Sub

    Private Sub picIconOptionLog_Click(sender As Object, e As System.EventArgs) Handles picIconOptionLog.Click
        LogOptionsClick()
    End Sub


    ''' <summary>
    ''' Keeps the five option sub-panels as wide as the options panel. Resize errors are ignored.
    ''' </summary>
    Private Sub pnlOptions_Resize(sender As Object, e As System.EventArgs) Handles pnlOptions.Resize

        Try
            pnlOptionsGeneral.Width = pnlOptions.Width
            pnlOptionsCart.Width = pnlOptions.Width
            pnlOptionsAccounting.Width = pnlOptions.Width
            pnlOptionsCustom.Width = pnlOptions.Width
            pnlOptionsLog.Width = pnlOptions.Width

        Catch ex As Exception

        End Try
    End Sub
#End Region

#Region "mouseover picture buttons"

    ''' <summary>
    ''' Here sender is passed, which is the same control the other handlers name directly.
    ''' </summary>
    Private Sub picButtonOptionsLog_MouseEnter(sender As Object, e As System.EventArgs) Handles picButtonOptionsLog.MouseEnter
        picButtonMouseOver(sender)
    End Sub

    Private Sub picButtonOptionsLog_MouseLeave(sender As Object, e As System.EventArgs) Handles picButtonOptionsLog.MouseLeave
        picButtonMouseLeave(sender)
    End Sub

#End Region

    ''' <summary>
    ''' The text is upper-cased before the check, so the match ignores case. Button2 is shown on a
    ''' match and never hidden again here.
    ''' </summary>
    Private Sub lblUser_TextChanged(sender As Object, e As System.EventArgs) Handles lblUser.TextChanged

        If lblUser.Text.ToUpper.Contains("EXAMPLE VENDOR") Then
            Button2.Visible = True
        End If
    End Sub


    ''' <summary>
    ''' Closing the form ends this screen through the normal form-close path.
    ''' </summary>
    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub


End Class
