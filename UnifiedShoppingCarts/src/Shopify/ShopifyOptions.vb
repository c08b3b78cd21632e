' A settings form for one shopping-cart profile, with six panels that the label clicks switch
' between through SlidePanels. On load it sets up the panels and fills fixed Yes/No lists. It also
' builds SQLCombos, a list of query specs that ConnectMYSQL later runs against a MySQL shop
' database to fill status, group, template and custom-field pickers. Saved control values are then
' loaded into the form. OK and the Shopify test both save the control values, and the test shows
' the detail panels only when the shop returns its product list. The stored settings are read with
' clCommon.GetRegValue under one four-part section path.
Imports PrisaVel
Imports PrisaVel.General
Imports PrisaVel.Crypting
Imports System.Security.Cryptography

Namespace Shopify
Public Class ShopifyOptions

#Region "Form Functions"
    ''' <summary>
    ''' VB runs field initializers after MyBase.New and before InitializeComponent, so the button
    ''' and panel references captured here are still Nothing; frmOptions_Load assigns them again.
    ''' </summary>
    Private FormObjects As OptionsFormObjects _
        = New OptionsFormObjects With {.CancelButton = btnCancel, .OKButton = btnOK, .FullForm = Me, .FirstPanel = grpPanel1}

    ''' <summary>
    ''' Each element is one spec of the form control|query|placeholder|idField|nameField.
    ''' LoadFormFields fills it and ConnectMYSQL reads it.
    ''' </summary>
    Protected Friend SQLCombos As String()

    ''' <summary>
    ''' Panel numbers for SlidePanels, running from 1 to 6; OPTIONS_TOTAL_PANELS must stay equal to
    ''' the highest panel number.
    ''' </summary>
    Public Const OPTIONS_PANEL_CONNECTION As Integer = 1
    Public Const OPTIONS_PANEL_FTP As Integer = 2
    Public Const OPTIONS_PANEL_DEPARTMENTS As Integer = 3
    Public Const OPTIONS_PANEL_CUSTOMERS As Integer = 4
    Public Const OPTIONS_PANEL_ITEMS As Integer = 5
    Public Const OPTIONS_PANEL_SALES As Integer = 6
    Public Const OPTIONS_TOTAL_PANELS As Integer = 6

#Region "Form Properties"
    ''' <summary>
    ''' First element of the settings section path used by LoadFormFields and ConnectMYSQL.
    ''' </summary>
    Public Property PROFILE_PATH() As String
        Get
            Return _PROFILE_PATH
        End Get
        Set(ByVal Value As String)
            _PROFILE_PATH = Value
        End Set
    End Property
    Public Property REGKEY_OPTIONS() As EncryptionProperties
        Get
            Return _REGKEY_OPTIONS
        End Get
        Set(ByVal Value As EncryptionProperties)
            _REGKEY_OPTIONS = Value
            ' The key is passed to clEncryption here, so this property must be set before
            ' ConnectMYSQL decrypts the stored password.
            clEncryption.RegistryKey = Value.RegistryKey
        End Set
    End Property
    Public Property CURRENT_SCREEN_SCALING() As Double
        Get
            Return _CURRENT_SCREEN_SCALING
        End Get
        Set(ByVal Value As Double)
            _CURRENT_SCREEN_SCALING = Value
        End Set
    End Property
#End Region

    Private clMySQLDB As RalleBex.Tables.clsMYSQL_NET

    Public Sub New()
        MyBase.New()

        ' Created once per form, before InitializeComponent, so that ConnectMYSQL can open
        ' connections on it.
        clMySQLDB = New RalleBex.Tables.clsMYSQL_NET

        InitializeComponent()
    End Sub

    Private Sub btnBrowsePFX_Click(sender As Object, e As EventArgs) Handles btnBrowsePFX.Click
        With OpenFileDialog1
            ' The dialog opens on the current certificate path.
            .FileName = pfx_cert.Text
            .Filter = "Certificate Files (*.PFX)|*.PFX|All Files (*.*)|*.*"
            .DefaultExt = "pfx"
            .ShowDialog()

            ' The dialog result is not checked: after a cancel, FileName still holds the path
            ' preset above, so the text box keeps its old value.
            If .FileName <> "" Then
                pfx_cert.Text = .FileName
            End If
        End With
    End Sub
    Private Sub lblSales_Click(sender As Object, e As EventArgs) Handles lblSales.Click
        ' The label handlers differ only in the panel number they pass to SlidePanels.
        SlidePanels(OPTIONS_PANEL_SALES, Me, grpPanel1, OPTIONS_TOTAL_PANELS)
    End Sub
    Private Sub lblItems_Click(sender As Object, e As EventArgs) Handles lblItems.Click
        SlidePanels(OPTIONS_PANEL_ITEMS, Me, grpPanel1, OPTIONS_TOTAL_PANELS)
    End Sub
    Private Sub lblDepartments_Click(sender As Object, e As EventArgs) Handles lblDepartments.Click
        SlidePanels(OPTIONS_PANEL_DEPARTMENTS, Me, grpPanel1, OPTIONS_TOTAL_PANELS)
    End Sub
    Private Sub lblConnection_Click(sender As Object, e As EventArgs) Handles lblConnection.Click
        SlidePanels(OPTIONS_PANEL_CONNECTION, Me, grpPanel1, OPTIONS_TOTAL_PANELS)
    End Sub
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' Closes without saving, so edits made since the last save are lost.
        Me.Close()
    End Sub
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' Control values are saved before the form closes, which makes OK the only path out of the
        ' form that saves the values.
        SaveFormControlValues(Me)
        Me.Close()
    End Sub
    Private Sub frmOptions_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' These references replace the Nothing values captured by the field initializer, now
            ' that InitializeComponent has created the controls.
            FormObjects.CancelButton = btnCancel
            FormObjects.OKButton = btnOK
            FormObjects.FirstPanel = grpPanel1

            SetupPanels(FormObjects, OPTIONS_TOTAL_PANELS)
            CenterToParent()
            ' Fills the driver and Yes/No lists and builds SQLCombos before the saved control
            ' values are loaded further down.
            LoadFormFields()
            ' Panels 3, 5 and 6 start out visible; a failed connection test hides them again.
            showDetailPanels(True)

            ' A False result and any exception in the steps above both show the same warning, and
            ' the form still opens.
            If Not LoadFormControlValues(Me) Then
                MsgBox("Unable to load form values", MsgBoxStyle.Exclamation)
            End If

        Catch ex As Exception
            MsgBox("Unable to load form values", MsgBoxStyle.Exclamation)
        End Try
    End Sub
    Protected Sub LoadFormFields()
        ' Section path: the profile, "ShoppingCart", the form's Tag, then the first panel's Tag.
        ' ConnectMYSQL builds the same path, so both methods read the same stored settings.
        Dim sSection() As String = {_PROFILE_PATH, "ShoppingCart", Me.Tag.ToString, Me.grpPanel1.Tag.ToString}
        Dim oCL = New ComboBoxLists
        Dim sTablePrefix As Object
        Dim sSQL As String

        Try
            clCommon.LoadSQLDrivers(driver)

            ' Each comma-separated entry holds three |-separated parts. The last part (for example
            ' True or False) is what the SelectedIndexChanged handlers read through
            ' SelectedItem.value and pass to Boolean.Parse.
            AddToComboList("virtuemart_version", "0|Virtuemart 2.x|2,1|Virtuemart 3.x|3")
            AddToComboList("use_ssl", "0|No|False,1|Yes|True")
            AddToComboList("use_passive", "0|No|False,1|Yes|True")
            AddToComboList("reorder_categories", "0|No|False,1|Yes|True")
            AddToComboList("items_per_row", "0|None|0,1|1|1,2|2|2,3|3|3,4|4|4,5|5|5,6|6|6")
            AddToComboList("special_is_featured", "0|No|False,1|Yes|True")
            AddToComboList("new_cust_to_group", "0|No|False,1|Yes|True")
            AddToComboList("add_date_to_slug", "0|No|False,1|Yes|True")
            AddToComboList("discount_as_group", "0|No|False,1|Yes|True")
            AddToComboList("transfer_images", "0|No|False,1|Yes|True")
            AddToComboList("resize_images", "0|No|False,1|Yes|True")
            AddToComboList("update_categories_on_existing", "0|No|False,1|Yes|True")
            AddToComboList("sync_all_customers", "0|Customers with Invoices|False,1|Sync All Customers|True")

            sTablePrefix = clCommon.GetRegValue(sSection, "table_prefix", "")
            ' Only letters, digits and underscores are kept before the prefix is joined into table
            ' names. For example, "jos_ 1;" becomes "jos_1".
            sTablePrefix = System.Text.RegularExpressions.Regex.Replace(Convert.ToString(sTablePrefix), "[^A-Za-z0-9_]", "")

            'Load table prefix combos from MYSQL Database
            sSQL = ""
            Try
                Dim sStateSQL As String = ""

                sStateSQL = "|SELECT order_status_code AS id, REPLACE(order_status_name, 'COM_VIRTUEMART_ORDER_STATUS_', '') AS name FROM " & sTablePrefix & "virtuemart_orderstates"
                ' {0} inserts the query, which already starts with "|", and "}}" gives a literal
                ' "}". With the prefix "jos_", the first spec becomes "order_status|SELECT ...
                ' FROM jos_virtuemart_orderstates||id|name}", which has an empty placeholder and
                ' id/name columns. The same query feeds three combos.
                sSQL = String.Format("order_status{0}||id|name}}" &
                                     "transferred_status{0}||id|name}}" &
                                     "cancelled_status{0}||id|name}}",
                                     sStateSQL)

                sStateSQL = "|SELECT virtuemart_userfield_id AS id, name FROM " & sTablePrefix & "virtuemart_userfields WHERE type = 'select'"
                sSQL &= String.Format("industry_id{0}||id|name}}",
                                      sStateSQL)

                sStateSQL = "|DESCRIBE " & sTablePrefix & "virtuemart_orders"
                ' DESCRIBE returns one row per column, so both the id column and the name column
                ' are "field", and " - Select - " is added as the first item.
                sSQL &= String.Format("po_field{0}| - Select - |field|field}}",
                                      sStateSQL)

                sStateSQL = "|SELECT virtuemart_shoppergroup_id AS id, shopper_group_name AS name FROM " & sTablePrefix & "virtuemart_shoppergroups WHERE published = 1 "
                sSQL &= String.Format("account_shoppergroup_id{0}||id|name}}",
                                      sStateSQL)

                sStateSQL = "|SELECT id, title AS name FROM " & sTablePrefix & "usergroups ORDER BY name "
                sSQL &= String.Format("shopper_group_id{0}||id|name}}",
                                      sStateSQL)

                ' The UNION supplies an id 0 row as the "no template" choice, sorted in with the
                ' real titles by name.
                sStateSQL = "|SELECT 0 AS id, ' - Select Template ' AS name UNION SELECT id, title AS name FROM " & sTablePrefix & "content ORDER BY name"
                sSQL &= String.Format("description_template_id{0}||id|name}}",
                                      sStateSQL)

                sStateSQL = "|SELECT 0 AS id, ' - Select Warranty Field ' AS name UNION SELECT virtuemart_custom_id AS id, custom_title AS name FROM " & sTablePrefix & "virtuemart_customs ORDER BY name"
                sSQL &= String.Format("warranty_field_id{0}||id|name}}",
                                      sStateSQL)

                sStateSQL = "|SELECT 0 AS id, ' - Select Addon Field ' AS name UNION SELECT virtuemart_custom_id AS id, custom_title AS name FROM " & sTablePrefix & "virtuemart_customs ORDER BY name"
                sSQL &= String.Format("addon_product_field{0}||id|name}}",
                                      sStateSQL)

            Catch ex As Exception
                ' Any error while building the specs clears them all, so ConnectMYSQL then fills
                ' no combos.
                sSQL = ""
            End Try
            ' Every spec ends in "}", so the split also leaves an empty last element.
            SQLCombos = Split(sSQL, "}")

        Catch ex As Exception
            MsgBox("Unhandled Error loading myob options, " & ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub
    ''' <summary>
    ''' Shows the thumbnail and image size inputs only when transfer_images has a selection and the
    ''' value of resize_images parses as True. Otherwise they are hidden.
    ''' </summary>
    Protected Sub HideShowImageDimensions()
        Dim bSetVisible As Boolean = False

        If Not IsNothing(transfer_images.SelectedItem) Then
            bSetVisible = Boolean.Parse(resize_images.SelectedItem.value)
        End If

        lblThumbnail.Visible = bSetVisible
        thumbnail_width.Visible = bSetVisible
        lblThumbnailX.Visible = bSetVisible
        thumbnail_height.Visible = bSetVisible

        lblImage.Visible = bSetVisible
        image_width.Visible = bSetVisible
        lblImageX.Visible = bSetVisible
        image_height.Visible = bSetVisible
    End Sub
    ''' <summary>
    ''' Opens a MySQL connection from the stored profile settings and, if it succeeds, fills every
    ''' control named in SQLCombos from its query. Returns True when the connection opens, even if
    ''' some specs fail, and False when the connection is refused or an exception occurs.
    ''' </summary>
    Protected Function ConnectMYSQL() As Boolean
        Try
            Dim sSection() As String = {_PROFILE_PATH, "ShoppingCart", Me.Tag.ToString, Me.grpPanel1.Tag.ToString}
            Dim sSQL As String
            Dim table_values() As String
            Dim Value As String
            Dim SQLText As String = ""
            Dim oCN As ADODB.Recordset
            Dim cboCurrent As Object
            Dim oCombo As New ComboItem
            Dim sMessage As String

            Dim oParams As New RalleBex.GEMysqlParams With {
                .Database = clCommon.GetRegValue(sSection, "database", ""),
                .Driver = clCommon.GetRegValue(sSection, "driver", ""),
                .Password = clEncryption.decrypt_string(clCommon.GetRegValue(sSection, "password", ""), REGKEY_OPTIONS),
                .PFXCertificate = clCommon.GetRegValue(sSection, "pfx_cert", ""),
                .Port = clCommon.GetRegValue(sSection, "port", ""),
                .Server = clCommon.GetRegValue(sSection, "server", ""),
                .SSLConnect = clCommon.GetRegValue(sSection, "use_ssl", ""),
                .Username = clCommon.GetRegValue(sSection, "username", "")
            }

            If clMySQLDB.NewConnect(oParams) Then
                If SQLCombos IsNot Nothing Then
                    For Each sSQL In SQLCombos
                        Try
                            ' Using the po_field spec as an example: parts 0 to 4 are "po_field",
                            ' "DESCRIBE jos_virtuemart_orders", " - Select - ", "field" and
                            ' "field".
                            table_values = Split(sSQL, "|")
                            Dim sIDField As String = "id"
                            Dim sNameField As String = "name"

                            ' The id and name columns default to "id" and "name" when the spec has
                            ' fewer parts.
                            If table_values.Count > 2 Then sIDField = table_values(3)
                            If table_values.Count > 3 Then sNameField = table_values(4)

                            SQLText = table_values(0)
                            ' Specs whose first part names no control on the form are skipped
                            ' without a message.
                            cboCurrent = clCommon.getControlFromName(Me, SQLText)
                            If cboCurrent IsNot Nothing Then
                                Value = table_values(1)

                                Try
                                    sMessage = table_values(2)

                                Catch ex As Exception
                                    sMessage = ""

                                End Try
                                oCN = clMySQLDB.GetRecordset(Value, "")
                                ' Only ComboBox and ListBox controls get query rows. Other control
                                ' types still receive the placeholder insert below.
                                Select Case cboCurrent.GetType.Name.ToUpper.Trim
                                    Case "COMBOBOX"
                                        clCommon.LoadComboItems(cboCurrent, oCN, sIDField, sNameField, "", "")

                                    Case "LISTBOX"
                                        clCommon.LoadListItems(cboCurrent, oCN, sIDField, sNameField)
                                End Select

                                ' The placeholder goes in at index 0 with id "0" and an empty
                                ' value, ahead of the query rows.
                                If sMessage <> "" Then
                                    oCombo.value = ""
                                    oCombo.id = "0"
                                    oCombo.name = sMessage

                                    cboCurrent.Items.Insert(0, oCombo)
                                End If
                            End If

                        Catch ex As Exception
                            ' A failing spec shows a message, and the loop continues with the next
                            ' spec.
                            MsgBox("Unable to load details for " & SQLText & ".", MsgBoxStyle.Exclamation)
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
    Private Sub cmdTest_Click(sender As Object, e As EventArgs) Handles cmdTest.Click
        Try
            Dim bConnected As Boolean

            ' The values are saved before testing, so the entered settings are kept whether or not
            ' the connection succeeds.
            SaveFormControlValues(Me)

            ' Connected means the shop listed its products for the entered URL and token.
            Dim oConnection As New Connection
            If oConnection.Connect(New RalleBex.GEShopifyParams With {.URL = api_url.Text, .token = token.Text, .api_key = api_key.Text, .api_secret = api_secret.Text}) Then
                bConnected = Not IsNothing(New Tables.product With {._ShopifyConnection = oConnection}.GetRecords())
            End If
            ' The detail panels follow the test result: they are shown on success and hidden on
            ' failure.
            showDetailPanels(bConnected)
            If bConnected Then
                ' After a successful connection the saved values are loaded into the form again.
                LoadFormControlValues(Me)
                MsgBox("Connected Successfully")
            Else
                MsgBox("Unable to connect to Shopify", MsgBoxStyle.Exclamation)
            End If

        Catch ex As Exception
            MsgBox("Unhandled error connecting to database", MsgBoxStyle.Exclamation)
        End Try
    End Sub
    ''' <summary>
    ''' Toggles only panels 3, 5 and 6, and returns False if changing their visibility throws.
    ''' </summary>
    Protected Function showDetailPanels(bShowPanels As Boolean) As Boolean
        Try
            grpPanel3.Visible = bShowPanels
            grpPanel5.Visible = bShowPanels
            grpPanel6.Visible = bShowPanels

            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function
    Private Sub use_ssl_SelectedIndexChanged(sender As Object, e As EventArgs) Handles use_ssl.SelectedIndexChanged
        Try
            ' If the control has no selection, the exception is swallowed and the PFX controls
            ' keep their current visibility.
            Dim bShowPanels As Boolean = Boolean.Parse(use_ssl.SelectedItem.value)

            btnBrowsePFX.Visible = bShowPanels
            pfx_cert.Visible = bShowPanels
            labPFX.Visible = bShowPanels

        Catch ex As Exception

        End Try
    End Sub
    Private Sub lblFTP_Click(sender As Object, e As EventArgs) Handles lblFTP.Click
        SlidePanels(OPTIONS_PANEL_FTP, Me, grpPanel1, OPTIONS_TOTAL_PANELS)
    End Sub

    Private Sub transfer_images_SelectedIndexChanged(sender As Object, e As EventArgs) Handles transfer_images.SelectedIndexChanged
        ' Shows the resize choice only when transfer_images' value parses as True. The size inputs
        ' themselves follow resize_images through HideShowImageDimensions.
        lblresize_images.Visible = Boolean.Parse(transfer_images.SelectedItem.value)
        resize_images.Visible = lblresize_images.Visible
    End Sub
    Private Sub resize_images_SelectedIndexChanged(sender As Object, e As EventArgs) Handles resize_images.SelectedIndexChanged
        HideShowImageDimensions()
    End Sub

    Private Sub lblCustomers_Click(sender As Object, e As EventArgs) Handles lblCustomers.Click
        SlidePanels(OPTIONS_PANEL_CUSTOMERS, Me, grpPanel1, OPTIONS_TOTAL_PANELS)
    End Sub

#End Region

#Region "Connection"
    ''' <summary>
    ''' These handlers are empty. Several are wired to controls other than the ones their names
    ''' suggest: database_TextChanged runs on token, username_TextChanged on api_key and
    ''' password_TextChanged on api_secret.
    ''' </summary>
    Private Sub database_TextChanged(sender As Object, e As EventArgs) Handles token.TextChanged

    End Sub
    Private Sub username_TextChanged(sender As Object, e As EventArgs) Handles api_key.TextChanged

    End Sub
    Private Sub password_TextChanged(sender As Object, e As EventArgs) Handles api_secret.TextChanged

    End Sub
    Private Sub port_TextChanged(sender As Object, e As EventArgs) Handles port.TextChanged

    End Sub
    Private Sub driver_SelectedIndexChanged(sender As Object, e As EventArgs) Handles driver.SelectedIndexChanged

    End Sub
    Private Sub Label1_Click(sender As Object, e As EventArgs) Handles Label1.Click

    End Sub

    Private Sub labMYSQLPort_Click(sender As Object, e As EventArgs) Handles labMYSQLPort.Click

    End Sub

    Private Sub labMYSQLPassword_Click(sender As Object, e As EventArgs) Handles labMYSQLPassword.Click

    End Sub

    Private Sub labMYSQLUsername_Click(sender As Object, e As EventArgs) Handles labMYSQLUsername.Click

    End Sub

    Private Sub Label2_Click(sender As Object, e As EventArgs) Handles Label2.Click

    End Sub

    Private Sub Label4_Click(sender As Object, e As EventArgs) Handles Label4.Click

    End Sub

    ''' <summary>
    ''' Despite its name, this handler is wired to api_url, and it does nothing.
    ''' </summary>
    Private Sub server_TextChanged(sender As Object, e As EventArgs) Handles api_url.TextChanged

    End Sub

#End Region
End Class
End Namespace
