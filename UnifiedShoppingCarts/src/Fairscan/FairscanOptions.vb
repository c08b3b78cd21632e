' A Windows Forms options dialog for a shopping-cart connector that reads from an Access database.
' On load it binds the shared panel helpers to this form's buttons and first panel, registers the
' choice lists for named combo boxes, shows the detail panels, then restores stored control
' values. The caption labels slide between three panels. OK stores the values before closing,
' while Cancel closes without storing. Test stores the values, tries the entered database file and
' credentials, and reloads the values only if the connection opens.
Option Strict On
Option Explicit On
Imports PrisaVel
Imports RalleBex
Imports PrisaVel.modCRPKeys
Imports PrisaVel.modCrossPlatform
Imports PrisaVel.clsMsgBox
Imports RalleBex.Tables
Imports RalleBex.Fairscan.ent
Imports RalleBex.modDBFunct

Namespace Fairscan
Public Class FairscanOptions

    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' These controls are assigned again in the Load handler before SetupPanels reads this object.
    ''' </summary>
    Private FormObjects As OptionsFormObjects = New modOptionFormMethods.OptionsFormObjects With {.CancelButton = btnCancel, .OKButton = btnOK, .FullForm = Me, .FirstPanel = grpPanel1}
    Protected Friend SQLCombos() As String

    Public Shadows Property PROFILE_PATH() As String
        Get
            Return _PROFILE_PATH
        End Get
        Set(ByVal value As String)
            _PROFILE_PATH = value
        End Set
    End Property

    Public Shadows Property REGKEY_OPTIONS() As Crypting.EncryptionProperties
        Get
            Return _REGKEY_OPTIONS
        End Get
        Set(ByVal value As Crypting.EncryptionProperties)
            _REGKEY_OPTIONS = value
        End Set
    End Property

    Public Shadows Property CURRENT_SCREEN_SCALING() As Double
        Get
            Return _CURRENT_SCREEN_SCALING
        End Get
        Set(ByVal value As Double)
            _CURRENT_SCREEN_SCALING = value
        End Set
    End Property
    ''' <summary>
    ''' Panel numbers are 1-based and are passed to SlidePanels together with OPTIONS_TOTAL_PANELS,
    ''' which must equal the highest panel number.
    ''' </summary>
    Public Const OPTIONS_PANEL_CONNECTION As Integer = 1
    Public Const OPTIONS_PANEL_CUSTOMERS As Integer = 2
    Public Const OPTIONS_PANEL_SALES As Integer = 3
    Public Const OPTIONS_TOTAL_PANELS As Integer = 3
    Private clMySQLDB As Tables.clsMYSQL_NET = New Tables.clsMYSQL_NET

    Private Sub lblSales_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblSales.Click
        SlidePanels(OPTIONS_PANEL_SALES, Me, grpPanel1, OPTIONS_TOTAL_PANELS)
    End Sub

    Private Sub lblConnection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblConnection.Click
        SlidePanels(FairscanOptions.OPTIONS_PANEL_CONNECTION, Me, grpPanel1, OPTIONS_TOTAL_PANELS)
    End Sub

    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnOK_Click(sender As System.Object, e As System.EventArgs) Handles btnOK.Click
        ' Values are stored before closing, so a failed save still closes the form and loses the
        ' edits.
        SaveFormControlValues(Me)
        Me.Close()
    End Sub

    ''' <summary>
    ''' Order matters here: the panel helpers are bound first, and the combo lists are registered
    ''' before LoadFormControlValues applies the stored values. Both a False return and an exception
    ''' produce the same message.
    ''' </summary>
    Private Sub frmOptions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            FormObjects.CancelButton = btnCancel
            FormObjects.OKButton = btnOK
            FormObjects.FirstPanel = grpPanel1
            SetupPanels(FormObjects, OPTIONS_TOTAL_PANELS)
            Me.CenterToParent()
            LoadFormFields()
            Call showDetailPanels(True)
            If LoadFormControlValues(Me) = False Then
                MsgBox("Unable to load form values", MsgBoxStyle.Exclamation)
            End If
        Catch ex As Exception
            MsgBox("Unable to load form values", MsgBoxStyle.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Each key names a combo box, and its list is a comma-separated set of entries with three
    ''' pipe-separated fields each. For example, "1|Yes|True" gives index 1, caption Yes and value
    ''' True.
    ''' </summary>
    Protected Sub LoadFormFields()

        Dim oParams() As String = {_PROFILE_PATH, "ShoppingCart", Me.Tag.ToString, grpPanel1.Tag.ToString}
        Dim opt As PrisaVel.ComboBoxLists = New PrisaVel.ComboBoxLists
        Try
            AddToComboList("use_ssl", "0|No|False,1|Yes|True")
            AddToComboList("use_category_cache", "0|No|False,1|Yes|True")
            AddToComboList("sync_existing_product_categories", "0|No|False,1|Yes|True")
            AddToComboList("use_product_cache", "0|No|False,1|Yes|True")
            AddToComboList("disable_inactive_products", "0|No|False,1|Yes|True")
            AddToComboList("sync_existing", "0|No|False,1|Yes|True")
            AddToComboList("always_in_stock", "0|No|False,1|Yes|True")
            AddToComboList("transfer_images", "0|No|False,1|Yes|True")
            AddToComboList("resize_images", "0|No|False,1|Yes|True")
            AddToComboList("update_categories_on_existing", "0|No|False,1|Yes|True")
            AddToComboList("pricing_by_store", "0|No|False,1|Yes|True")
            AddToComboList("sync_all_customers", "0|No|False,1|Yes|True")
            ' Indexes 0 to 8 show and store the numbers 1 to 9. For example, entry "4|5|5" is
            ' index 4, captioned and valued 5.
            AddToComboList("licensee", "0|1|1,1|2|2,2|3|3,3|4|4,4|5|5,5|6|6,6|7|7,7|8|8,8|9|9")
            AddToComboList("update_status_on_success", "0|No|False,1|Yes|True")
            AddToComboList("enable_surcharge", "0|No|False,1|Yes|True")
            ' Only the first entry stores False, while the other two store 1 and 2.
            AddToComboList("order_po_num", "0|Standard|False,1|Order Number|1,2|Invoice Number|2")

        Catch ex As Exception
            MsgBox("Unhandled Error loading myob options, " & ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Private Sub cmdTest_Click(sender As System.Object, e As System.EventArgs) Handles cmdTest.Click
        Try
            ' The values are stored before the test, so the entered file, username and password
            ' persist even when the connection fails.
            Call SaveFormControlValues(Me)
            Dim bShowPanels As Boolean = True
            ' The detail panels become visible before the connection attempt, whatever its
            ' outcome. The same flag is then reused to hold the result of NewConnect.
            Call showDetailPanels(bShowPanels)
            Dim oConnection As New Tables.clsAccessDatabase
            Dim oParams As New GEAccessConnectionParams With {.MDBFile = mdb_file.Text}
            oParams.Username = username.Text
            oParams.Password = password.Text
            bShowPanels = oConnection.NewConnect(oParams)
            If bShowPanels = True Then
                LoadFormControlValues(Me)
                MsgBox("Successfully connected to " & oParams.MDBFile, MsgBoxStyle.OkOnly,
                                   "Connection Successful")
            Else
                ' The message shows the description of the first entry in the connection's error
                ' collection.
                MsgBox("Error connecting: " & vbNewLine & oConnection._Connection.Errors(0).Description,
                    MsgBoxStyle.Exclamation, "Connection Failed")
            End If
        Catch ex As Exception
            MsgBox("Unhandled error connecting to Fairscan" & vbNewLine & ex.Message, MsgBoxStyle.Exclamation, "Unhandled Error")
        End Try
    End Sub


    ''' <summary>
    ''' Sets the visibility of panels 2 and 3. It returns False only if setting visibility throws.
    ''' </summary>
    Protected Function showDetailPanels(ByVal bShowPanels As Boolean) As Boolean
        Try
            grpPanel2.Visible = bShowPanels
            grpPanel3.Visible = bShowPanels
            grpPanel3.Visible = bShowPanels
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Sub lblCustomers_Click(sender As System.Object, e As System.EventArgs) Handles lblCustomers.Click
        SlidePanels(FairscanOptions.OPTIONS_PANEL_CUSTOMERS, Me, grpPanel1, OPTIONS_TOTAL_PANELS)
    End Sub

    ''' <summary>
    ''' The dialog opens on the current path. Its result is not checked, so cancelling leaves
    ''' FileName at that preset, and the text box is rewritten with its own value unless the preset
    ''' was empty.
    ''' </summary>
    Private Sub btnBrowseMDB_Click(sender As System.Object, e As System.EventArgs) Handles btnBrowseMDB.Click
        With OpenFileDialog1
            .FileName = mdb_file.Text
            .Filter = "Access Files (*.MDB)|*.MDB|All Files (*.*)|*.*"
            .DefaultExt = "mdb"
            .ShowDialog()

            If Not .FileName = "" Then
                mdb_file.Text = .FileName
            End If
        End With
    End Sub

End Class
End Namespace
