' A Windows Forms options dialog for a shopping-cart connection profile. It is laid out as six
' numbered panels that SetupPanels prepares and SlidePanels switches between when a heading label
' is clicked. On load it fills the combo lists, shows the detail panels and applies saved values
' through LoadFormControlValues, while OK writes the values back with SaveFormControlValues before
' closing. The Test button saves the current entries, tries a connection with the URL, login and
' password boxes, and then shows or hides the detail panels to match the result.
Namespace Splynx
Public Class SPLynxOptions
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Bundles the dialog's buttons, the form and the first panel for the shared panel helpers.
    ''' Load assigns the controls again before SetupPanels reads this object.
    ''' </summary>
    Private FormObjects As New OptionsFormObjects With {.CancelButton = Me.btnCancel, .OKButton = Me.btnOK, .FullForm = Me, .FirstPanel = Me.grpPanel1}
    ''' <summary>
    ''' Panel numbers are passed to SlidePanels as the target index. OPTIONS_TOTAL_PANELS must stay
    ''' equal to the highest panel number, which is 6.
    ''' </summary>
    Public Const OPTIONS_PANEL_CONNECTION As Integer = 1
    Public Const OPTIONS_PANEL_FTP As Integer = 2
    Public Const OPTIONS_PANEL_DEPARTMENTS As Integer = 3
    Public Const OPTIONS_PANEL_CUSTOMERS As Integer = 4
    Public Const OPTIONS_PANEL_ITEMS As Integer = 5
    Public Const OPTIONS_PANEL_SALES As Integer = 6
    Public Const OPTIONS_TOTAL_PANELS As Integer = 6

    Public Property PROFILE_PATH() As String
        Set(ByVal value As String)
            _PROFILE_PATH = value
        End Set
        Get
            PROFILE_PATH = _PROFILE_PATH
        End Get
    End Property

    ''' <summary>
    ''' Setting this also copies its RegistryKey into clEncryption, so later encrypted reads and
    ''' writes use the same key. Because .RegistryKey is read, assigning Nothing would throw.
    ''' </summary>
    Public Property REGKEY_OPTIONS() As PrisaVel.Crypting.EncryptionProperties
        Set(ByVal value As PrisaVel.Crypting.EncryptionProperties)
            _REGKEY_OPTIONS = value
            clEncryption.RegistryKey = value.RegistryKey
        End Set
        Get
            REGKEY_OPTIONS = _REGKEY_OPTIONS
        End Get
    End Property

    Public Property CURRENT_SCREEN_SCALING() As Double
        Set(ByVal value As Double)
            _CURRENT_SCREEN_SCALING = value
        End Set
        Get
            CURRENT_SCREEN_SCALING = _CURRENT_SCREEN_SCALING
        End Get
    End Property

    Private Sub SPLynxOptions_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            FormObjects.CancelButton = btnCancel
            FormObjects.OKButton = btnOK
            FormObjects.FirstPanel = grpPanel1
            ' SetupPanels must run after FormObjects is filled, because it works from the buttons
            ' and first panel stored there.
            SetupPanels(FormObjects, OPTIONS_TOTAL_PANELS)
            CenterToParent()
            ' Combo lists are built before LoadFormControlValues, so saved selections have items
            ' to match against.
            LoadFormFields()
            'Put any manual code changes in subroutine below.
            showDetailPanels(True)
            ' A False result and an exception both end in the same message, and the form still
            ' opens.
            If LoadFormControlValues(Me) = False Then
                MsgBox("Unable to load form values", MsgBoxStyle.Exclamation)
            End If
        Catch ex As Exception
            MsgBox("Unable to load form values", MsgBoxStyle.Exclamation)
        End Try
    End Sub
    ''' <summary>
    ''' Toggles panels 3, 5 and 6 (departments, items, sales) together. It returns False only if
    ''' setting visibility throws.
    ''' </summary>
    Protected Function showDetailPanels(ByVal bShowPanels As Boolean) As Boolean
        Try
            grpPanel3.Visible = bShowPanels
            grpPanel5.Visible = bShowPanels

            grpPanel6.Visible = bShowPanels

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Sub lblSales_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblSales.Click
        SlidePanels(OPTIONS_PANEL_SALES, Me, grpPanel1, OPTIONS_TOTAL_PANELS)
    End Sub

    Private Sub lblItems_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblItems.Click
        SlidePanels(OPTIONS_PANEL_ITEMS, Me, grpPanel1, OPTIONS_TOTAL_PANELS)
    End Sub

    Private Sub lblDepartments_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblDepartments.Click
        SlidePanels(OPTIONS_PANEL_DEPARTMENTS, Me, grpPanel1, OPTIONS_TOTAL_PANELS)
    End Sub

    Private Sub lblConnection_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblConnection.Click
        SlidePanels(OPTIONS_PANEL_CONNECTION, Me, grpPanel1, OPTIONS_TOTAL_PANELS)
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        SaveFormControlValues(Me)
        Me.Close()
    End Sub

    Private Sub cmdTest_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdTest.Click
        Try
            ' Saving first means the entered URL and login are kept even when the connection
            ' attempt fails.
            SaveFormControlValues(Me)
            ' Connected means the shop issued an admin token for the entered login.
            Dim oConnection As New Connection
            ' The credentials come straight from the text boxes, so the test uses what is on
            ' screen rather than the stored values.
            Dim bConnected As Boolean = oConnection.Connect(New RalleBex.GESPLynxParams With {.URL = url.Text, .Username = login.Text, .Password = password.Text})
            ' A failed test hides the detail panels again, and a successful one reveals them.
            showDetailPanels(bConnected)
            If bConnected Then
                ' Values are reloaded after a successful connection, so controls filled from the
                ' shop pick up their saved selections.
                LoadFormControlValues(Me)
                MsgBox("Successfully connected to " & url.Text, MsgBoxStyle.OkOnly, "Connection Successful")
            Else
                MsgBox("Unable to connect to Splynx", MsgBoxStyle.Exclamation, "Connection Failed")
            End If
        Catch ex As Exception
            MsgBox("Unhandled error connecting to Splynx", MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Protected Sub LoadFormFields()
        ' The registry path is made of the profile path, the fixed "ShoppingCart" segment, the
        ' form's Tag and the first panel's Tag. A missing Tag makes ToString throw, which the
        ' outer handler reports.
        Dim strInstanceRegPath() As String = {PROFILE_PATH, "ShoppingCart", Me.Tag.ToString, grpPanel1.Tag.ToString}
        Dim clsComboBoxLists As New PrisaVel.ComboBoxLists
        Try
            ' Each list is comma-separated entries of "index|display|value". For example,
            ' "1|Yes|True" shows Yes and stores True.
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

            ' The table prefix defaults to empty, which leaves table names unprefixed. With a
            ' prefix of "jos_", the query below reads from jos_usergroups.
            Dim tblPrefixO As Object = clCommon.GetRegValue(strInstanceRegPath, "table_prefix", "")

            ' Errors raised while the query text is assembled are swallowed here, so they never
            ' reach the outer message.
            Try
                Dim strListQuery As String = ""

                strListQuery = "|SELECT order_status_code AS id, REPLACE(order_status_name, 'COM_VIRTUEMART_ORDER_STATUS_', '') AS name FROM " & tblPrefixO & "virtuemart_orderstates"
                ' Each entry has the form name|query|blank entry|id column|name column, closed by
                ' "}". The one order-state query is reused for three combos.
                Dim strComboQueries As String = "order_status" & strListQuery & "||id|name}transferred_status" & strListQuery & "||id|name}cancelled_status" & strListQuery & "||id|name}"

                strListQuery = "|SELECT virtuemart_userfield_id AS id, name FROM " & tblPrefixO & "virtuemart_userfields WHERE type = 'select'"
                strComboQueries &= "industry_id" & strListQuery & "||id|name}"

                strListQuery = "|DESCRIBE " & tblPrefixO & "virtuemart_orders"
                ' DESCRIBE returns one row per column, so "field" serves as both id and display
                ' text, and " - Select - " is the blank entry.
                strComboQueries &= "po_field" & strListQuery & "| - Select - |field|field}"

                strListQuery = "|SELECT virtuemart_shoppergroup_id AS id, shopper_group_name AS name FROM " & tblPrefixO & "virtuemart_shoppergroups WHERE published = 1 "
                strComboQueries &= "account_shoppergroup_id" & strListQuery & "||id|name}"
                strListQuery = "|SELECT id, title AS name FROM " & tblPrefixO & "usergroups ORDER BY name "
                strComboQueries &= "shopper_group_id" & strListQuery & "||id|name}"
                ' The UNION adds a 0 row as the "none chosen" placeholder, and ORDER BY name sorts
                ' it among the real titles.
                strListQuery = "|SELECT 0 AS id, ' - Select Template ' AS name UNION SELECT id, title AS name FROM " & tblPrefixO & "content ORDER BY name"
                strComboQueries &= "description_template_id" & strListQuery & "||id|name}"
                strListQuery = "|SELECT 0 AS id, ' - Select Warranty Field ' AS name UNION SELECT virtuemart_custom_id AS id, custom_title AS name FROM " & tblPrefixO & "virtuemart_customs ORDER BY name"
                strComboQueries &= "warranty_field_id" & strListQuery & "||id|name}"
                strListQuery = "|SELECT 0 AS id, ' - Select Addon Field ' AS name UNION SELECT virtuemart_custom_id AS id, custom_title AS name FROM " & tblPrefixO & "virtuemart_customs ORDER BY name"
                strComboQueries &= "addon_product_field" & strListQuery & "||id|name}"

            Catch ex As Exception
            End Try
        Catch exp As Exception
            MsgBox("Unhandled Error loading myob options, " & exp.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Protected Sub HideShowImageDimensions()
        Dim bShowDimensions As Boolean = False

        ' Boolean.Parse expects "True" or "False", which matches the values given to resize_images
        ' above. With nothing selected, the dimension controls stay hidden.
        If Not IsNothing(resize_images.SelectedItem) Then
            bShowDimensions = Boolean.Parse(resize_images.SelectedItem.value)
        End If
        lblThumbnail.Visible = bShowDimensions
        thumbnail_width.Visible = bShowDimensions
        lblThumbnailX.Visible = bShowDimensions
        thumbnail_height.Visible = bShowDimensions
        lblImage.Visible = bShowDimensions
        image_width.Visible = bShowDimensions
        lblImageX.Visible = bShowDimensions
        image_height.Visible = bShowDimensions

    End Sub
End Class
End Namespace
