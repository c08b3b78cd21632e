Namespace WooCommerce
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WoocommerceOptions
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.grpPanel1 = New System.Windows.Forms.GroupBox()
        Me.wp_api_url = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.wp_oauth_secret = New System.Windows.Forms.TextBox()
        Me.wp_oauth_token = New System.Windows.Forms.TextBox()
        Me.labOAuthSecret = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.wp_client_secret = New System.Windows.Forms.TextBox()
        Me.wp_client_key = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label71 = New System.Windows.Forms.Label()
        Me.http_password = New System.Windows.Forms.TextBox()
        Me.http_username = New System.Windows.Forms.TextBox()
        Me.Label76 = New System.Windows.Forms.Label()
        Me.api_password = New System.Windows.Forms.TextBox()
        Me.api_key = New System.Windows.Forms.TextBox()
        Me.api_url = New System.Windows.Forms.TextBox()
        Me.Label112 = New System.Windows.Forms.Label()
        Me.Label113 = New System.Windows.Forms.Label()
        Me.Label114 = New System.Windows.Forms.Label()
        Me.cmdTest = New System.Windows.Forms.Button()
        Me.lblConnection = New System.Windows.Forms.Label()
        Me.grpPanel6 = New System.Windows.Forms.GroupBox()
        Me.transferred_status = New System.Windows.Forms.TextBox()
        Me.order_status = New System.Windows.Forms.TextBox()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.Label106 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.vmOS = New System.Windows.Forms.Label()
        Me.lblSales = New System.Windows.Forms.Label()
        Me.grpPanel3 = New System.Windows.Forms.GroupBox()
        Me.sync_existing_product_categories = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblDepartments = New System.Windows.Forms.Label()
        Me.grpPanel4 = New System.Windows.Forms.GroupBox()
        Me.update_categories_on_existing = New System.Windows.Forms.ComboBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.qty_breaks_are_variations = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.always_in_stock = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.lblImageX = New System.Windows.Forms.Label()
        Me.resize_images = New System.Windows.Forms.ComboBox()
        Me.lblresize_images = New System.Windows.Forms.Label()
        Me.lblThumbnailX = New System.Windows.Forms.Label()
        Me.image_height = New System.Windows.Forms.TextBox()
        Me.image_width = New System.Windows.Forms.TextBox()
        Me.thumbnail_height = New System.Windows.Forms.TextBox()
        Me.thumbnail_width = New System.Windows.Forms.TextBox()
        Me.lblImage = New System.Windows.Forms.Label()
        Me.lblThumbnail = New System.Windows.Forms.Label()
        Me.transfer_images = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lblItems = New System.Windows.Forms.Label()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.grpPanel2 = New System.Windows.Forms.GroupBox()
        Me.use_passive = New System.Windows.Forms.ComboBox()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.ftp_remote_path = New System.Windows.Forms.TextBox()
        Me.ftp_port = New System.Windows.Forms.TextBox()
        Me.ftp_password = New System.Windows.Forms.TextBox()
        Me.ftp_username = New System.Windows.Forms.TextBox()
        Me.ftp_host = New System.Windows.Forms.TextBox()
        Me.lblFTP = New System.Windows.Forms.Label()
        Me.grpPanel5 = New System.Windows.Forms.GroupBox()
        Me.reverse_transfer = New System.Windows.Forms.ComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.sync_all_customers = New System.Windows.Forms.ComboBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.lblCustomers = New System.Windows.Forms.Label()
        Me.grpPanel1.SuspendLayout()
        Me.grpPanel6.SuspendLayout()
        Me.grpPanel3.SuspendLayout()
        Me.grpPanel4.SuspendLayout()
        Me.grpPanel2.SuspendLayout()
        Me.grpPanel5.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpPanel1
        '
        Me.grpPanel1.BackColor = System.Drawing.Color.Transparent
        Me.grpPanel1.Controls.Add(Me.wp_api_url)
        Me.grpPanel1.Controls.Add(Me.Label4)
        Me.grpPanel1.Controls.Add(Me.Label11)
        Me.grpPanel1.Controls.Add(Me.Label9)
        Me.grpPanel1.Controls.Add(Me.wp_oauth_secret)
        Me.grpPanel1.Controls.Add(Me.wp_oauth_token)
        Me.grpPanel1.Controls.Add(Me.labOAuthSecret)
        Me.grpPanel1.Controls.Add(Me.Label7)
        Me.grpPanel1.Controls.Add(Me.wp_client_secret)
        Me.grpPanel1.Controls.Add(Me.wp_client_key)
        Me.grpPanel1.Controls.Add(Me.Label2)
        Me.grpPanel1.Controls.Add(Me.Label3)
        Me.grpPanel1.Controls.Add(Me.Label71)
        Me.grpPanel1.Controls.Add(Me.http_password)
        Me.grpPanel1.Controls.Add(Me.http_username)
        Me.grpPanel1.Controls.Add(Me.Label76)
        Me.grpPanel1.Controls.Add(Me.api_password)
        Me.grpPanel1.Controls.Add(Me.api_key)
        Me.grpPanel1.Controls.Add(Me.api_url)
        Me.grpPanel1.Controls.Add(Me.Label112)
        Me.grpPanel1.Controls.Add(Me.Label113)
        Me.grpPanel1.Controls.Add(Me.Label114)
        Me.grpPanel1.Controls.Add(Me.cmdTest)
        Me.grpPanel1.Controls.Add(Me.lblConnection)
        Me.grpPanel1.Location = New System.Drawing.Point(0, 50)
        Me.grpPanel1.Name = "grpPanel1"
        Me.grpPanel1.Size = New System.Drawing.Size(888, 315)
        Me.grpPanel1.TabIndex = 1
        Me.grpPanel1.TabStop = False
        Me.grpPanel1.Tag = "Connection"
        '
        'wp_api_url
        '
        Me.wp_api_url.Location = New System.Drawing.Point(150, 197)
        Me.wp_api_url.Name = "wp_api_url"
        Me.wp_api_url.Size = New System.Drawing.Size(613, 20)
        Me.wp_api_url.TabIndex = 15
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(26, 225)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(57, 13)
        Me.Label4.TabIndex = 16
        Me.Label4.Text = "Client Key:"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(25, 176)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(124, 13)
        Me.Label11.TabIndex = 13
        Me.Label11.Text = "Wordpress API (optional)"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(25, 27)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(99, 13)
        Me.Label9.TabIndex = 1
        Me.Label9.Text = "Woocommerce API"
        '
        'wp_oauth_secret
        '
        Me.wp_oauth_secret.Location = New System.Drawing.Point(150, 298)
        Me.wp_oauth_secret.Name = "wp_oauth_secret"
        Me.wp_oauth_secret.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.wp_oauth_secret.Size = New System.Drawing.Size(613, 20)
        Me.wp_oauth_secret.TabIndex = 23
        '
        'wp_oauth_token
        '
        Me.wp_oauth_token.Location = New System.Drawing.Point(150, 273)
        Me.wp_oauth_token.Name = "wp_oauth_token"
        Me.wp_oauth_token.Size = New System.Drawing.Size(613, 20)
        Me.wp_oauth_token.TabIndex = 21
        '
        'labOAuthSecret
        '
        Me.labOAuthSecret.AutoSize = True
        Me.labOAuthSecret.Location = New System.Drawing.Point(24, 301)
        Me.labOAuthSecret.Name = "labOAuthSecret"
        Me.labOAuthSecret.Size = New System.Drawing.Size(75, 13)
        Me.labOAuthSecret.TabIndex = 22
        Me.labOAuthSecret.Text = "Token Secret:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(24, 276)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(41, 13)
        Me.Label7.TabIndex = 20
        Me.Label7.Text = "Token:"
        '
        'wp_client_secret
        '
        Me.wp_client_secret.Location = New System.Drawing.Point(150, 247)
        Me.wp_client_secret.Name = "wp_client_secret"
        Me.wp_client_secret.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.wp_client_secret.Size = New System.Drawing.Size(613, 20)
        Me.wp_client_secret.TabIndex = 19
        '
        'wp_client_key
        '
        Me.wp_client_key.Location = New System.Drawing.Point(150, 222)
        Me.wp_client_key.Name = "wp_client_key"
        Me.wp_client_key.Size = New System.Drawing.Size(613, 20)
        Me.wp_client_key.TabIndex = 17
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(24, 250)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(70, 13)
        Me.Label2.TabIndex = 18
        Me.Label2.Text = "Client Secret:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(25, 200)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(97, 13)
        Me.Label3.TabIndex = 14
        Me.Label3.Text = "Wordpress API Url:"
        '
        'Label71
        '
        Me.Label71.AutoSize = True
        Me.Label71.Location = New System.Drawing.Point(25, 125)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(81, 13)
        Me.Label71.TabIndex = 8
        Me.Label71.Text = "Http Username:"
        '
        'http_password
        '
        Me.http_password.Location = New System.Drawing.Point(575, 122)
        Me.http_password.Name = "http_password"
        Me.http_password.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.http_password.Size = New System.Drawing.Size(188, 20)
        Me.http_password.TabIndex = 11
        '
        'http_username
        '
        Me.http_username.Location = New System.Drawing.Point(150, 122)
        Me.http_username.Name = "http_username"
        Me.http_username.Size = New System.Drawing.Size(200, 20)
        Me.http_username.TabIndex = 9
        '
        'Label76
        '
        Me.Label76.AutoSize = True
        Me.Label76.Location = New System.Drawing.Point(450, 125)
        Me.Label76.Name = "Label76"
        Me.Label76.Size = New System.Drawing.Size(79, 13)
        Me.Label76.TabIndex = 10
        Me.Label76.Text = "Http Password:"
        '
        'api_password
        '
        Me.api_password.Location = New System.Drawing.Point(150, 97)
        Me.api_password.Name = "api_password"
        Me.api_password.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.api_password.Size = New System.Drawing.Size(613, 20)
        Me.api_password.TabIndex = 7
        '
        'api_key
        '
        Me.api_key.Location = New System.Drawing.Point(150, 72)
        Me.api_key.Name = "api_key"
        Me.api_key.Size = New System.Drawing.Size(613, 20)
        Me.api_key.TabIndex = 5
        '
        'api_url
        '
        Me.api_url.Location = New System.Drawing.Point(150, 47)
        Me.api_url.Name = "api_url"
        Me.api_url.Size = New System.Drawing.Size(613, 20)
        Me.api_url.TabIndex = 3
        '
        'Label112
        '
        Me.Label112.AutoSize = True
        Me.Label112.Location = New System.Drawing.Point(25, 100)
        Me.Label112.Name = "Label112"
        Me.Label112.Size = New System.Drawing.Size(61, 13)
        Me.Label112.TabIndex = 6
        Me.Label112.Text = "API Secret:"
        '
        'Label113
        '
        Me.Label113.AutoSize = True
        Me.Label113.Location = New System.Drawing.Point(25, 75)
        Me.Label113.Name = "Label113"
        Me.Label113.Size = New System.Drawing.Size(48, 13)
        Me.Label113.TabIndex = 4
        Me.Label113.Text = "API Key:"
        '
        'Label114
        '
        Me.Label114.AutoSize = True
        Me.Label114.Location = New System.Drawing.Point(25, 50)
        Me.Label114.Name = "Label114"
        Me.Label114.Size = New System.Drawing.Size(52, 13)
        Me.Label114.TabIndex = 2
        Me.Label114.Text = "API URL:"
        '
        'cmdTest
        '
        Me.cmdTest.BackColor = System.Drawing.Color.LightSkyBlue
        Me.cmdTest.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdTest.ForeColor = System.Drawing.Color.White
        Me.cmdTest.Location = New System.Drawing.Point(575, 170)
        Me.cmdTest.Name = "cmdTest"
        Me.cmdTest.Size = New System.Drawing.Size(117, 25)
        Me.cmdTest.TabIndex = 12
        Me.cmdTest.Text = "Test Connection"
        Me.cmdTest.UseVisualStyleBackColor = False
        '
        'lblConnection
        '
        Me.lblConnection.BackColor = System.Drawing.Color.DarkBlue
        Me.lblConnection.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblConnection.ForeColor = System.Drawing.Color.White
        Me.lblConnection.Location = New System.Drawing.Point(0, 0)
        Me.lblConnection.Name = "lblConnection"
        Me.lblConnection.Size = New System.Drawing.Size(888, 21)
        Me.lblConnection.TabIndex = 0
        Me.lblConnection.Text = "Connection"
        '
        'grpPanel6
        '
        Me.grpPanel6.Controls.Add(Me.transferred_status)
        Me.grpPanel6.Controls.Add(Me.order_status)
        Me.grpPanel6.Controls.Add(Me.Label45)
        Me.grpPanel6.Controls.Add(Me.Label106)
        Me.grpPanel6.Controls.Add(Me.Label5)
        Me.grpPanel6.Controls.Add(Me.vmOS)
        Me.grpPanel6.Controls.Add(Me.lblSales)
        Me.grpPanel6.Location = New System.Drawing.Point(0, 580)
        Me.grpPanel6.Name = "grpPanel6"
        Me.grpPanel6.Size = New System.Drawing.Size(888, 162)
        Me.grpPanel6.TabIndex = 5
        Me.grpPanel6.TabStop = False
        Me.grpPanel6.Tag = "Sales"
        '
        'transferred_status
        '
        Me.transferred_status.Location = New System.Drawing.Point(150, 72)
        Me.transferred_status.Name = "transferred_status"
        Me.transferred_status.Size = New System.Drawing.Size(613, 20)
        Me.transferred_status.TabIndex = 57
        '
        'order_status
        '
        Me.order_status.Location = New System.Drawing.Point(150, 47)
        Me.order_status.Name = "order_status"
        Me.order_status.Size = New System.Drawing.Size(613, 20)
        Me.order_status.TabIndex = 56
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Location = New System.Drawing.Point(790, 75)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(66, 13)
        Me.Label45.TabIndex = 55
        Me.Label45.Text = "(,) seperated"
        '
        'Label106
        '
        Me.Label106.AutoSize = True
        Me.Label106.Location = New System.Drawing.Point(790, 50)
        Me.Label106.Name = "Label106"
        Me.Label106.Size = New System.Drawing.Size(66, 13)
        Me.Label106.TabIndex = 54
        Me.Label106.Text = "(,) seperated"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(25, 75)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(97, 13)
        Me.Label5.TabIndex = 3
        Me.Label5.Text = "Transferred Status:"
        '
        'vmOS
        '
        Me.vmOS.AutoSize = True
        Me.vmOS.Location = New System.Drawing.Point(25, 50)
        Me.vmOS.Name = "vmOS"
        Me.vmOS.Size = New System.Drawing.Size(95, 13)
        Me.vmOS.TabIndex = 1
        Me.vmOS.Text = "Orders to Transfer:"
        '
        'lblSales
        '
        Me.lblSales.BackColor = System.Drawing.Color.DarkBlue
        Me.lblSales.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSales.ForeColor = System.Drawing.Color.White
        Me.lblSales.Location = New System.Drawing.Point(0, 0)
        Me.lblSales.Name = "lblSales"
        Me.lblSales.Size = New System.Drawing.Size(888, 21)
        Me.lblSales.TabIndex = 0
        Me.lblSales.Text = "Sales"
        '
        'grpPanel3
        '
        Me.grpPanel3.BackColor = System.Drawing.Color.Transparent
        Me.grpPanel3.Controls.Add(Me.sync_existing_product_categories)
        Me.grpPanel3.Controls.Add(Me.Label6)
        Me.grpPanel3.Controls.Add(Me.lblDepartments)
        Me.grpPanel3.Location = New System.Drawing.Point(0, 270)
        Me.grpPanel3.Name = "grpPanel3"
        Me.grpPanel3.Size = New System.Drawing.Size(888, 95)
        Me.grpPanel3.TabIndex = 2
        Me.grpPanel3.TabStop = False
        Me.grpPanel3.Tag = "Departments"
        '
        'sync_existing_product_categories
        '
        Me.sync_existing_product_categories.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.sync_existing_product_categories.FormattingEnabled = True
        Me.sync_existing_product_categories.Location = New System.Drawing.Point(150, 47)
        Me.sync_existing_product_categories.Name = "sync_existing_product_categories"
        Me.sync_existing_product_categories.Size = New System.Drawing.Size(48, 21)
        Me.sync_existing_product_categories.TabIndex = 2
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(25, 50)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(126, 13)
        Me.Label6.TabIndex = 1
        Me.Label6.Text = "Sync Existing Categories:"
        '
        'lblDepartments
        '
        Me.lblDepartments.BackColor = System.Drawing.Color.DarkBlue
        Me.lblDepartments.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDepartments.ForeColor = System.Drawing.Color.White
        Me.lblDepartments.Location = New System.Drawing.Point(0, 0)
        Me.lblDepartments.Name = "lblDepartments"
        Me.lblDepartments.Size = New System.Drawing.Size(888, 21)
        Me.lblDepartments.TabIndex = 0
        Me.lblDepartments.Text = "Departments"
        '
        'grpPanel4
        '
        Me.grpPanel4.Controls.Add(Me.update_categories_on_existing)
        Me.grpPanel4.Controls.Add(Me.Label16)
        Me.grpPanel4.Controls.Add(Me.qty_breaks_are_variations)
        Me.grpPanel4.Controls.Add(Me.Label1)
        Me.grpPanel4.Controls.Add(Me.always_in_stock)
        Me.grpPanel4.Controls.Add(Me.Label8)
        Me.grpPanel4.Controls.Add(Me.lblImageX)
        Me.grpPanel4.Controls.Add(Me.resize_images)
        Me.grpPanel4.Controls.Add(Me.lblresize_images)
        Me.grpPanel4.Controls.Add(Me.lblThumbnailX)
        Me.grpPanel4.Controls.Add(Me.image_height)
        Me.grpPanel4.Controls.Add(Me.image_width)
        Me.grpPanel4.Controls.Add(Me.thumbnail_height)
        Me.grpPanel4.Controls.Add(Me.thumbnail_width)
        Me.grpPanel4.Controls.Add(Me.lblImage)
        Me.grpPanel4.Controls.Add(Me.lblThumbnail)
        Me.grpPanel4.Controls.Add(Me.transfer_images)
        Me.grpPanel4.Controls.Add(Me.Label10)
        Me.grpPanel4.Controls.Add(Me.lblItems)
        Me.grpPanel4.Location = New System.Drawing.Point(0, 370)
        Me.grpPanel4.Name = "grpPanel4"
        Me.grpPanel4.Size = New System.Drawing.Size(888, 209)
        Me.grpPanel4.TabIndex = 4
        Me.grpPanel4.TabStop = False
        Me.grpPanel4.Tag = "Items"
        Me.grpPanel4.Text = "Item:"
        '
        'update_categories_on_existing
        '
        Me.update_categories_on_existing.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.update_categories_on_existing.FormattingEnabled = True
        Me.update_categories_on_existing.Location = New System.Drawing.Point(575, 148)
        Me.update_categories_on_existing.Name = "update_categories_on_existing"
        Me.update_categories_on_existing.Size = New System.Drawing.Size(48, 21)
        Me.update_categories_on_existing.TabIndex = 15
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(450, 151)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(98, 13)
        Me.Label16.TabIndex = 14
        Me.Label16.Text = "Update Categories:"
        '
        'qty_breaks_are_variations
        '
        Me.qty_breaks_are_variations.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.qty_breaks_are_variations.FormattingEnabled = True
        Me.qty_breaks_are_variations.Location = New System.Drawing.Point(150, 75)
        Me.qty_breaks_are_variations.Name = "qty_breaks_are_variations"
        Me.qty_breaks_are_variations.Size = New System.Drawing.Size(48, 21)
        Me.qty_breaks_are_variations.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(25, 78)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(129, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Qty Breaks are Variations:"
        '
        'always_in_stock
        '
        Me.always_in_stock.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.always_in_stock.FormattingEnabled = True
        Me.always_in_stock.Location = New System.Drawing.Point(150, 47)
        Me.always_in_stock.Name = "always_in_stock"
        Me.always_in_stock.Size = New System.Drawing.Size(48, 21)
        Me.always_in_stock.TabIndex = 1
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(25, 50)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(85, 13)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "Always in Stock:"
        '
        'lblImageX
        '
        Me.lblImageX.AutoSize = True
        Me.lblImageX.Location = New System.Drawing.Point(629, 125)
        Me.lblImageX.Name = "lblImageX"
        Me.lblImageX.Size = New System.Drawing.Size(12, 13)
        Me.lblImageX.TabIndex = 13
        Me.lblImageX.Text = "x"
        '
        'resize_images
        '
        Me.resize_images.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.resize_images.FormattingEnabled = True
        Me.resize_images.Location = New System.Drawing.Point(575, 72)
        Me.resize_images.Name = "resize_images"
        Me.resize_images.Size = New System.Drawing.Size(48, 21)
        Me.resize_images.TabIndex = 7
        '
        'lblresize_images
        '
        Me.lblresize_images.AutoSize = True
        Me.lblresize_images.Location = New System.Drawing.Point(450, 75)
        Me.lblresize_images.Name = "lblresize_images"
        Me.lblresize_images.Size = New System.Drawing.Size(79, 13)
        Me.lblresize_images.TabIndex = 6
        Me.lblresize_images.Text = "Resize Images:"
        '
        'lblThumbnailX
        '
        Me.lblThumbnailX.AutoSize = True
        Me.lblThumbnailX.Location = New System.Drawing.Point(629, 102)
        Me.lblThumbnailX.Name = "lblThumbnailX"
        Me.lblThumbnailX.Size = New System.Drawing.Size(12, 13)
        Me.lblThumbnailX.TabIndex = 10
        Me.lblThumbnailX.Text = "x"
        '
        'image_height
        '
        Me.image_height.Location = New System.Drawing.Point(644, 122)
        Me.image_height.Name = "image_height"
        Me.image_height.Size = New System.Drawing.Size(48, 20)
        Me.image_height.TabIndex = 11
        '
        'image_width
        '
        Me.image_width.Location = New System.Drawing.Point(575, 122)
        Me.image_width.Name = "image_width"
        Me.image_width.Size = New System.Drawing.Size(48, 20)
        Me.image_width.TabIndex = 12
        '
        'thumbnail_height
        '
        Me.thumbnail_height.Location = New System.Drawing.Point(644, 97)
        Me.thumbnail_height.Name = "thumbnail_height"
        Me.thumbnail_height.Size = New System.Drawing.Size(48, 20)
        Me.thumbnail_height.TabIndex = 7
        '
        'thumbnail_width
        '
        Me.thumbnail_width.Location = New System.Drawing.Point(575, 97)
        Me.thumbnail_width.Name = "thumbnail_width"
        Me.thumbnail_width.Size = New System.Drawing.Size(48, 20)
        Me.thumbnail_width.TabIndex = 9
        '
        'lblImage
        '
        Me.lblImage.AutoSize = True
        Me.lblImage.Location = New System.Drawing.Point(450, 125)
        Me.lblImage.Name = "lblImage"
        Me.lblImage.Size = New System.Drawing.Size(115, 13)
        Me.lblImage.TabIndex = 11
        Me.lblImage.Text = "Full Image Dimensions:"
        '
        'lblThumbnail
        '
        Me.lblThumbnail.AutoSize = True
        Me.lblThumbnail.Location = New System.Drawing.Point(450, 100)
        Me.lblThumbnail.Name = "lblThumbnail"
        Me.lblThumbnail.Size = New System.Drawing.Size(116, 13)
        Me.lblThumbnail.TabIndex = 8
        Me.lblThumbnail.Text = "Thumbnail Dimensions:"
        '
        'transfer_images
        '
        Me.transfer_images.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.transfer_images.FormattingEnabled = True
        Me.transfer_images.Location = New System.Drawing.Point(575, 47)
        Me.transfer_images.Name = "transfer_images"
        Me.transfer_images.Size = New System.Drawing.Size(48, 21)
        Me.transfer_images.TabIndex = 5
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(450, 50)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(86, 13)
        Me.Label10.TabIndex = 4
        Me.Label10.Text = "Transfer Images:"
        '
        'lblItems
        '
        Me.lblItems.BackColor = System.Drawing.Color.DarkBlue
        Me.lblItems.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblItems.ForeColor = System.Drawing.Color.White
        Me.lblItems.Location = New System.Drawing.Point(0, 0)
        Me.lblItems.Name = "lblItems"
        Me.lblItems.Size = New System.Drawing.Size(888, 21)
        Me.lblItems.TabIndex = 0
        Me.lblItems.Text = "Items"
        '
        'btnOK
        '
        Me.btnOK.BackColor = System.Drawing.Color.LightSkyBlue
        Me.btnOK.FlatAppearance.BorderSize = 0
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOK.ForeColor = System.Drawing.Color.White
        Me.btnOK.Location = New System.Drawing.Point(646, 456)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(117, 25)
        Me.btnOK.TabIndex = 6
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.Color.LightSkyBlue
        Me.btnCancel.FlatAppearance.BorderSize = 0
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.ForeColor = System.Drawing.Color.White
        Me.btnCancel.Location = New System.Drawing.Point(771, 456)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(117, 25)
        Me.btnCancel.TabIndex = 7
        Me.btnCancel.Text = "C&ancel"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'lblTitle
        '
        Me.lblTitle.AutoSize = True
        Me.lblTitle.Font = New System.Drawing.Font("Calibri", 15.75!, System.Drawing.FontStyle.Bold)
        Me.lblTitle.Location = New System.Drawing.Point(15, 10)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(218, 26)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.Text = "WooCommerce Options"
        '
        'grpPanel2
        '
        Me.grpPanel2.Controls.Add(Me.use_passive)
        Me.grpPanel2.Controls.Add(Me.Label52)
        Me.grpPanel2.Controls.Add(Me.Label31)
        Me.grpPanel2.Controls.Add(Me.Label30)
        Me.grpPanel2.Controls.Add(Me.Label29)
        Me.grpPanel2.Controls.Add(Me.Label28)
        Me.grpPanel2.Controls.Add(Me.Label27)
        Me.grpPanel2.Controls.Add(Me.ftp_remote_path)
        Me.grpPanel2.Controls.Add(Me.ftp_port)
        Me.grpPanel2.Controls.Add(Me.ftp_password)
        Me.grpPanel2.Controls.Add(Me.ftp_username)
        Me.grpPanel2.Controls.Add(Me.ftp_host)
        Me.grpPanel2.Controls.Add(Me.lblFTP)
        Me.grpPanel2.Location = New System.Drawing.Point(0, 748)
        Me.grpPanel2.Name = "grpPanel2"
        Me.grpPanel2.Size = New System.Drawing.Size(888, 225)
        Me.grpPanel2.TabIndex = 3
        Me.grpPanel2.TabStop = False
        Me.grpPanel2.Tag = "FTP"
        '
        'use_passive
        '
        Me.use_passive.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.use_passive.FormattingEnabled = True
        Me.use_passive.Location = New System.Drawing.Point(150, 172)
        Me.use_passive.Name = "use_passive"
        Me.use_passive.Size = New System.Drawing.Size(48, 21)
        Me.use_passive.TabIndex = 11
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Location = New System.Drawing.Point(25, 175)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(47, 13)
        Me.Label52.TabIndex = 10
        Me.Label52.Text = "Passive:"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(25, 150)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(72, 13)
        Me.Label31.TabIndex = 8
        Me.Label31.Text = "Remote Path:"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(25, 125)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(29, 13)
        Me.Label30.TabIndex = 6
        Me.Label30.Text = "Port:"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(25, 100)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(56, 13)
        Me.Label29.TabIndex = 4
        Me.Label29.Text = "Password:"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(25, 75)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(58, 13)
        Me.Label28.TabIndex = 2
        Me.Label28.Text = "Username:"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(25, 50)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(32, 13)
        Me.Label27.TabIndex = 0
        Me.Label27.Text = "Host:"
        '
        'ftp_remote_path
        '
        Me.ftp_remote_path.Location = New System.Drawing.Point(150, 148)
        Me.ftp_remote_path.Name = "ftp_remote_path"
        Me.ftp_remote_path.Size = New System.Drawing.Size(241, 20)
        Me.ftp_remote_path.TabIndex = 9
        '
        'ftp_port
        '
        Me.ftp_port.Location = New System.Drawing.Point(150, 123)
        Me.ftp_port.Name = "ftp_port"
        Me.ftp_port.Size = New System.Drawing.Size(99, 20)
        Me.ftp_port.TabIndex = 7
        '
        'ftp_password
        '
        Me.ftp_password.Location = New System.Drawing.Point(150, 98)
        Me.ftp_password.Name = "ftp_password"
        Me.ftp_password.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.ftp_password.Size = New System.Drawing.Size(99, 20)
        Me.ftp_password.TabIndex = 5
        '
        'ftp_username
        '
        Me.ftp_username.Location = New System.Drawing.Point(150, 73)
        Me.ftp_username.Name = "ftp_username"
        Me.ftp_username.Size = New System.Drawing.Size(99, 20)
        Me.ftp_username.TabIndex = 3
        '
        'ftp_host
        '
        Me.ftp_host.Location = New System.Drawing.Point(150, 48)
        Me.ftp_host.Name = "ftp_host"
        Me.ftp_host.Size = New System.Drawing.Size(241, 20)
        Me.ftp_host.TabIndex = 1
        '
        'lblFTP
        '
        Me.lblFTP.BackColor = System.Drawing.Color.DarkBlue
        Me.lblFTP.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFTP.ForeColor = System.Drawing.Color.White
        Me.lblFTP.Location = New System.Drawing.Point(0, 0)
        Me.lblFTP.Name = "lblFTP"
        Me.lblFTP.Size = New System.Drawing.Size(888, 21)
        Me.lblFTP.TabIndex = 0
        Me.lblFTP.Text = "FTP"
        '
        'grpPanel5
        '
        Me.grpPanel5.Controls.Add(Me.reverse_transfer)
        Me.grpPanel5.Controls.Add(Me.Label13)
        Me.grpPanel5.Controls.Add(Me.sync_all_customers)
        Me.grpPanel5.Controls.Add(Me.Label15)
        Me.grpPanel5.Controls.Add(Me.lblCustomers)
        Me.grpPanel5.Location = New System.Drawing.Point(0, 872)
        Me.grpPanel5.Name = "grpPanel5"
        Me.grpPanel5.Size = New System.Drawing.Size(888, 217)
        Me.grpPanel5.TabIndex = 9
        Me.grpPanel5.TabStop = False
        Me.grpPanel5.Tag = "Customers"
        '
        'reverse_transfer
        '
        Me.reverse_transfer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.reverse_transfer.FormattingEnabled = True
        Me.reverse_transfer.Location = New System.Drawing.Point(150, 74)
        Me.reverse_transfer.Name = "reverse_transfer"
        Me.reverse_transfer.Size = New System.Drawing.Size(48, 21)
        Me.reverse_transfer.TabIndex = 71
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(24, 77)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(92, 13)
        Me.Label13.TabIndex = 70
        Me.Label13.Text = "Reverse Transfer:"
        '
        'sync_all_customers
        '
        Me.sync_all_customers.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.sync_all_customers.FormattingEnabled = True
        Me.sync_all_customers.Location = New System.Drawing.Point(150, 47)
        Me.sync_all_customers.Name = "sync_all_customers"
        Me.sync_all_customers.Size = New System.Drawing.Size(226, 21)
        Me.sync_all_customers.TabIndex = 10
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(25, 50)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(86, 13)
        Me.Label15.TabIndex = 9
        Me.Label15.Text = "Sync Customers:"
        '
        'lblCustomers
        '
        Me.lblCustomers.BackColor = System.Drawing.Color.DarkBlue
        Me.lblCustomers.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCustomers.ForeColor = System.Drawing.Color.White
        Me.lblCustomers.Location = New System.Drawing.Point(0, 0)
        Me.lblCustomers.Name = "lblCustomers"
        Me.lblCustomers.Size = New System.Drawing.Size(888, 21)
        Me.lblCustomers.TabIndex = 0
        Me.lblCustomers.Text = "Customers"
        '
        'WoocommerceOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(886, 1161)
        Me.ControlBox = False
        Me.Controls.Add(Me.grpPanel1)
        Me.Controls.Add(Me.grpPanel5)
        Me.Controls.Add(Me.grpPanel2)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.grpPanel4)
        Me.Controls.Add(Me.grpPanel3)
        Me.Controls.Add(Me.grpPanel6)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "WoocommerceOptions"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Tag = "WooCommerce"
        Me.grpPanel1.ResumeLayout(False)
        Me.grpPanel1.PerformLayout()
        Me.grpPanel6.ResumeLayout(False)
        Me.grpPanel6.PerformLayout()
        Me.grpPanel3.ResumeLayout(False)
        Me.grpPanel3.PerformLayout()
        Me.grpPanel4.ResumeLayout(False)
        Me.grpPanel4.PerformLayout()
        Me.grpPanel2.ResumeLayout(False)
        Me.grpPanel2.PerformLayout()
        Me.grpPanel5.ResumeLayout(False)
        Me.grpPanel5.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents grpPanel1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblConnection As System.Windows.Forms.Label
    Friend WithEvents grpPanel6 As System.Windows.Forms.GroupBox
    Friend WithEvents lblSales As System.Windows.Forms.Label
    Friend WithEvents grpPanel3 As System.Windows.Forms.GroupBox
    Friend WithEvents lblDepartments As System.Windows.Forms.Label
    Friend WithEvents grpPanel4 As System.Windows.Forms.GroupBox
    Friend WithEvents lblItems As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents cmdTest As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents vmOS As System.Windows.Forms.Label
    Friend WithEvents sync_existing_product_categories As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents transfer_images As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents grpPanel2 As System.Windows.Forms.GroupBox
    Friend WithEvents lblFTP As System.Windows.Forms.Label
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents ftp_remote_path As System.Windows.Forms.TextBox
    Friend WithEvents ftp_port As System.Windows.Forms.TextBox
    Friend WithEvents ftp_password As System.Windows.Forms.TextBox
    Friend WithEvents ftp_username As System.Windows.Forms.TextBox
    Friend WithEvents ftp_host As System.Windows.Forms.TextBox
    Friend WithEvents use_passive As System.Windows.Forms.ComboBox
    Friend WithEvents Label71 As System.Windows.Forms.Label
    Friend WithEvents http_password As System.Windows.Forms.TextBox
    Friend WithEvents http_username As System.Windows.Forms.TextBox
    Friend WithEvents Label76 As System.Windows.Forms.Label
    Friend WithEvents api_password As System.Windows.Forms.TextBox
    Friend WithEvents api_key As System.Windows.Forms.TextBox
    Friend WithEvents api_url As System.Windows.Forms.TextBox
    Friend WithEvents Label112 As System.Windows.Forms.Label
    Friend WithEvents Label113 As System.Windows.Forms.Label
    Friend WithEvents Label114 As System.Windows.Forms.Label
    Friend WithEvents transferred_status As System.Windows.Forms.TextBox
    Friend WithEvents order_status As System.Windows.Forms.TextBox
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents Label106 As System.Windows.Forms.Label
    Friend WithEvents resize_images As System.Windows.Forms.ComboBox
    Friend WithEvents lblresize_images As System.Windows.Forms.Label
    Friend WithEvents lblThumbnailX As System.Windows.Forms.Label
    Friend WithEvents image_height As System.Windows.Forms.TextBox
    Friend WithEvents image_width As System.Windows.Forms.TextBox
    Friend WithEvents thumbnail_height As System.Windows.Forms.TextBox
    Friend WithEvents thumbnail_width As System.Windows.Forms.TextBox
    Friend WithEvents lblImage As System.Windows.Forms.Label
    Friend WithEvents lblThumbnail As System.Windows.Forms.Label
    Friend WithEvents lblImageX As System.Windows.Forms.Label
    Friend WithEvents always_in_stock As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents grpPanel5 As System.Windows.Forms.GroupBox
    Friend WithEvents sync_all_customers As System.Windows.Forms.ComboBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents lblCustomers As System.Windows.Forms.Label
    Friend WithEvents qty_breaks_are_variations As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents update_categories_on_existing As System.Windows.Forms.ComboBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents reverse_transfer As ComboBox
    Friend WithEvents Label13 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents wp_oauth_secret As TextBox
    Friend WithEvents wp_oauth_token As TextBox
    Friend WithEvents labOAuthSecret As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents wp_client_secret As TextBox
    Friend WithEvents wp_client_key As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents wp_api_url As TextBox
    Friend WithEvents Label4 As Label
End Class
End Namespace
