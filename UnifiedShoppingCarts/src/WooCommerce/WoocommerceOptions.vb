' Options form for the WooCommerce cart link, built from six sliding panels that share state held
' in modOptionFormMethods. On load it sets up the panels, fills the yes/no combo lists, then fills
' the controls from stored values. Cancel closes without saving, while OK and the connection test
' both save the controls first. A passing test reveals the detail panels and reloads values, and
' the image combos show or hide their dependent fields as selections change.
Option Explicit On
Option Strict Off

Namespace WooCommerce

Public Class WoocommerceOptions
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Load reassigns these members, so the structure holds the controls as they stand once the
    ''' form is loading.
    ''' </summary>
    Private FormObjects As New OptionsFormObjects With
    {
        .CancelButton = btnCancel,
        .OKButton = btnOK,
        .FullForm = Me,
        .FirstPanel = grpPanel1
    }

    Dim clMySQLDB As New RalleBex.Tables.clsMYSQL_NET

    ''' <summary>
    ''' Reads and writes the module field rather than an instance field, so every instance of this
    ''' form, and the module's own methods, see one shared value.
    ''' </summary>
    Public Property REGKEY_OPTIONS As PrisaVel.Crypting.EncryptionProperties
        Get
            Return modOptionFormMethods._REGKEY_OPTIONS
        End Get
        Set(value As PrisaVel.Crypting.EncryptionProperties)
            modOptionFormMethods._REGKEY_OPTIONS = value
        End Set
    End Property

    Public Property PROFILE_PATH As String
        Get
            Return modOptionFormMethods._PROFILE_PATH
        End Get
        Set(value As String)
            modOptionFormMethods._PROFILE_PATH = value
        End Set
    End Property

    Public Property CURRENT_SCREEN_SCALING As Double
        Get
            Return modOptionFormMethods._CURRENT_SCREEN_SCALING
        End Get
        Set(value As Double)
            modOptionFormMethods._CURRENT_SCREEN_SCALING = value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Panel numbers passed to SlidePanels run from 1 to OPTIONS_TOTAL_PANELS; a new panel needs
    ''' its own number and a larger total.
    ''' </summary>
    Public Const OPTIONS_PANEL_CONNECTION As Integer = 1
    Public Const OPTIONS_PANEL_FTP As Integer = 2
    Public Const OPTIONS_PANEL_DEPARTMENTS As Integer = 3
    Public Const OPTIONS_PANEL_ITEMS As Integer = 4
    Public Const OPTIONS_PANEL_CUSTOMERS As Integer = 5
    Public Const OPTIONS_PANEL_SALES As Integer = 6
    Public Const OPTIONS_TOTAL_PANELS As Integer = 6

    Protected Friend SQLCombos() As String

    Private Sub lblSales_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblSales.Click
        'Toggle expansion
        modOptionFormMethods.SlidePanels(OPTIONS_PANEL_SALES, Me, grpPanel1, OPTIONS_TOTAL_PANELS)
    End Sub

    Private Sub lblItems_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblItems.Click
        'Toggle expansion
        modOptionFormMethods.SlidePanels(OPTIONS_PANEL_ITEMS, Me, grpPanel1, OPTIONS_TOTAL_PANELS)
    End Sub

    Private Sub lblDepartments_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblDepartments.Click
        'Toggle expansion
        modOptionFormMethods.SlidePanels(OPTIONS_PANEL_DEPARTMENTS, Me, grpPanel1, OPTIONS_TOTAL_PANELS)
    End Sub

    Private Sub lblConnection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblConnection.Click
        'Toggle expansion
        modOptionFormMethods.SlidePanels(OPTIONS_PANEL_CONNECTION, Me, grpPanel1, OPTIONS_TOTAL_PANELS)
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Saves before closing so the stored values match the controls; Cancel skips this step.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        SaveFormControlValues(Me)

        Me.Close()
    End Sub

    Private Sub frmOptions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            'Setup the Options Form - Attaches parent methods to the cancel and ok buttons.
            FormObjects.CancelButton = btnCancel
            FormObjects.OKButton = btnOK
            FormObjects.FirstPanel = grpPanel1

            'Initialises the slide effect of the panels, shows or hides the first panel.
            SetupPanels(FormObjects, OPTIONS_TOTAL_PANELS)

            'Center form before we load any of the senstive data.
            CenterToParent()

            'Fill the combo lists
            LoadFormFields()

            'Show detail panels
            showDetailPanels(True)

            ' A False result and any exception end in the same message, including a null Tag on
            ' the form or grpPanel1 inside LoadFormFields, whose section-name line sits outside
            ' its own Try.
            If Not LoadFormControlValues(Me) Then
                MsgBox("Unable to load form values", MsgBoxStyle.Exclamation)
            End If
        Catch ex As System.Exception
            MsgBox("Unable to load form values", MsgBoxStyle.Exclamation)
        End Try

    End Sub

    Protected Sub LoadFormFields()
        Dim sSectionName() As String = {modOptionFormMethods._PROFILE_PATH, "ShoppingCart", Me.Tag.ToString, grpPanel1.Tag.ToString} 'Set the section name
        Dim comboListManager As New PrisaVel.ComboBoxLists

        Try

            ' Each comma-separated entry holds three pipe-separated parts ending in True or False,
            ' the text the SelectedIndexChanged handlers pass to Boolean.Parse.
            AddToComboList("use_passive", "0|No|False,1|Yes|True")
            AddToComboList("sync_existing_product_categories", "0|No|False,1|Yes|True")
            AddToComboList("transfer_images", "0|No|False,1|Yes|True")
            AddToComboList("always_in_stock", "0|No|False,1|Yes|True")
            AddToComboList("qty_breaks_are_variations", "0|No|False,1|Yes|True")
            AddToComboList("update_categories_on_existing", "0|No|False,1|Yes|True")

            ' This list uses the same two values with wording of its own: entry 0 covers customers
            ' with invoices, entry 1 covers all customers.
            AddToComboList("sync_all_customers", "0|Customers with Invoices|False,1|Sync All Customers|True")
            AddToComboList("reverse_transfer", "0|No|False,1|Yes|True")

        Catch ex As Exception
            MsgBox("Unhandled Error loading myob options, " & ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' One parsed flag drives all eight controls. Boolean.Parse accepts only True or False text,
    ''' ignoring case and surrounding spaces, and throws FormatException on anything else.
    ''' </summary>
    Protected Sub HideShowImageDimensions()
        ' The dimension fields follow resize_images. If nothing is selected,
        ' SelectedItem is Nothing and the late-bound value call throws.
        Dim Visible As Boolean = Boolean.Parse(resize_images.SelectedItem.value)

        lblThumbnail.Visible = Visible
        thumbnail_width.Visible = Visible
        lblThumbnailX.Visible = Visible
        thumbnail_height.Visible = Visible

        lblImage.Visible = Visible
        image_width.Visible = Visible
        lblImageX.Visible = Visible
        image_height.Visible = Visible
    End Sub

    Private Sub cmdTest_Click(sender As Object, e As EventArgs) Handles cmdTest.Click
        Try
            Dim Success As Boolean

            ' The entered values are saved before the connection attempt, so they persist even
            ' when the test fails.
            SaveFormControlValues(Me)

            ' Connected means the shop answered the system-status call with the entered keys.
            Dim oConnection As New RalleBex.Tables.clsWooCommerceConnection
            Success = oConnection.NewConnect(New RalleBex.GEWoocommerceParams With {
                .API_URL = api_url.Text, .API_KEY = api_key.Text, .API_Secret = api_password.Text,
                .HTTPUsername = http_username.Text, .HTTPPassword = http_password.Text,
                .wp_api_url = wp_api_url.Text, .wp_client_key = wp_client_key.Text, .wp_client_secret = wp_client_secret.Text,
                .wp_oauth_token = wp_oauth_token.Text, .wp_oauth_secret = wp_oauth_secret.Text})
            ' The three detail panels follow the result: a failed test hides them, and a
            ' successful one shows them.
            showDetailPanels(Success)

            If Success Then
                ' After success the controls are refilled from the stored values, which were saved
                ' just above.
                Call LoadFormControlValues(Me)
                MsgBox("Connected Successfully", MsgBoxStyle.OkOnly)
            Else
                MsgBox("Unable to connect to WooCommerce", MsgBoxStyle.Exclamation)
            End If
        Catch ex As Exception
            MsgBox("Unhandled error connecting to database", MsgBoxStyle.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Only grpPanel3, grpPanel4 and grpPanel6 change; the others are left alone. The result is
    ''' False only if setting Visible throws, and neither caller here reads it.
    ''' </summary>
    Protected Function showDetailPanels(ByVal bShowPanels As Boolean) As Boolean
        Try
            grpPanel3.Visible = bShowPanels
            grpPanel4.Visible = bShowPanels
            grpPanel6.Visible = bShowPanels

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Sub lblFTP_Click(sender As Object, e As EventArgs) Handles lblFTP.Click
        'Toggle expansion
        modOptionFormMethods.SlidePanels(OPTIONS_PANEL_FTP, Me, grpPanel1, OPTIONS_TOTAL_PANELS)
    End Sub

    Private Sub transfer_images_SelectedIndexChanged(sender As Object, e As EventArgs) Handles transfer_images.SelectedIndexChanged
        ' Only the resize label and combo follow this choice; the dimension fields change only
        ' when resize_images raises its own SelectedIndexChanged.
        lblresize_images.Visible = Boolean.Parse(transfer_images.SelectedItem.value)
        resize_images.Visible = lblresize_images.Visible
    End Sub

    Private Sub resize_images_SelectedIndexChanged(sender As Object, e As EventArgs) Handles resize_images.SelectedIndexChanged
        HideShowImageDimensions()
    End Sub

    Private Sub lblCustomers_Click(sender As Object, e As EventArgs) Handles lblCustomers.Click
        'Toggle expansion
        modOptionFormMethods.SlidePanels(OPTIONS_PANEL_CUSTOMERS, Me, grpPanel1, OPTIONS_TOTAL_PANELS)
    End Sub

End Class
End Namespace
