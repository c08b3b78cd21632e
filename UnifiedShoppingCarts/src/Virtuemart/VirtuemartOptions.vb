' Runs a multi-panel settings dialog for a shopping-cart connection. It stores database, FTP,
' category, customer, item and sales options through LoadFormControlValues and
' SaveFormControlValues. On load, LoadFormFields fills fixed choice lists and builds SQLCombos,
' which pairs list controls with queries against the cart's tables. ConnectMYSQL then opens MySQL
' with the stored settings and fills those controls. The Departments, Items and Sales panels stay
' visible only when that connection succeeds. The side labels slide between panels, and Test
' Connection saves the settings and repeats the same build, connect and fill sequence.
Imports RalleBex.Tables

Namespace Virtuemart
Partial Public Class VirtuemartOptions
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Holds the control references that SetupPanels uses. Load assigns them again after the
    ''' controls exist, because a field initializer can run before the designer creates them.
    ''' </summary>
    Private FormObjects As New OptionsFormObjects With {.CancelButton = btnCancel, .OKButton = btnOK, .FullForm = Me, .FirstPanel = grpPanel1}
    ''' <summary>
    ''' Each entry reads "control|query|blank caption|id column|name column", and LoadFormFields
    ''' joins entries with "}". The query text must therefore contain neither separator character.
    ''' </summary>
    Protected Friend SQLCombos() As String
    ''' <summary>
    ''' A single connection object is reused by every ConnectMYSQL call, including repeats from Test
    ''' Connection.
    ''' </summary>
    Private clMySQLDB As New clsMYSQL_NET
    Public Property PROFILE_PATH As String
        Get
            Return _PROFILE_PATH
        End Get
        Set(value As String)
            _PROFILE_PATH = value
        End Set
    End Property
    ''' <summary>
    ''' Set this before Load, because the setter passes the registry key to clEncryption, which
    ''' ConnectMYSQL uses to decrypt the stored password.
    ''' </summary>
    Public Property REGKEY_OPTIONS As PrisaVel.Crypting.EncryptionProperties
        Get
            Return _REGKEY_OPTIONS
        End Get
        Set(value As PrisaVel.Crypting.EncryptionProperties)
            _REGKEY_OPTIONS = value
            clEncryption.RegistryKey = value.RegistryKey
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
    Private Sub btnBrowsePFX_Click(sender As System.Object, e As System.EventArgs) Handles btnBrowsePFX.Click

        ' The dialog starts with the current path in FileName. If the user cancels, FileName keeps
        ' that path, so the text box ends up unchanged.
        With OpenFileDialog1
            .FileName = pfx_cert.Text
            .Filter = "Certificate Files (*.PFX)|*.PFX|All Files (*.*)|*.*"
            .DefaultExt = "pfx"
            .ShowDialog()
            If .FileName <> "" Then pfx_cert.Text = .FileName
        End With

    End Sub

    Private Sub lblSales_Click(sender As System.Object, e As System.EventArgs) Handles lblSales.Click
        ' Each section label passes its panel number to SlidePanels, along with
        ' OPTIONS_TOTAL_PANELS as the upper bound.
        SlidePanels(OPTIONS_PANEL_SALES, Me, grpPanel1, OPTIONS_TOTAL_PANELS)
    End Sub
    Private Sub lblItems_Click(sender As System.Object, e As System.EventArgs) Handles lblItems.Click
        SlidePanels(OPTIONS_PANEL_ITEMS, Me, grpPanel1, OPTIONS_TOTAL_PANELS)
    End Sub

    Private Sub lblDepartments_Click(sender As System.Object, e As System.EventArgs) Handles lblDepartments.Click
        SlidePanels(OPTIONS_PANEL_DEPARTMENTS, Me, grpPanel1, OPTIONS_TOTAL_PANELS)
    End Sub

    Private Sub lblConnection_Click(sender As System.Object, e As System.EventArgs) Handles lblConnection.Click
        SlidePanels(OPTIONS_PANEL_CONNECTION, Me, grpPanel1, OPTIONS_TOTAL_PANELS)
    End Sub


    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        Close()
    End Sub

    Private Sub btnOK_Click(sender As System.Object, e As System.EventArgs) Handles btnOK.Click
        ' Saving happens only on OK, so Cancel discards every edit made since the values were
        ' loaded or last tested.
        SaveFormControlValues(Me)
        Close()
    End Sub

    ''' <summary>
    ''' These panel numbers are passed to SlidePanels. OPTIONS_TOTAL_PANELS must equal the highest
    ''' number, which is currently 6.
    ''' </summary>
    Public Const OPTIONS_PANEL_CONNECTION As Integer = 1
    Public Const OPTIONS_PANEL_FTP As Integer = 2
    Public Const OPTIONS_PANEL_DEPARTMENTS As Integer = 3
    Public Const OPTIONS_PANEL_CUSTOMERS As Integer = 4
    Public Const OPTIONS_PANEL_ITEMS As Integer = 5
    Public Const OPTIONS_PANEL_SALES As Integer = 6
    Public Const OPTIONS_TOTAL_PANELS As Integer = 6


    Private Sub frmOptions_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try

            FormObjects.CancelButton = btnCancel
            FormObjects.OKButton = btnOK
            FormObjects.FirstPanel = grpPanel1
            SetupPanels(FormObjects, OPTIONS_TOTAL_PANELS)
            CenterToParent()

            ' The order matters. Drivers and query lists are prepared first, ConnectMYSQL fills
            ' the lists, and saved values are applied last so stored selections can find their
            ' items.
            clCommon.LoadSQLDrivers(driver)
            LoadFormFields()
            ' If the connection fails, the detail panels are hidden instead of showing empty
            ' lists.
            showDetailPanels(ConnectMYSQL)

            If Not LoadFormControlValues(Me) Then
                MsgBox("Unable to load form values", vbExclamation)
            End If
        Catch ex As Exception
            MsgBox("Unable to load form values", vbExclamation)
        End Try
    End Sub

    Protected Sub LoadFormFields()
        ' Settings live under the profile path, "ShoppingCart", this form's Tag and the first
        ' panel's Tag. Both Tags must be set, or ToString throws into the outer Catch.
        Dim sKeys() As String = {PROFILE_PATH, "ShoppingCart", Tag.ToString, grpPanel1.Tag.ToString()}
        Dim clsComboItems As New PrisaVel.ComboBoxLists

        Try
            ' For the Yes/No lists, the third piece of each entry is "True" or "False". The
            ' SelectedIndexChanged handlers pass the selected value to Boolean.Parse, which
            ' accepts those strings.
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

            ' The stored prefix is reduced to letters, digits, underscore and $ before being put
            ' into SQL. For example, "my-db." becomes "mydb", and a missing value gives an empty
            ' prefix.
            Dim sTblPrefix As Object = System.Text.RegularExpressions.Regex.Replace(CStr(clCommon.GetRegValue(sKeys, "table_prefix", "")), "[^A-Za-z0-9_$]", "")
            Dim sSQL As String
            Dim sItems As String = ""

            Try
                ' The leading "|" separates the query from the control name. REPLACE trims the
                ' language-key prefix, so 'COM_VIRTUEMART_ORDER_STATUS_PENDING' is shown as
                ' 'PENDING'.
                sSQL = "|SELECT order_status_code AS id, REPLACE(order_status_name, 'COM_VIRTUEMART_ORDER_STATUS_', '') AS name FROM " & sTblPrefix & "virtuemart_orderstates"
                ' All three status lists share one query. The trailing "||id|name" means no blank
                ' caption, with ids and names taken from columns id and name.
                sItems = "order_status" & sSQL & "||id|name}" &
                            "transferred_status" & sSQL & "||id|name}" &
                            "cancelled_status" & sSQL & "||id|name}"

                sSQL = "|SELECT virtuemart_userfield_id AS id, name FROM " & sTblPrefix & "virtuemart_userfields WHERE type = 'select'"
                sItems &= "industry_id" & sSQL & "||id|name}"

                ' DESCRIBE returns one row per column of the orders table. Both id and name come
                ' from its field column, and " - Select - " is added as the blank first choice.
                sSQL = "|DESCRIBE " & sTblPrefix & "virtuemart_orders"
                sItems &= "po_field" & sSQL & "| - Select - |field|field}"

                sSQL = "|SELECT virtuemart_shoppergroup_id AS id, shopper_group_name AS name FROM " & sTblPrefix & "virtuemart_shoppergroups WHERE published = 1 "
                sItems &= "account_shoppergroup_id" & sSQL & "||id|name}"

                sSQL = "|SELECT id, title AS name FROM " & sTblPrefix & "usergroups ORDER BY name "
                sItems &= "shopper_group_id" & sSQL & "||id|name}"

                ' The UNION supplies a row with id 0, so "no template" is a real choice that saves
                ' as 0.
                sSQL = "|SELECT 0 AS id, ' - Select Template ' AS name UNION SELECT id, title AS name FROM " & sTblPrefix & "content ORDER BY name"
                sItems &= "description_template_id" & sSQL & "||id|name}"

                sSQL = "|SELECT 0 AS id, ' - Select Warranty Field ' AS name UNION SELECT virtuemart_custom_id AS id, custom_title AS name FROM " & sTblPrefix & "virtuemart_customs ORDER BY name"
                sItems &= "warranty_field_id" & sSQL & "||id|name}"

                sSQL = "|SELECT 0 AS id, ' - Select Addon Field ' AS name UNION SELECT virtuemart_custom_id AS id, custom_title AS name FROM " & sTblPrefix & "virtuemart_customs ORDER BY name"
                sItems &= "addon_product_field" & sSQL & "||id|name}"

            Catch ex As Exception
                ' If building the query list fails, sItems is cleared, and SQLCombos becomes a
                ' single empty entry that fills nothing.
                sItems = ""
            End Try

            ' The trailing "}" leaves an empty final entry after Split.
            SQLCombos = Split(sItems, "}")
        Catch ex As Exception
            MsgBox("Unhandled Error loading myob options, " & ex.Message, vbExclamation)
        End Try
    End Sub

    Protected Sub HideShowImageDimensions()
        Dim bDisplayDimensions As Boolean = False
        ' With no selection, the dimension fields stay hidden. The value must be "True" or "False"
        ' for Boolean.Parse to succeed.
        If Not IsNothing(resize_images.SelectedItem) Then bDisplayDimensions = Boolean.Parse(resize_images.SelectedItem.value)

        lblThumbnail.Visible = bDisplayDimensions
        thumbnail_width.Visible = bDisplayDimensions
        lblThumbnailX.Visible = bDisplayDimensions
        thumbnail_height.Visible = bDisplayDimensions

        lblImage.Visible = bDisplayDimensions
        image_width.Visible = bDisplayDimensions
        lblImageX.Visible = bDisplayDimensions
        image_height.Visible = bDisplayDimensions
    End Sub

    ''' <summary>
    ''' Returns False when the connection cannot be opened or an exception occurs. A failure in one
    ''' list shows a message naming that control, and the loop carries on with the next entry.
    ''' </summary>
    Protected Function ConnectMYSQL() As Boolean
        Try
            ' Reads the same settings path that LoadFormFields and the save routines use, so Test
            ' Connection must save before calling this method.
            Dim sKeys() As String = {PROFILE_PATH, "ShoppingCart", Tag.ToString, grpPanel1.Tag.ToString()}
            Dim sItems As String
            Dim sParams() As String
            Dim sCaption As String = ""
            Dim rsData As ADODB.Recordset
            Dim cntl As Object
            Dim clsItem As New PrisaVel.ComboItem
            Dim sTable As String
            Dim sNothingItem As String

            'Connect to MYSQL
            Dim clsParams As New RalleBex.GEMysqlParams With {
            .Database = clCommon.GetRegValue(sKeys, "database", ""),
            .Driver = clCommon.GetRegValue(sKeys, "driver", ""),
            .Password = clEncryption.decrypt_string(clCommon.GetRegValue(sKeys, "password", ""), REGKEY_OPTIONS),
            .PFXCertificate = clCommon.GetRegValue(sKeys, "pfx_cert", ""),
            .Port = clCommon.GetRegValue(sKeys, "port", ""),
            .Server = clCommon.GetRegValue(sKeys, "server", ""),
            .SSLConnect = clCommon.GetRegValue(sKeys, "use_ssl", ""),
            .Username = clCommon.GetRegValue(sKeys, "username", "")}

            If clMySQLDB.NewConnect(clsParams) Then
                'apply values from my sql to the combos where they exist
                If Not SQLCombos Is Nothing Then

                    For Each sItems In SQLCombos
                        Try
                            ' For example, "order_status|SELECT ...||id|name" splits into five
                            ' parts: control "order_status", the query, an empty blank caption, id
                            ' column "id" and name column "name".
                            sParams = Split(sItems, "|")
                            Dim sIDField As String = "id"
                            Dim sNameField As String = "name"
                            If sParams.Count > 2 Then sIDField = sParams(3)
                            If sParams.Count > 3 Then sNameField = sParams(4)
                            sCaption = sParams(0)
                            ' Entries whose named control is not found on the form are skipped
                            ' silently.
                            cntl = clCommon.getControlFromName(Me, sCaption)
                            If Not cntl Is Nothing Then
                                sTable = sParams(1)
                                Try
                                    sNothingItem = sParams(2)
                                Catch etmp As Exception
                                    sNothingItem = ""
                                End Try
                                rsData = clMySQLDB.GetRecordset(sTable, "")
                                ' Only combo boxes and list boxes are filled. Any other control
                                ' type gets no rows, though it can still receive the blank first
                                ' item.
                                Select Case cntl.GetType.Name.ToUpper.Trim
                                    Case "COMBOBOX"
                                        clCommon.LoadComboItems(cntl, rsData, sIDField, sNameField, "", "")
                                    Case "LISTBOX"
                                        clCommon.LoadListItems(cntl, rsData, sIDField, sNameField)
                                End Select
                                'If the display name has been specified add the item to the first position in the selectbox
                                If sNothingItem <> "" Then
                                    clsItem.value = ""
                                    clsItem.id = "0"
                                    clsItem.name = sNothingItem
                                    cntl.Items.Insert(0, clsItem)
                                End If
                            End If
                        Catch e As Exception
                            MsgBox("Unable to load details for " & sCaption & ".", vbExclamation)
                        End Try
                    Next
                End If

                Return True
            Else
                Return False
            End If
        Catch e As Exception
            MsgBox("Unable to connect to MYSQL, " & e.Message, vbExclamation)
            Return False
        End Try

    End Function

    Private Sub cmdTest_Click(sender As System.Object, e As System.EventArgs) Handles cmdTest.Click
        Dim bSuccess As Boolean
        Try
            ' Settings are saved first because ConnectMYSQL reads them from storage, and the
            ' lists' SQL is built again from the saved table prefix.
            SaveFormControlValues(Me)
            LoadFormFields()
            ' The prefix is also published on modVirtuemart, taken as typed in the text box, not
            ' in the filtered form used in LoadFormFields.
            modVirtuemart.JOOMLA_TABLE_HEADER = table_prefix.Text
            bSuccess = ConnectMYSQL()
            ' A failed test hides the detail panels again, while a success reveals them.
            showDetailPanels(bSuccess)
            If bSuccess Then
                ' The lists have just been refilled, so the saved values are applied again to
                ' restore the selections.
                LoadFormControlValues(Me)
                MsgBox("Connected Successfully")
            End If

        Catch ex As Exception
            MsgBox("Unhandled error connecting to database", vbExclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Only the Departments, Items and Sales panels depend on the connection. The connection and
    ''' FTP panels always stay visible.
    ''' </summary>
    Protected Function showDetailPanels(ByVal bShowPanels As Boolean) As Boolean
        Try
            grpPanel3.Visible = bShowPanels
            grpPanel5.Visible = bShowPanels
            grpPanel6.Visible = bShowPanels
            Return True
        Catch e As Exception
            Return False
        End Try
    End Function


    Private Sub use_ssl_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles use_ssl.SelectedIndexChanged
        Try
            ' When nothing is selected, SelectedItem is Nothing. The empty Catch then leaves the
            ' certificate controls as they were.
            Dim bUseSSL As Boolean = Boolean.Parse(use_ssl.SelectedItem.value)

            btnBrowsePFX.Visible = bUseSSL
            pfx_cert.Visible = bUseSSL
            labPFX.Visible = bUseSSL
        Catch ex As Exception

        End Try
    End Sub

    Private Sub lblFTP_Click(sender As System.Object, e As System.EventArgs) Handles lblFTP.Click
        SlidePanels(OPTIONS_PANEL_FTP, Me, grpPanel1, OPTIONS_TOTAL_PANELS)
    End Sub

    Private Sub transfer_images_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles transfer_images.SelectedIndexChanged
        ' This shows or hides only the resize choice and its label. The dimension boxes still
        ' follow the resize_images selection through HideShowImageDimensions.
        lblresize_images.Visible = Boolean.Parse(transfer_images.SelectedItem.value)
        resize_images.Visible = lblresize_images.Visible
    End Sub

    Private Sub resize_images_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles resize_images.SelectedIndexChanged
        HideShowImageDimensions()
    End Sub

    Private Sub lblCustomers_Click(sender As System.Object, e As System.EventArgs) Handles lblCustomers.Click
        SlidePanels(OPTIONS_PANEL_CUSTOMERS, Me, grpPanel1, OPTIONS_TOTAL_PANELS)
    End Sub

    ''' <summary>
    ''' Connection fields do nothing as they are typed. Their values reach storage only through
    ''' SaveFormControlValues, when OK or Test Connection is pressed.
    ''' </summary>
    Private Sub database_TextChanged(sender As System.Object, e As System.EventArgs) Handles database.TextChanged

    End Sub

    Private Sub username_TextChanged(sender As System.Object, e As System.EventArgs) Handles username.TextChanged

    End Sub

    Private Sub password_TextChanged(sender As System.Object, e As System.EventArgs) Handles password.TextChanged

    End Sub

    Private Sub port_TextChanged(sender As System.Object, e As System.EventArgs) Handles port.TextChanged

    End Sub

    Private Sub driver_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles driver.SelectedIndexChanged

    End Sub

    Private Sub Label1_Click(sender As System.Object, e As System.EventArgs) Handles Label1.Click

    End Sub

    Private Sub labMYSQLPort_Click(sender As System.Object, e As System.EventArgs) Handles labMYSQLPort.Click

    End Sub

    Private Sub labMYSQLPassword_Click(sender As System.Object, e As System.EventArgs) Handles labMYSQLPassword.Click

    End Sub

    Private Sub labMYSQLUsername_Click(sender As System.Object, e As System.EventArgs) Handles labMYSQLUsername.Click

    End Sub

    Private Sub Label2_Click(sender As System.Object, e As System.EventArgs) Handles Label2.Click

    End Sub

    Private Sub Label4_Click(sender As System.Object, e As System.EventArgs) Handles Label4.Click

    End Sub

    Private Sub server_TextChanged(sender As System.Object, e As System.EventArgs) Handles server.TextChanged

    End Sub


End Class
End Namespace
