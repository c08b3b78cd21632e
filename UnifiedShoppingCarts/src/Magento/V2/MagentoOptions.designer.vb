Namespace Magento.V2
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MagentoOptions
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
        Me.components = New System.ComponentModel.Container()
        Me.grpPanel1 = New System.Windows.Forms.GroupBox()
        Me.store_id = New System.Windows.Forms.TextBox()
        Me.website_id = New System.Windows.Forms.TextBox()
        Me.labStoreID = New System.Windows.Forms.Label()
        Me.Label69 = New System.Windows.Forms.Label()
        Me.Label71 = New System.Windows.Forms.Label()
        Me.http_password = New System.Windows.Forms.TextBox()
        Me.http_username = New System.Windows.Forms.TextBox()
        Me.Label76 = New System.Windows.Forms.Label()
        Me.api_token = New System.Windows.Forms.TextBox()
        Me.api_url = New System.Windows.Forms.TextBox()
        Me.Label113 = New System.Windows.Forms.Label()
        Me.Label114 = New System.Windows.Forms.Label()
        Me.cmdTest = New System.Windows.Forms.Button()
        Me.lblConnection = New System.Windows.Forms.Label()
        Me.grpPanel5 = New System.Windows.Forms.GroupBox()
        Me.order_po_num = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.surcharge_field = New System.Windows.Forms.ComboBox()
        Me.lblSurchargeField = New System.Windows.Forms.Label()
        Me.enable_surcharge = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.update_status_on_success = New System.Windows.Forms.ComboBox()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.transferred_status = New System.Windows.Forms.TextBox()
        Me.order_status = New System.Windows.Forms.TextBox()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.Label106 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.vmOS = New System.Windows.Forms.Label()
        Me.lblSales = New System.Windows.Forms.Label()
        Me.grpPanel2 = New System.Windows.Forms.GroupBox()
        Me.sync_existing_product_categories = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.use_category_cache = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblDepartments = New System.Windows.Forms.Label()
        Me.grpPanel3 = New System.Windows.Forms.GroupBox()
        Me.set_alias = New System.Windows.Forms.ComboBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.pricing_by_store = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.update_categories_on_existing = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.resize_images = New System.Windows.Forms.ComboBox()
        Me.lblresize_images = New System.Windows.Forms.Label()
        Me.lblImageX = New System.Windows.Forms.Label()
        Me.lblThumbnailX = New System.Windows.Forms.Label()
        Me.image_height = New System.Windows.Forms.TextBox()
        Me.image_width = New System.Windows.Forms.TextBox()
        Me.thumbnail_height = New System.Windows.Forms.TextBox()
        Me.thumbnail_width = New System.Windows.Forms.TextBox()
        Me.lblImage = New System.Windows.Forms.Label()
        Me.lblThumbnail = New System.Windows.Forms.Label()
        Me.transfer_images = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.always_in_stock = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.sync_existing = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.disable_inactive_products = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.use_product_cache = New System.Windows.Forms.ComboBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.lblItems = New System.Windows.Forms.Label()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.sync_all_customers = New System.Windows.Forms.ComboBox()
        Me.reverse_transfer = New System.Windows.Forms.ComboBox()
        Me.grpPanel4 = New System.Windows.Forms.GroupBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.lblCustomers = New System.Windows.Forms.Label()
        Me.grpPanel1.SuspendLayout()
        Me.grpPanel5.SuspendLayout()
        Me.grpPanel2.SuspendLayout()
        Me.grpPanel3.SuspendLayout()
        Me.grpPanel4.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpPanel1
        '
        Me.grpPanel1.BackColor = System.Drawing.Color.Transparent
        Me.grpPanel1.Controls.Add(Me.store_id)
        Me.grpPanel1.Controls.Add(Me.website_id)
        Me.grpPanel1.Controls.Add(Me.labStoreID)
        Me.grpPanel1.Controls.Add(Me.Label69)
        Me.grpPanel1.Controls.Add(Me.Label71)
        Me.grpPanel1.Controls.Add(Me.http_password)
        Me.grpPanel1.Controls.Add(Me.http_username)
        Me.grpPanel1.Controls.Add(Me.Label76)
        Me.grpPanel1.Controls.Add(Me.api_token)
        Me.grpPanel1.Controls.Add(Me.api_url)
        Me.grpPanel1.Controls.Add(Me.Label113)
        Me.grpPanel1.Controls.Add(Me.Label114)
        Me.grpPanel1.Controls.Add(Me.cmdTest)
        Me.grpPanel1.Controls.Add(Me.lblConnection)
        Me.grpPanel1.Location = New System.Drawing.Point(0, 50)
        Me.grpPanel1.Name = "grpPanel1"
        Me.grpPanel1.Size = New System.Drawing.Size(888, 215)
        Me.grpPanel1.TabIndex = 1
        Me.grpPanel1.TabStop = False
        Me.grpPanel1.Tag = "Connection"
        '
        'store_id
        '
        Me.store_id.Location = New System.Drawing.Point(575, 150)
        Me.store_id.Name = "store_id"
        Me.store_id.Size = New System.Drawing.Size(188, 20)
        Me.store_id.TabIndex = 84
        Me.ToolTip1.SetToolTip(Me.store_id, "Store id.  This is usually ""1""")
        '
        'website_id
        '
        Me.website_id.Location = New System.Drawing.Point(150, 147)
        Me.website_id.Name = "website_id"
        Me.website_id.Size = New System.Drawing.Size(200, 20)
        Me.website_id.TabIndex = 82
        Me.ToolTip1.SetToolTip(Me.website_id, "Website id.  This is usually ""1""")
        '
        'labStoreID
        '
        Me.labStoreID.AutoSize = True
        Me.labStoreID.Location = New System.Drawing.Point(450, 150)
        Me.labStoreID.Name = "labStoreID"
        Me.labStoreID.Size = New System.Drawing.Size(49, 13)
        Me.labStoreID.TabIndex = 83
        Me.labStoreID.Text = "Store ID:"
        '
        'Label69
        '
        Me.Label69.AutoSize = True
        Me.Label69.Location = New System.Drawing.Point(25, 150)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(63, 13)
        Me.Label69.TabIndex = 81
        Me.Label69.Text = "Website ID:"
        '
        'Label71
        '
        Me.Label71.AutoSize = True
        Me.Label71.Location = New System.Drawing.Point(25, 125)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(81, 13)
        Me.Label71.TabIndex = 78
        Me.Label71.Text = "Http Username:"
        '
        'http_password
        '
        Me.http_password.Location = New System.Drawing.Point(575, 122)
        Me.http_password.Name = "http_password"
        Me.http_password.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.http_password.Size = New System.Drawing.Size(188, 20)
        Me.http_password.TabIndex = 77
        Me.ToolTip1.SetToolTip(Me.http_password, "Optional, only used if you need a http password in order to reach your site.  Th" & _
        "is is normally blank")
        '
        'http_username
        '
        Me.http_username.Location = New System.Drawing.Point(150, 122)
        Me.http_username.Name = "http_username"
        Me.http_username.Size = New System.Drawing.Size(200, 20)
        Me.http_username.TabIndex = 75
        Me.ToolTip1.SetToolTip(Me.http_username, "Optional, only used if you need a http username in order to reach your site.  Thi" & _
        "s is normally blank")
        '
        'Label76
        '
        Me.Label76.AutoSize = True
        Me.Label76.Location = New System.Drawing.Point(450, 125)
        Me.Label76.Name = "Label76"
        Me.Label76.Size = New System.Drawing.Size(79, 13)
        Me.Label76.TabIndex = 76
        Me.Label76.Text = "Http Password:"
        '
        'api_token
        '
        Me.api_token.Location = New System.Drawing.Point(150, 72)
        Me.api_token.Name = "api_token"
        Me.api_token.Size = New System.Drawing.Size(613, 20)
        Me.api_token.TabIndex = 72
        Me.ToolTip1.SetToolTip(Me.api_token, "Access token")
        '
        'api_url
        '
        Me.api_url.Location = New System.Drawing.Point(150, 47)
        Me.api_url.Name = "api_url"
        Me.api_url.Size = New System.Drawing.Size(613, 20)
        Me.api_url.TabIndex = 70
        Me.ToolTip1.SetToolTip(Me.api_url, "The website URL of your store, eg ""https://www.mystore.co.nz""")
        '
        'Label113
        '
        Me.Label113.AutoSize = True
        Me.Label113.Location = New System.Drawing.Point(25, 75)
        Me.Label113.Name = "Label113"
        Me.Label113.Size = New System.Drawing.Size(61, 13)
        Me.Label113.TabIndex = 71
        Me.Label113.Text = "API Token:"
        '
        'Label114
        '
        Me.Label114.AutoSize = True
        Me.Label114.Location = New System.Drawing.Point(25, 50)
        Me.Label114.Name = "Label114"
        Me.Label114.Size = New System.Drawing.Size(74, 13)
        Me.Label114.TabIndex = 69
        Me.Label114.Text = "Website URL:"
        '
        'cmdTest
        '
        Me.cmdTest.BackColor = System.Drawing.Color.LightSkyBlue
        Me.cmdTest.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdTest.ForeColor = System.Drawing.Color.White
        Me.cmdTest.Location = New System.Drawing.Point(575, 172)
        Me.cmdTest.Name = "cmdTest"
        Me.cmdTest.Size = New System.Drawing.Size(117, 25)
        Me.cmdTest.TabIndex = 22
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
        'grpPanel5
        '
        Me.grpPanel5.Controls.Add(Me.order_po_num)
        Me.grpPanel5.Controls.Add(Me.Label4)
        Me.grpPanel5.Controls.Add(Me.surcharge_field)
        Me.grpPanel5.Controls.Add(Me.lblSurchargeField)
        Me.grpPanel5.Controls.Add(Me.enable_surcharge)
        Me.grpPanel5.Controls.Add(Me.Label3)
        Me.grpPanel5.Controls.Add(Me.update_status_on_success)
        Me.grpPanel5.Controls.Add(Me.Label52)
        Me.grpPanel5.Controls.Add(Me.transferred_status)
        Me.grpPanel5.Controls.Add(Me.order_status)
        Me.grpPanel5.Controls.Add(Me.Label45)
        Me.grpPanel5.Controls.Add(Me.Label106)
        Me.grpPanel5.Controls.Add(Me.Label5)
        Me.grpPanel5.Controls.Add(Me.vmOS)
        Me.grpPanel5.Controls.Add(Me.lblSales)
        Me.grpPanel5.Location = New System.Drawing.Point(0, 780)
        Me.grpPanel5.Name = "grpPanel5"
        Me.grpPanel5.Size = New System.Drawing.Size(888, 215)
        Me.grpPanel5.TabIndex = 5
        Me.grpPanel5.TabStop = False
        Me.grpPanel5.Tag = "Sales"
        '
        'order_po_num
        '
        Me.order_po_num.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.order_po_num.FormattingEnabled = True
        Me.order_po_num.Location = New System.Drawing.Point(150, 147)
        Me.order_po_num.Name = "order_po_num"
        Me.order_po_num.Size = New System.Drawing.Size(119, 21)
        Me.order_po_num.TabIndex = 72
        Me.ToolTip1.SetToolTip(Me.order_po_num, "The Order Number from the website is used as the purchase order number in the Ac" & _
        "counting System")
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(25, 150)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(55, 13)
        Me.Label4.TabIndex = 71
        Me.Label4.Text = "Sale ID #:"
        '
        'surcharge_field
        '
        Me.surcharge_field.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.surcharge_field.FormattingEnabled = True
        Me.surcharge_field.Items.AddRange(New Object() {"fooman", "magekart"})
        Me.surcharge_field.Location = New System.Drawing.Point(575, 122)
        Me.surcharge_field.Name = "surcharge_field"
        Me.surcharge_field.Size = New System.Drawing.Size(188, 21)
        Me.surcharge_field.TabIndex = 69
        '
        'lblSurchargeField
        '
        Me.lblSurchargeField.AutoSize = True
        Me.lblSurchargeField.Location = New System.Drawing.Point(450, 125)
        Me.lblSurchargeField.Name = "lblSurchargeField"
        Me.lblSurchargeField.Size = New System.Drawing.Size(94, 13)
        Me.lblSurchargeField.TabIndex = 68
        Me.lblSurchargeField.Text = "Surchage Module:"
        '
        'enable_surcharge
        '
        Me.enable_surcharge.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.enable_surcharge.FormattingEnabled = True
        Me.enable_surcharge.Location = New System.Drawing.Point(150, 122)
        Me.enable_surcharge.Name = "enable_surcharge"
        Me.enable_surcharge.Size = New System.Drawing.Size(48, 21)
        Me.enable_surcharge.TabIndex = 67
        Me.ToolTip1.SetToolTip(Me.enable_surcharge, "If you are using a surcharge module you can enable it here")
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(25, 125)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(95, 13)
        Me.Label3.TabIndex = 66
        Me.Label3.Text = "Enable Surcharge:"
        '
        'update_status_on_success
        '
        Me.update_status_on_success.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.update_status_on_success.FormattingEnabled = True
        Me.update_status_on_success.Location = New System.Drawing.Point(150, 97)
        Me.update_status_on_success.Name = "update_status_on_success"
        Me.update_status_on_success.Size = New System.Drawing.Size(48, 21)
        Me.update_status_on_success.TabIndex = 65
        Me.update_status_on_success.Visible = False
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Location = New System.Drawing.Point(25, 100)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(104, 13)
        Me.Label52.TabIndex = 64
        Me.Label52.Text = "Update on Success:"
        Me.Label52.Visible = False
        '
        'transferred_status
        '
        Me.transferred_status.Location = New System.Drawing.Point(150, 72)
        Me.transferred_status.Name = "transferred_status"
        Me.transferred_status.Size = New System.Drawing.Size(613, 20)
        Me.transferred_status.TabIndex = 63
        Me.ToolTip1.SetToolTip(Me.transferred_status, "Comma delimited order statuses that orders should be changed to after they have s" & _
        "ynced to the accounting program.  eg. ""complete,shipped""")
        '
        'order_status
        '
        Me.order_status.Location = New System.Drawing.Point(150, 47)
        Me.order_status.Name = "order_status"
        Me.order_status.Size = New System.Drawing.Size(613, 20)
        Me.order_status.TabIndex = 62
        Me.ToolTip1.SetToolTip(Me.order_status, "Comma delimited order statuses that should be transferred to the accounting prog" & _
        "ram.  eg. ""processing,confirmed""")
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Location = New System.Drawing.Point(794, 75)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(66, 13)
        Me.Label45.TabIndex = 61
        Me.Label45.Text = "(,) seperated"
        '
        'Label106
        '
        Me.Label106.AutoSize = True
        Me.Label106.Location = New System.Drawing.Point(794, 50)
        Me.Label106.Name = "Label106"
        Me.Label106.Size = New System.Drawing.Size(66, 13)
        Me.Label106.TabIndex = 60
        Me.Label106.Text = "(,) seperated"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(25, 75)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(97, 13)
        Me.Label5.TabIndex = 59
        Me.Label5.Text = "Transferred Status:"
        '
        'vmOS
        '
        Me.vmOS.AutoSize = True
        Me.vmOS.Location = New System.Drawing.Point(25, 50)
        Me.vmOS.Name = "vmOS"
        Me.vmOS.Size = New System.Drawing.Size(95, 13)
        Me.vmOS.TabIndex = 58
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
        'grpPanel2
        '
        Me.grpPanel2.BackColor = System.Drawing.Color.Transparent
        Me.grpPanel2.Controls.Add(Me.sync_existing_product_categories)
        Me.grpPanel2.Controls.Add(Me.Label2)
        Me.grpPanel2.Controls.Add(Me.use_category_cache)
        Me.grpPanel2.Controls.Add(Me.Label6)
        Me.grpPanel2.Controls.Add(Me.lblDepartments)
        Me.grpPanel2.Location = New System.Drawing.Point(0, 270)
        Me.grpPanel2.Name = "grpPanel2"
        Me.grpPanel2.Size = New System.Drawing.Size(888, 95)
        Me.grpPanel2.TabIndex = 2
        Me.grpPanel2.TabStop = False
        Me.grpPanel2.Tag = "Departments"
        '
        'sync_existing_product_categories
        '
        Me.sync_existing_product_categories.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.sync_existing_product_categories.FormattingEnabled = True
        Me.sync_existing_product_categories.Location = New System.Drawing.Point(150, 72)
        Me.sync_existing_product_categories.Name = "sync_existing_product_categories"
        Me.sync_existing_product_categories.Size = New System.Drawing.Size(48, 21)
        Me.sync_existing_product_categories.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.sync_existing_product_categories, "Whether or not existing departments should be updated during the sync.  No means" & _
        " only new departments sync to the website.")
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(25, 75)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(73, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Sync Existing:"
        '
        'use_category_cache
        '
        Me.use_category_cache.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.use_category_cache.FormattingEnabled = True
        Me.use_category_cache.Location = New System.Drawing.Point(150, 47)
        Me.use_category_cache.Name = "use_category_cache"
        Me.use_category_cache.Size = New System.Drawing.Size(48, 21)
        Me.use_category_cache.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.use_category_cache, "Should category details be cached locally to the PC.  For performance this should" & _
        " normally be yes")
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(25, 50)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(104, 13)
        Me.Label6.TabIndex = 1
        Me.Label6.Text = "Cache Departments:"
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
        'grpPanel3
        '
        Me.grpPanel3.Controls.Add(Me.set_alias)
        Me.grpPanel3.Controls.Add(Me.Label12)
        Me.grpPanel3.Controls.Add(Me.pricing_by_store)
        Me.grpPanel3.Controls.Add(Me.Label11)
        Me.grpPanel3.Controls.Add(Me.update_categories_on_existing)
        Me.grpPanel3.Controls.Add(Me.Label1)
        Me.grpPanel3.Controls.Add(Me.resize_images)
        Me.grpPanel3.Controls.Add(Me.lblresize_images)
        Me.grpPanel3.Controls.Add(Me.lblImageX)
        Me.grpPanel3.Controls.Add(Me.lblThumbnailX)
        Me.grpPanel3.Controls.Add(Me.image_height)
        Me.grpPanel3.Controls.Add(Me.image_width)
        Me.grpPanel3.Controls.Add(Me.thumbnail_height)
        Me.grpPanel3.Controls.Add(Me.thumbnail_width)
        Me.grpPanel3.Controls.Add(Me.lblImage)
        Me.grpPanel3.Controls.Add(Me.lblThumbnail)
        Me.grpPanel3.Controls.Add(Me.transfer_images)
        Me.grpPanel3.Controls.Add(Me.Label10)
        Me.grpPanel3.Controls.Add(Me.always_in_stock)
        Me.grpPanel3.Controls.Add(Me.Label8)
        Me.grpPanel3.Controls.Add(Me.sync_existing)
        Me.grpPanel3.Controls.Add(Me.Label9)
        Me.grpPanel3.Controls.Add(Me.disable_inactive_products)
        Me.grpPanel3.Controls.Add(Me.Label7)
        Me.grpPanel3.Controls.Add(Me.use_product_cache)
        Me.grpPanel3.Controls.Add(Me.Label35)
        Me.grpPanel3.Controls.Add(Me.lblItems)
        Me.grpPanel3.Location = New System.Drawing.Point(0, 370)
        Me.grpPanel3.Name = "grpPanel3"
        Me.grpPanel3.Size = New System.Drawing.Size(888, 229)
        Me.grpPanel3.TabIndex = 4
        Me.grpPanel3.TabStop = False
        Me.grpPanel3.Tag = "Items"
        Me.grpPanel3.Text = "Item:"
        '
        'set_alias
        '
        Me.set_alias.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.set_alias.FormattingEnabled = True
        Me.set_alias.Location = New System.Drawing.Point(150, 203)
        Me.set_alias.Name = "set_alias"
        Me.set_alias.Size = New System.Drawing.Size(126, 21)
        Me.set_alias.TabIndex = 25
        Me.ToolTip1.SetToolTip(Me.set_alias, "How should the URL key for the item be created")
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(26, 206)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(53, 13)
        Me.Label12.TabIndex = 24
        Me.Label12.Text = "URL Key:"
        '
        'pricing_by_store
        '
        Me.pricing_by_store.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.pricing_by_store.FormattingEnabled = True
        Me.pricing_by_store.Location = New System.Drawing.Point(150, 176)
        Me.pricing_by_store.Name = "pricing_by_store"
        Me.pricing_by_store.Size = New System.Drawing.Size(48, 21)
        Me.pricing_by_store.TabIndex = 23
        Me.ToolTip1.SetToolTip(Me.pricing_by_store, "Should price be assigned to the specified website(s) or just added as a default p" & _
        "rice")
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(26, 179)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(98, 13)
        Me.Label11.TabIndex = 22
        Me.Label11.Text = "Pricing by Website:"
        '
        'update_categories_on_existing
        '
        Me.update_categories_on_existing.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.update_categories_on_existing.FormattingEnabled = True
        Me.update_categories_on_existing.Location = New System.Drawing.Point(150, 149)
        Me.update_categories_on_existing.Name = "update_categories_on_existing"
        Me.update_categories_on_existing.Size = New System.Drawing.Size(48, 21)
        Me.update_categories_on_existing.TabIndex = 21
        Me.ToolTip1.SetToolTip(Me.update_categories_on_existing, "Should the categories a product is attached to be updateding during the sync")
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(25, 152)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(108, 13)
        Me.Label1.TabIndex = 20
        Me.Label1.Text = "Update Departments:"
        '
        'resize_images
        '
        Me.resize_images.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.resize_images.FormattingEnabled = True
        Me.resize_images.Location = New System.Drawing.Point(575, 72)
        Me.resize_images.Name = "resize_images"
        Me.resize_images.Size = New System.Drawing.Size(48, 21)
        Me.resize_images.TabIndex = 11
        Me.ToolTip1.SetToolTip(Me.resize_images, "Should images be resized when they are transferred to the website")
        '
        'lblresize_images
        '
        Me.lblresize_images.AutoSize = True
        Me.lblresize_images.Location = New System.Drawing.Point(450, 75)
        Me.lblresize_images.Name = "lblresize_images"
        Me.lblresize_images.Size = New System.Drawing.Size(79, 13)
        Me.lblresize_images.TabIndex = 10
        Me.lblresize_images.Text = "Resize Images:"
        '
        'lblImageX
        '
        Me.lblImageX.AutoSize = True
        Me.lblImageX.Location = New System.Drawing.Point(629, 125)
        Me.lblImageX.Name = "lblImageX"
        Me.lblImageX.Size = New System.Drawing.Size(12, 13)
        Me.lblImageX.TabIndex = 18
        Me.lblImageX.Text = "x"
        '
        'lblThumbnailX
        '
        Me.lblThumbnailX.AutoSize = True
        Me.lblThumbnailX.Location = New System.Drawing.Point(629, 100)
        Me.lblThumbnailX.Name = "lblThumbnailX"
        Me.lblThumbnailX.Size = New System.Drawing.Size(12, 13)
        Me.lblThumbnailX.TabIndex = 14
        Me.lblThumbnailX.Text = "x"
        '
        'image_height
        '
        Me.image_height.Location = New System.Drawing.Point(644, 122)
        Me.image_height.Name = "image_height"
        Me.image_height.Size = New System.Drawing.Size(48, 20)
        Me.image_height.TabIndex = 19
        '
        'image_width
        '
        Me.image_width.Location = New System.Drawing.Point(575, 122)
        Me.image_width.Name = "image_width"
        Me.image_width.Size = New System.Drawing.Size(48, 20)
        Me.image_width.TabIndex = 17
        '
        'thumbnail_height
        '
        Me.thumbnail_height.Location = New System.Drawing.Point(644, 97)
        Me.thumbnail_height.Name = "thumbnail_height"
        Me.thumbnail_height.Size = New System.Drawing.Size(48, 20)
        Me.thumbnail_height.TabIndex = 15
        '
        'thumbnail_width
        '
        Me.thumbnail_width.Location = New System.Drawing.Point(575, 97)
        Me.thumbnail_width.Name = "thumbnail_width"
        Me.thumbnail_width.Size = New System.Drawing.Size(48, 20)
        Me.thumbnail_width.TabIndex = 13
        '
        'lblImage
        '
        Me.lblImage.AutoSize = True
        Me.lblImage.Location = New System.Drawing.Point(450, 125)
        Me.lblImage.Name = "lblImage"
        Me.lblImage.Size = New System.Drawing.Size(115, 13)
        Me.lblImage.TabIndex = 16
        Me.lblImage.Text = "Full Image Dimensions:"
        '
        'lblThumbnail
        '
        Me.lblThumbnail.AutoSize = True
        Me.lblThumbnail.Location = New System.Drawing.Point(450, 100)
        Me.lblThumbnail.Name = "lblThumbnail"
        Me.lblThumbnail.Size = New System.Drawing.Size(116, 13)
        Me.lblThumbnail.TabIndex = 12
        Me.lblThumbnail.Text = "Thumbnail Dimensions:"
        '
        'transfer_images
        '
        Me.transfer_images.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.transfer_images.FormattingEnabled = True
        Me.transfer_images.Location = New System.Drawing.Point(575, 47)
        Me.transfer_images.Name = "transfer_images"
        Me.transfer_images.Size = New System.Drawing.Size(48, 21)
        Me.transfer_images.TabIndex = 9
        Me.ToolTip1.SetToolTip(Me.transfer_images, "Should images attached to products be transferred to the website")
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(450, 50)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(86, 13)
        Me.Label10.TabIndex = 8
        Me.Label10.Text = "Transfer Images:"
        '
        'always_in_stock
        '
        Me.always_in_stock.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.always_in_stock.FormattingEnabled = True
        Me.always_in_stock.Location = New System.Drawing.Point(150, 122)
        Me.always_in_stock.Name = "always_in_stock"
        Me.always_in_stock.Size = New System.Drawing.Size(48, 21)
        Me.always_in_stock.TabIndex = 7
        Me.ToolTip1.SetToolTip(Me.always_in_stock, "All products are always marked on the website as in stock, regardless of stock le" & _
        "vels.")
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(25, 125)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(85, 13)
        Me.Label8.TabIndex = 6
        Me.Label8.Text = "Always in Stock:"
        '
        'sync_existing
        '
        Me.sync_existing.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.sync_existing.FormattingEnabled = True
        Me.sync_existing.Location = New System.Drawing.Point(150, 97)
        Me.sync_existing.Name = "sync_existing"
        Me.sync_existing.Size = New System.Drawing.Size(48, 21)
        Me.sync_existing.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.sync_existing, "Whether or not existing products should be updated during the sync.  No means onl" & _
        "y new products sync to the website.")
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(25, 100)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(73, 13)
        Me.Label9.TabIndex = 4
        Me.Label9.Text = "Sync Existing:"
        '
        'disable_inactive_products
        '
        Me.disable_inactive_products.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.disable_inactive_products.FormattingEnabled = True
        Me.disable_inactive_products.Location = New System.Drawing.Point(150, 72)
        Me.disable_inactive_products.Name = "disable_inactive_products"
        Me.disable_inactive_products.Size = New System.Drawing.Size(48, 21)
        Me.disable_inactive_products.TabIndex = 3
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(25, 75)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(86, 13)
        Me.Label7.TabIndex = 2
        Me.Label7.Text = "Disable Inactive:"
        '
        'use_product_cache
        '
        Me.use_product_cache.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.use_product_cache.FormattingEnabled = True
        Me.use_product_cache.Location = New System.Drawing.Point(150, 47)
        Me.use_product_cache.Name = "use_product_cache"
        Me.use_product_cache.Size = New System.Drawing.Size(48, 21)
        Me.use_product_cache.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.use_product_cache, "Should product details be cached locally to the PC.  For performance this should " & _
        "normally be yes")
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(25, 50)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(86, 13)
        Me.Label35.TabIndex = 0
        Me.Label35.Text = "Cache Products:"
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
        Me.lblTitle.Size = New System.Drawing.Size(178, 26)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.Text = "Magento 2 Options"
        '
        'sync_all_customers
        '
        Me.sync_all_customers.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.sync_all_customers.FormattingEnabled = True
        Me.sync_all_customers.Location = New System.Drawing.Point(151, 47)
        Me.sync_all_customers.Name = "sync_all_customers"
        Me.sync_all_customers.Size = New System.Drawing.Size(48, 21)
        Me.sync_all_customers.TabIndex = 67
        Me.ToolTip1.SetToolTip(Me.sync_all_customers, "If you are using a surcharge module you can enable it here")
        '
        'reverse_transfer
        '
        Me.reverse_transfer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.reverse_transfer.FormattingEnabled = True
        Me.reverse_transfer.Location = New System.Drawing.Point(151, 74)
        Me.reverse_transfer.Name = "reverse_transfer"
        Me.reverse_transfer.Size = New System.Drawing.Size(48, 21)
        Me.reverse_transfer.TabIndex = 69
        Me.ToolTip1.SetToolTip(Me.reverse_transfer, "If you are using a surcharge module you can enable it here")
        '
        'grpPanel4
        '
        Me.grpPanel4.Controls.Add(Me.reverse_transfer)
        Me.grpPanel4.Controls.Add(Me.Label13)
        Me.grpPanel4.Controls.Add(Me.sync_all_customers)
        Me.grpPanel4.Controls.Add(Me.Label18)
        Me.grpPanel4.Controls.Add(Me.lblCustomers)
        Me.grpPanel4.Location = New System.Drawing.Point(-1, 613)
        Me.grpPanel4.Name = "grpPanel4"
        Me.grpPanel4.Size = New System.Drawing.Size(888, 165)
        Me.grpPanel4.TabIndex = 8
        Me.grpPanel4.TabStop = False
        Me.grpPanel4.Tag = "Customers"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(25, 77)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(92, 13)
        Me.Label13.TabIndex = 68
        Me.Label13.Text = "Reverse Transfer:"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(25, 50)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(100, 13)
        Me.Label18.TabIndex = 58
        Me.Label18.Text = "Sync All Customers:"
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
        'MagentoOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(886, 1148)
        Me.ControlBox = False
        Me.Controls.Add(Me.grpPanel4)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.grpPanel3)
        Me.Controls.Add(Me.grpPanel2)
        Me.Controls.Add(Me.grpPanel5)
        Me.Controls.Add(Me.grpPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "MagentoOptions"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Tag = "Magento2"
        Me.grpPanel1.ResumeLayout(False)
        Me.grpPanel1.PerformLayout()
        Me.grpPanel5.ResumeLayout(False)
        Me.grpPanel5.PerformLayout()
        Me.grpPanel2.ResumeLayout(False)
        Me.grpPanel2.PerformLayout()
        Me.grpPanel3.ResumeLayout(False)
        Me.grpPanel3.PerformLayout()
        Me.grpPanel4.ResumeLayout(False)
        Me.grpPanel4.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents grpPanel1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblConnection As System.Windows.Forms.Label
    Friend WithEvents grpPanel5 As System.Windows.Forms.GroupBox
    Friend WithEvents lblSales As System.Windows.Forms.Label
    Friend WithEvents grpPanel2 As System.Windows.Forms.GroupBox
    Friend WithEvents lblDepartments As System.Windows.Forms.Label
    Friend WithEvents grpPanel3 As System.Windows.Forms.GroupBox
    Friend WithEvents lblItems As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents cmdTest As System.Windows.Forms.Button
    Friend WithEvents sync_existing As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents disable_inactive_products As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents use_product_cache As System.Windows.Forms.ComboBox
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents use_category_cache As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents always_in_stock As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents transfer_images As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lblImageX As System.Windows.Forms.Label
    Friend WithEvents lblThumbnailX As System.Windows.Forms.Label
    Friend WithEvents image_height As System.Windows.Forms.TextBox
    Friend WithEvents image_width As System.Windows.Forms.TextBox
    Friend WithEvents thumbnail_height As System.Windows.Forms.TextBox
    Friend WithEvents thumbnail_width As System.Windows.Forms.TextBox
    Friend WithEvents lblImage As System.Windows.Forms.Label
    Friend WithEvents lblThumbnail As System.Windows.Forms.Label
    Friend WithEvents Label71 As System.Windows.Forms.Label
    Friend WithEvents http_password As System.Windows.Forms.TextBox
    Friend WithEvents http_username As System.Windows.Forms.TextBox
    Friend WithEvents Label76 As System.Windows.Forms.Label
    Friend WithEvents api_token As System.Windows.Forms.TextBox
    Friend WithEvents api_url As System.Windows.Forms.TextBox
    Friend WithEvents Label113 As System.Windows.Forms.Label
    Friend WithEvents Label114 As System.Windows.Forms.Label
    Friend WithEvents transferred_status As System.Windows.Forms.TextBox
    Friend WithEvents order_status As System.Windows.Forms.TextBox
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents Label106 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents vmOS As System.Windows.Forms.Label
    Friend WithEvents store_id As System.Windows.Forms.TextBox
    Friend WithEvents website_id As System.Windows.Forms.TextBox
    Friend WithEvents labStoreID As System.Windows.Forms.Label
    Friend WithEvents Label69 As System.Windows.Forms.Label
    Friend WithEvents sync_existing_product_categories As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents surcharge_field As System.Windows.Forms.ComboBox
    Friend WithEvents lblSurchargeField As System.Windows.Forms.Label
    Friend WithEvents enable_surcharge As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents update_status_on_success As System.Windows.Forms.ComboBox
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents order_po_num As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents resize_images As System.Windows.Forms.ComboBox
    Friend WithEvents lblresize_images As System.Windows.Forms.Label
    Friend WithEvents update_categories_on_existing As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents grpPanel4 As GroupBox
    Friend WithEvents sync_all_customers As ComboBox
    Friend WithEvents Label18 As Label
    Friend WithEvents lblCustomers As Label
    Friend WithEvents pricing_by_store As ComboBox
    Friend WithEvents Label11 As Label
    Friend WithEvents set_alias As ComboBox
    Friend WithEvents Label12 As Label
    Friend WithEvents reverse_transfer As ComboBox
    Friend WithEvents Label13 As Label
End Class
End Namespace
