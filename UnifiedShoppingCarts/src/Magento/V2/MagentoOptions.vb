' Options window for a Magento 2 cart connection. It registers choice lists for its combo boxes,
' slides between numbered panels when the side labels are clicked, and reads and writes control
' values through the shared option-form helper module. On load it hands the live controls to the
' helper objects, lays out the panels, registers the lists, shows the detail panels and then loads
' stored values, in that order. The test button saves the current entries, tries a token-based
' connection and reloads values on success. OK saves and closes; Cancel closes without saving.
Namespace Magento.V2
Public Class MagentoOptions

    Inherits System.Windows.Forms.Form

    Public Property PROFILE_PATH() As String
        Get
            Return _PROFILE_PATH
        End Get
        Set(value As String)
            _PROFILE_PATH = value
        End Set
    End Property
    Public Property REGKEY_OPTIONS() As PrisaVel.Crypting.EncryptionProperties
        Get
            Return _REGKEY_OPTIONS
        End Get
        Set(value As PrisaVel.Crypting.EncryptionProperties)
            _REGKEY_OPTIONS = value
        End Set
    End Property
    Public Property CURRENT_SCREEN_SCALING() As Double
        Get
            Return _CURRENT_SCREEN_SCALING
        End Get
        Set(value As Double)
            _CURRENT_SCREEN_SCALING = value
        End Set
    End Property

    'These are objects which are part of the form.
    Private FormObjects As New modOptionFormMethods.OptionsFormObjects With {.CancelButton = btnCancel, .OKButton = btnOK, .FullForm = Me, .FirstPanel = grpPanel1}
    'These variables are global for the class.  They hold the form control values.
    Protected Friend SQLCombos() As String

    'Constant for how many panels are on the form.
    Public Const OPTIONS_PANEL_CONNECTION As Integer = 1
    Public Const OPTIONS_PANEL_DEPARTMENTS As Integer = 2
    Public Const OPTIONS_PANEL_ITEMS As Integer = 3
    Public Const OPTIONS_PANEL_CUSTOMERS As Integer = 4
    Public Const OPTIONS_PANEL_SALES As Integer = 5
    ''' <summary>
    ''' Equals the highest panel number and is passed to SetupPanels and SlidePanels as the panel
    ''' count, so adding a panel needs a new constant and a higher value here.
    ''' </summary>
    Public Const OPTIONS_TOTAL_PANELS As Integer = 5

    'If any panels are out of sequence this form will not operate correctly.  The numbers of the panels must be the same as the OPTIONS_PANEL_x constants, they must be between 1 and the total number of panels and they must be all used only once.



#Region " Windows Form Designer generated code "

    Private clMySQLDB As RalleBex.Tables.clsMYSQL_NET

    Public Sub New()
        MyBase.New()

        clMySQLDB = New RalleBex.Tables.clsMYSQL_NET

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#End Region

    Private Sub lblSales_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblSales.Click
        ' Each navigation label passes its own panel constant, this form, the first panel and the
        ' total to SlidePanels, so the mapping from label to panel lives only in these handlers.
        modOptionFormMethods.SlidePanels(OPTIONS_PANEL_SALES, Me, grpPanel1, OPTIONS_TOTAL_PANELS)
    End Sub

    Private Sub lblItems_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblItems.Click
        modOptionFormMethods.SlidePanels(OPTIONS_PANEL_ITEMS, Me, grpPanel1, OPTIONS_TOTAL_PANELS)
    End Sub

    Private Sub lblDepartments_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblDepartments.Click
        modOptionFormMethods.SlidePanels(OPTIONS_PANEL_DEPARTMENTS, Me, grpPanel1, OPTIONS_TOTAL_PANELS)
    End Sub

    Private Sub lblConnection_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblConnection.Click
        modOptionFormMethods.SlidePanels(OPTIONS_PANEL_CONNECTION, Me, grpPanel1, OPTIONS_TOTAL_PANELS)
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Close()
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Values are saved before closing; Cancel skips this step, so its edits are dropped.
        modOptionFormMethods.SaveFormControlValues(Me)
        Close()
    End Sub

    Private Sub frmOptions_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' In VB, field initializers run before InitializeComponent in the constructor, so
            ' FormObjects was built while these controls were still Nothing; they are set again
            ' here now that the controls exist.
            FormObjects.CancelButton = btnCancel
            FormObjects.OKButton = btnOK
            FormObjects.FirstPanel = grpPanel1
            modOptionFormMethods.SetupPanels(FormObjects, OPTIONS_TOTAL_PANELS)
            CenterToParent()
            LoadFormFields()
            showDetailPanels(True)
            ' The lists from LoadFormFields are registered before this call. A False result and an
            ' exception both end in the same message, and the form stays open either way.
            If Not modOptionFormMethods.LoadFormControlValues(Me) Then
                MsgBox("Unable to load form values", MsgBoxStyle.Exclamation)
            End If
        Catch ex As Exception
            MsgBox("Unable to load form values", MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Protected Sub LoadFormFields()
        Dim sKeyPath() As String = {_PROFILE_PATH, "ShoppingCart", Me.Tag.ToString(), grpPanel1.Tag.ToString()}
        Dim oComboLists As New PrisaVel.ComboBoxLists()
        Try
            ' Each entry is a comma-separated list of options, and each option has three
            ' pipe-separated parts. The handlers below read the third part through
            ' SelectedItem.value, so the Yes/No lists end in True or False. set_alias uses 0, 1
            ' and 2 as its third parts, and order_po_num mixes False with 1 and 2.
            modOptionFormMethods.AddToComboList("use_ssl", "0|No|False,1|Yes|True")
            modOptionFormMethods.AddToComboList("use_category_cache", "0|No|False,1|Yes|True")
            modOptionFormMethods.AddToComboList("sync_existing_product_categories", "0|No|False,1|Yes|True")
            modOptionFormMethods.AddToComboList("use_product_cache", "0|No|False,1|Yes|True")
            modOptionFormMethods.AddToComboList("disable_inactive_products", "0|No|False,1|Yes|True")
            modOptionFormMethods.AddToComboList("sync_existing", "0|No|False,1|Yes|True")
            modOptionFormMethods.AddToComboList("always_in_stock", "0|No|False,1|Yes|True")
            modOptionFormMethods.AddToComboList("transfer_images", "0|No|False,1|Yes|True")
            modOptionFormMethods.AddToComboList("resize_images", "0|No|False,1|Yes|True")
            modOptionFormMethods.AddToComboList("update_categories_on_existing", "0|No|False,1|Yes|True")
            modOptionFormMethods.AddToComboList("pricing_by_store", "0|No|False,1|Yes|True")
            modOptionFormMethods.AddToComboList("set_alias", "0|Cart Default|0,1|Use Name|1,2|Use SKU|2")
            modOptionFormMethods.AddToComboList("sync_all_customers", "0|No|False,1|Yes|True")
            modOptionFormMethods.AddToComboList("reverse_transfer", "0|No|False,1|Yes|True")
            modOptionFormMethods.AddToComboList("update_status_on_success", "0|No|False,1|Yes|True")
            modOptionFormMethods.AddToComboList("enable_surcharge", "0|No|False,1|Yes|True")
            modOptionFormMethods.AddToComboList("order_po_num", "0|Standard|False,1|Order Number|1,2|Invoice Number|2")
        Catch ex As Exception
            MsgBox("Unhandled Error loading myob options, " & ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Protected Sub HideShowImageDimensions()
        Dim bShow As Boolean = False
        Try
            ' If there is no combo or no selection, bShow stays False and all eight dimension
            ' controls are hidden. A value that Boolean.Parse rejects goes to the empty Catch and
            ' leaves their visibility unchanged.
            If Not IsNothing(resize_images) AndAlso Not IsNothing(resize_images.SelectedItem) Then
                ' The dimension fields follow the resize_images value.
                ' Boolean.Parse needs the value to be "True" or "False", which the Yes/No lists
                ' supply.
                bShow = Boolean.Parse(CStr(resize_images.SelectedItem.value))
            End If
            lblThumbnail.Visible = bShow
            thumbnail_width.Visible = bShow
            lblThumbnailX.Visible = bShow
            thumbnail_height.Visible = bShow
            lblImage.Visible = bShow
            image_width.Visible = bShow
            lblImageX.Visible = bShow
            image_height.Visible = bShow
        Catch ex As Exception
        End Try
    End Sub

    Private Sub cmdTest_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdTest.Click
        Try
            Dim bConnected As Boolean
            Dim oConnection As Connection
            Dim oParams As RalleBex.GEMagento2Params
            ' Current entries are saved first, so the URL and token typed here are kept even if
            ' the connection fails. The connection parameters are read directly from the two text
            ' boxes.
            modOptionFormMethods.SaveFormControlValues(Me)
            ' bConnected is forced to True so the detail panels are shown before the attempt,
            ' whatever its result.
            bConnected = True
            showDetailPanels(bConnected)
            oConnection = New Connection()
            oParams = New RalleBex.GEMagento2Params With {.URL = api_url.Text, .token = api_token.Text}
            bConnected = oConnection.Connect(oParams)
            If bConnected Then
                ' After a successful connect, stored values are reloaded into the controls. The
                ' Boolean this returns is not checked here.
                modOptionFormMethods.LoadFormControlValues(Me)
                MsgBox("Successfully connected to " & oParams.URL, MsgBoxStyle.OkOnly, "Connection Successful")
            Else
                ' connection_response holds the failure text that the Connection object reports.
                MsgBox("Error connecting: " & vbCrLf & oConnection.connection_response, MsgBoxStyle.Exclamation, "Connection Failed")
            End If
        Catch ex As Exception
            MsgBox("Unhandled error connecting to Magento", MsgBoxStyle.Exclamation, "Unhandled Error")
        End Try
    End Sub

    ''' <summary>
    ''' Sets visibility on panels 2, 3 and 5 only; the customers panel is left as it is. Returns
    ''' False only if setting visibility throws.
    ''' </summary>
    Protected Function showDetailPanels(ByVal bShowPanels As Boolean) As Boolean
        Try
            grpPanel2.Visible = bShowPanels
            grpPanel3.Visible = bShowPanels
            grpPanel5.Visible = bShowPanels
            showDetailPanels = True
        Catch ex As Exception
            showDetailPanels = False
        End Try
    End Function

    Private Sub transfer_images_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles transfer_images.SelectedIndexChanged
        ' The resize option is offered only while transfer_images is Yes. The label's visibility
        ' is copied to the combo so the two stay in step. Hiding resize_images does not rerun
        ' HideShowImageDimensions, so the dimension fields keep their current state.
        lblresize_images.Visible = Boolean.Parse(CStr(transfer_images.SelectedItem.value))
        resize_images.Visible = lblresize_images.Visible
    End Sub

    Private Sub resize_images_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles resize_images.SelectedIndexChanged
        HideShowImageDimensions()
    End Sub

    Private Sub enable_surcharge_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles enable_surcharge.SelectedIndexChanged
        Try
            ' Compares the selected option's third part with the string "True", so Yes gives True
            ' and No gives False. Any exception, such as an empty selection, leaves the surcharge
            ' field's visibility unchanged.
            Dim bEnabled As Boolean = enable_surcharge.SelectedItem.value = "True"
            lblSurchargeField.Visible = bEnabled
            surcharge_field.Visible = bEnabled
        Catch ex As Exception
        End Try
    End Sub

    Private Sub lblCustomers_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblCustomers.Click
        ' The customers label maps to panel 4, the only panel whose visibility showDetailPanels
        ' does not set.
        modOptionFormMethods.SlidePanels(OPTIONS_PANEL_CUSTOMERS, Me, grpPanel1, OPTIONS_TOTAL_PANELS)
    End Sub

End Class
End Namespace
