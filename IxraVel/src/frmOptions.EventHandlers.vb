' Event handlers for the options form. Browse buttons fill path text boxes through the form's
' shared file and folder dialogs, and check boxes and list selections show or hide the controls
' that depend on them. The Test button saves settings and then calls ConnectMYSQL, which connects
' with parameters read from the registry and refills every control named in SQLCombos.
' SetAccountingProduct swaps one cached tab page into the tab control. SlidePanels animates the
' stacked grpPanel group boxes like an accordion. bolAlreadyLoaded must be True before
' SetAccountingProduct or the myob_version handler does any work, and trmStart starts the form's
' loading once.
Partial Public Class frmOptions
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Members take VB's default values 0, 1 and 2. SetAccountingProduct compares AccountProduct
    ''' against these, and only Netsuite picks the second cached tab page.
    ''' </summary>
    Public Enum AccountingProductOptions
        MYOB
        Netsuite
        Xero
    End Enum

#Region "SSL Setup"
    ''' <summary>
    ''' OpenFileDialog1 is shared with the other browse handlers, so any property not set here, such
    ''' as an InitialDirectory from an earlier call, carries over. The dialog opens at the current
    ''' key path if there is one, otherwise at the cert folder under the application directory.
    ''' </summary>
    Private Sub btnBrowseSSLKey_Click(sender As System.Object, e As System.EventArgs) Handles btnBrowseSSLKey.Click
        Dim dlgOpenFile As OpenFileDialog = OpenFileDialog1

        If txtSSLKey.Text <> "" Then
            dlgOpenFile.FileName = txtSSLKey.Text
        Else
            Try
                ' A failure while building the start folder is ignored, so the dialog still opens
                ' at its previous or default location.
                dlgOpenFile.InitialDirectory = My.Application.Info.DirectoryPath + "\cert"
            Catch ex As Exception
            End Try
        End If
        dlgOpenFile.Filter = "SSL Key (*.PEM)|*.PEM|All Files (*.*)|*.*"
        dlgOpenFile.DefaultExt = "pem"
        Dim dlgResult As DialogResult = dlgOpenFile.ShowDialog()
        ' Cancel, or OK with no file name, leaves the text box unchanged.
        If dlgResult = System.Windows.Forms.DialogResult.OK AndAlso (dlgOpenFile.FileName <> "") Then
            txtSSLKey.Text = dlgOpenFile.FileName
        End If
        ' This only clears the local reference; the shared OpenFileDialog1 stays in place for the
        ' next browse.
        dlgOpenFile = Nothing
    End Sub

    ''' <summary>
    ''' Same flow as the key browser, but for the certificate path with its own filter.
    ''' </summary>
    Private Sub btnBrowseSSLCert_Click(sender As System.Object, e As System.EventArgs) Handles btnBrowseSSLCert.Click
        Dim dlgOpenFile As OpenFileDialog = OpenFileDialog1

        If txtSSLCert.Text <> "" Then
            dlgOpenFile.FileName = txtSSLCert.Text
        Else
            Try
                dlgOpenFile.InitialDirectory = My.Application.Info.DirectoryPath + "\cert"
            Catch ex As Exception
            End Try
        End If
        dlgOpenFile.Filter = "SSL Cert (*.PEM)|*.PEM|All Files (*.*)|*.*"
        dlgOpenFile.DefaultExt = "pem"
        Dim dlgResult As DialogResult = dlgOpenFile.ShowDialog()
        If dlgResult = System.Windows.Forms.DialogResult.OK AndAlso (dlgOpenFile.FileName <> "") Then
            txtSSLCert.Text = dlgOpenFile.FileName
        End If
        dlgOpenFile = Nothing
    End Sub

    ''' <summary>
    ''' Same flow again, for the CA file path.
    ''' </summary>
    Private Sub btnBrowseSSLCA_Click(sender As System.Object, e As System.EventArgs) Handles btnBrowseSSLCA.Click
        Dim dlgOpenFile As OpenFileDialog = OpenFileDialog1

        If txtSSLCa.Text <> "" Then
            dlgOpenFile.FileName = txtSSLCa.Text
        Else
            Try
                dlgOpenFile.InitialDirectory = My.Application.Info.DirectoryPath + "\cert"
            Catch ex As Exception
            End Try

        End If
        dlgOpenFile.Filter = "SSL CA (*.PEM)|*.PEM|All Files (*.*)|*.*"
        dlgOpenFile.DefaultExt = "pem"
        Dim dlgResult As DialogResult = dlgOpenFile.ShowDialog()
        If dlgResult = System.Windows.Forms.DialogResult.OK AndAlso (dlgOpenFile.FileName <> "") Then
            txtSSLCa.Text = dlgOpenFile.FileName
        End If
        dlgOpenFile = Nothing

    End Sub

    Private Sub chkUseSSL_CheckedChanged(sender As Object, e As EventArgs) Handles chkUseSSL.CheckedChanged

        pnlSSL.Visible = chkUseSSL.Checked
    End Sub

#End Region

    ''' <summary>
    ''' ConnectMYSQL takes its parameters from registry reads, not from the form's controls, so the
    ''' save runs first.
    ''' </summary>
    Private Sub cmdTest_Click(sender As Object, e As System.EventArgs) Handles cmdTest.Click
        Try
            SaveAllSettings()
            Dim bolTest As Boolean = ConnectMYSQL()
            If bolTest = True Then
                MsgBox("Succeeded")
            Else
                ' If ConnectMYSQL hit an exception, it has already shown its own message and
                ' returned False, so the user sees two boxes, and this one gives no reason.
                MsgBox("Connection Failed, ", MsgBoxStyle.Exclamation)
            End If
        Catch ex As Exception
            MsgBox("Connection Failed, " & ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True as soon as NewConnect succeeds, even if some SQLCombos entries fail, because
    ''' each failure shows its own message and the loop moves on. It returns False when NewConnect
    ''' fails or an exception escapes. Each entry reads "control|table|blank text" and the third
    ''' field is optional. For example, "cmbTax|tax_codes|(none)" fills cmbTax from the id and name
    ''' columns of tax_codes, then puts an item with id "0" and name "(none)" first.
    ''' </summary>
    Protected Function ConnectMYSQL() As Boolean
        Dim strSQL As String
        Dim strError As String
        Dim strValueColumns() As String
        Dim strValueTable As String
        Dim strValueIdentifierColumn As String

        Try
            Dim rstValues As ADODB.Recordset
            Dim ctlControl As Object
            Dim strBlankItem As String
            Dim strID As String = ""
            Dim cmbAddBlankItem As New PrisaVel.ComboItem
            ' The registry key is handed to clMySQLDB before NewConnect runs.
            clMySQLDB.RegistryKey = RegistryKey

            ' Missing registry values fall back to the defaults shown, such as port "3306". The
            ' password is stored encrypted and is decrypted with REGKEY_OPTIONS before use.
            Dim glMySqlParams As New RalleBex.GEMysqlParams With
            {
                .Database = clCommon.GetReg(PROFILE & "\MYSQL", "MYSQLDatabase", ""),
                .Driver = clCommon.GetReg(PROFILE & "\MYSQL", "MYSQLDriver", "MySQL ODBC 5.1 Driver"),
                .Password = clEncryption.decrypt_string(clCommon.GetReg(PROFILE & "\MYSQL", "MYSQLPassword", ""), REGKEY_OPTIONS),
                .PFXCertificate = clCommon.GetReg(PROFILE & "\MYSQL", "PFXCert", ""),
                .Port = clCommon.GetReg(PROFILE & "\MYSQL", "MYSQLPort", "3306"),
                .Server = clCommon.GetReg(PROFILE & "\MYSQL", "MYSQLServer", ""),
                .SSLConnect = clCommon.GetReg(PROFILE & "\MYSQL", "SSLConnection", ""),
                .Username = clCommon.GetReg(PROFILE & "\MYSQL", "MYSQLUsername", "")
            }

            If clMySQLDB.NewConnect(glMySqlParams) Then

                If SQLCombos IsNot Nothing Then
                    'refresh current values
                    For Each strValue As String In SQLCombos
                        Try
                            ' The entry is split on "|"; strValueColumns(0) always exists, even
                            ' when the entry has no separator.
                            strValueColumns = Split(strValue, "|")
                            strID = strValueColumns(0) 'name of control that holds the value
                            ' When no control on the form has that name, the entry is skipped
                            ' without a message.
                            ctlControl = clCommon.getControlFromName(Me, strID)
                            If Not ctlControl Is Nothing Then
                                strValueTable = strValueColumns(1) 'table that holds values
                                ' An entry with only two fields makes the index throw, and the
                                ' blank text falls back to "", so no blank item is added.
                                Try
                                    strBlankItem = strValueColumns(2) 'add a blank value if the combo value
                                Catch ex As Exception
                                    strBlankItem = ""
                                End Try
                                ' The whole table is read, with an empty second argument.
                                rstValues = clMySQLDB.GetRecordset(strValueTable, "")

                                ' Choosing by the runtime type name means only ComboBox and
                                ' ListBox get loaded. Any other control type gets no rows, but the
                                ' blank-item step below still runs against it.
                                Select Case ctlControl.GetType.Name.ToUpper.Trim
                                    Case "COMBOBOX"
                                        clCommon.LoadComboItems(ctlControl, rstValues, "id", "name", "", "")

                                    Case "LISTBOX"
                                        clCommon.LoadListItems(ctlControl, rstValues, "id", "name")
                                End Select

                                If strBlankItem <> "" Then
                                    With cmbAddBlankItem
                                        .value = ""
                                        .id = "0"
                                        .name = strBlankItem 'set the name to the blank value
                                    End With
                                    ' Items is late-bound through Object, and index 0 makes the
                                    ' blank choice appear first. A control without Items throws
                                    ' here, which ends up at the per-entry message.
                                    ctlControl.Items.Insert(0, cmbAddBlankItem)
                                End If
                            End If
                        Catch ex As Exception
                            ' strID still holds the control name of the failing entry, because it
                            ' is set before anything in the entry can throw.
                            MsgBox("Unable to load details for " & strID & ".", MsgBoxStyle.Exclamation)
                        End Try
                    Next
                End If

                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            MsgBox("Unable to connect to MYSQL, " & ex.Message, MsgBoxStyle.Exclamation)
            Return False
        End Try
    End Function

    Protected Function ConnectMYOB() As Boolean

    End Function

    ''' <summary>
    ''' strValues is split on commas, so "A,B,C" becomes three items stored under strName in
    ''' ComboItemList.
    ''' </summary>
    Protected Sub AddToComboList(strName As String, strValues As String)
        Try
            Dim strItems() As String
            Dim comboValues As New PrisaVel.ComboBoxLists
            strItems = Split(strValues, ",")

            comboValues.name = strName
            comboValues.Items = strItems
            Try
                ' Errors from AddToArray are swallowed, and the next line still runs.
                clCommon.AddToArray(ComboItemList, comboValues)
            Catch ex As Exception

            End Try

            ' The new entry is written into the last slot of ComboItemList, whatever AddToArray
            ' did. If ComboItemList is Nothing, UBound throws and the outer handler reports
            ' strName.
            ComboItemList(UBound(ComboItemList)) = comboValues

        Catch ex As Exception
            MsgBox("Error loading combo, " & strName)
        End Try
    End Sub
    Private Sub cash_customer_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cash_customer.SelectedIndexChanged
        ' The text is upper-cased, so "Never" and "never" both hide cash_customer_id; every other
        ' value shows it.
        Select Case cash_customer.Text.ToUpper
            Case "NEVER", "GENERATE"
                cash_customer_id.Visible = False
            Case Else
                cash_customer_id.Visible = True
        End Select
    End Sub
    Private Sub enable_custom_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles enable_custom.CheckedChanged
        grpcustom.Visible = enable_custom.Checked
    End Sub
    ''' <summary>
    ''' The text box is updated from SelectedPath whatever button closed the dialog. SelectedPath
    ''' was primed from custom_path, so an empty selection leaves the text as it was.
    ''' </summary>
    Private Sub btnBrowseCustomPath_Click(sender As System.Object, e As System.EventArgs) Handles btnBrowseCustomPath.Click
        Dim dlgFolder As FolderBrowserDialog = FolderBrowserDialog1
        dlgFolder.SelectedPath = custom_path.Text
        dlgFolder.ShowNewFolderButton = True
        dlgFolder.ShowDialog()
        If dlgFolder.SelectedPath <> "" Then
            custom_path.Text = dlgFolder.SelectedPath
        End If
        dlgFolder = Nothing
    End Sub
    Private Sub CheckIfItemDimensionsSetup()

    End Sub
    ''' <summary>
    ''' ReDim to -1 leaves SQLCombos as an empty array, not Nothing, so a later ConnectMYSQL loops
    ''' zero times and refreshes no controls.
    ''' </summary>
    Private Sub btnApply_Click(sender As System.Object, e As System.EventArgs) Handles btnApply.Click
        SaveAllSettings()

        ReDim SQLCombos(-1)

        CheckIfItemDimensionsSetup()
    End Sub
    Private Sub btnSetupItemDimensions_Click(sender As System.Object, e As System.EventArgs) Handles btnSetupItemDimensions.Click


    End Sub
    Private Sub enable_logging_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles enable_logging.CheckedChanged
        grpLogging.Visible = enable_logging.Checked
    End Sub
    ''' <summary>
    ''' Same pattern as the custom path browser, applied to log_path.
    ''' </summary>
    Private Sub btnLogPath_Click(sender As System.Object, e As System.EventArgs) Handles btnLogPath.Click
        Dim dlgFolder As FolderBrowserDialog = FolderBrowserDialog1
        dlgFolder.SelectedPath = log_path.Text
        dlgFolder.ShowNewFolderButton = True
        dlgFolder.ShowDialog()
        If dlgFolder.SelectedPath <> "" Then
            log_path.Text = dlgFolder.SelectedPath
        End If
        dlgFolder = Nothing
    End Sub
    ''' <summary>
    ''' Same flow as the SSL browsers, but filtered to .pfx files and writing to PFXCert.
    ''' </summary>
    Private Sub btnBrowsePFX_Click(sender As System.Object, e As System.EventArgs) Handles btnBrowsePFX.Click
        Dim dlgOpenFile As OpenFileDialog = OpenFileDialog1
        If PFXCert.Text <> "" Then
            dlgOpenFile.FileName = PFXCert.Text
        Else
            Try
                dlgOpenFile.InitialDirectory = My.Application.Info.DirectoryPath + "\cert"
            Catch ex As Exception
            End Try
        End If
        dlgOpenFile.Filter = "PFC Certs (*.PFX)|*.PFX|All Files (*.*)|*.*"
        dlgOpenFile.DefaultExt = "pfx"
        Dim dlgResult As DialogResult = dlgOpenFile.ShowDialog()
        If dlgResult = System.Windows.Forms.DialogResult.OK AndAlso (dlgOpenFile.FileName <> "") Then
            PFXCert.Text = dlgOpenFile.FileName
        End If
        dlgOpenFile = Nothing
    End Sub
    Private Sub myob_version_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles myob_version.SelectedIndexChanged
        ' Selection changes made before bolAlreadyLoaded is True do not reach UpdateMYOBVersion.
        If bolAlreadyLoaded Then
            UpdateMYOBVersion()
        End If
    End Sub
    Private Sub import_payments_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles import_payments.SelectedIndexChanged
        ' The first two entries (index 0 and 1) hide the payment method controls, and index 2 or
        ' higher shows them.
        If import_payments.SelectedIndex > 1 Then
            'show the payments options
            payment_methods.Visible = True
            labPaymentMethods.Visible = True

        Else
            'hide the payment options
            payment_methods.Visible = False
            labPaymentMethods.Visible = False
        End If
    End Sub
    Private Sub freight_as_item_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles freight_as_item.SelectedIndexChanged
        ' Only index 0 hides freight_item; any later choice shows it.
        If freight_as_item.SelectedIndex > 0 Then
            'show the freight item options
            freight_item.Visible = True
        Else
            'hide the freight item options
            freight_item.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' Exports settings through BackupSettings to a .reg file named after the application title,
    ''' starting in the user's Documents folder. The confirmation shows only when BackupSettings
    ''' returns True.
    ''' </summary>
    Private Sub btnSaveSettings_Click(sender As System.Object, e As System.EventArgs) Handles btnSaveSettings.Click
        Try
            Dim dlgSettings As SaveFileDialog = SaveFileDialog1
            dlgSettings.DefaultExt = ".reg"
            dlgSettings.Filter = "Registry Files (*.reg)|*.reg|All files (*.*)|*.*"
            dlgSettings.InitialDirectory = System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) + "\"
            dlgSettings.FileName = My.Application.Info.Title & ".reg"
            dlgSettings.OverwritePrompt = True
            Dim dlgResult As DialogResult = dlgSettings.ShowDialog()
            ' OK or Yes, together with a non-empty file name, counts as a confirmed save.
            If (dlgResult = System.Windows.Forms.DialogResult.OK Or dlgResult = System.Windows.Forms.DialogResult.Yes) And dlgSettings.FileName <> "" Then
                If BackupSettings(dlgSettings.FileName) = True Then
                    MsgBox("Settings saved to " & dlgSettings.FileName)
                End If
            End If
            dlgSettings = Nothing
        Catch ex As Exception
            MsgBox("Unable to save settings, " & ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub
    Private Sub invoice_payment_terms_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles invoice_payment_terms.SelectedIndexChanged

        ' The last two entries hide all the term detail controls. With five items, indices 3 and 4
        ' hide them and 0 to 2 show them. With no items, SelectedIndex -1 is still >= -2, so they
        ' stay hidden.
        If invoice_payment_terms.SelectedIndex >= (invoice_payment_terms.Items.Count - 2) Then
            labBalanceDue.Visible = False
            labDiscountDue.Visible = False
            labDiscountAmount.Visible = False
            invoice_discount_date.Visible = False
            invoice_due_date.Visible = False
            invoice_discount.Visible = False
            labLateCharge.Visible = False
            invoice_late_charge.Visible = False
        Else
            labBalanceDue.Visible = True
            labDiscountDue.Visible = True
            labDiscountAmount.Visible = True
            invoice_discount_date.Visible = True
            invoice_due_date.Visible = True
            invoice_discount.Visible = True
            labLateCharge.Visible = True
            invoice_late_charge.Visible = True

        End If
    End Sub
    Private Sub myob_data_location_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles myob_data_location.SelectedIndexChanged
        ' UpdateMYOBVersion runs only while the location list is enabled.
        If Me.myob_data_location.Enabled = True Then
            UpdateMYOBVersion()
        End If
    End Sub
    ''' <summary>
    ''' The first call caches the pages keyed tabmyob and tabnetsuite in hiddenPages, in that order,
    ''' so they survive removal from the tab control. Every call then removes both pages and inserts
    ''' one of them as the third tab. If tabmyob is missing, IndexOfKey gives -1 and its Add fails
    ''' silently. The netsuite page then sits at index 0, and hiddenPages(1) throws, which reaches
    ''' the message below.
    ''' </summary>
    Public Sub SetAccountingProduct()
        Try
            If Not bolAlreadyLoaded Then
                Exit Sub
            End If
            ' The cache is filled only while it is empty, so later calls reuse the pages they
            ' removed earlier.
            If hiddenPages.Count <= 0 Then
                Try
                    hiddenPages.Add(Me.tabOptions.TabPages(Me.tabOptions.TabPages.IndexOfKey("tabmyob")))
                Catch ex As Exception
                End Try
                Try
                    hiddenPages.Add(Me.tabOptions.TabPages(Me.tabOptions.TabPages.IndexOfKey("tabnetsuite")))
                Catch ex As Exception
                End Try
            End If
            Try
                Me.tabOptions.TabPages.RemoveByKey("tabmyob")
            Catch ex As Exception

            End Try
            Try

                Me.tabOptions.TabPages.RemoveByKey("tabnetsuite")
            Catch ex As Exception

            End Try


            ' Netsuite takes hiddenPages(1); any other value, including Xero, takes
            ' hiddenPages(0).
            Select Case AccountProduct
                Case AccountingProductOptions.Netsuite
                    Me.tabOptions.TabPages.Insert(2, hiddenPages(1))
                Case Else
                    Me.tabOptions.TabPages.Insert(2, hiddenPages(0))
            End Select

        Catch ex As Exception
            MsgBox("Unhandled error loading tab pages, " & vbCrLf & ex.Message)
        End Try
    End Sub

    Private Sub labManufacturer_Click(sender As Object, e As EventArgs) Handles labManufacturer.Click
        SlidePanels(PANEL_MANUFACTURERS)
    End Sub
    ''' <summary>
    ''' Each SlidePanels call increments this counter and remembers its own number. A newer call
    ''' started during DoEvents changes the counter, so the older animation stops and only the
    ''' latest one keeps running.
    ''' </summary>
    Private iSlideCount As Integer = 0
    ''' <summary>
    ''' Panels are found by the name "grpPanel" plus a number from 1 to TOTAL_PANELS, searching
    ''' child controls as well. Any exception, such as a missing panel making Find(...)(0) fail, is
    ''' swallowed, and the layout stays as far as it got.
    ''' </summary>
    Protected Sub SlidePanels(iPanelNumber As Integer)
        iSlideCount += 1
        Dim iThisSlide As Integer = iSlideCount
        Try

            Dim grpPanel As GroupBox

            For i As Integer = 1 To TOTAL_PANELS Step 1
                grpPanel = DirectCast(Me.Controls.Find("grpPanel" & i, True)(0), GroupBox)
                ' Every panel, the chosen one included, is collapsed here. The loop below grows
                ' the chosen one from that height.
                grpPanel.Height = PANEL_COLLAPSED_HEIGHT
                ' Panel 1 keeps its position, and each later panel stacks at collapsed height
                ' below it. For example, panel 2 sits at grpPanel1.Bottom and panel 3 at
                ' grpPanel1.Bottom plus one collapsed height.
                If i > 1 Then grpPanel.Top = grpPanel1.Bottom + (Math.Max(0, (i - 2)) * PANEL_COLLAPSED_HEIGHT)
            Next

            grpPanel = DirectCast(Me.Controls.Find("grpPanel" & iPanelNumber, True)(0), GroupBox)
            While (grpPanel.Height < PANEL_EXPANDED_HEIGHT)
                ' Height grows in 20-pixel steps and can pass PANEL_EXPANDED_HEIGHT. For example,
                ' starting at 30 with a limit of 200, it goes 190 and then 210, where it stops.
                grpPanel.Height += 20
                For i As Integer = iPanelNumber + 1 To TOTAL_PANELS Step 1
                    Dim grpItem As GroupBox = DirectCast(Me.Controls.Find("grpPanel" & i, True)(0), GroupBox)
                    ' Only panels after the chosen one move, each placed below it one collapsed
                    ' height apart. Earlier panels keep the positions set in the first loop.
                    grpItem.Top = grpPanel.Top + grpPanel.Height + ((i - iPanelNumber - 1) * PANEL_COLLAPSED_HEIGHT)
                Next
                ' DoEvents repaints each step and lets clicks through, which is why the counter
                ' check follows it.
                Application.DoEvents()
                If iThisSlide <> iSlideCount Then Exit While
            End While

        Catch ex As Exception

        End Try
    End Sub
    Private Sub labInvoices_Click(sender As Object, e As EventArgs) Handles labInvoices.Click
        SlidePanels(PANEL_INVOICES)
    End Sub

    Private Sub labItems_Click(sender As Object, e As EventArgs) Handles labItems.Click
        SlidePanels(PANEL_ITEMS)
    End Sub

    Private Sub labGeneral_Click(sender As Object, e As EventArgs) Handles labGeneral.Click
        SlidePanels(PANEL_GENERAL)
    End Sub

    Private Sub labConnection_Click(sender As Object, e As EventArgs) Handles labConnection.Click
        SlidePanels(PANEL_CONNECTION)
    End Sub

    Private Sub labDepartments_Click(sender As Object, e As EventArgs) Handles labDepartments.Click
        SlidePanels(PANEL_DEPARTMENTS)
    End Sub

    Private Sub labCustomers_Click(sender As Object, e As EventArgs) Handles labCustomers.Click
        SlidePanels(PANEL_CUSTOMERS)
    End Sub

    Private Sub trmStart_Tick(sender As Object, e As EventArgs) Handles trmStart.Tick
        ' The timer is disabled first so it acts once, even though the DoEvents calls could
        ' otherwise let another tick through while LoadOptionsForm runs.
        trmStart.Enabled = False

        Application.DoEvents()
        LoadOptionsForm()
        ' The tab control stays hidden unless LoadOptionsForm left bolOptionsLoaded True.
        tabOptions.Visible = bolOptionsLoaded
        Application.DoEvents()
    End Sub

    Private Sub log_to_slack_CheckedChanged(sender As Object, e As EventArgs) Handles log_to_slack.CheckedChanged
        grpSlack.Visible = log_to_slack.Checked
    End Sub

    Private Sub labDashboard_Click(sender As Object, e As EventArgs) Handles labDashboard.Click
        SlidePanels(PANEL_DASHBOARD)
    End Sub

    Private Sub ns_auth_type_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ns_auth_type.SelectedIndexChanged
        ' Index 0 shows the username panel; any other index shows the token panel, so exactly one
        ' of the two is visible.
        If Me.ns_auth_type.SelectedIndex = 0 Then
            pnl_ns_auth_token.Visible = False
            pnl_ns_auth_username.Visible = True
        Else
            pnl_ns_auth_token.Visible = True
            pnl_ns_auth_username.Visible = False
        End If
    End Sub

    Private Sub ns_inv_item_freight_saved_search_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ns_inv_item_freight_saved_search.SelectedIndexChanged

    End Sub
End Class
