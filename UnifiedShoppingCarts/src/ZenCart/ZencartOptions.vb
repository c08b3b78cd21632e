' Runs a Zen Cart settings dialog whose four sliding panels hold the database connection, FTP,
' items and sales options. On load it sets up the panels and fills the driver list. It then builds
' the SQL for the order status lists from the stored table prefix, connects to MySQL with the
' profile's saved settings and fills those lists before the stored control values are applied. The
' third and fourth panels are shown only when the connection succeeds. PROFILE_PATH and
' REGKEY_OPTIONS must be set before the form loads, because every profile lookup and the password
' decryption depend on them.
Imports PrisaVel
Imports UnifiedShoppingCarts.modUnifiedMagento

Namespace ZenCart
Public Class ZencartOptions
    ''' <summary>
    ''' Load assigns the buttons and first panel again, because the designer has not yet created
    ''' those controls when field initialisers run.
    ''' </summary>
    Private FormObjects As New OptionsFormObjects With {.CancelButton = btnCancel, .OKButton = btnOK, .FullForm = Me, .FirstPanel = grpPanel1}
    ''' <summary>
    ''' One MySQL connection object serves the whole form, and each ConnectMYSQL call connects it
    ''' again with whatever settings the profile then holds.
    ''' </summary>
    Protected clMySQLDB As New RalleBex.Tables.clsMYSQL_NET
    ''' <summary>
    ''' LoadFormFields fills this and ConnectMYSQL reads it. Each entry reads control
    ''' name|SQL|placeholder|..., and only the first three fields are used, since ConnectMYSQL fixes
    ''' the id and name columns itself.
    ''' </summary>
    Protected Friend SQLCombos() As String

    ''' <summary>
    ''' These panel numbers are passed to SlidePanels, and OPTIONS_TOTAL_PANELS tells it how many
    ''' panels take part.
    ''' </summary>
    Public Const OPTIONS_PANEL_CONNECTION As Integer = 1
    Public Const OPTIONS_PANEL_FTP As Integer = 2
    Public Const OPTIONS_PANEL_ITEMS As Integer = 3
    Public Const OPTIONS_PANEL_SALES As Integer = 4
    Public Const OPTIONS_TOTAL_PANELS As Integer = 4

    ''' <summary>
    ''' This is the root of the profile section used by every settings lookup in this form, so it
    ''' must be set before Load.
    ''' </summary>
    Public Property PROFILE_PATH As String
        Get
            Return _PROFILE_PATH
        End Get
        Set(value As String)
            _PROFILE_PATH = value
        End Set
    End Property

    ''' <summary>
    ''' This key decrypts the stored database password in ConnectMYSQL.
    ''' </summary>
    Public Property REGKEY_OPTIONS As PrisaVel.Crypting.EncryptionProperties
        Get
            Return _REGKEY_OPTIONS
        End Get
        Set(value As PrisaVel.Crypting.EncryptionProperties)
            _REGKEY_OPTIONS = value
        End Set
    End Property

    Public Property CURRENT_SCREEN_SCALING As Double
        Get
            Return _CURRENT_SCREEN_SCALING
        End Get
        Set(value As Double)
            _CURRENT_SCREEN_SCALING = value
        End Set
    End Property

    Private Sub btnBrowsePFX_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowsePFX.Click
        Dim ofile As OpenFileDialog
        ofile = OpenFileDialog1
        ' Presetting FileName opens the dialog on the current certificate path, and the text box
        ' changes only when the dialog leaves a non-empty file name.
        ofile.FileName = pfx_cert.Text
        ofile.Filter = ("Certificate Files (*.PFX)|*.PFX|All Files (*.*)|*.*")
        ofile.DefaultExt = "pfx"
        ofile.ShowDialog()
        If ofile.FileName <> "" Then
            pfx_cert.Text = ofile.FileName
        End If
        ofile = Nothing
    End Sub

    Private Sub lblSales_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblSales.Click
        SlidePanels(OPTIONS_PANEL_SALES, Me, grpPanel1, OPTIONS_TOTAL_PANELS)

    End Sub
    Private Sub lblItems_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblItems.Click
        SlidePanels(OPTIONS_PANEL_ITEMS, Me, grpPanel1, OPTIONS_TOTAL_PANELS)
    End Sub
    Private Sub lblConnection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblConnection.Click
        SlidePanels(OPTIONS_PANEL_CONNECTION, Me, grpPanel1, OPTIONS_TOTAL_PANELS)
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Values are written to the profile before the form closes, while Cancel closes without
        ' saving.
        SaveFormControlValues(Me)
        Me.Close()
    End Sub

    Private Sub frmOptions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            FormObjects.CancelButton = btnCancel
            FormObjects.OKButton = btnOK
            FormObjects.FirstPanel = grpPanel1
            SetupPanels(FormObjects, OPTIONS_TOTAL_PANELS)

            Me.CenterToParent()
            clCommon.LoadSQLDrivers(driver)
            ' LoadFormFields must run before ConnectMYSQL, because ConnectMYSQL fills the lists
            ' from the SQLCombos built here.
            LoadFormFields()
            ' The third and fourth panels stay hidden unless the connection succeeds.
            showDetailPanels(ConnectMYSQL())

            ' Stored values are applied after the lists are filled, so saved selections have items
            ' to match.
            If Not LoadFormControlValues(Me) Then
                MsgBox("Unable to load form values", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
            End If
        Catch ex As Exception
            ' Any exception ends loading here with the same message as a failed load, including
            ' one raised when the form or first panel has no Tag.
            MsgBox("Unable to load form values", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
        End Try

    End Sub
    Protected Sub LoadFormFields()
        ' The section path is the profile root, then ShoppingCart, then the form's Tag and the
        ' first panel's Tag. A missing Tag throws, and the outer handler reports it.
        Dim profile_section() As String = {_PROFILE_PATH, "ShoppingCart", Me.Tag.ToString, grpPanel1.Tag.ToString}
        Dim combos As New ComboBoxLists
        Try
            AddToComboList("use_ssl", "0|No|False,1|Yes|True")
            AddToComboList("use_passive", "0|No|False,1|Yes|True")
            AddToComboList("order_po_num", "0|Standard|False,1|Order Number|1,2|Invoice Number|2")
            AddToComboList("freight_includes_tax", "0|No|False,1|Yes|True")

            Dim connectionList As String = ""
            Try
                Dim presql As String = ""
                ' The prefix comes from the profile as stored when the form loads or Test has
                ' saved it.
                presql = "|SELECT orders_status_id AS id, orders_status_name as name FROM " & clCommon.GetRegValue(profile_section, "table_prefix", "") & "orders_status"
                ' With a prefix of zen_, each entry reads order_status|SELECT ... FROM
                ' zen_orders_status||id|name. The empty third field means no placeholder item is
                ' added, and the trailing } leaves an empty last entry after the split.
                connectionList = "order_status" & presql & "||id|name}transferred_status" & presql & "||id|name}"
            Catch ex As Exception
                connectionList = ""
            End Try

            SQLCombos = Split(connectionList, "}")

        Catch ex As Exception
            MsgBox("Unhandled Error loading myob options, " & ex.Message, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
        End Try
    End Sub
    Protected Function ConnectMYSQL() As Boolean
        Try
            Dim profile_section() As String = {_PROFILE_PATH, "ShoppingCart", Me.Tag.ToString, grpPanel1.Tag.ToString}
            Dim theControl As Object
            Dim theLine As String
            Dim key As String = ""
            Dim sqlCommand As String

            Dim key_error As String
            Dim mysqlRS As ADODB.Recordset
            Dim comboEntry As New ComboItem

            Dim connectionParams As New RalleBex.GEMysqlParams
            With connectionParams
                .Database = clCommon.GetRegValue(profile_section, "database", "")
                .Driver = clCommon.GetRegValue(profile_section, "driver", "")
                .Password = clEncryption.decrypt_string(clCommon.GetRegValue(profile_section, "password", ""), REGKEY_OPTIONS)
                .PFXCertificate = clCommon.GetRegValue(profile_section, "pfx_cert", "")
                .Port = clCommon.GetRegValue(profile_section, "port", "")
                .Server = clCommon.GetRegValue(profile_section, "server", "")
                .SSLConnect = clCommon.GetRegValue(profile_section, "use_ssl", "")
                .Username = clCommon.GetRegValue(profile_section, "username", "")
            End With
            ' Settings come from the profile rather than the text boxes, and the password is
            ' decrypted first. A failed connect returns False and leaves the lists untouched.
            If clMySQLDB.NewConnect(connectionParams) Then


                If SQLCombos IsNot Nothing Then
                    For Each theLine In SQLCombos

                        ' Each list has its own handler, so a failing query is reported while the
                        ' rest still load, and the function still returns True.
                        Try
                            Dim splitLine() As String
                            splitLine = Split(theLine, "|")
                            key = splitLine(0)
                            ' Entries whose name matches no control on the form are skipped
                            ' without a message.
                            theControl = clCommon.getControlFromName(Me, key)
                            If theControl IsNot Nothing Then
                                sqlCommand = splitLine(1)
                                Try
                                    ' A line with fewer than three fields leaves the placeholder
                                    ' empty instead of failing.
                                    key_error = splitLine(2)
                                Catch
                                    key_error = ""
                                End Try
                                mysqlRS = clMySQLDB.GetRecordset(sqlCommand, "")
                                ' Only ComboBox and ListBox controls are filled, taking the id and
                                ' name columns of the recordset.
                                Select Case theControl.GetType().Name.ToUpper.Trim
                                    Case "COMBOBOX"
                                        clCommon.LoadComboItems(theControl, mysqlRS, "id", "name", "", "")

                                    Case "LISTBOX"
                                        clCommon.LoadListItems(theControl, mysqlRS, "id", "name")
                                End Select

                                ' A non-empty third field becomes the first entry with id 0. For
                                ' example, a line ending in |Select a status| puts that text above
                                ' the query results.
                                If key_error <> "" Then
                                    comboEntry.value = ""
                                    comboEntry.id = "0"
                                    comboEntry.name = key_error
                                    theControl.Items.Insert(0, comboEntry)
                                End If

                            End If
                        Catch ex As Exception
                            MsgBox("Unable to load details for " & key & ".", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
                        End Try
                    Next
                End If

                ConnectMYSQL = True
            Else
                ConnectMYSQL = False
            End If
        Catch ex As Exception
            MsgBox("Unable to connect to MYSQL, " & ex.Message, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
            ConnectMYSQL = False
        End Try

    End Function


    Private Sub cmdTest_Click(sender As Object, e As EventArgs) Handles cmdTest.Click

        Try
            Dim bSuccess As Boolean
            ' ConnectMYSQL reads the connection settings from the stored profile, not from the
            ' text boxes, so the typed values must be saved before testing, and the lists' SQL
            ' is built again from them.
            SaveFormControlValues(Me)
            LoadFormFields()
            ' The typed prefix is also stored in a module-level value of modVirtuemart, which is
            ' shared beyond this form.
            modVirtuemart.JOOMLA_TABLE_HEADER = table_prefix.Text
            bSuccess = ConnectMYSQL()
            showDetailPanels(bSuccess)

            If bSuccess Then
                ' Reloading after a successful connect puts the saved values back into the lists
                ' that were just refilled.
                LoadFormControlValues(Me)
                MsgBox("Connected Successfully")
            End If
        Catch ex As Exception
            MsgBox("Unhandled error connecting to database", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
        End Try

    End Sub
    ''' <summary>
    ''' This returns False only if setting visibility throws, and both callers ignore the result.
    ''' </summary>
    Protected Function showDetailPanels(ByVal bShowPanels As Boolean) As Boolean
        Try
            grpPanel3.Visible = bShowPanels
            grpPanel3.Visible = bShowPanels
            grpPanel4.Visible = bShowPanels
            showDetailPanels = True
        Catch ex As Exception
            showDetailPanels = False
        End Try
    End Function


    Private Sub use_ssl_SelectedIndexChanged(sender As Object, e As EventArgs) Handles use_ssl.SelectedIndexChanged
        Try
            ' The selected item's value must parse as a Boolean. If it does not, or nothing is
            ' selected, the certificate controls keep their current visibility.
            Dim bShow As Boolean = Boolean.Parse(use_ssl.SelectedItem.value)
            btnBrowsePFX.Visible = bShow
            pfx_cert.Visible = bShow
            labPFX.Visible = bShow
        Catch ex As Exception

        End Try
    End Sub

    Private Sub lblFTP_Click(sender As Object, e As EventArgs) Handles lblFTP.Click
        SlidePanels(OPTIONS_PANEL_FTP, Me, grpPanel1, OPTIONS_TOTAL_PANELS)
    End Sub

    Private Sub transfer_images_SelectedIndexChanged(sender As Object, e As EventArgs) Handles transfer_images.SelectedIndexChanged
        ' As with use_ssl, the selected value is parsed as a Boolean, and it shows or hides all
        ' the thumbnail and image size fields together.
        Dim bShow As Boolean = Boolean.Parse(transfer_images.SelectedItem.value)
        lblThumbnail.Visible = bShow
        thumbnail_width.Visible = bShow
        lblThumbnailX.Visible = bShow
        thumbnail_height.Visible = bShow
        lblImage.Visible = bShow
        image_width.Visible = bShow
        lblImageX.Visible = bShow
        image_height.Visible = bShow


    End Sub
End Class
End Namespace
