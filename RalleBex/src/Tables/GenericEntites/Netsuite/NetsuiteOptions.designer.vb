Namespace Tables.GenericEntites.Netsuite
Partial Class NetsuiteOptions
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.grpPanel1 = New System.Windows.Forms.GroupBox()
        Me.sandbox_mode = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.lblEmail = New System.Windows.Forms.Label()
        Me.password = New System.Windows.Forms.TextBox()
        Me.lblPassword = New System.Windows.Forms.Label()
        Me.email = New System.Windows.Forms.TextBox()
        Me.auth_token_secret = New System.Windows.Forms.TextBox()
        Me.auth_token_id = New System.Windows.Forms.TextBox()
        Me.auth_consumer_secret = New System.Windows.Forms.TextBox()
        Me.auth_consumer_key = New System.Windows.Forms.TextBox()
        Me.lblTokenSecret = New System.Windows.Forms.Label()
        Me.lblTokenID = New System.Windows.Forms.Label()
        Me.lblConsumerSecret = New System.Windows.Forms.Label()
        Me.lblConsumerKey = New System.Windows.Forms.Label()
        Me.auth_type = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.application_id = New System.Windows.Forms.TextBox()
        Me.labmyob_exe = New System.Windows.Forms.Label()
        Me.account_id = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblConnection = New System.Windows.Forms.Label()
        Me.grpPanel2 = New System.Windows.Forms.GroupBox()
        Me.ns_department = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ns_class = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblGeneral = New System.Windows.Forms.Label()
        Me.id_header = New System.Windows.Forms.ComboBox()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.grpPanel5 = New System.Windows.Forms.GroupBox()
        Me.on_account_terms_id = New System.Windows.Forms.CheckedListBox()
        Me.cust_salesperson_id = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.customer_saved_search_id = New System.Windows.Forms.ComboBox()
        Me.communication = New System.Windows.Forms.ComboBox()
        Me.tax_code_id = New System.Windows.Forms.ComboBox()
        Me.create_contact = New System.Windows.Forms.ComboBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.labupdate_email = New System.Windows.Forms.Label()
        Me.lblCustomers = New System.Windows.Forms.Label()
        Me.Label67 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.grpPanel6 = New System.Windows.Forms.GroupBox()
        Me.atl_field = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.delivery_instructions_field = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.partially_paid_invoice_search_id = New System.Windows.Forms.ComboBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.kit_item_fullfillment_saved_search_id = New System.Windows.Forms.ComboBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.sale_comment_field = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.cancelled_orders_saved_search_id = New System.Windows.Forms.ComboBox()
        Me.freight_item_id = New System.Windows.Forms.ComboBox()
        Me.invoice_numbers = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.transfer_payments = New System.Windows.Forms.ComboBox()
        Me.Label141 = New System.Windows.Forms.Label()
        Me.Label136 = New System.Windows.Forms.Label()
        Me.Label135 = New System.Windows.Forms.Label()
        Me.Label122 = New System.Windows.Forms.Label()
        Me.Label81 = New System.Windows.Forms.Label()
        Me.Label93 = New System.Windows.Forms.Label()
        Me.credits_to_email_saved_search_id = New System.Windows.Forms.ComboBox()
        Me.paid_invoice_search_id = New System.Windows.Forms.ComboBox()
        Me.invoices_to_email_saved_search_id = New System.Windows.Forms.ComboBox()
        Me.shipped_orders_saved_search_id = New System.Windows.Forms.ComboBox()
        Me.dispatch_saved_search_id = New System.Windows.Forms.ComboBox()
        Me.freight_as_item = New System.Windows.Forms.ComboBox()
        Me.transfer_dispatch = New System.Windows.Forms.ComboBox()
        Me.Label112 = New System.Windows.Forms.Label()
        Me.Label83 = New System.Windows.Forms.Label()
        Me.Label82 = New System.Windows.Forms.Label()
        Me.Label89 = New System.Windows.Forms.Label()
        Me.Label91 = New System.Windows.Forms.Label()
        Me.Label95 = New System.Windows.Forms.Label()
        Me.Label96 = New System.Windows.Forms.Label()
        Me.Label97 = New System.Windows.Forms.Label()
        Me.Label98 = New System.Windows.Forms.Label()
        Me.Label99 = New System.Windows.Forms.Label()
        Me.coupon_item_id = New System.Windows.Forms.ComboBox()
        Me.other_items_saved_search_id = New System.Windows.Forms.ComboBox()
        Me.incoming_saved_search_id = New System.Windows.Forms.ComboBox()
        Me.salesperson = New System.Windows.Forms.ComboBox()
        Me.shipvia = New System.Windows.Forms.ComboBox()
        Me.import_payments = New System.Windows.Forms.ComboBox()
        Me.salestype = New System.Windows.Forms.ComboBox()
        Me.outgoing_saved_search_id = New System.Windows.Forms.ComboBox()
        Me.payment_terms = New System.Windows.Forms.ComboBox()
        Me.inv_delivery = New System.Windows.Forms.ComboBox()
        Me.lblSales = New System.Windows.Forms.Label()
        Me.labcategory_text = New System.Windows.Forms.Label()
        Me.labsale_status = New System.Windows.Forms.Label()
        Me.grpPanel3 = New System.Windows.Forms.GroupBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.categories_to_netsuite = New System.Windows.Forms.ComboBox()
        Me.dept_custom_record_id = New System.Windows.Forms.TextBox()
        Me.lblDepartments = New System.Windows.Forms.Label()
        Me.lblExistingDepartments = New System.Windows.Forms.Label()
        Me.grpPanel4 = New System.Windows.Forms.GroupBox()
        Me.promo_custom_record_id = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.qty_stock_on_hand = New System.Windows.Forms.ComboBox()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.stock_inbound_shipment_eta_search_id = New System.Windows.Forms.ComboBox()
        Me.specs_path = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.inventory_transfer_search_id = New System.Windows.Forms.ComboBox()
        Me.serial_location_search_id = New System.Windows.Forms.ComboBox()
        Me.addon_saved_search_id = New System.Windows.Forms.ComboBox()
        Me.special_qty_schedule = New System.Windows.Forms.TextBox()
        Me.receipt_saved_search = New System.Windows.Forms.ComboBox()
        Me.website_description_field_id = New System.Windows.Forms.TextBox()
        Me.warranty_threshold = New System.Windows.Forms.TextBox()
        Me.warranty_rounding = New System.Windows.Forms.ComboBox()
        Me.Label129 = New System.Windows.Forms.Label()
        Me.Label127 = New System.Windows.Forms.Label()
        Me.Label121 = New System.Windows.Forms.Label()
        Me.Label116 = New System.Windows.Forms.Label()
        Me.Label114 = New System.Windows.Forms.Label()
        Me.Label103 = New System.Windows.Forms.Label()
        Me.Label100 = New System.Windows.Forms.Label()
        Me.Label128 = New System.Windows.Forms.Label()
        Me.Label126 = New System.Windows.Forms.Label()
        Me.Label113 = New System.Windows.Forms.Label()
        Me.Label111 = New System.Windows.Forms.Label()
        Me.Label107 = New System.Windows.Forms.Label()
        Me.Label105 = New System.Windows.Forms.Label()
        Me.transfer_receipt = New System.Windows.Forms.ComboBox()
        Me.noserial_inventory_transfer_search_id = New System.Windows.Forms.ComboBox()
        Me.serial_search_id = New System.Windows.Forms.ComboBox()
        Me.stock_eta = New System.Windows.Forms.ComboBox()
        Me.kit_saved_search_id = New System.Windows.Forms.ComboBox()
        Me.inventory_saved_search_id = New System.Windows.Forms.ComboBox()
        Me.item_saved_search_id = New System.Windows.Forms.ComboBox()
        Me.lblItems = New System.Windows.Forms.Label()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.grpPanel8 = New System.Windows.Forms.GroupBox()
        Me.dashboard_item_search_ids = New System.Windows.Forms.CheckedListBox()
        Me.dashboard_transaction_search_ids = New System.Windows.Forms.CheckedListBox()
        Me.Label139 = New System.Windows.Forms.Label()
        Me.labDashboard = New System.Windows.Forms.Label()
        Me.Label158 = New System.Windows.Forms.Label()
        Me.grpPanel7 = New System.Windows.Forms.GroupBox()
        Me.mf_subbrand_external_id = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.mf_subbrand_internal_id = New System.Windows.Forms.TextBox()
        Me.Label142 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.manufacturer_to_netsuite = New System.Windows.Forms.ComboBox()
        Me.mf_custom_record_id = New System.Windows.Forms.TextBox()
        Me.labManufacturer = New System.Windows.Forms.Label()
        Me.Label85 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.non_inventory_saved_search_id = New System.Windows.Forms.ComboBox()
        Me.grpPanel1.SuspendLayout()
        Me.grpPanel2.SuspendLayout()
        Me.grpPanel5.SuspendLayout()
        Me.grpPanel6.SuspendLayout()
        Me.grpPanel3.SuspendLayout()
        Me.grpPanel4.SuspendLayout()
        Me.grpPanel8.SuspendLayout()
        Me.grpPanel7.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpPanel1
        '
        Me.grpPanel1.BackColor = System.Drawing.Color.Transparent
        Me.grpPanel1.Controls.Add(Me.sandbox_mode)
        Me.grpPanel1.Controls.Add(Me.Label11)
        Me.grpPanel1.Controls.Add(Me.lblEmail)
        Me.grpPanel1.Controls.Add(Me.password)
        Me.grpPanel1.Controls.Add(Me.lblPassword)
        Me.grpPanel1.Controls.Add(Me.email)
        Me.grpPanel1.Controls.Add(Me.auth_token_secret)
        Me.grpPanel1.Controls.Add(Me.auth_token_id)
        Me.grpPanel1.Controls.Add(Me.auth_consumer_secret)
        Me.grpPanel1.Controls.Add(Me.auth_consumer_key)
        Me.grpPanel1.Controls.Add(Me.lblTokenSecret)
        Me.grpPanel1.Controls.Add(Me.lblTokenID)
        Me.grpPanel1.Controls.Add(Me.lblConsumerSecret)
        Me.grpPanel1.Controls.Add(Me.lblConsumerKey)
        Me.grpPanel1.Controls.Add(Me.auth_type)
        Me.grpPanel1.Controls.Add(Me.Label7)
        Me.grpPanel1.Controls.Add(Me.application_id)
        Me.grpPanel1.Controls.Add(Me.labmyob_exe)
        Me.grpPanel1.Controls.Add(Me.account_id)
        Me.grpPanel1.Controls.Add(Me.Label1)
        Me.grpPanel1.Controls.Add(Me.lblConnection)
        Me.grpPanel1.Location = New System.Drawing.Point(0, 50)
        Me.grpPanel1.Name = "grpPanel1"
        Me.grpPanel1.Size = New System.Drawing.Size(888, 227)
        Me.grpPanel1.TabIndex = 1
        Me.grpPanel1.TabStop = False
        Me.grpPanel1.Tag = "Connection"
        '
        'sandbox_mode
        '
        Me.sandbox_mode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.sandbox_mode.FormattingEnabled = True
        Me.sandbox_mode.Items.AddRange(New Object() {New PrisaVel.ComboItem With {.id = "0", .name = "Production", .value = "0"}, New PrisaVel.ComboItem With {.id = "1", .name = "Sandbox", .value = "1"}})
        Me.sandbox_mode.Location = New System.Drawing.Point(575, 47)
        Me.sandbox_mode.Name = "sandbox_mode"
        Me.sandbox_mode.Size = New System.Drawing.Size(121, 21)
        Me.sandbox_mode.TabIndex = 28
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(450, 50)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(52, 13)
        Me.Label11.TabIndex = 27
        Me.Label11.Text = "Sandbox:"
        '
        'lblEmail
        '
        Me.lblEmail.AutoSize = True
        Me.lblEmail.Location = New System.Drawing.Point(25, 125)
        Me.lblEmail.Name = "lblEmail"
        Me.lblEmail.Size = New System.Drawing.Size(35, 13)
        Me.lblEmail.TabIndex = 9
        Me.lblEmail.Text = "Email:"
        '
        'password
        '
        Me.password.Location = New System.Drawing.Point(150, 147)
        Me.password.Name = "password"
        Me.password.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.password.Size = New System.Drawing.Size(123, 20)
        Me.password.TabIndex = 13
        '
        'lblPassword
        '
        Me.lblPassword.AutoSize = True
        Me.lblPassword.Location = New System.Drawing.Point(25, 150)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Size = New System.Drawing.Size(56, 13)
        Me.lblPassword.TabIndex = 12
        Me.lblPassword.Text = "Password:"
        '
        'email
        '
        Me.email.Location = New System.Drawing.Point(150, 122)
        Me.email.Name = "email"
        Me.email.Size = New System.Drawing.Size(213, 20)
        Me.email.TabIndex = 8
        '
        'auth_token_secret
        '
        Me.auth_token_secret.Location = New System.Drawing.Point(150, 197)
        Me.auth_token_secret.Name = "auth_token_secret"
        Me.auth_token_secret.Size = New System.Drawing.Size(384, 20)
        Me.auth_token_secret.TabIndex = 18
        '
        'auth_token_id
        '
        Me.auth_token_id.Location = New System.Drawing.Point(150, 172)
        Me.auth_token_id.Name = "auth_token_id"
        Me.auth_token_id.Size = New System.Drawing.Size(384, 20)
        Me.auth_token_id.TabIndex = 16
        '
        'auth_consumer_secret
        '
        Me.auth_consumer_secret.Location = New System.Drawing.Point(150, 147)
        Me.auth_consumer_secret.Name = "auth_consumer_secret"
        Me.auth_consumer_secret.Size = New System.Drawing.Size(384, 20)
        Me.auth_consumer_secret.TabIndex = 14
        '
        'auth_consumer_key
        '
        Me.auth_consumer_key.Location = New System.Drawing.Point(150, 122)
        Me.auth_consumer_key.Name = "auth_consumer_key"
        Me.auth_consumer_key.Size = New System.Drawing.Size(384, 20)
        Me.auth_consumer_key.TabIndex = 10
        '
        'lblTokenSecret
        '
        Me.lblTokenSecret.AutoSize = True
        Me.lblTokenSecret.Location = New System.Drawing.Point(25, 200)
        Me.lblTokenSecret.Name = "lblTokenSecret"
        Me.lblTokenSecret.Size = New System.Drawing.Size(75, 13)
        Me.lblTokenSecret.TabIndex = 17
        Me.lblTokenSecret.Text = "Token Secret:"
        '
        'lblTokenID
        '
        Me.lblTokenID.AutoSize = True
        Me.lblTokenID.Location = New System.Drawing.Point(25, 175)
        Me.lblTokenID.Name = "lblTokenID"
        Me.lblTokenID.Size = New System.Drawing.Size(55, 13)
        Me.lblTokenID.TabIndex = 15
        Me.lblTokenID.Text = "Token ID:"
        '
        'lblConsumerSecret
        '
        Me.lblConsumerSecret.AutoSize = True
        Me.lblConsumerSecret.Location = New System.Drawing.Point(25, 150)
        Me.lblConsumerSecret.Name = "lblConsumerSecret"
        Me.lblConsumerSecret.Size = New System.Drawing.Size(71, 13)
        Me.lblConsumerSecret.TabIndex = 26
        Me.lblConsumerSecret.Text = "Cons. Secret:"
        '
        'lblConsumerKey
        '
        Me.lblConsumerKey.AutoSize = True
        Me.lblConsumerKey.Location = New System.Drawing.Point(25, 125)
        Me.lblConsumerKey.Name = "lblConsumerKey"
        Me.lblConsumerKey.Size = New System.Drawing.Size(78, 13)
        Me.lblConsumerKey.TabIndex = 7
        Me.lblConsumerKey.Text = "Consumer Key:"
        '
        'auth_type
        '
        Me.auth_type.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.auth_type.FormattingEnabled = True
        Me.auth_type.Items.AddRange(New Object() {"Username/Password", "Token Based"})
        Me.auth_type.Location = New System.Drawing.Point(150, 97)
        Me.auth_type.Name = "auth_type"
        Me.auth_type.Size = New System.Drawing.Size(121, 21)
        Me.auth_type.TabIndex = 6
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(25, 100)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(78, 13)
        Me.Label7.TabIndex = 5
        Me.Label7.Text = "Authentication:"
        '
        'application_id
        '
        Me.application_id.Location = New System.Drawing.Point(150, 72)
        Me.application_id.Name = "application_id"
        Me.application_id.Size = New System.Drawing.Size(250, 20)
        Me.application_id.TabIndex = 4
        '
        'labmyob_exe
        '
        Me.labmyob_exe.AutoSize = True
        Me.labmyob_exe.Location = New System.Drawing.Point(25, 75)
        Me.labmyob_exe.Name = "labmyob_exe"
        Me.labmyob_exe.Size = New System.Drawing.Size(76, 13)
        Me.labmyob_exe.TabIndex = 3
        Me.labmyob_exe.Text = "Application ID:"
        '
        'account_id
        '
        Me.account_id.Location = New System.Drawing.Point(150, 47)
        Me.account_id.Name = "account_id"
        Me.account_id.Size = New System.Drawing.Size(103, 20)
        Me.account_id.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(25, 50)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(64, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Account ID:"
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
        'grpPanel2
        '
        Me.grpPanel2.BackColor = System.Drawing.Color.Transparent
        Me.grpPanel2.Controls.Add(Me.ns_department)
        Me.grpPanel2.Controls.Add(Me.Label3)
        Me.grpPanel2.Controls.Add(Me.ns_class)
        Me.grpPanel2.Controls.Add(Me.Label2)
        Me.grpPanel2.Controls.Add(Me.lblGeneral)
        Me.grpPanel2.Controls.Add(Me.id_header)
        Me.grpPanel2.Controls.Add(Me.Label48)
        Me.grpPanel2.Location = New System.Drawing.Point(0, 280)
        Me.grpPanel2.Name = "grpPanel2"
        Me.grpPanel2.Size = New System.Drawing.Size(888, 126)
        Me.grpPanel2.TabIndex = 2
        Me.grpPanel2.TabStop = False
        Me.grpPanel2.Tag = "General"
        '
        'ns_department
        '
        Me.ns_department.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ns_department.FormattingEnabled = True
        Me.ns_department.Location = New System.Drawing.Point(150, 72)
        Me.ns_department.Name = "ns_department"
        Me.ns_department.Size = New System.Drawing.Size(226, 21)
        Me.ns_department.TabIndex = 6
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(25, 76)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(65, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Department:"
        '
        'ns_class
        '
        Me.ns_class.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ns_class.FormattingEnabled = True
        Me.ns_class.Location = New System.Drawing.Point(150, 97)
        Me.ns_class.Name = "ns_class"
        Me.ns_class.Size = New System.Drawing.Size(226, 21)
        Me.ns_class.TabIndex = 4
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(25, 100)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(35, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Class:"
        '
        'lblGeneral
        '
        Me.lblGeneral.BackColor = System.Drawing.Color.DarkBlue
        Me.lblGeneral.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGeneral.ForeColor = System.Drawing.Color.White
        Me.lblGeneral.Location = New System.Drawing.Point(0, 0)
        Me.lblGeneral.Name = "lblGeneral"
        Me.lblGeneral.Size = New System.Drawing.Size(888, 21)
        Me.lblGeneral.TabIndex = 0
        Me.lblGeneral.Text = "General"
        '
        'id_header
        '
        Me.id_header.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.id_header.FormattingEnabled = True
        Me.id_header.Location = New System.Drawing.Point(150, 47)
        Me.id_header.Name = "id_header"
        Me.id_header.Size = New System.Drawing.Size(66, 21)
        Me.id_header.TabIndex = 2
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Location = New System.Drawing.Point(25, 50)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(59, 13)
        Me.Label48.TabIndex = 1
        Me.Label48.Text = "ID Header:"
        '
        'grpPanel5
        '
        Me.grpPanel5.Controls.Add(Me.on_account_terms_id)
        Me.grpPanel5.Controls.Add(Me.cust_salesperson_id)
        Me.grpPanel5.Controls.Add(Me.Label5)
        Me.grpPanel5.Controls.Add(Me.customer_saved_search_id)
        Me.grpPanel5.Controls.Add(Me.communication)
        Me.grpPanel5.Controls.Add(Me.tax_code_id)
        Me.grpPanel5.Controls.Add(Me.create_contact)
        Me.grpPanel5.Controls.Add(Me.Label35)
        Me.grpPanel5.Controls.Add(Me.labupdate_email)
        Me.grpPanel5.Controls.Add(Me.lblCustomers)
        Me.grpPanel5.Controls.Add(Me.Label67)
        Me.grpPanel5.Controls.Add(Me.Label8)
        Me.grpPanel5.Controls.Add(Me.Label32)
        Me.grpPanel5.Location = New System.Drawing.Point(0, 770)
        Me.grpPanel5.Name = "grpPanel5"
        Me.grpPanel5.Size = New System.Drawing.Size(888, 217)
        Me.grpPanel5.TabIndex = 5
        Me.grpPanel5.TabStop = False
        Me.grpPanel5.Tag = "Customers"
        '
        'on_account_terms_id
        '
        Me.on_account_terms_id.FormattingEnabled = True
        Me.on_account_terms_id.Location = New System.Drawing.Point(575, 72)
        Me.on_account_terms_id.Name = "on_account_terms_id"
        Me.on_account_terms_id.Size = New System.Drawing.Size(214, 94)
        Me.on_account_terms_id.TabIndex = 19
        '
        'cust_salesperson_id
        '
        Me.cust_salesperson_id.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cust_salesperson_id.FormattingEnabled = True
        Me.cust_salesperson_id.Location = New System.Drawing.Point(150, 122)
        Me.cust_salesperson_id.Name = "cust_salesperson_id"
        Me.cust_salesperson_id.Size = New System.Drawing.Size(250, 21)
        Me.cust_salesperson_id.Sorted = True
        Me.cust_salesperson_id.TabIndex = 18
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(25, 125)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(68, 13)
        Me.Label5.TabIndex = 17
        Me.Label5.Text = "Salesperson:"
        '
        'customer_saved_search_id
        '
        Me.customer_saved_search_id.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.customer_saved_search_id.FormattingEnabled = True
        Me.customer_saved_search_id.Location = New System.Drawing.Point(150, 97)
        Me.customer_saved_search_id.Name = "customer_saved_search_id"
        Me.customer_saved_search_id.Size = New System.Drawing.Size(250, 21)
        Me.customer_saved_search_id.Sorted = True
        Me.customer_saved_search_id.TabIndex = 12
        '
        'communication
        '
        Me.communication.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.communication.FormattingEnabled = True
        Me.communication.Location = New System.Drawing.Point(150, 72)
        Me.communication.Name = "communication"
        Me.communication.Size = New System.Drawing.Size(251, 21)
        Me.communication.TabIndex = 10
        '
        'tax_code_id
        '
        Me.tax_code_id.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tax_code_id.FormattingEnabled = True
        Me.tax_code_id.Location = New System.Drawing.Point(575, 42)
        Me.tax_code_id.Name = "tax_code_id"
        Me.tax_code_id.Size = New System.Drawing.Size(120, 21)
        Me.tax_code_id.TabIndex = 14
        '
        'create_contact
        '
        Me.create_contact.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.create_contact.FormattingEnabled = True
        Me.create_contact.Location = New System.Drawing.Point(150, 47)
        Me.create_contact.Name = "create_contact"
        Me.create_contact.Size = New System.Drawing.Size(48, 21)
        Me.create_contact.TabIndex = 2
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(25, 75)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(82, 13)
        Me.Label35.TabIndex = 9
        Me.Label35.Text = "Communication:"
        '
        'labupdate_email
        '
        Me.labupdate_email.AutoSize = True
        Me.labupdate_email.Location = New System.Drawing.Point(25, 100)
        Me.labupdate_email.Name = "labupdate_email"
        Me.labupdate_email.Size = New System.Drawing.Size(91, 13)
        Me.labupdate_email.TabIndex = 11
        Me.labupdate_email.Text = "Customer Search:"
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
        'Label67
        '
        Me.Label67.AutoSize = True
        Me.Label67.Location = New System.Drawing.Point(450, 75)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(99, 13)
        Me.Label67.TabIndex = 15
        Me.Label67.Text = "On Account Terms:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(450, 50)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(52, 13)
        Me.Label8.TabIndex = 13
        Me.Label8.Text = "Taxcode:"
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(25, 50)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(81, 13)
        Me.Label32.TabIndex = 1
        Me.Label32.Text = "Create Contact:"
        '
        'grpPanel6
        '
        Me.grpPanel6.Controls.Add(Me.atl_field)
        Me.grpPanel6.Controls.Add(Me.Label19)
        Me.grpPanel6.Controls.Add(Me.delivery_instructions_field)
        Me.grpPanel6.Controls.Add(Me.Label18)
        Me.grpPanel6.Controls.Add(Me.partially_paid_invoice_search_id)
        Me.grpPanel6.Controls.Add(Me.Label16)
        Me.grpPanel6.Controls.Add(Me.kit_item_fullfillment_saved_search_id)
        Me.grpPanel6.Controls.Add(Me.Label14)
        Me.grpPanel6.Controls.Add(Me.sale_comment_field)
        Me.grpPanel6.Controls.Add(Me.Label13)
        Me.grpPanel6.Controls.Add(Me.Label12)
        Me.grpPanel6.Controls.Add(Me.cancelled_orders_saved_search_id)
        Me.grpPanel6.Controls.Add(Me.freight_item_id)
        Me.grpPanel6.Controls.Add(Me.invoice_numbers)
        Me.grpPanel6.Controls.Add(Me.Label6)
        Me.grpPanel6.Controls.Add(Me.transfer_payments)
        Me.grpPanel6.Controls.Add(Me.Label141)
        Me.grpPanel6.Controls.Add(Me.Label136)
        Me.grpPanel6.Controls.Add(Me.Label135)
        Me.grpPanel6.Controls.Add(Me.Label122)
        Me.grpPanel6.Controls.Add(Me.Label81)
        Me.grpPanel6.Controls.Add(Me.Label93)
        Me.grpPanel6.Controls.Add(Me.credits_to_email_saved_search_id)
        Me.grpPanel6.Controls.Add(Me.paid_invoice_search_id)
        Me.grpPanel6.Controls.Add(Me.invoices_to_email_saved_search_id)
        Me.grpPanel6.Controls.Add(Me.shipped_orders_saved_search_id)
        Me.grpPanel6.Controls.Add(Me.dispatch_saved_search_id)
        Me.grpPanel6.Controls.Add(Me.freight_as_item)
        Me.grpPanel6.Controls.Add(Me.transfer_dispatch)
        Me.grpPanel6.Controls.Add(Me.Label112)
        Me.grpPanel6.Controls.Add(Me.Label83)
        Me.grpPanel6.Controls.Add(Me.Label82)
        Me.grpPanel6.Controls.Add(Me.Label89)
        Me.grpPanel6.Controls.Add(Me.Label91)
        Me.grpPanel6.Controls.Add(Me.Label95)
        Me.grpPanel6.Controls.Add(Me.Label96)
        Me.grpPanel6.Controls.Add(Me.Label97)
        Me.grpPanel6.Controls.Add(Me.Label98)
        Me.grpPanel6.Controls.Add(Me.Label99)
        Me.grpPanel6.Controls.Add(Me.coupon_item_id)
        Me.grpPanel6.Controls.Add(Me.other_items_saved_search_id)
        Me.grpPanel6.Controls.Add(Me.incoming_saved_search_id)
        Me.grpPanel6.Controls.Add(Me.salesperson)
        Me.grpPanel6.Controls.Add(Me.shipvia)
        Me.grpPanel6.Controls.Add(Me.import_payments)
        Me.grpPanel6.Controls.Add(Me.salestype)
        Me.grpPanel6.Controls.Add(Me.outgoing_saved_search_id)
        Me.grpPanel6.Controls.Add(Me.payment_terms)
        Me.grpPanel6.Controls.Add(Me.inv_delivery)
        Me.grpPanel6.Controls.Add(Me.lblSales)
        Me.grpPanel6.Controls.Add(Me.labcategory_text)
        Me.grpPanel6.Controls.Add(Me.labsale_status)
        Me.grpPanel6.Location = New System.Drawing.Point(0, 738)
        Me.grpPanel6.Name = "grpPanel6"
        Me.grpPanel6.Size = New System.Drawing.Size(888, 383)
        Me.grpPanel6.TabIndex = 6
        Me.grpPanel6.TabStop = False
        Me.grpPanel6.Tag = "Sales"
        '
        'atl_field
        '
        Me.atl_field.Location = New System.Drawing.Point(575, 349)
        Me.atl_field.Name = "atl_field"
        Me.atl_field.Size = New System.Drawing.Size(227, 20)
        Me.atl_field.TabIndex = 49
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(451, 351)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(55, 13)
        Me.Label19.TabIndex = 48
        Me.Label19.Text = "ATL Field:"
        '
        'delivery_instructions_field
        '
        Me.delivery_instructions_field.Location = New System.Drawing.Point(150, 349)
        Me.delivery_instructions_field.Name = "delivery_instructions_field"
        Me.delivery_instructions_field.Size = New System.Drawing.Size(227, 20)
        Me.delivery_instructions_field.TabIndex = 47
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(26, 351)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(130, 13)
        Me.Label18.TabIndex = 46
        Me.Label18.Text = "Delivery Instructions Field:"
        '
        'partially_paid_invoice_search_id
        '
        Me.partially_paid_invoice_search_id.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.partially_paid_invoice_search_id.FormattingEnabled = True
        Me.partially_paid_invoice_search_id.Location = New System.Drawing.Point(575, 247)
        Me.partially_paid_invoice_search_id.Name = "partially_paid_invoice_search_id"
        Me.partially_paid_invoice_search_id.Size = New System.Drawing.Size(226, 21)
        Me.partially_paid_invoice_search_id.Sorted = True
        Me.partially_paid_invoice_search_id.TabIndex = 41
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(451, 275)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(123, 13)
        Me.Label16.TabIndex = 42
        Me.Label16.Text = "Cancelled Order Search:"
        '
        'kit_item_fullfillment_saved_search_id
        '
        Me.kit_item_fullfillment_saved_search_id.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.kit_item_fullfillment_saved_search_id.FormattingEnabled = True
        Me.kit_item_fullfillment_saved_search_id.Location = New System.Drawing.Point(575, 172)
        Me.kit_item_fullfillment_saved_search_id.Name = "kit_item_fullfillment_saved_search_id"
        Me.kit_item_fullfillment_saved_search_id.Size = New System.Drawing.Size(226, 21)
        Me.kit_item_fullfillment_saved_search_id.Sorted = True
        Me.kit_item_fullfillment_saved_search_id.TabIndex = 35
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(450, 175)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(110, 13)
        Me.Label14.TabIndex = 34
        Me.Label14.Text = "Kit Fullfillment Search:"
        '
        'sale_comment_field
        '
        Me.sale_comment_field.Location = New System.Drawing.Point(149, 323)
        Me.sale_comment_field.Name = "sale_comment_field"
        Me.sale_comment_field.Size = New System.Drawing.Size(227, 20)
        Me.sale_comment_field.TabIndex = 23
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(25, 325)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(103, 13)
        Me.Label13.TabIndex = 22
        Me.Label13.Text = "Sale Comment Field:"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(450, 250)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(125, 13)
        Me.Label12.TabIndex = 40
        Me.Label12.Text = "Partially Paid Inv Search:"
        '
        'cancelled_orders_saved_search_id
        '
        Me.cancelled_orders_saved_search_id.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cancelled_orders_saved_search_id.FormattingEnabled = True
        Me.cancelled_orders_saved_search_id.Location = New System.Drawing.Point(575, 272)
        Me.cancelled_orders_saved_search_id.Name = "cancelled_orders_saved_search_id"
        Me.cancelled_orders_saved_search_id.Size = New System.Drawing.Size(226, 21)
        Me.cancelled_orders_saved_search_id.Sorted = True
        Me.cancelled_orders_saved_search_id.TabIndex = 43
        '
        'freight_item_id
        '
        Me.freight_item_id.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.freight_item_id.FormattingEnabled = True
        Me.freight_item_id.Location = New System.Drawing.Point(629, 147)
        Me.freight_item_id.Name = "freight_item_id"
        Me.freight_item_id.Size = New System.Drawing.Size(172, 21)
        Me.freight_item_id.Sorted = True
        Me.freight_item_id.TabIndex = 33
        '
        'invoice_numbers
        '
        Me.invoice_numbers.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.invoice_numbers.FormattingEnabled = True
        Me.invoice_numbers.Location = New System.Drawing.Point(575, 122)
        Me.invoice_numbers.Name = "invoice_numbers"
        Me.invoice_numbers.Size = New System.Drawing.Size(226, 21)
        Me.invoice_numbers.TabIndex = 31
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(450, 125)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(90, 13)
        Me.Label6.TabIndex = 30
        Me.Label6.Text = "Invoice Numbers:"
        '
        'transfer_payments
        '
        Me.transfer_payments.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.transfer_payments.FormattingEnabled = True
        Me.transfer_payments.Location = New System.Drawing.Point(575, 197)
        Me.transfer_payments.Name = "transfer_payments"
        Me.transfer_payments.Size = New System.Drawing.Size(48, 21)
        Me.transfer_payments.TabIndex = 37
        '
        'Label141
        '
        Me.Label141.AutoSize = True
        Me.Label141.Location = New System.Drawing.Point(450, 75)
        Me.Label141.Name = "Label141"
        Me.Label141.Size = New System.Drawing.Size(82, 13)
        Me.Label141.TabIndex = 26
        Me.Label141.Text = "Credits to Email:"
        '
        'Label136
        '
        Me.Label136.AutoSize = True
        Me.Label136.Location = New System.Drawing.Point(450, 200)
        Me.Label136.Name = "Label136"
        Me.Label136.Size = New System.Drawing.Size(94, 13)
        Me.Label136.TabIndex = 36
        Me.Label136.Text = "Update Web Pmts"
        '
        'Label135
        '
        Me.Label135.AutoSize = True
        Me.Label135.Location = New System.Drawing.Point(450, 225)
        Me.Label135.Name = "Label135"
        Me.Label135.Size = New System.Drawing.Size(86, 13)
        Me.Label135.TabIndex = 38
        Me.Label135.Text = "Paid Inv Search:"
        '
        'Label122
        '
        Me.Label122.AutoSize = True
        Me.Label122.Location = New System.Drawing.Point(450, 100)
        Me.Label122.Name = "Label122"
        Me.Label122.Size = New System.Drawing.Size(83, 13)
        Me.Label122.TabIndex = 28
        Me.Label122.Text = "Shipped Orders:"
        '
        'Label81
        '
        Me.Label81.AutoSize = True
        Me.Label81.Location = New System.Drawing.Point(450, 300)
        Me.Label81.Name = "Label81"
        Me.Label81.Size = New System.Drawing.Size(89, 13)
        Me.Label81.TabIndex = 44
        Me.Label81.Text = "Dispatch Search:"
        '
        'Label93
        '
        Me.Label93.AutoSize = True
        Me.Label93.Location = New System.Drawing.Point(450, 150)
        Me.Label93.Name = "Label93"
        Me.Label93.Size = New System.Drawing.Size(65, 13)
        Me.Label93.TabIndex = 32
        Me.Label93.Text = "Freight Item:"
        '
        'credits_to_email_saved_search_id
        '
        Me.credits_to_email_saved_search_id.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.credits_to_email_saved_search_id.FormattingEnabled = True
        Me.credits_to_email_saved_search_id.Location = New System.Drawing.Point(575, 72)
        Me.credits_to_email_saved_search_id.Name = "credits_to_email_saved_search_id"
        Me.credits_to_email_saved_search_id.Size = New System.Drawing.Size(226, 21)
        Me.credits_to_email_saved_search_id.Sorted = True
        Me.credits_to_email_saved_search_id.TabIndex = 27
        '
        'paid_invoice_search_id
        '
        Me.paid_invoice_search_id.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.paid_invoice_search_id.FormattingEnabled = True
        Me.paid_invoice_search_id.Location = New System.Drawing.Point(575, 222)
        Me.paid_invoice_search_id.Name = "paid_invoice_search_id"
        Me.paid_invoice_search_id.Size = New System.Drawing.Size(226, 21)
        Me.paid_invoice_search_id.Sorted = True
        Me.paid_invoice_search_id.TabIndex = 39
        '
        'invoices_to_email_saved_search_id
        '
        Me.invoices_to_email_saved_search_id.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.invoices_to_email_saved_search_id.FormattingEnabled = True
        Me.invoices_to_email_saved_search_id.Location = New System.Drawing.Point(575, 47)
        Me.invoices_to_email_saved_search_id.Name = "invoices_to_email_saved_search_id"
        Me.invoices_to_email_saved_search_id.Size = New System.Drawing.Size(226, 21)
        Me.invoices_to_email_saved_search_id.Sorted = True
        Me.invoices_to_email_saved_search_id.TabIndex = 25
        '
        'shipped_orders_saved_search_id
        '
        Me.shipped_orders_saved_search_id.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.shipped_orders_saved_search_id.FormattingEnabled = True
        Me.shipped_orders_saved_search_id.Location = New System.Drawing.Point(575, 97)
        Me.shipped_orders_saved_search_id.Name = "shipped_orders_saved_search_id"
        Me.shipped_orders_saved_search_id.Size = New System.Drawing.Size(226, 21)
        Me.shipped_orders_saved_search_id.Sorted = True
        Me.shipped_orders_saved_search_id.TabIndex = 29
        '
        'dispatch_saved_search_id
        '
        Me.dispatch_saved_search_id.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.dispatch_saved_search_id.FormattingEnabled = True
        Me.dispatch_saved_search_id.Location = New System.Drawing.Point(575, 297)
        Me.dispatch_saved_search_id.Name = "dispatch_saved_search_id"
        Me.dispatch_saved_search_id.Size = New System.Drawing.Size(226, 21)
        Me.dispatch_saved_search_id.Sorted = True
        Me.dispatch_saved_search_id.TabIndex = 45
        '
        'freight_as_item
        '
        Me.freight_as_item.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.freight_as_item.FormattingEnabled = True
        Me.freight_as_item.Location = New System.Drawing.Point(575, 147)
        Me.freight_as_item.Name = "freight_as_item"
        Me.freight_as_item.Size = New System.Drawing.Size(48, 21)
        Me.freight_as_item.Sorted = True
        Me.freight_as_item.TabIndex = 33
        '
        'transfer_dispatch
        '
        Me.transfer_dispatch.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.transfer_dispatch.FormattingEnabled = True
        Me.transfer_dispatch.Location = New System.Drawing.Point(149, 297)
        Me.transfer_dispatch.Name = "transfer_dispatch"
        Me.transfer_dispatch.Size = New System.Drawing.Size(48, 21)
        Me.transfer_dispatch.TabIndex = 21
        '
        'Label112
        '
        Me.Label112.AutoSize = True
        Me.Label112.Location = New System.Drawing.Point(25, 175)
        Me.Label112.Name = "Label112"
        Me.Label112.Size = New System.Drawing.Size(70, 13)
        Me.Label112.TabIndex = 10
        Me.Label112.Text = "Coupon Item:"
        '
        'Label83
        '
        Me.Label83.AutoSize = True
        Me.Label83.Location = New System.Drawing.Point(25, 100)
        Me.Label83.Name = "Label83"
        Me.Label83.Size = New System.Drawing.Size(87, 13)
        Me.Label83.TabIndex = 4
        Me.Label83.Text = "Incoming Orders:"
        '
        'Label82
        '
        Me.Label82.AutoSize = True
        Me.Label82.Location = New System.Drawing.Point(25, 300)
        Me.Label82.Name = "Label82"
        Me.Label82.Size = New System.Drawing.Size(123, 13)
        Me.Label82.TabIndex = 20
        Me.Label82.Text = "Transfer Item Fullfillment:"
        '
        'Label89
        '
        Me.Label89.AutoSize = True
        Me.Label89.Location = New System.Drawing.Point(25, 75)
        Me.Label89.Name = "Label89"
        Me.Label89.Size = New System.Drawing.Size(83, 13)
        Me.Label89.TabIndex = 2
        Me.Label89.Text = "Payment Terms:"
        '
        'Label91
        '
        Me.Label91.AutoSize = True
        Me.Label91.Location = New System.Drawing.Point(25, 250)
        Me.Label91.Name = "Label91"
        Me.Label91.Size = New System.Drawing.Size(68, 13)
        Me.Label91.TabIndex = 16
        Me.Label91.Text = "Salesperson:"
        '
        'Label95
        '
        Me.Label95.AutoSize = True
        Me.Label95.Location = New System.Drawing.Point(25, 275)
        Me.Label95.Name = "Label95"
        Me.Label95.Size = New System.Drawing.Size(49, 13)
        Me.Label95.TabIndex = 18
        Me.Label95.Text = "Ship Via:"
        '
        'Label96
        '
        Me.Label96.AutoSize = True
        Me.Label96.Location = New System.Drawing.Point(25, 150)
        Me.Label96.Name = "Label96"
        Me.Label96.Size = New System.Drawing.Size(101, 13)
        Me.Label96.TabIndex = 8
        Me.Label96.Text = "Other Items Search:"
        '
        'Label97
        '
        Me.Label97.AutoSize = True
        Me.Label97.Location = New System.Drawing.Point(25, 225)
        Me.Label97.Name = "Label97"
        Me.Label97.Size = New System.Drawing.Size(88, 13)
        Me.Label97.TabIndex = 14
        Me.Label97.Text = "Import Payments:"
        '
        'Label98
        '
        Me.Label98.AutoSize = True
        Me.Label98.Location = New System.Drawing.Point(25, 200)
        Me.Label98.Name = "Label98"
        Me.Label98.Size = New System.Drawing.Size(83, 13)
        Me.Label98.TabIndex = 12
        Me.Label98.Text = "Import Sales As:"
        '
        'Label99
        '
        Me.Label99.AutoSize = True
        Me.Label99.Location = New System.Drawing.Point(25, 125)
        Me.Label99.Name = "Label99"
        Me.Label99.Size = New System.Drawing.Size(87, 13)
        Me.Label99.TabIndex = 6
        Me.Label99.Text = "Outgoing Orders:"
        '
        'coupon_item_id
        '
        Me.coupon_item_id.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.coupon_item_id.FormattingEnabled = True
        Me.coupon_item_id.Location = New System.Drawing.Point(150, 172)
        Me.coupon_item_id.Name = "coupon_item_id"
        Me.coupon_item_id.Size = New System.Drawing.Size(226, 21)
        Me.coupon_item_id.Sorted = True
        Me.coupon_item_id.TabIndex = 11
        '
        'other_items_saved_search_id
        '
        Me.other_items_saved_search_id.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.other_items_saved_search_id.FormattingEnabled = True
        Me.other_items_saved_search_id.Location = New System.Drawing.Point(150, 147)
        Me.other_items_saved_search_id.Name = "other_items_saved_search_id"
        Me.other_items_saved_search_id.Size = New System.Drawing.Size(226, 21)
        Me.other_items_saved_search_id.Sorted = True
        Me.other_items_saved_search_id.TabIndex = 9
        '
        'incoming_saved_search_id
        '
        Me.incoming_saved_search_id.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.incoming_saved_search_id.FormattingEnabled = True
        Me.incoming_saved_search_id.Location = New System.Drawing.Point(150, 97)
        Me.incoming_saved_search_id.Name = "incoming_saved_search_id"
        Me.incoming_saved_search_id.Size = New System.Drawing.Size(226, 21)
        Me.incoming_saved_search_id.Sorted = True
        Me.incoming_saved_search_id.TabIndex = 5
        '
        'salesperson
        '
        Me.salesperson.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.salesperson.FormattingEnabled = True
        Me.salesperson.Location = New System.Drawing.Point(150, 247)
        Me.salesperson.Name = "salesperson"
        Me.salesperson.Size = New System.Drawing.Size(127, 21)
        Me.salesperson.TabIndex = 17
        '
        'shipvia
        '
        Me.shipvia.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.shipvia.FormattingEnabled = True
        Me.shipvia.Location = New System.Drawing.Point(150, 272)
        Me.shipvia.Name = "shipvia"
        Me.shipvia.Size = New System.Drawing.Size(127, 21)
        Me.shipvia.TabIndex = 19
        '
        'import_payments
        '
        Me.import_payments.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.import_payments.FormattingEnabled = True
        Me.import_payments.Location = New System.Drawing.Point(150, 222)
        Me.import_payments.Name = "import_payments"
        Me.import_payments.Size = New System.Drawing.Size(127, 21)
        Me.import_payments.TabIndex = 15
        '
        'salestype
        '
        Me.salestype.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.salestype.FormattingEnabled = True
        Me.salestype.Location = New System.Drawing.Point(150, 197)
        Me.salestype.Name = "salestype"
        Me.salestype.Size = New System.Drawing.Size(127, 21)
        Me.salestype.TabIndex = 13
        '
        'outgoing_saved_search_id
        '
        Me.outgoing_saved_search_id.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.outgoing_saved_search_id.FormattingEnabled = True
        Me.outgoing_saved_search_id.Location = New System.Drawing.Point(150, 122)
        Me.outgoing_saved_search_id.Name = "outgoing_saved_search_id"
        Me.outgoing_saved_search_id.Size = New System.Drawing.Size(226, 21)
        Me.outgoing_saved_search_id.Sorted = True
        Me.outgoing_saved_search_id.TabIndex = 7
        '
        'payment_terms
        '
        Me.payment_terms.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.payment_terms.FormattingEnabled = True
        Me.payment_terms.Location = New System.Drawing.Point(150, 72)
        Me.payment_terms.Name = "payment_terms"
        Me.payment_terms.Size = New System.Drawing.Size(226, 21)
        Me.payment_terms.TabIndex = 3
        '
        'inv_delivery
        '
        Me.inv_delivery.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.inv_delivery.FormattingEnabled = True
        Me.inv_delivery.Location = New System.Drawing.Point(150, 47)
        Me.inv_delivery.Name = "inv_delivery"
        Me.inv_delivery.Size = New System.Drawing.Size(226, 21)
        Me.inv_delivery.TabIndex = 1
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
        'labcategory_text
        '
        Me.labcategory_text.AutoSize = True
        Me.labcategory_text.Location = New System.Drawing.Point(450, 50)
        Me.labcategory_text.Name = "labcategory_text"
        Me.labcategory_text.Size = New System.Drawing.Size(90, 13)
        Me.labcategory_text.TabIndex = 24
        Me.labcategory_text.Text = "Invoices to Email:"
        '
        'labsale_status
        '
        Me.labsale_status.AutoSize = True
        Me.labsale_status.Location = New System.Drawing.Point(25, 50)
        Me.labsale_status.Name = "labsale_status"
        Me.labsale_status.Size = New System.Drawing.Size(86, 13)
        Me.labsale_status.TabIndex = 0
        Me.labsale_status.Text = "Invoice Delivery:"
        '
        'grpPanel3
        '
        Me.grpPanel3.BackColor = System.Drawing.Color.Transparent
        Me.grpPanel3.Controls.Add(Me.Label9)
        Me.grpPanel3.Controls.Add(Me.categories_to_netsuite)
        Me.grpPanel3.Controls.Add(Me.dept_custom_record_id)
        Me.grpPanel3.Controls.Add(Me.lblDepartments)
        Me.grpPanel3.Controls.Add(Me.lblExistingDepartments)
        Me.grpPanel3.Location = New System.Drawing.Point(0, 380)
        Me.grpPanel3.Name = "grpPanel3"
        Me.grpPanel3.Size = New System.Drawing.Size(888, 80)
        Me.grpPanel3.TabIndex = 3
        Me.grpPanel3.TabStop = False
        Me.grpPanel3.Tag = "Departments"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(450, 50)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(103, 13)
        Me.Label9.TabIndex = 15
        Me.Label9.Text = "Category to Netsuite"
        '
        'categories_to_netsuite
        '
        Me.categories_to_netsuite.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.categories_to_netsuite.FormattingEnabled = True
        Me.categories_to_netsuite.Location = New System.Drawing.Point(575, 47)
        Me.categories_to_netsuite.Name = "categories_to_netsuite"
        Me.categories_to_netsuite.Size = New System.Drawing.Size(48, 21)
        Me.categories_to_netsuite.TabIndex = 16
        '
        'dept_custom_record_id
        '
        Me.dept_custom_record_id.Location = New System.Drawing.Point(150, 47)
        Me.dept_custom_record_id.Name = "dept_custom_record_id"
        Me.dept_custom_record_id.Size = New System.Drawing.Size(103, 20)
        Me.dept_custom_record_id.TabIndex = 3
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
        'lblExistingDepartments
        '
        Me.lblExistingDepartments.AutoSize = True
        Me.lblExistingDepartments.Location = New System.Drawing.Point(25, 50)
        Me.lblExistingDepartments.Name = "lblExistingDepartments"
        Me.lblExistingDepartments.Size = New System.Drawing.Size(100, 13)
        Me.lblExistingDepartments.TabIndex = 1
        Me.lblExistingDepartments.Text = "Custom Record  ID:"
        '
        'grpPanel4
        '
        Me.grpPanel4.Controls.Add(Me.non_inventory_saved_search_id)
        Me.grpPanel4.Controls.Add(Me.Label21)
        Me.grpPanel4.Controls.Add(Me.promo_custom_record_id)
        Me.grpPanel4.Controls.Add(Me.Label20)
        Me.grpPanel4.Controls.Add(Me.qty_stock_on_hand)
        Me.grpPanel4.Controls.Add(Me.Label46)
        Me.grpPanel4.Controls.Add(Me.Label17)
        Me.grpPanel4.Controls.Add(Me.stock_inbound_shipment_eta_search_id)
        Me.grpPanel4.Controls.Add(Me.specs_path)
        Me.grpPanel4.Controls.Add(Me.Label4)
        Me.grpPanel4.Controls.Add(Me.inventory_transfer_search_id)
        Me.grpPanel4.Controls.Add(Me.serial_location_search_id)
        Me.grpPanel4.Controls.Add(Me.addon_saved_search_id)
        Me.grpPanel4.Controls.Add(Me.special_qty_schedule)
        Me.grpPanel4.Controls.Add(Me.receipt_saved_search)
        Me.grpPanel4.Controls.Add(Me.website_description_field_id)
        Me.grpPanel4.Controls.Add(Me.warranty_threshold)
        Me.grpPanel4.Controls.Add(Me.warranty_rounding)
        Me.grpPanel4.Controls.Add(Me.Label129)
        Me.grpPanel4.Controls.Add(Me.Label127)
        Me.grpPanel4.Controls.Add(Me.Label121)
        Me.grpPanel4.Controls.Add(Me.Label116)
        Me.grpPanel4.Controls.Add(Me.Label114)
        Me.grpPanel4.Controls.Add(Me.Label103)
        Me.grpPanel4.Controls.Add(Me.Label100)
        Me.grpPanel4.Controls.Add(Me.Label128)
        Me.grpPanel4.Controls.Add(Me.Label126)
        Me.grpPanel4.Controls.Add(Me.Label113)
        Me.grpPanel4.Controls.Add(Me.Label111)
        Me.grpPanel4.Controls.Add(Me.Label107)
        Me.grpPanel4.Controls.Add(Me.Label105)
        Me.grpPanel4.Controls.Add(Me.transfer_receipt)
        Me.grpPanel4.Controls.Add(Me.noserial_inventory_transfer_search_id)
        Me.grpPanel4.Controls.Add(Me.serial_search_id)
        Me.grpPanel4.Controls.Add(Me.stock_eta)
        Me.grpPanel4.Controls.Add(Me.kit_saved_search_id)
        Me.grpPanel4.Controls.Add(Me.inventory_saved_search_id)
        Me.grpPanel4.Controls.Add(Me.item_saved_search_id)
        Me.grpPanel4.Controls.Add(Me.lblItems)
        Me.grpPanel4.Controls.Add(Me.Label62)
        Me.grpPanel4.Controls.Add(Me.Label59)
        Me.grpPanel4.Location = New System.Drawing.Point(0, 470)
        Me.grpPanel4.Name = "grpPanel4"
        Me.grpPanel4.Size = New System.Drawing.Size(888, 286)
        Me.grpPanel4.TabIndex = 4
        Me.grpPanel4.TabStop = False
        Me.grpPanel4.Tag = "Items"
        Me.grpPanel4.Text = "Item:"
        '
        'promo_custom_record_id
        '
        Me.promo_custom_record_id.Location = New System.Drawing.Point(149, 151)
        Me.promo_custom_record_id.Name = "promo_custom_record_id"
        Me.promo_custom_record_id.Size = New System.Drawing.Size(103, 20)
        Me.promo_custom_record_id.TabIndex = 10
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(25, 154)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(92, 13)
        Me.Label20.TabIndex = 9
        Me.Label20.Text = "Promo Record ID:"
        '
        'qty_stock_on_hand
        '
        Me.qty_stock_on_hand.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.qty_stock_on_hand.FormattingEnabled = True
        Me.qty_stock_on_hand.Location = New System.Drawing.Point(575, 123)
        Me.qty_stock_on_hand.Name = "qty_stock_on_hand"
        Me.qty_stock_on_hand.Size = New System.Drawing.Size(250, 21)
        Me.qty_stock_on_hand.TabIndex = 28
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Location = New System.Drawing.Point(450, 126)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(59, 13)
        Me.Label46.TabIndex = 27
        Me.Label46.Text = "Quantity is:"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(25, 274)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(110, 13)
        Me.Label17.TabIndex = 19
        Me.Label17.Text = "Inbound Ship Search:"
        '
        'stock_inbound_shipment_eta_search_id
        '
        Me.stock_inbound_shipment_eta_search_id.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.stock_inbound_shipment_eta_search_id.FormattingEnabled = True
        Me.stock_inbound_shipment_eta_search_id.Location = New System.Drawing.Point(150, 271)
        Me.stock_inbound_shipment_eta_search_id.Name = "stock_inbound_shipment_eta_search_id"
        Me.stock_inbound_shipment_eta_search_id.Size = New System.Drawing.Size(226, 21)
        Me.stock_inbound_shipment_eta_search_id.Sorted = True
        Me.stock_inbound_shipment_eta_search_id.TabIndex = 20
        '
        'specs_path
        '
        Me.specs_path.Location = New System.Drawing.Point(575, 72)
        Me.specs_path.Name = "specs_path"
        Me.specs_path.Size = New System.Drawing.Size(226, 20)
        Me.specs_path.TabIndex = 24
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(450, 75)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(65, 13)
        Me.Label4.TabIndex = 23
        Me.Label4.Text = "Specs Path:"
        '
        'inventory_transfer_search_id
        '
        Me.inventory_transfer_search_id.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.inventory_transfer_search_id.FormattingEnabled = True
        Me.inventory_transfer_search_id.Location = New System.Drawing.Point(575, 247)
        Me.inventory_transfer_search_id.Name = "inventory_transfer_search_id"
        Me.inventory_transfer_search_id.Size = New System.Drawing.Size(226, 21)
        Me.inventory_transfer_search_id.Sorted = True
        Me.inventory_transfer_search_id.TabIndex = 38
        '
        'serial_location_search_id
        '
        Me.serial_location_search_id.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.serial_location_search_id.FormattingEnabled = True
        Me.serial_location_search_id.Location = New System.Drawing.Point(575, 197)
        Me.serial_location_search_id.Name = "serial_location_search_id"
        Me.serial_location_search_id.Size = New System.Drawing.Size(226, 21)
        Me.serial_location_search_id.Sorted = True
        Me.serial_location_search_id.TabIndex = 34
        '
        'addon_saved_search_id
        '
        Me.addon_saved_search_id.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.addon_saved_search_id.FormattingEnabled = True
        Me.addon_saved_search_id.Location = New System.Drawing.Point(575, 270)
        Me.addon_saved_search_id.Name = "addon_saved_search_id"
        Me.addon_saved_search_id.Size = New System.Drawing.Size(226, 21)
        Me.addon_saved_search_id.Sorted = True
        Me.addon_saved_search_id.TabIndex = 40
        '
        'special_qty_schedule
        '
        Me.special_qty_schedule.Location = New System.Drawing.Point(575, 47)
        Me.special_qty_schedule.Name = "special_qty_schedule"
        Me.special_qty_schedule.Size = New System.Drawing.Size(138, 20)
        Me.special_qty_schedule.TabIndex = 22
        '
        'receipt_saved_search
        '
        Me.receipt_saved_search.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.receipt_saved_search.FormattingEnabled = True
        Me.receipt_saved_search.Location = New System.Drawing.Point(575, 222)
        Me.receipt_saved_search.Name = "receipt_saved_search"
        Me.receipt_saved_search.Size = New System.Drawing.Size(226, 21)
        Me.receipt_saved_search.Sorted = True
        Me.receipt_saved_search.TabIndex = 36
        '
        'website_description_field_id
        '
        Me.website_description_field_id.Location = New System.Drawing.Point(575, 97)
        Me.website_description_field_id.Name = "website_description_field_id"
        Me.website_description_field_id.Size = New System.Drawing.Size(38, 20)
        Me.website_description_field_id.TabIndex = 26
        '
        'warranty_threshold
        '
        Me.warranty_threshold.Location = New System.Drawing.Point(575, 147)
        Me.warranty_threshold.Name = "warranty_threshold"
        Me.warranty_threshold.Size = New System.Drawing.Size(78, 20)
        Me.warranty_threshold.TabIndex = 30
        '
        'warranty_rounding
        '
        Me.warranty_rounding.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.warranty_rounding.FormattingEnabled = True
        Me.warranty_rounding.Location = New System.Drawing.Point(575, 172)
        Me.warranty_rounding.Name = "warranty_rounding"
        Me.warranty_rounding.Size = New System.Drawing.Size(226, 21)
        Me.warranty_rounding.Sorted = True
        Me.warranty_rounding.TabIndex = 32
        '
        'Label129
        '
        Me.Label129.AutoSize = True
        Me.Label129.Location = New System.Drawing.Point(450, 250)
        Me.Label129.Name = "Label129"
        Me.Label129.Size = New System.Drawing.Size(104, 13)
        Me.Label129.TabIndex = 37
        Me.Label129.Text = "Bin Transfer Search:"
        '
        'Label127
        '
        Me.Label127.AutoSize = True
        Me.Label127.Location = New System.Drawing.Point(450, 225)
        Me.Label127.Name = "Label127"
        Me.Label127.Size = New System.Drawing.Size(84, 13)
        Me.Label127.TabIndex = 35
        Me.Label127.Text = "Receipt Search:"
        '
        'Label121
        '
        Me.Label121.AutoSize = True
        Me.Label121.Location = New System.Drawing.Point(450, 274)
        Me.Label121.Name = "Label121"
        Me.Label121.Size = New System.Drawing.Size(83, 13)
        Me.Label121.TabIndex = 39
        Me.Label121.Text = "Add On Search:"
        '
        'Label116
        '
        Me.Label116.AutoSize = True
        Me.Label116.Location = New System.Drawing.Point(450, 150)
        Me.Label116.Name = "Label116"
        Me.Label116.Size = New System.Drawing.Size(100, 13)
        Me.Label116.TabIndex = 29
        Me.Label116.Text = "Warranty Threshold"
        '
        'Label114
        '
        Me.Label114.AutoSize = True
        Me.Label114.Location = New System.Drawing.Point(450, 200)
        Me.Label114.Name = "Label114"
        Me.Label114.Size = New System.Drawing.Size(117, 13)
        Me.Label114.TabIndex = 33
        Me.Label114.Text = "Serial Location Search:"
        '
        'Label103
        '
        Me.Label103.AutoSize = True
        Me.Label103.Location = New System.Drawing.Point(450, 175)
        Me.Label103.Name = "Label103"
        Me.Label103.Size = New System.Drawing.Size(102, 13)
        Me.Label103.TabIndex = 31
        Me.Label103.Text = "Warranty Rounding:"
        '
        'Label100
        '
        Me.Label100.AutoSize = True
        Me.Label100.Location = New System.Drawing.Point(450, 97)
        Me.Label100.Name = "Label100"
        Me.Label100.Size = New System.Drawing.Size(102, 13)
        Me.Label100.TabIndex = 25
        Me.Label100.Text = "Description Field ID:"
        '
        'Label128
        '
        Me.Label128.AutoSize = True
        Me.Label128.Location = New System.Drawing.Point(25, 225)
        Me.Label128.Name = "Label128"
        Me.Label128.Size = New System.Drawing.Size(96, 13)
        Me.Label128.TabIndex = 15
        Me.Label128.Text = "Non-Serial Search:"
        '
        'Label126
        '
        Me.Label126.AutoSize = True
        Me.Label126.Location = New System.Drawing.Point(25, 175)
        Me.Label126.Name = "Label126"
        Me.Label126.Size = New System.Drawing.Size(73, 13)
        Me.Label126.TabIndex = 11
        Me.Label126.Text = "Serial Search:"
        '
        'Label113
        '
        Me.Label113.AutoSize = True
        Me.Label113.Location = New System.Drawing.Point(25, 200)
        Me.Label113.Name = "Label113"
        Me.Label113.Size = New System.Drawing.Size(86, 13)
        Me.Label113.TabIndex = 13
        Me.Label113.Text = "Transfer Receipt"
        '
        'Label111
        '
        Me.Label111.AutoSize = True
        Me.Label111.Location = New System.Drawing.Point(25, 125)
        Me.Label111.Name = "Label111"
        Me.Label111.Size = New System.Drawing.Size(93, 13)
        Me.Label111.TabIndex = 7
        Me.Label111.Text = "Kit Saved Search:"
        '
        'Label107
        '
        Me.Label107.AutoSize = True
        Me.Label107.Location = New System.Drawing.Point(25, 250)
        Me.Label107.Name = "Label107"
        Me.Label107.Size = New System.Drawing.Size(59, 13)
        Me.Label107.TabIndex = 17
        Me.Label107.Text = "Stock ETA"
        '
        'Label105
        '
        Me.Label105.AutoSize = True
        Me.Label105.Location = New System.Drawing.Point(25, 100)
        Me.Label105.Name = "Label105"
        Me.Label105.Size = New System.Drawing.Size(96, 13)
        Me.Label105.TabIndex = 5
        Me.Label105.Text = "Inv Saved Search:"
        '
        'transfer_receipt
        '
        Me.transfer_receipt.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.transfer_receipt.FormattingEnabled = True
        Me.transfer_receipt.Location = New System.Drawing.Point(150, 197)
        Me.transfer_receipt.Name = "transfer_receipt"
        Me.transfer_receipt.Size = New System.Drawing.Size(48, 21)
        Me.transfer_receipt.TabIndex = 14
        '
        'noserial_inventory_transfer_search_id
        '
        Me.noserial_inventory_transfer_search_id.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.noserial_inventory_transfer_search_id.FormattingEnabled = True
        Me.noserial_inventory_transfer_search_id.Location = New System.Drawing.Point(150, 222)
        Me.noserial_inventory_transfer_search_id.Name = "noserial_inventory_transfer_search_id"
        Me.noserial_inventory_transfer_search_id.Size = New System.Drawing.Size(226, 21)
        Me.noserial_inventory_transfer_search_id.Sorted = True
        Me.noserial_inventory_transfer_search_id.TabIndex = 16
        '
        'serial_search_id
        '
        Me.serial_search_id.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.serial_search_id.FormattingEnabled = True
        Me.serial_search_id.Location = New System.Drawing.Point(150, 172)
        Me.serial_search_id.Name = "serial_search_id"
        Me.serial_search_id.Size = New System.Drawing.Size(226, 21)
        Me.serial_search_id.Sorted = True
        Me.serial_search_id.TabIndex = 12
        '
        'stock_eta
        '
        Me.stock_eta.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.stock_eta.FormattingEnabled = True
        Me.stock_eta.Location = New System.Drawing.Point(150, 247)
        Me.stock_eta.Name = "stock_eta"
        Me.stock_eta.Size = New System.Drawing.Size(226, 21)
        Me.stock_eta.Sorted = True
        Me.stock_eta.TabIndex = 18
        '
        'kit_saved_search_id
        '
        Me.kit_saved_search_id.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.kit_saved_search_id.FormattingEnabled = True
        Me.kit_saved_search_id.Location = New System.Drawing.Point(150, 120)
        Me.kit_saved_search_id.Name = "kit_saved_search_id"
        Me.kit_saved_search_id.Size = New System.Drawing.Size(226, 21)
        Me.kit_saved_search_id.Sorted = True
        Me.kit_saved_search_id.TabIndex = 8
        '
        'inventory_saved_search_id
        '
        Me.inventory_saved_search_id.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.inventory_saved_search_id.FormattingEnabled = True
        Me.inventory_saved_search_id.Location = New System.Drawing.Point(150, 95)
        Me.inventory_saved_search_id.Name = "inventory_saved_search_id"
        Me.inventory_saved_search_id.Size = New System.Drawing.Size(226, 21)
        Me.inventory_saved_search_id.Sorted = True
        Me.inventory_saved_search_id.TabIndex = 6
        '
        'item_saved_search_id
        '
        Me.item_saved_search_id.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.item_saved_search_id.FormattingEnabled = True
        Me.item_saved_search_id.Location = New System.Drawing.Point(150, 47)
        Me.item_saved_search_id.Name = "item_saved_search_id"
        Me.item_saved_search_id.Size = New System.Drawing.Size(226, 21)
        Me.item_saved_search_id.Sorted = True
        Me.item_saved_search_id.TabIndex = 2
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
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.Location = New System.Drawing.Point(450, 50)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(98, 13)
        Me.Label62.TabIndex = 21
        Me.Label62.Text = "Special Qty Sched:"
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.Location = New System.Drawing.Point(25, 50)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(101, 13)
        Me.Label59.TabIndex = 1
        Me.Label59.Text = "Item Saved Search:"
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
        Me.btnOK.TabIndex = 7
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
        Me.btnCancel.TabIndex = 8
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
        Me.lblTitle.Size = New System.Drawing.Size(158, 26)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.Text = "Netsuite Options"
        '
        'grpPanel8
        '
        Me.grpPanel8.Controls.Add(Me.dashboard_item_search_ids)
        Me.grpPanel8.Controls.Add(Me.dashboard_transaction_search_ids)
        Me.grpPanel8.Controls.Add(Me.Label139)
        Me.grpPanel8.Controls.Add(Me.labDashboard)
        Me.grpPanel8.Controls.Add(Me.Label158)
        Me.grpPanel8.Location = New System.Drawing.Point(0, 859)
        Me.grpPanel8.Name = "grpPanel8"
        Me.grpPanel8.Size = New System.Drawing.Size(888, 380)
        Me.grpPanel8.TabIndex = 31
        Me.grpPanel8.TabStop = False
        Me.grpPanel8.Tag = "Dashboard"
        '
        'dashboard_item_search_ids
        '
        Me.dashboard_item_search_ids.FormattingEnabled = True
        Me.dashboard_item_search_ids.Location = New System.Drawing.Point(575, 47)
        Me.dashboard_item_search_ids.Name = "dashboard_item_search_ids"
        Me.dashboard_item_search_ids.Size = New System.Drawing.Size(226, 154)
        Me.dashboard_item_search_ids.Sorted = True
        Me.dashboard_item_search_ids.TabIndex = 35
        '
        'dashboard_transaction_search_ids
        '
        Me.dashboard_transaction_search_ids.FormattingEnabled = True
        Me.dashboard_transaction_search_ids.Location = New System.Drawing.Point(150, 47)
        Me.dashboard_transaction_search_ids.Name = "dashboard_transaction_search_ids"
        Me.dashboard_transaction_search_ids.Size = New System.Drawing.Size(226, 154)
        Me.dashboard_transaction_search_ids.Sorted = True
        Me.dashboard_transaction_search_ids.TabIndex = 34
        '
        'Label139
        '
        Me.Label139.AutoSize = True
        Me.Label139.Location = New System.Drawing.Point(450, 50)
        Me.Label139.Name = "Label139"
        Me.Label139.Size = New System.Drawing.Size(30, 13)
        Me.Label139.TabIndex = 21
        Me.Label139.Text = "Item:"
        '
        'labDashboard
        '
        Me.labDashboard.BackColor = System.Drawing.Color.DarkBlue
        Me.labDashboard.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labDashboard.ForeColor = System.Drawing.Color.White
        Me.labDashboard.Location = New System.Drawing.Point(0, 5)
        Me.labDashboard.Name = "labDashboard"
        Me.labDashboard.Size = New System.Drawing.Size(888, 21)
        Me.labDashboard.TabIndex = 33
        Me.labDashboard.Text = "Dashboard Reports"
        '
        'Label158
        '
        Me.Label158.AutoSize = True
        Me.Label158.Location = New System.Drawing.Point(25, 50)
        Me.Label158.Name = "Label158"
        Me.Label158.Size = New System.Drawing.Size(66, 13)
        Me.Label158.TabIndex = 0
        Me.Label158.Text = "Transaction:"
        '
        'grpPanel7
        '
        Me.grpPanel7.Controls.Add(Me.mf_subbrand_external_id)
        Me.grpPanel7.Controls.Add(Me.Label15)
        Me.grpPanel7.Controls.Add(Me.mf_subbrand_internal_id)
        Me.grpPanel7.Controls.Add(Me.Label142)
        Me.grpPanel7.Controls.Add(Me.Label10)
        Me.grpPanel7.Controls.Add(Me.manufacturer_to_netsuite)
        Me.grpPanel7.Controls.Add(Me.mf_custom_record_id)
        Me.grpPanel7.Controls.Add(Me.labManufacturer)
        Me.grpPanel7.Controls.Add(Me.Label85)
        Me.grpPanel7.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpPanel7.Location = New System.Drawing.Point(0, 1097)
        Me.grpPanel7.Name = "grpPanel7"
        Me.grpPanel7.Size = New System.Drawing.Size(888, 204)
        Me.grpPanel7.TabIndex = 37
        Me.grpPanel7.TabStop = False
        Me.grpPanel7.Tag = "Manufacturers"
        '
        'mf_subbrand_external_id
        '
        Me.mf_subbrand_external_id.Location = New System.Drawing.Point(575, 72)
        Me.mf_subbrand_external_id.Name = "mf_subbrand_external_id"
        Me.mf_subbrand_external_id.Size = New System.Drawing.Size(61, 20)
        Me.mf_subbrand_external_id.TabIndex = 22
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(450, 75)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(111, 13)
        Me.Label15.TabIndex = 23
        Me.Label15.Text = "Subbrand External ID:"
        '
        'mf_subbrand_internal_id
        '
        Me.mf_subbrand_internal_id.Location = New System.Drawing.Point(150, 72)
        Me.mf_subbrand_internal_id.Name = "mf_subbrand_internal_id"
        Me.mf_subbrand_internal_id.Size = New System.Drawing.Size(61, 20)
        Me.mf_subbrand_internal_id.TabIndex = 20
        '
        'Label142
        '
        Me.Label142.AutoSize = True
        Me.Label142.Location = New System.Drawing.Point(25, 75)
        Me.Label142.Name = "Label142"
        Me.Label142.Size = New System.Drawing.Size(108, 13)
        Me.Label142.TabIndex = 21
        Me.Label142.Text = "Subbrand Internal ID:"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(450, 50)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(124, 13)
        Me.Label10.TabIndex = 18
        Me.Label10.Text = "Manufacturer to Netsuite"
        '
        'manufacturer_to_netsuite
        '
        Me.manufacturer_to_netsuite.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.manufacturer_to_netsuite.FormattingEnabled = True
        Me.manufacturer_to_netsuite.Location = New System.Drawing.Point(575, 47)
        Me.manufacturer_to_netsuite.Name = "manufacturer_to_netsuite"
        Me.manufacturer_to_netsuite.Size = New System.Drawing.Size(48, 21)
        Me.manufacturer_to_netsuite.TabIndex = 19
        '
        'mf_custom_record_id
        '
        Me.mf_custom_record_id.Location = New System.Drawing.Point(150, 47)
        Me.mf_custom_record_id.Name = "mf_custom_record_id"
        Me.mf_custom_record_id.Size = New System.Drawing.Size(61, 20)
        Me.mf_custom_record_id.TabIndex = 0
        '
        'labManufacturer
        '
        Me.labManufacturer.BackColor = System.Drawing.Color.DarkBlue
        Me.labManufacturer.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labManufacturer.ForeColor = System.Drawing.Color.White
        Me.labManufacturer.Location = New System.Drawing.Point(0, 5)
        Me.labManufacturer.Name = "labManufacturer"
        Me.labManufacturer.Size = New System.Drawing.Size(888, 21)
        Me.labManufacturer.TabIndex = 17
        Me.labManufacturer.Text = "Manufacturers"
        '
        'Label85
        '
        Me.Label85.AutoSize = True
        Me.Label85.Location = New System.Drawing.Point(25, 50)
        Me.Label85.Name = "Label85"
        Me.Label85.Size = New System.Drawing.Size(125, 13)
        Me.Label85.TabIndex = 0
        Me.Label85.Text = "Manufacturer Internal ID:"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(25, 75)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(108, 13)
        Me.Label21.TabIndex = 3
        Me.Label21.Text = "Non Inv Item Search:"
        '
        'non_inventory_saved_search_id
        '
        Me.non_inventory_saved_search_id.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.non_inventory_saved_search_id.FormattingEnabled = True
        Me.non_inventory_saved_search_id.Location = New System.Drawing.Point(150, 72)
        Me.non_inventory_saved_search_id.Name = "non_inventory_saved_search_id"
        Me.non_inventory_saved_search_id.Size = New System.Drawing.Size(226, 21)
        Me.non_inventory_saved_search_id.Sorted = True
        Me.non_inventory_saved_search_id.TabIndex = 4
        '
        'NetsuiteOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(886, 1148)
        Me.ControlBox = False
        Me.Controls.Add(Me.grpPanel7)
        Me.Controls.Add(Me.grpPanel6)
        Me.Controls.Add(Me.grpPanel5)
        Me.Controls.Add(Me.grpPanel3)
        Me.Controls.Add(Me.grpPanel2)
        Me.Controls.Add(Me.grpPanel1)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.grpPanel4)
        Me.Controls.Add(Me.grpPanel8)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "NetsuiteOptions"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Tag = "Netsuite"
        Me.grpPanel1.ResumeLayout(False)
        Me.grpPanel1.PerformLayout()
        Me.grpPanel2.ResumeLayout(False)
        Me.grpPanel2.PerformLayout()
        Me.grpPanel5.ResumeLayout(False)
        Me.grpPanel5.PerformLayout()
        Me.grpPanel6.ResumeLayout(False)
        Me.grpPanel6.PerformLayout()
        Me.grpPanel3.ResumeLayout(False)
        Me.grpPanel3.PerformLayout()
        Me.grpPanel4.ResumeLayout(False)
        Me.grpPanel4.PerformLayout()
        Me.grpPanel8.ResumeLayout(False)
        Me.grpPanel8.PerformLayout()
        Me.grpPanel7.ResumeLayout(False)
        Me.grpPanel7.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
