Namespace Splynx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SPLynxOptions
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
        Me.btnBrowsePFX = New System.Windows.Forms.Button()
        Me.cmdTest = New System.Windows.Forms.Button()
        Me.password = New System.Windows.Forms.TextBox()
        Me.labMYSQLPassword = New System.Windows.Forms.Label()
        Me.login = New System.Windows.Forms.TextBox()
        Me.labMYSQLUsername = New System.Windows.Forms.Label()
        Me.url = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.api_url = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblConnection = New System.Windows.Forms.Label()
        Me.grpPanel6 = New System.Windows.Forms.GroupBox()
        Me.cancelled_status = New System.Windows.Forms.ComboBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.po_field = New System.Windows.Forms.ComboBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.transferred_status = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.vmOS = New System.Windows.Forms.Label()
        Me.order_status = New System.Windows.Forms.ListBox()
        Me.lblSales = New System.Windows.Forms.Label()
        Me.grpPanel3 = New System.Windows.Forms.GroupBox()
        Me.items_per_row = New System.Windows.Forms.ComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.reorder_categories = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblDepartments = New System.Windows.Forms.Label()
        Me.grpPanel5 = New System.Windows.Forms.GroupBox()
        Me.update_categories_on_existing = New System.Windows.Forms.ComboBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label119 = New System.Windows.Forms.Label()
        Me.Label84 = New System.Windows.Forms.Label()
        Me.Label88 = New System.Windows.Forms.Label()
        Me.addon_product_field = New System.Windows.Forms.ComboBox()
        Me.warranty_field_id = New System.Windows.Forms.ComboBox()
        Me.description_template_id = New System.Windows.Forms.ComboBox()
        Me.web_image_path = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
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
        Me.discount_as_group = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.add_date_to_slug = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.new_cust_to_group = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.special_is_featured = New System.Windows.Forms.ComboBox()
        Me.Label35 = New System.Windows.Forms.Label()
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
        Me.grpPanel4 = New System.Windows.Forms.GroupBox()
        Me.sync_all_customers = New System.Windows.Forms.ComboBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.shopper_group_id = New System.Windows.Forms.ComboBox()
        Me.account_shoppergroup_id = New System.Windows.Forms.ComboBox()
        Me.industry_id = New System.Windows.Forms.ComboBox()
        Me.lblCustomers = New System.Windows.Forms.Label()
        Me.labcust_custom_list = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.grpPanel1.SuspendLayout()
        Me.grpPanel6.SuspendLayout()
        Me.grpPanel3.SuspendLayout()
        Me.grpPanel5.SuspendLayout()
        Me.grpPanel2.SuspendLayout()
        Me.grpPanel4.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpPanel1
        '
        Me.grpPanel1.BackColor = System.Drawing.Color.Transparent
        Me.grpPanel1.Controls.Add(Me.btnBrowsePFX)
        Me.grpPanel1.Controls.Add(Me.cmdTest)
        Me.grpPanel1.Controls.Add(Me.password)
        Me.grpPanel1.Controls.Add(Me.labMYSQLPassword)
        Me.grpPanel1.Controls.Add(Me.login)
        Me.grpPanel1.Controls.Add(Me.labMYSQLUsername)
        Me.grpPanel1.Controls.Add(Me.url)
        Me.grpPanel1.Controls.Add(Me.Label2)
        Me.grpPanel1.Controls.Add(Me.api_url)
        Me.grpPanel1.Controls.Add(Me.Label4)
        Me.grpPanel1.Controls.Add(Me.lblConnection)
        Me.grpPanel1.Location = New System.Drawing.Point(0, 50)
        Me.grpPanel1.Name = "grpPanel1"
        Me.grpPanel1.Size = New System.Drawing.Size(888, 215)
        Me.grpPanel1.TabIndex = 1
        Me.grpPanel1.TabStop = False
        Me.grpPanel1.Tag = "Connection"
        '
        'btnBrowsePFX
        '
        Me.btnBrowsePFX.Location = New System.Drawing.Point(808, 120)
        Me.btnBrowsePFX.Name = "btnBrowsePFX"
        Me.btnBrowsePFX.Size = New System.Drawing.Size(25, 25)
        Me.btnBrowsePFX.TabIndex = 21
        Me.btnBrowsePFX.Text = "..."
        Me.btnBrowsePFX.UseVisualStyleBackColor = True
        '
        'cmdTest
        '
        Me.cmdTest.BackColor = System.Drawing.Color.LightSkyBlue
        Me.cmdTest.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdTest.ForeColor = System.Drawing.Color.White
        Me.cmdTest.Location = New System.Drawing.Point(575, 170)
        Me.cmdTest.Name = "cmdTest"
        Me.cmdTest.Size = New System.Drawing.Size(117, 25)
        Me.cmdTest.TabIndex = 22
        Me.cmdTest.Text = "Test Connection"
        Me.cmdTest.UseVisualStyleBackColor = False
        '
        'password
        '
        Me.password.Location = New System.Drawing.Point(150, 122)
        Me.password.Name = "password"
        Me.password.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.password.Size = New System.Drawing.Size(123, 20)
        Me.password.TabIndex = 8
        '
        'labMYSQLPassword
        '
        Me.labMYSQLPassword.AutoSize = True
        Me.labMYSQLPassword.Location = New System.Drawing.Point(25, 125)
        Me.labMYSQLPassword.Name = "labMYSQLPassword"
        Me.labMYSQLPassword.Size = New System.Drawing.Size(76, 13)
        Me.labMYSQLPassword.TabIndex = 7
        Me.labMYSQLPassword.Text = "API Password:"
        '
        'login
        '
        Me.login.Location = New System.Drawing.Point(150, 97)
        Me.login.Name = "login"
        Me.login.Size = New System.Drawing.Size(122, 20)
        Me.login.TabIndex = 6
        '
        'labMYSQLUsername
        '
        Me.labMYSQLUsername.AutoSize = True
        Me.labMYSQLUsername.Location = New System.Drawing.Point(25, 100)
        Me.labMYSQLUsername.Name = "labMYSQLUsername"
        Me.labMYSQLUsername.Size = New System.Drawing.Size(78, 13)
        Me.labMYSQLUsername.TabIndex = 5
        Me.labMYSQLUsername.Text = "API Username:"
        '
        'url
        '
        Me.url.Location = New System.Drawing.Point(150, 72)
        Me.url.Name = "url"
        Me.url.Size = New System.Drawing.Size(231, 20)
        Me.url.TabIndex = 4
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(25, 75)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(43, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "API Url:"
        '
        'api_url
        '
        Me.api_url.Location = New System.Drawing.Point(150, 47)
        Me.api_url.Name = "api_url"
        Me.api_url.Size = New System.Drawing.Size(231, 20)
        Me.api_url.TabIndex = 2
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(25, 50)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(46, 13)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "Domain:"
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
        Me.grpPanel6.Controls.Add(Me.cancelled_status)
        Me.grpPanel6.Controls.Add(Me.Label14)
        Me.grpPanel6.Controls.Add(Me.po_field)
        Me.grpPanel6.Controls.Add(Me.Label12)
        Me.grpPanel6.Controls.Add(Me.transferred_status)
        Me.grpPanel6.Controls.Add(Me.Label5)
        Me.grpPanel6.Controls.Add(Me.vmOS)
        Me.grpPanel6.Controls.Add(Me.order_status)
        Me.grpPanel6.Controls.Add(Me.lblSales)
        Me.grpPanel6.Location = New System.Drawing.Point(0, 620)
        Me.grpPanel6.Name = "grpPanel6"
        Me.grpPanel6.Size = New System.Drawing.Size(888, 162)
        Me.grpPanel6.TabIndex = 5
        Me.grpPanel6.TabStop = False
        Me.grpPanel6.Tag = "Sales"
        '
        'cancelled_status
        '
        Me.cancelled_status.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cancelled_status.FormattingEnabled = True
        Me.cancelled_status.Location = New System.Drawing.Point(575, 74)
        Me.cancelled_status.Name = "cancelled_status"
        Me.cancelled_status.Size = New System.Drawing.Size(191, 21)
        Me.cancelled_status.TabIndex = 8
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(450, 77)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(90, 13)
        Me.Label14.TabIndex = 7
        Me.Label14.Text = "Cancelled Status:"
        '
        'po_field
        '
        Me.po_field.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.po_field.FormattingEnabled = True
        Me.po_field.Location = New System.Drawing.Point(150, 122)
        Me.po_field.Name = "po_field"
        Me.po_field.Size = New System.Drawing.Size(200, 21)
        Me.po_field.Sorted = True
        Me.po_field.TabIndex = 4
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(25, 125)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(97, 13)
        Me.Label12.TabIndex = 3
        Me.Label12.Text = "Customer PO Field:"
        '
        'transferred_status
        '
        Me.transferred_status.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.transferred_status.FormattingEnabled = True
        Me.transferred_status.Location = New System.Drawing.Point(575, 47)
        Me.transferred_status.Name = "transferred_status"
        Me.transferred_status.Size = New System.Drawing.Size(191, 21)
        Me.transferred_status.TabIndex = 6
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(450, 50)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(97, 13)
        Me.Label5.TabIndex = 5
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
        'order_status
        '
        Me.order_status.FormattingEnabled = True
        Me.order_status.Location = New System.Drawing.Point(150, 47)
        Me.order_status.Name = "order_status"
        Me.order_status.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.order_status.Size = New System.Drawing.Size(200, 69)
        Me.order_status.TabIndex = 2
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
        Me.grpPanel3.Controls.Add(Me.items_per_row)
        Me.grpPanel3.Controls.Add(Me.Label13)
        Me.grpPanel3.Controls.Add(Me.reorder_categories)
        Me.grpPanel3.Controls.Add(Me.Label6)
        Me.grpPanel3.Controls.Add(Me.lblDepartments)
        Me.grpPanel3.Location = New System.Drawing.Point(0, 270)
        Me.grpPanel3.Name = "grpPanel3"
        Me.grpPanel3.Size = New System.Drawing.Size(888, 95)
        Me.grpPanel3.TabIndex = 2
        Me.grpPanel3.TabStop = False
        Me.grpPanel3.Tag = "Departments"
        '
        'items_per_row
        '
        Me.items_per_row.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.items_per_row.FormattingEnabled = True
        Me.items_per_row.Location = New System.Drawing.Point(575, 47)
        Me.items_per_row.Name = "items_per_row"
        Me.items_per_row.Size = New System.Drawing.Size(48, 21)
        Me.items_per_row.TabIndex = 4
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(450, 50)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(78, 13)
        Me.Label13.TabIndex = 3
        Me.Label13.Text = "Items per Row:"
        '
        'reorder_categories
        '
        Me.reorder_categories.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.reorder_categories.FormattingEnabled = True
        Me.reorder_categories.Location = New System.Drawing.Point(150, 47)
        Me.reorder_categories.Name = "reorder_categories"
        Me.reorder_categories.Size = New System.Drawing.Size(48, 21)
        Me.reorder_categories.TabIndex = 2
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(25, 50)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(101, 13)
        Me.Label6.TabIndex = 1
        Me.Label6.Text = "Reorder Categories:"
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
        'grpPanel5
        '
        Me.grpPanel5.Controls.Add(Me.update_categories_on_existing)
        Me.grpPanel5.Controls.Add(Me.Label16)
        Me.grpPanel5.Controls.Add(Me.Label119)
        Me.grpPanel5.Controls.Add(Me.Label84)
        Me.grpPanel5.Controls.Add(Me.Label88)
        Me.grpPanel5.Controls.Add(Me.addon_product_field)
        Me.grpPanel5.Controls.Add(Me.warranty_field_id)
        Me.grpPanel5.Controls.Add(Me.description_template_id)
        Me.grpPanel5.Controls.Add(Me.web_image_path)
        Me.grpPanel5.Controls.Add(Me.Label11)
        Me.grpPanel5.Controls.Add(Me.resize_images)
        Me.grpPanel5.Controls.Add(Me.lblresize_images)
        Me.grpPanel5.Controls.Add(Me.lblImageX)
        Me.grpPanel5.Controls.Add(Me.lblThumbnailX)
        Me.grpPanel5.Controls.Add(Me.image_height)
        Me.grpPanel5.Controls.Add(Me.image_width)
        Me.grpPanel5.Controls.Add(Me.thumbnail_height)
        Me.grpPanel5.Controls.Add(Me.thumbnail_width)
        Me.grpPanel5.Controls.Add(Me.lblImage)
        Me.grpPanel5.Controls.Add(Me.lblThumbnail)
        Me.grpPanel5.Controls.Add(Me.transfer_images)
        Me.grpPanel5.Controls.Add(Me.Label10)
        Me.grpPanel5.Controls.Add(Me.discount_as_group)
        Me.grpPanel5.Controls.Add(Me.Label8)
        Me.grpPanel5.Controls.Add(Me.add_date_to_slug)
        Me.grpPanel5.Controls.Add(Me.Label9)
        Me.grpPanel5.Controls.Add(Me.new_cust_to_group)
        Me.grpPanel5.Controls.Add(Me.Label7)
        Me.grpPanel5.Controls.Add(Me.special_is_featured)
        Me.grpPanel5.Controls.Add(Me.Label35)
        Me.grpPanel5.Controls.Add(Me.lblItems)
        Me.grpPanel5.Location = New System.Drawing.Point(0, 370)
        Me.grpPanel5.Name = "grpPanel5"
        Me.grpPanel5.Size = New System.Drawing.Size(888, 244)
        Me.grpPanel5.TabIndex = 4
        Me.grpPanel5.TabStop = False
        Me.grpPanel5.Tag = "Items"
        Me.grpPanel5.Text = "Item:"
        '
        'update_categories_on_existing
        '
        Me.update_categories_on_existing.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.update_categories_on_existing.FormattingEnabled = True
        Me.update_categories_on_existing.Location = New System.Drawing.Point(575, 172)
        Me.update_categories_on_existing.Name = "update_categories_on_existing"
        Me.update_categories_on_existing.Size = New System.Drawing.Size(48, 21)
        Me.update_categories_on_existing.TabIndex = 30
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(450, 175)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(98, 13)
        Me.Label16.TabIndex = 29
        Me.Label16.Text = "Update Categories:"
        '
        'Label119
        '
        Me.Label119.AutoSize = True
        Me.Label119.Location = New System.Drawing.Point(25, 200)
        Me.Label119.Name = "Label119"
        Me.Label119.Size = New System.Drawing.Size(71, 13)
        Me.Label119.TabIndex = 27
        Me.Label119.Text = "Add On Field:"
        '
        'Label84
        '
        Me.Label84.AutoSize = True
        Me.Label84.Location = New System.Drawing.Point(25, 175)
        Me.Label84.Name = "Label84"
        Me.Label84.Size = New System.Drawing.Size(78, 13)
        Me.Label84.TabIndex = 25
        Me.Label84.Text = "Warranty Field:"
        '
        'Label88
        '
        Me.Label88.AutoSize = True
        Me.Label88.Location = New System.Drawing.Point(25, 150)
        Me.Label88.Name = "Label88"
        Me.Label88.Size = New System.Drawing.Size(77, 13)
        Me.Label88.TabIndex = 23
        Me.Label88.Text = "Item Template:"
        '
        'addon_product_field
        '
        Me.addon_product_field.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.addon_product_field.FormattingEnabled = True
        Me.addon_product_field.Location = New System.Drawing.Point(150, 197)
        Me.addon_product_field.Name = "addon_product_field"
        Me.addon_product_field.Size = New System.Drawing.Size(226, 21)
        Me.addon_product_field.Sorted = True
        Me.addon_product_field.TabIndex = 28
        '
        'warranty_field_id
        '
        Me.warranty_field_id.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.warranty_field_id.FormattingEnabled = True
        Me.warranty_field_id.Location = New System.Drawing.Point(150, 172)
        Me.warranty_field_id.Name = "warranty_field_id"
        Me.warranty_field_id.Size = New System.Drawing.Size(226, 21)
        Me.warranty_field_id.Sorted = True
        Me.warranty_field_id.TabIndex = 26
        '
        'description_template_id
        '
        Me.description_template_id.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.description_template_id.FormattingEnabled = True
        Me.description_template_id.Location = New System.Drawing.Point(150, 147)
        Me.description_template_id.Name = "description_template_id"
        Me.description_template_id.Size = New System.Drawing.Size(226, 21)
        Me.description_template_id.Sorted = True
        Me.description_template_id.TabIndex = 24
        '
        'web_image_path
        '
        Me.web_image_path.Location = New System.Drawing.Point(575, 147)
        Me.web_image_path.Name = "web_image_path"
        Me.web_image_path.Size = New System.Drawing.Size(231, 20)
        Me.web_image_path.TabIndex = 22
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(451, 150)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(90, 13)
        Me.Label11.TabIndex = 21
        Me.Label11.Text = "Web Image Path:"
        '
        'resize_images
        '
        Me.resize_images.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.resize_images.FormattingEnabled = True
        Me.resize_images.Location = New System.Drawing.Point(575, 72)
        Me.resize_images.Name = "resize_images"
        Me.resize_images.Size = New System.Drawing.Size(48, 21)
        Me.resize_images.TabIndex = 20
        '
        'lblresize_images
        '
        Me.lblresize_images.AutoSize = True
        Me.lblresize_images.Location = New System.Drawing.Point(450, 75)
        Me.lblresize_images.Name = "lblresize_images"
        Me.lblresize_images.Size = New System.Drawing.Size(79, 13)
        Me.lblresize_images.TabIndex = 19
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
        Me.lblThumbnailX.TabIndex = 17
        Me.lblThumbnailX.Text = "x"
        '
        'image_height
        '
        Me.image_height.Location = New System.Drawing.Point(644, 122)
        Me.image_height.Name = "image_height"
        Me.image_height.Size = New System.Drawing.Size(48, 20)
        Me.image_height.TabIndex = 16
        '
        'image_width
        '
        Me.image_width.Location = New System.Drawing.Point(575, 122)
        Me.image_width.Name = "image_width"
        Me.image_width.Size = New System.Drawing.Size(48, 20)
        Me.image_width.TabIndex = 15
        '
        'thumbnail_height
        '
        Me.thumbnail_height.Location = New System.Drawing.Point(644, 97)
        Me.thumbnail_height.Name = "thumbnail_height"
        Me.thumbnail_height.Size = New System.Drawing.Size(48, 20)
        Me.thumbnail_height.TabIndex = 14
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
        Me.lblImage.TabIndex = 12
        Me.lblImage.Text = "Full Image Dimensions:"
        '
        'lblThumbnail
        '
        Me.lblThumbnail.AutoSize = True
        Me.lblThumbnail.Location = New System.Drawing.Point(450, 100)
        Me.lblThumbnail.Name = "lblThumbnail"
        Me.lblThumbnail.Size = New System.Drawing.Size(116, 13)
        Me.lblThumbnail.TabIndex = 11
        Me.lblThumbnail.Text = "Thumbnail Dimensions:"
        '
        'transfer_images
        '
        Me.transfer_images.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.transfer_images.FormattingEnabled = True
        Me.transfer_images.Location = New System.Drawing.Point(575, 47)
        Me.transfer_images.Name = "transfer_images"
        Me.transfer_images.Size = New System.Drawing.Size(48, 21)
        Me.transfer_images.TabIndex = 10
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(450, 50)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(86, 13)
        Me.Label10.TabIndex = 9
        Me.Label10.Text = "Transfer Images:"
        '
        'discount_as_group
        '
        Me.discount_as_group.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.discount_as_group.FormattingEnabled = True
        Me.discount_as_group.Location = New System.Drawing.Point(150, 122)
        Me.discount_as_group.Name = "discount_as_group"
        Me.discount_as_group.Size = New System.Drawing.Size(48, 21)
        Me.discount_as_group.TabIndex = 8
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(25, 125)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(98, 13)
        Me.Label8.TabIndex = 7
        Me.Label8.Text = "Discount as Group:"
        '
        'add_date_to_slug
        '
        Me.add_date_to_slug.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.add_date_to_slug.FormattingEnabled = True
        Me.add_date_to_slug.Location = New System.Drawing.Point(150, 97)
        Me.add_date_to_slug.Name = "add_date_to_slug"
        Me.add_date_to_slug.Size = New System.Drawing.Size(48, 21)
        Me.add_date_to_slug.TabIndex = 6
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(25, 100)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(91, 13)
        Me.Label9.TabIndex = 5
        Me.Label9.Text = "Add Date to Slug:"
        '
        'new_cust_to_group
        '
        Me.new_cust_to_group.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.new_cust_to_group.FormattingEnabled = True
        Me.new_cust_to_group.Location = New System.Drawing.Point(150, 72)
        Me.new_cust_to_group.Name = "new_cust_to_group"
        Me.new_cust_to_group.Size = New System.Drawing.Size(48, 21)
        Me.new_cust_to_group.TabIndex = 4
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(25, 75)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(100, 13)
        Me.Label7.TabIndex = 3
        Me.Label7.Text = "New Cust to Group:"
        '
        'special_is_featured
        '
        Me.special_is_featured.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.special_is_featured.FormattingEnabled = True
        Me.special_is_featured.Location = New System.Drawing.Point(150, 47)
        Me.special_is_featured.Name = "special_is_featured"
        Me.special_is_featured.Size = New System.Drawing.Size(48, 21)
        Me.special_is_featured.TabIndex = 2
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(25, 50)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(99, 13)
        Me.Label35.TabIndex = 1
        Me.Label35.Text = "Special = Featured:"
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
        Me.lblTitle.Size = New System.Drawing.Size(144, 26)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.Text = "SPLynx Options"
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
        Me.grpPanel2.Location = New System.Drawing.Point(0, 798)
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
        Me.ftp_remote_path.Size = New System.Drawing.Size(622, 20)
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
        'grpPanel4
        '
        Me.grpPanel4.Controls.Add(Me.sync_all_customers)
        Me.grpPanel4.Controls.Add(Me.Label15)
        Me.grpPanel4.Controls.Add(Me.shopper_group_id)
        Me.grpPanel4.Controls.Add(Me.account_shoppergroup_id)
        Me.grpPanel4.Controls.Add(Me.industry_id)
        Me.grpPanel4.Controls.Add(Me.lblCustomers)
        Me.grpPanel4.Controls.Add(Me.labcust_custom_list)
        Me.grpPanel4.Controls.Add(Me.Label34)
        Me.grpPanel4.Controls.Add(Me.Label33)
        Me.grpPanel4.Location = New System.Drawing.Point(0, 972)
        Me.grpPanel4.Name = "grpPanel4"
        Me.grpPanel4.Size = New System.Drawing.Size(888, 217)
        Me.grpPanel4.TabIndex = 8
        Me.grpPanel4.TabStop = False
        Me.grpPanel4.Tag = "Customers"
        '
        'sync_all_customers
        '
        Me.sync_all_customers.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.sync_all_customers.FormattingEnabled = True
        Me.sync_all_customers.Location = New System.Drawing.Point(150, 122)
        Me.sync_all_customers.Name = "sync_all_customers"
        Me.sync_all_customers.Size = New System.Drawing.Size(226, 21)
        Me.sync_all_customers.TabIndex = 10
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(25, 125)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(86, 13)
        Me.Label15.TabIndex = 9
        Me.Label15.Text = "Sync Customers:"
        '
        'shopper_group_id
        '
        Me.shopper_group_id.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.shopper_group_id.FormattingEnabled = True
        Me.shopper_group_id.Location = New System.Drawing.Point(150, 97)
        Me.shopper_group_id.Name = "shopper_group_id"
        Me.shopper_group_id.Size = New System.Drawing.Size(226, 21)
        Me.shopper_group_id.TabIndex = 8
        '
        'account_shoppergroup_id
        '
        Me.account_shoppergroup_id.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.account_shoppergroup_id.FormattingEnabled = True
        Me.account_shoppergroup_id.Location = New System.Drawing.Point(150, 72)
        Me.account_shoppergroup_id.Name = "account_shoppergroup_id"
        Me.account_shoppergroup_id.Size = New System.Drawing.Size(226, 21)
        Me.account_shoppergroup_id.TabIndex = 6
        '
        'industry_id
        '
        Me.industry_id.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.industry_id.FormattingEnabled = True
        Me.industry_id.Location = New System.Drawing.Point(150, 47)
        Me.industry_id.Name = "industry_id"
        Me.industry_id.Size = New System.Drawing.Size(226, 21)
        Me.industry_id.TabIndex = 4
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
        'labcust_custom_list
        '
        Me.labcust_custom_list.AutoSize = True
        Me.labcust_custom_list.Location = New System.Drawing.Point(25, 100)
        Me.labcust_custom_list.Name = "labcust_custom_list"
        Me.labcust_custom_list.Size = New System.Drawing.Size(82, 13)
        Me.labcust_custom_list.TabIndex = 7
        Me.labcust_custom_list.Text = "Shopper Group:"
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(25, 75)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(99, 13)
        Me.Label34.TabIndex = 5
        Me.Label34.Text = "On Account Group:"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(25, 50)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(94, 13)
        Me.Label33.TabIndex = 3
        Me.Label33.Text = "Customer Industry:"
        '
        'SPLynxOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(886, 1148)
        Me.ControlBox = False
        Me.Controls.Add(Me.grpPanel4)
        Me.Controls.Add(Me.grpPanel2)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.grpPanel5)
        Me.Controls.Add(Me.grpPanel3)
        Me.Controls.Add(Me.grpPanel6)
        Me.Controls.Add(Me.grpPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SPLynxOptions"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Tag = "SPLynx"
        Me.grpPanel1.ResumeLayout(False)
        Me.grpPanel1.PerformLayout()
        Me.grpPanel6.ResumeLayout(False)
        Me.grpPanel6.PerformLayout()
        Me.grpPanel3.ResumeLayout(False)
        Me.grpPanel3.PerformLayout()
        Me.grpPanel5.ResumeLayout(False)
        Me.grpPanel5.PerformLayout()
        Me.grpPanel2.ResumeLayout(False)
        Me.grpPanel2.PerformLayout()
        Me.grpPanel4.ResumeLayout(False)
        Me.grpPanel4.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents grpPanel1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblConnection As System.Windows.Forms.Label
    Friend WithEvents grpPanel6 As System.Windows.Forms.GroupBox
    Friend WithEvents lblSales As System.Windows.Forms.Label
    Friend WithEvents grpPanel3 As System.Windows.Forms.GroupBox
    Friend WithEvents lblDepartments As System.Windows.Forms.Label
    Friend WithEvents grpPanel5 As System.Windows.Forms.GroupBox
    Friend WithEvents lblItems As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents cmdTest As System.Windows.Forms.Button
    Friend WithEvents password As System.Windows.Forms.TextBox
    Friend WithEvents labMYSQLPassword As System.Windows.Forms.Label
    Friend WithEvents login As System.Windows.Forms.TextBox
    Friend WithEvents labMYSQLUsername As System.Windows.Forms.Label
    Friend WithEvents url As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents api_url As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents transferred_status As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents vmOS As System.Windows.Forms.Label
    Friend WithEvents order_status As System.Windows.Forms.ListBox
    Friend WithEvents add_date_to_slug As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents new_cust_to_group As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents special_is_featured As System.Windows.Forms.ComboBox
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents btnBrowsePFX As System.Windows.Forms.Button
    Friend WithEvents reorder_categories As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents discount_as_group As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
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
    Friend WithEvents lblImageX As System.Windows.Forms.Label
    Friend WithEvents lblThumbnailX As System.Windows.Forms.Label
    Friend WithEvents image_height As System.Windows.Forms.TextBox
    Friend WithEvents image_width As System.Windows.Forms.TextBox
    Friend WithEvents thumbnail_height As System.Windows.Forms.TextBox
    Friend WithEvents thumbnail_width As System.Windows.Forms.TextBox
    Friend WithEvents lblImage As System.Windows.Forms.Label
    Friend WithEvents lblThumbnail As System.Windows.Forms.Label
    Friend WithEvents resize_images As System.Windows.Forms.ComboBox
    Friend WithEvents lblresize_images As System.Windows.Forms.Label
    Friend WithEvents web_image_path As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label119 As System.Windows.Forms.Label
    Friend WithEvents Label84 As System.Windows.Forms.Label
    Friend WithEvents Label88 As System.Windows.Forms.Label
    Friend WithEvents addon_product_field As System.Windows.Forms.ComboBox
    Friend WithEvents warranty_field_id As System.Windows.Forms.ComboBox
    Friend WithEvents description_template_id As System.Windows.Forms.ComboBox
    Friend WithEvents grpPanel4 As System.Windows.Forms.GroupBox
    Friend WithEvents shopper_group_id As System.Windows.Forms.ComboBox
    Friend WithEvents account_shoppergroup_id As System.Windows.Forms.ComboBox
    Friend WithEvents industry_id As System.Windows.Forms.ComboBox
    Friend WithEvents lblCustomers As System.Windows.Forms.Label
    Friend WithEvents labcust_custom_list As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents po_field As System.Windows.Forms.ComboBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents items_per_row As System.Windows.Forms.ComboBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents cancelled_status As System.Windows.Forms.ComboBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents sync_all_customers As System.Windows.Forms.ComboBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents update_categories_on_existing As System.Windows.Forms.ComboBox
    Friend WithEvents Label16 As System.Windows.Forms.Label

End Class
End Namespace
