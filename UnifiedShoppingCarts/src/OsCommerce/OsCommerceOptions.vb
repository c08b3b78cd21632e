' Provides the osCommerce settings dialog, a form whose four sliding panels hold the connection,
' FTP, item and sales options. On load it sets up the panels, fills fixed yes/no lists and builds
' query descriptors for the order status lists. It then connects to MySQL with the stored settings
' and fills those lists from the database, showing the item and sales panels only when the
' connection succeeds. Saved values go into the controls last, and are written back on OK or
' before a connection test. The profile path, key options and scaling are stored in
' modOptionFormMethods fields, so that module shares them with the form.
Imports PrisaVel
Imports PrisaVel.ComboBoxLists
Imports RalleBex
Imports RalleBex.Tables
Imports ADODB
Imports UnifiedShoppingCarts.OsCommerce.modOptionFormMethods

Namespace OsCommerce
Public Class OsCommerceOptions

    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Panel numbers passed to SlidePanels, counted from 1 at grpPanel1, with OPTIONS_TOTAL_PANELS
    ''' as the panel count.
    ''' </summary>
    Public Const OPTIONS_PANEL_CONNECTION = 1
    Public Const OPTIONS_PANEL_FTP = 2
    Public Const OPTIONS_PANEL_ITEMS = 3
    Public Const OPTIONS_PANEL_SALES = 4
    Public Const OPTIONS_TOTAL_PANELS = 4

    ''' <summary>
    ''' The field initializer runs before the designer creates the controls, so frmOptions_Load
    ''' assigns the buttons and first panel again before SetupPanels uses them.
    ''' </summary>
    Dim FormObjects As New OptionsFormObjects With {.CancelButton = btnCancel, .OKButton = btnOK, .FullForm = Me, .FirstPanel = grpPanel1}
    ''' <summary>
    ''' One descriptor per database-filled list, in the form control|sql|default|idField|nameField,
    ''' built by LoadFormFields and read by ConnectMYSQL.
    ''' </summary>
    Protected Friend SQLCombos As String()

    ''' <summary>
    ''' Reads and writes a module-level field, so every form using modOptionFormMethods sees the
    ''' same profile path.
    ''' </summary>
    Public Property PROFILE_PATH As String
        Set(value As String)
            modOptionFormMethods._PROFILE_PATH = value
        End Set
        Get
            Return modOptionFormMethods._PROFILE_PATH
        End Get
    End Property

    ''' <summary>
    ''' Passed to decrypt_string in ConnectMYSQL to recover the stored password.
    ''' </summary>
    Public Property REGKEY_OPTIONS As PrisaVel.Crypting.EncryptionProperties
        Set(value As PrisaVel.Crypting.EncryptionProperties)
            modOptionFormMethods._REGKEY_OPTIONS = value
        End Set
        Get
            Return modOptionFormMethods._REGKEY_OPTIONS
        End Get
    End Property
    Public Property CURRENT_SCREEN_SCALING As Double
        Set(value As Double)
            modOptionFormMethods._CURRENT_SCREEN_SCALING = value
        End Set
        Get
            Return modOptionFormMethods._CURRENT_SCREEN_SCALING
        End Get
    End Property


    ''' <summary>
    ''' If the dialog is cancelled, FileName keeps the path it was given, so the text box is left
    ''' unchanged.
    ''' </summary>
    Private Sub btnBrowsePFX_Click(sender As Object, e As EventArgs) Handles btnBrowsePFX.Click
        With OpenFileDialog1
            .FileName = pfx_cert.Text
            .Filter = "Certificate Files (*.PFX)|*.PFX|All Files (*.*)|*.*"
            .DefaultExt = "pfx"
            .ShowDialog()
            If .FileName <> "" Then
                pfx_cert.Text = .FileName
            End If
        End With

    End Sub
    Private Sub lblSales_Click(sender As Object, e As EventArgs) Handles lblSales.Click
        SlidePanels(OPTIONS_PANEL_SALES, Me, grpPanel1, OPTIONS_TOTAL_PANELS)
    End Sub

    Private Sub lblItems_Click(sender As Object, e As EventArgs) Handles lblItems.Click
        SlidePanels(OPTIONS_PANEL_ITEMS, Me, grpPanel1, OPTIONS_TOTAL_PANELS)
    End Sub

    Private Sub lblConnection_Click(sender As Object, e As EventArgs) Handles lblConnection.Click
        SlidePanels(OPTIONS_PANEL_CONNECTION, Me, grpPanel1, OPTIONS_TOTAL_PANELS)
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Cancel closes without this save, so only OK writes the edited values back.
    ''' </summary>
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        SaveFormControlValues(Me)
        Me.Close()
    End Sub

    ''' <summary>
    ''' Order matters here: LoadFormFields must build SQLCombos before ConnectMYSQL reads it, and
    ''' LoadFormControlValues runs last so it acts on lists already filled from the database.
    ''' </summary>
    Private Sub frmOptions_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            FormObjects.CancelButton = btnCancel
            FormObjects.OKButton = btnOK
            FormObjects.FirstPanel = grpPanel1
            SetupPanels(FormObjects, OPTIONS_TOTAL_PANELS)
            CenterToParent()
            Call LoadFormFields()
            Call showDetailPanels(ConnectMYSQL())
            If Not LoadFormControlValues(Me) Then MsgBox("Unable to load form values", MsgBoxStyle.Exclamation)
        Catch ex As Exception
            MsgBox("Unable to load form values", MsgBoxStyle.Exclamation)

        End Try
    End Sub
    ''' <summary>
    ''' Fills the fixed yes/no lists and rebuilds SQLCombos from the stored table prefix.
    ''' </summary>
    Protected Sub LoadFormFields()
        Dim Connection As String() = {PROFILE_PATH, "ShoppingCart", Me.Tag.ToString(), grpPanel1.Tag.ToString()}
        Dim GenericCombos As New ComboBoxLists
        Try
            With modUnifiedMagento.clCommon
                ' The test button runs this again, so the drivers are listed only once.
                If driver.Items.Count = 0 Then Call .LoadSQLDrivers(driver)
            End With
            ' Each item is id|name|value, with items separated by commas; the third field is the
            ' True/False text later read by Boolean.Parse.
            modOptionFormMethods.AddToComboList("use_ssl", "0|No|False,1|Yes|True")
            modOptionFormMethods.AddToComboList("use_passive", "0|No|False,1|Yes|True")
            modOptionFormMethods.AddToComboList("order_po_num", "0|No|False,1|Yes|True")
            modOptionFormMethods.AddToComboList("freight_includes_tax", "0|No|False,1|Yes|True")
            modOptionFormMethods.AddToComboList("update_categories_on_existing", "0|No|False,1|Yes|True")

            '******************************************************************************************************************************************
            'Items Tab
            '******************************************************************************************************************************************
            modOptionFormMethods.AddToComboList("transfer_images", "0|No|False,1|Yes|True")
            modOptionFormMethods.AddToComboList("resize_images", "0|No|False,1|Yes|True")
            modOptionFormMethods.AddToComboList("always_in_stock", "0|No|False,1|Yes|True")

            Dim table As String
            table = ""
            Try
                Dim Count As String
                Count = ""
                ' The leading bar makes the query the second field. With a prefix of osc_ this
                ' gives SELECT … FROM osc_orders_status.
                Count = "|SELECT orders_status_id AS id, orders_status_name as name FROM " & modUnifiedMagento.clCommon.GetRegValue(Connection, "table_prefix") & "orders_status"
                ' With that prefix, each entry reads order_status|SELECT…||id|name, so splitting
                ' on bars gives an empty third field and no default item. The trailing brace
                ' leaves an empty last element after the split.
                table = "order_status" & Count & "||id|name}transferred_status" & Count & "||id|name}"
            Catch ex As Exception
                table = ""
            End Try
            SQLCombos = Split(table, "}")
        Catch ex As Exception
            MsgBox("Unhandled Error loading myob options, " & ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub
    ''' <summary>
    ''' Shows the thumbnail and image size fields only while resize_images holds a True value.
    ''' </summary>
    Protected Sub HideShowImageDimensions()
        Dim show As Boolean = Boolean.Parse(resize_images.SelectedItem.value)
        lblThumbnail.Visible = show
        thumbnail_width.Visible = show
        lblThumbnailX.Visible = show
        thumbnail_height.Visible = show
        lblImage.Visible = show
        image_width.Visible = show
        lblImageX.Visible = show
        image_height.Visible = show
    End Sub
    ''' <summary>
    ''' Kept on the form so the connection opened in ConnectMYSQL is the one used to query every
    ''' list.
    ''' </summary>
    Public clMySQLDB As New RalleBex.Tables.clsMYSQL_NET
    ''' <summary>
    ''' Returns True whenever the connection opens, even if some lists fail to load. Each failed
    ''' list reports its control name in a message and the loop goes on with the next one.
    ''' </summary>
    Protected Function ConnectMYSQL() As Boolean
        Try
            Dim Connection As String() = {PROFILE_PATH, "ShoppingCart", Me.Tag.ToString(), grpPanel1.Tag.ToString()}

            Dim insertSQl As String
            Dim rowsArr() As String
            Dim sql As String
            Dim control_id As String
            control_id = ""
            Dim rs As Recordset
            Dim obj As Object
            Dim cbi As New ComboItem

            '***********************************************************************************************************************************************************************************************
            'MySQL Parameters
            '***********************************************************************************************************************************************************************************************
            Dim MySQLParams As New GEMysqlParams()
            With MySQLParams
                .Database = modUnifiedMagento.clCommon.GetRegValue(Connection, "database")
                .Driver = modUnifiedMagento.clCommon.GetRegValue(Connection, "driver")
                ' The password is stored encrypted and is decrypted with the shared key options
                ' before connecting.
                .Password = clEncryption.decrypt_string(modUnifiedMagento.clCommon.GetRegValue(Connection, "password"), REGKEY_OPTIONS)
                .PFXCertificate = modUnifiedMagento.clCommon.GetRegValue(Connection, "pfx_cert")
                .Port = modUnifiedMagento.clCommon.GetRegValue(Connection, "port")
                .Server = modUnifiedMagento.clCommon.GetRegValue(Connection, "server")
                .SSLConnect = modUnifiedMagento.clCommon.GetRegValue(Connection, "use_ssl")
                .Username = modUnifiedMagento.clCommon.GetRegValue(Connection, "username")

            End With

            If clMySQLDB.NewConnect(MySQLParams) Then

                ' SQLCombos is Nothing until LoadFormFields has run, and then no lists are filled.
                If Not SQLCombos Is Nothing Then
                    For Each insertSQl In SQLCombos
                        Try
                            rowsArr = Split(insertSQl, "|")
                            control_id = rowsArr(0)
                            obj = modUnifiedMagento.clCommon.getControlFromName(Me, control_id)
                            If Not obj Is Nothing Then
                                sql = rowsArr(1)
                                Dim default_item As String
                                ' Indexing past the end of the split array throws, which is taken
                                ' as no default item.
                                Try
                                    default_item = rowsArr(2)
                                Catch ex As Exception
                                    default_item = ""
                                End Try
                                rs = clMySQLDB.GetRecordset(sql)
                                ' Only ComboBox and ListBox controls are filled; any other control
                                ' still runs the query but loads nothing.
                                Select Case obj.GetType.Name.ToUpper.Trim
                                    Case "COMBOBOX"
                                        Call modUnifiedMagento.clCommon.LoadComboItems(obj, rs, "id", "name")
                                    Case "LISTBOX"
                                        Call modUnifiedMagento.clCommon.LoadListItems(obj, rs, "id", "name")
                                End Select

                                ' A non-empty default is inserted at index 0 with id 0, ahead of
                                ' the database rows.
                                If default_item <> "" Then
                                    cbi.value = ""
                                    cbi.id = "0"
                                    cbi.name = default_item
                                    obj.Items.Insert(0, cbi)
                                End If


                            End If
                        Catch ex As Exception
                            MsgBox("Unable to load details for " & control_id & ".", MsgBoxStyle.Exclamation)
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

            Dim connectReturn As Boolean
            ' The values are saved before the rebuild and reconnect below, which read their
            ' settings through GetRegValue.
            SaveFormControlValues(Me)
            ' SQLCombos is rebuilt so the queries use the prefix that was just saved.
            Call LoadFormFields()
            ' Copies the prefix as typed into a field shared through modVirtuemart.
            modVirtuemart.JOOMLA_TABLE_HEADER = table_prefix.Text
            connectReturn = ConnectMYSQL()
            Call showDetailPanels(connectReturn)
            If connectReturn Then
                ' Reloads the saved values after a successful connect so they apply to the
                ' refilled lists.
                Call LoadFormControlValues(Me)
                MsgBox("Connected Successfully", MsgBoxStyle.OkOnly)
            End If
        Catch ex As Exception
            MsgBox("Unhandled error connecting to database", MsgBoxStyle.Exclamation)
        End Try

    End Sub
    ''' <summary>
    ''' Only the item and sales panels depend on the connection; the connection and FTP panels stay
    ''' visible so settings can still be entered. Returns True unless setting visibility throws.
    ''' </summary>
    Protected Function showDetailPanels(ByVal bShowPanels As Boolean) As Boolean
        Try

            grpPanel3.Visible = bShowPanels
            grpPanel3.Visible = bShowPanels
            grpPanel4.Visible = bShowPanels
            Return True
        Catch ex As Exception

            Return False
        End Try
    End Function

    Private Sub use_ssl_SelectedIndexChanged(sender As Object, e As EventArgs) Handles use_ssl.SelectedIndexChanged
        Try
            Dim show As Boolean
            ' Any parse failure or missing selection is caught and ignored, so the PFX controls
            ' keep their current visibility.
            show = Boolean.Parse(use_ssl.SelectedItem.value)
            btnBrowsePFX.Visible = show
            pfx_cert.Visible = show
            labPFX.Visible = show
        Catch ex As Exception

        End Try
    End Sub

    Private Sub lblFTP_Click(sender As Object, e As EventArgs) Handles lblFTP.Click
        SlidePanels(OPTIONS_PANEL_FTP, Me, grpPanel1, OPTIONS_TOTAL_PANELS)
    End Sub

    Private Sub transfer_images_SelectedIndexChanged(sender As Object, e As EventArgs) Handles transfer_images.SelectedIndexChanged
        ' Boolean.Parse accepts only True or False text, which the items added by AddToComboList
        ' carry as their value.
        lblresize_images.Visible = Boolean.Parse(transfer_images.SelectedItem.value)
        resize_images.Visible = lblresize_images.Visible
    End Sub

    Private Sub resize_images_SelectedIndexChanged(sender As Object, e As EventArgs) Handles resize_images.SelectedIndexChanged
        Call HideShowImageDimensions()
    End Sub


End Class
End Namespace
