' Serves as the options form for a Magento V1 shopping-cart profile, splitting its settings over
' four sliding panels. On load it sets up the panels and fills Yes/No and order-number combo
' lists, then restores saved control values; OK saves them, and Cancel closes without saving. The
' profile path, encryption settings and screen scaling are not kept on the form but forwarded to
' shared fields in modOptionFormMethods. The test button saves the values, then connects using the
' connection fields and reports success or the logged errors.
Option Explicit On

Namespace Magento.V1
Public Class MagentoOptions

    Protected Friend SQLCombos() As String

    ''' <summary>
    ''' Panel numbers passed to SlidePanels; OPTIONS_TOTAL_PANELS equals the highest panel number,
    ''' so adding a panel means raising it as well.
    ''' </summary>
    Public Const OPTIONS_PANEL_CONNECTION As Integer = 1
    Public Const OPTIONS_PANEL_DEPARTMENTS As Integer = 2
    Public Const OPTIONS_PANEL_ITEMS As Integer = 3
    Public Const OPTIONS_PANEL_SALES As Integer = 4
    Public Const OPTIONS_TOTAL_PANELS As Integer = 4

    ''' <summary>
    ''' Reads and writes go straight to the module field, so the value is shared with other code
    ''' reading modOptionFormMethods._PROFILE_PATH.
    ''' </summary>
    Public Property PROFILE_PATH() As String
        Get
            Return modOptionFormMethods._PROFILE_PATH
        End Get
        Set(value As String)
            modOptionFormMethods._PROFILE_PATH = value
        End Set
    End Property
    Public Property REGKEY_OPTIONS() As PrisaVel.Crypting.EncryptionProperties
        Get
            Return modOptionFormMethods._REGKEY_OPTIONS
        End Get
        Set(value As PrisaVel.Crypting.EncryptionProperties)
            modOptionFormMethods._REGKEY_OPTIONS = value
        End Set
    End Property
    Public Property CURRENT_SCREEN_SCALING() As Double
        Get
            Return modOptionFormMethods._CURRENT_SCREEN_SCALING
        End Get
        Set(value As Double)
            modOptionFormMethods._CURRENT_SCREEN_SCALING = value
        End Set
    End Property
    Public Sub New()
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' This initializer runs before the constructor calls InitializeComponent, so the control
    ''' references it captures are set again in frmOptions_Load.
    ''' </summary>
    Private FormObjects As New OptionsFormObjects With _
                {.CancelButton = btnCancel, .OKButton = btnOK, .FullForm = Me, .FirstPanel = grpPanel1}

    Private clMySQLDB As New RalleBex.Tables.clsMYSQL_NET

    ''' <summary>
    ''' Each section label slides the form to its matching panel number.
    ''' </summary>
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
        ' Values are saved before closing; btnCancel_Click closes without this step.
        SaveFormControlValues(Me)
        Me.Close()
    End Sub

    Private Sub frmOptions_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Reassigned here because the controls exist only after InitializeComponent has run.
            FormObjects.CancelButton = btnCancel
            FormObjects.OKButton = btnOK
            FormObjects.FirstPanel = grpPanel1
            SetupPanels(FormObjects, OPTIONS_TOTAL_PANELS)
            Me.CenterToParent()
            ' Combo lists are filled before LoadFormControlValues restores the saved selections.
            LoadFormFields()
            showDetailPanels(True)
            ' A False result and an exception both show the same message.
            If Not LoadFormControlValues(Me) Then
                MsgBox("Unable to load form values", vbExclamation)
            End If
        Catch ex As Exception
            MsgBox("Unable to load form values", vbExclamation)
        End Try
    End Sub
    Private Sub enable_surcharge_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles enable_surcharge.SelectedIndexChanged
        Try
            ' Any error, such as no selected item, is swallowed and leaves the surcharge field's
            ' visibility as it was.
            Dim bShow As Boolean = (enable_surcharge.SelectedItem.value = "True")
            lblSurchargeField.Visible = bShow
            surcharge_field.Visible = bShow
        Catch ex As Exception
        End Try
    End Sub
    Protected Sub LoadFormFields()
        Dim args() As String = {_PROFILE_PATH, "ShoppingCart", Me.Tag.ToString, grpPanel1.Tag.ToString}
        Dim cList As New PrisaVel.ComboBoxLists
        Try
            ' Each comma-separated entry has three pipe-separated parts, and the last matches the
            ' Value that the handlers read, e.g. "1|Yes|True" yields "True", which transfer_images
            ' passes to Boolean.Parse.
            AddToComboList("use_ssl", "0|No|False,1|Yes|True")
            AddToComboList("use_category_cache", "0|No|False,1|Yes|True")
            AddToComboList("sync_existing_product_categories", "0|No|False,1|Yes|True")
            AddToComboList("use_product_cache", "0|No|False,1|Yes|True")
            AddToComboList("disable_inactive_products", "0|No|False,1|Yes|True")
            AddToComboList("sync_existing", "0|No|False,1|Yes|True")
            AddToComboList("always_in_stock", "0|No|False,1|Yes|True")
            AddToComboList("transfer_images", "0|No|False,1|Yes|True")
            AddToComboList("prices_include_tax", "0|No|False,1|Yes|True")
            AddToComboList("use_group_pricing", "0|No|False,1|Yes|True")
            AddToComboList("update_categories_on_existing", "0|No|False,1|Yes|True")
            AddToComboList("update_status_on_success", "0|No|False,1|Yes|True")
            AddToComboList("enable_surcharge", "0|No|False,1|Yes|True")
            ' Unlike the Yes/No lists, these values are "False", "1" and "2", so they must not be
            ' fed to Boolean.Parse.
            AddToComboList("order_po_num", "0|Standard|False,1|Order Number|1,2|Invoice Number|2")
            AddToComboList("use_cust_vat", "0|No|False,1|Yes|True")

        Catch ex As Exception
            MsgBox("Unhandled Error loading myob options, " & ex.Message, vbExclamation)
        End Try
    End Sub

    Private Sub cmdTest_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdTest.Click

        Dim mC As mg_connection
        Dim p As RalleBex.GEMagento1Params
        Dim isOK As Boolean

        Try
            ' The button stays disabled during the attempt, and the Finally block re-enables it
            ' even after an error.
            cmdTest.Enabled = False
            ' Saving first keeps what was typed even if the connection fails.
            SaveFormControlValues(Me)
            isOK = True
            ' The detail panels are shown before connecting, whatever the outcome.
            showDetailPanels(isOK)

            mC = New mg_connection()
            ' Credentials come directly from the text boxes, not from the saved values.
            p = New RalleBex.GEMagento1Params With {.URL = api_url.Text, .http_username = http_username.Text,
                                                          .http_password = http_password.Text, .Username = api_username.Text,
                                                          .Password = api_password.Text}
            isOK = mC.Connect(p)

            If isOK Then
                LoadFormControlValues(Me)
                MsgBox("Successfully connected to " & p.URL, MsgBoxStyle.OkOnly, "Connection Successful")
            Else
                Dim msgOutput As String = ""
                ' Each logged message goes on its own line, and the trailing line break is trimmed
                ' before display.
                If Not IsNothing(mC.LogErrors.LogEntries) Then
                    For Each theError As RalleBex.ErrorLogEntry In mC.LogErrors.LogEntries
                        msgOutput &= theError.Message & vbCrLf
                    Next
                End If

                mC.LogErrors.OutputErrorsToString(99999)
                MsgBox("Error connecting: " & vbCrLf & msgOutput.Trim, MsgBoxStyle.Information, "Connection Failed")
            End If
        Catch ex As Exception
            ' Only unexpected exceptions reach here; a failed Connect takes the Else branch above.
            MsgBox("Unhandled error connecting to Magento", vbCritical, "Unhandled Error")
        Finally
            cmdTest.Enabled = True
        End Try

    End Sub
    ''' <summary>
    ''' Panels 2 to 4 are toggled together; the result is False only if setting visibility throws.
    ''' </summary>
    Protected Function showDetailPanels(ByVal bShowPanels As Boolean) As Boolean
        Try
            grpPanel2.Visible = bShowPanels
            grpPanel3.Visible = bShowPanels
            grpPanel4.Visible = bShowPanels

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Sub transfer_images_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles transfer_images.SelectedIndexChanged
        ' There is no Try here, so a Value other than "True" or "False" makes Boolean.Parse throw
        ' out of the handler.
        Dim bEnable As Boolean = Boolean.Parse(transfer_images.SelectedItem.Value)
        ' The thumbnail and image size fields and their labels are shown only while image transfer
        ' is set to Yes.
        lblThumbnail.Visible = bEnable
        thumbnail_width.Visible = bEnable
        lblThumbnailX.Visible = bEnable
        thumbnail_height.Visible = bEnable
        lblImage.Visible = bEnable
        image_width.Visible = bEnable
        lblImageX.Visible = bEnable
        image_height.Visible = bEnable

    End Sub

End Class
End Namespace
