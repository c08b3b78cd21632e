Namespace Tables.GenericEntites.MYOB19
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MYOB19Options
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
        Me.grpPanel1 = New System.Windows.Forms.GroupBox
        Me.driver = New System.Windows.Forms.ComboBox
        Me.myob_drv_lbl = New System.Windows.Forms.Label
        Me.password = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.username = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.btnBrowseEXEFile = New System.Windows.Forms.Button
        Me.exe_file = New System.Windows.Forms.TextBox
        Me.labmyob_exe = New System.Windows.Forms.Label
        Me.data_file = New System.Windows.Forms.TextBox
        Me.btnBrowseDataFile = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblConnection = New System.Windows.Forms.Label
        Me.grpPanel2 = New System.Windows.Forms.GroupBox
        Me.lblGeneral = New System.Windows.Forms.Label
        Me.id_header = New System.Windows.Forms.ComboBox
        Me.Label48 = New System.Windows.Forms.Label
        Me.grpPanel5 = New System.Windows.Forms.GroupBox
        Me.new_cards_only = New System.Windows.Forms.ComboBox
        Me.lblNewCards = New System.Windows.Forms.Label
        Me.update_name = New System.Windows.Forms.ComboBox
        Me.lblupdate_name = New System.Windows.Forms.Label
        Me.update_cardid = New System.Windows.Forms.ComboBox
        Me.lblUpdateCardID = New System.Windows.Forms.Label
        Me.match_email = New System.Windows.Forms.ComboBox
        Me.update_email = New System.Windows.Forms.ComboBox
        Me.Label35 = New System.Windows.Forms.Label
        Me.lblupdate_email = New System.Windows.Forms.Label
        Me.labidentifiers = New System.Windows.Forms.Label
        Me.identifiers = New System.Windows.Forms.TextBox
        Me.lblCustomers = New System.Windows.Forms.Label
        Me.cust_custom_list = New System.Windows.Forms.ComboBox
        Me.cust_custom_list_value = New System.Windows.Forms.TextBox
        Me.labcust_custom_list = New System.Windows.Forms.Label
        Me.cust_custom_text = New System.Windows.Forms.ComboBox
        Me.cust_custom_text_value = New System.Windows.Forms.TextBox
        Me.labcust_custom_text = New System.Windows.Forms.Label
        Me.card_contact = New System.Windows.Forms.ComboBox
        Me.Label67 = New System.Windows.Forms.Label
        Me.cust_freight_taxcode = New System.Windows.Forms.ComboBox
        Me.cust_taxcode = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.customer_due_days = New System.Windows.Forms.ComboBox
        Me.Label34 = New System.Windows.Forms.Label
        Me.customer_payment_terms = New System.Windows.Forms.ComboBox
        Me.Label33 = New System.Windows.Forms.Label
        Me.customer_invoice_delivery = New System.Windows.Forms.ComboBox
        Me.Label32 = New System.Windows.Forms.Label
        Me.grpPanel6 = New System.Windows.Forms.GroupBox
        Me.item_description = New System.Windows.Forms.ComboBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.base_item_price = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.fee_item = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.customer_po_no = New System.Windows.Forms.TextBox
        Me.labCustPOField = New System.Windows.Forms.Label
        Me.freight_as_item = New System.Windows.Forms.ComboBox
        Me.invoice_gst_inclusive = New System.Windows.Forms.ComboBox
        Me.lblSales = New System.Windows.Forms.Label
        Me.invoice_numbers = New System.Windows.Forms.ComboBox
        Me.Label37 = New System.Windows.Forms.Label
        Me.category_text = New System.Windows.Forms.ComboBox
        Me.cash_customer_id = New System.Windows.Forms.TextBox
        Me.cash_customer = New System.Windows.Forms.ComboBox
        Me.labcash_customer = New System.Windows.Forms.Label
        Me.labcategory_text = New System.Windows.Forms.Label
        Me.default_location = New System.Windows.Forms.ComboBox
        Me.labdefault_location = New System.Windows.Forms.Label
        Me.income_account = New System.Windows.Forms.ComboBox
        Me.labincome_account = New System.Windows.Forms.Label
        Me.coupon_item = New System.Windows.Forms.TextBox
        Me.Label36 = New System.Windows.Forms.Label
        Me.invoice_late_charge = New System.Windows.Forms.TextBox
        Me.labLateCharge = New System.Windows.Forms.Label
        Me.invoice_discount = New System.Windows.Forms.TextBox
        Me.labDiscountAmount = New System.Windows.Forms.Label
        Me.labPaymentTerms = New System.Windows.Forms.Label
        Me.invoice_discount_date = New System.Windows.Forms.ComboBox
        Me.labDiscountDue = New System.Windows.Forms.Label
        Me.salesperson = New System.Windows.Forms.ComboBox
        Me.Label49 = New System.Windows.Forms.Label
        Me.Label47 = New System.Windows.Forms.Label
        Me.freight_item = New System.Windows.Forms.TextBox
        Me.labfreight_as_item = New System.Windows.Forms.Label
        Me.job_id = New System.Windows.Forms.ComboBox
        Me.labJob_id = New System.Windows.Forms.Label
        Me.ship_via = New System.Windows.Forms.ComboBox
        Me.labship_via = New System.Windows.Forms.Label
        Me.payment_methods = New System.Windows.Forms.TextBox
        Me.labPaymentMethods = New System.Windows.Forms.Label
        Me.import_payments = New System.Windows.Forms.ComboBox
        Me.labimport_payments = New System.Windows.Forms.Label
        Me.sale_status = New System.Windows.Forms.ComboBox
        Me.labsale_status = New System.Windows.Forms.Label
        Me.reorder_invoice_lines = New System.Windows.Forms.ComboBox
        Me.Label54 = New System.Windows.Forms.Label
        Me.invoice_due_date = New System.Windows.Forms.ComboBox
        Me.labBalanceDue = New System.Windows.Forms.Label
        Me.invoice_payment_terms = New System.Windows.Forms.ComboBox
        Me.invoice_invoice_delivery = New System.Windows.Forms.ComboBox
        Me.labinvoice_invoice_delivery = New System.Windows.Forms.Label
        Me.grpPanel3 = New System.Windows.Forms.GroupBox
        Me.lblDepartments = New System.Windows.Forms.Label
        Me.existing_departments = New System.Windows.Forms.ComboBox
        Me.lblExistingDepartments = New System.Windows.Forms.Label
        Me.grpPanel4 = New System.Windows.Forms.GroupBox
        Me.update_names = New System.Windows.Forms.ComboBox
        Me.update_descriptions = New System.Windows.Forms.ComboBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.lblItems = New System.Windows.Forms.Label
        Me.default_price_level = New System.Windows.Forms.ComboBox
        Me.Label79 = New System.Windows.Forms.Label
        Me.qty_stock_on_hand = New System.Windows.Forms.ComboBox
        Me.Label46 = New System.Windows.Forms.Label
        Me.btnSetupItemDimensions = New System.Windows.Forms.Button
        Me.custom_field_3 = New System.Windows.Forms.ComboBox
        Me.custom_field_2 = New System.Windows.Forms.ComboBox
        Me.custom_field_1 = New System.Windows.Forms.ComboBox
        Me.custom_list_3 = New System.Windows.Forms.ComboBox
        Me.custom_list_2 = New System.Windows.Forms.ComboBox
        Me.custom_list_1 = New System.Windows.Forms.ComboBox
        Me.Label60 = New System.Windows.Forms.Label
        Me.Label61 = New System.Windows.Forms.Label
        Me.Label62 = New System.Windows.Forms.Label
        Me.Label57 = New System.Windows.Forms.Label
        Me.Label58 = New System.Windows.Forms.Label
        Me.Label59 = New System.Windows.Forms.Label
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.lblTitle = New System.Windows.Forms.Label
        Me.grpPanel1.SuspendLayout()
        Me.grpPanel2.SuspendLayout()
        Me.grpPanel5.SuspendLayout()
        Me.grpPanel6.SuspendLayout()
        Me.grpPanel3.SuspendLayout()
        Me.grpPanel4.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpPanel1
        '
        Me.grpPanel1.BackColor = System.Drawing.Color.Transparent
        Me.grpPanel1.Controls.Add(Me.driver)
        Me.grpPanel1.Controls.Add(Me.myob_drv_lbl)
        Me.grpPanel1.Controls.Add(Me.password)
        Me.grpPanel1.Controls.Add(Me.Label5)
        Me.grpPanel1.Controls.Add(Me.username)
        Me.grpPanel1.Controls.Add(Me.Label7)
        Me.grpPanel1.Controls.Add(Me.btnBrowseEXEFile)
        Me.grpPanel1.Controls.Add(Me.exe_file)
        Me.grpPanel1.Controls.Add(Me.labmyob_exe)
        Me.grpPanel1.Controls.Add(Me.data_file)
        Me.grpPanel1.Controls.Add(Me.btnBrowseDataFile)
        Me.grpPanel1.Controls.Add(Me.Label1)
        Me.grpPanel1.Controls.Add(Me.lblConnection)
        Me.grpPanel1.Location = New System.Drawing.Point(0, 50)
        Me.grpPanel1.Name = "grpPanel1"
        Me.grpPanel1.Size = New System.Drawing.Size(888, 184)
        Me.grpPanel1.TabIndex = 0
        Me.grpPanel1.TabStop = False
        Me.grpPanel1.Tag = "Connection"
        '
        'driver
        '
        Me.driver.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.driver.FormattingEnabled = True
        Me.driver.Location = New System.Drawing.Point(150, 147)
        Me.driver.Name = "driver"
        Me.driver.Size = New System.Drawing.Size(250, 21)
        Me.driver.TabIndex = 12
        '
        'myob_drv_lbl
        '
        Me.myob_drv_lbl.AutoSize = True
        Me.myob_drv_lbl.Location = New System.Drawing.Point(25, 150)
        Me.myob_drv_lbl.Name = "myob_drv_lbl"
        Me.myob_drv_lbl.Size = New System.Drawing.Size(38, 13)
        Me.myob_drv_lbl.TabIndex = 11
        Me.myob_drv_lbl.Text = "Driver:"
        '
        'password
        '
        Me.password.Location = New System.Drawing.Point(150, 122)
        Me.password.Name = "password"
        Me.password.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.password.Size = New System.Drawing.Size(250, 20)
        Me.password.TabIndex = 10
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(25, 125)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(56, 13)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "Password:"
        '
        'username
        '
        Me.username.Location = New System.Drawing.Point(150, 97)
        Me.username.Name = "username"
        Me.username.Size = New System.Drawing.Size(250, 20)
        Me.username.TabIndex = 8
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(25, 100)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(58, 13)
        Me.Label7.TabIndex = 7
        Me.Label7.Text = "Username:"
        '
        'btnBrowseEXEFile
        '
        Me.btnBrowseEXEFile.Location = New System.Drawing.Point(410, 69)
        Me.btnBrowseEXEFile.Name = "btnBrowseEXEFile"
        Me.btnBrowseEXEFile.Size = New System.Drawing.Size(25, 25)
        Me.btnBrowseEXEFile.TabIndex = 6
        Me.btnBrowseEXEFile.Text = "..."
        Me.btnBrowseEXEFile.UseVisualStyleBackColor = True
        '
        'exe_file
        '
        Me.exe_file.Location = New System.Drawing.Point(150, 72)
        Me.exe_file.Name = "exe_file"
        Me.exe_file.Size = New System.Drawing.Size(250, 20)
        Me.exe_file.TabIndex = 5
        '
        'labmyob_exe
        '
        Me.labmyob_exe.AutoSize = True
        Me.labmyob_exe.Location = New System.Drawing.Point(25, 75)
        Me.labmyob_exe.Name = "labmyob_exe"
        Me.labmyob_exe.Size = New System.Drawing.Size(50, 13)
        Me.labmyob_exe.TabIndex = 4
        Me.labmyob_exe.Text = "EXE File:"
        '
        'data_file
        '
        Me.data_file.Location = New System.Drawing.Point(150, 47)
        Me.data_file.Name = "data_file"
        Me.data_file.Size = New System.Drawing.Size(250, 20)
        Me.data_file.TabIndex = 2
        '
        'btnBrowseDataFile
        '
        Me.btnBrowseDataFile.Location = New System.Drawing.Point(410, 44)
        Me.btnBrowseDataFile.Name = "btnBrowseDataFile"
        Me.btnBrowseDataFile.Size = New System.Drawing.Size(25, 25)
        Me.btnBrowseDataFile.TabIndex = 3
        Me.btnBrowseDataFile.Text = "..."
        Me.btnBrowseDataFile.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(25, 50)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(52, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Data File:"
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
        Me.grpPanel2.Controls.Add(Me.lblGeneral)
        Me.grpPanel2.Controls.Add(Me.id_header)
        Me.grpPanel2.Controls.Add(Me.Label48)
        Me.grpPanel2.Location = New System.Drawing.Point(0, 190)
        Me.grpPanel2.Name = "grpPanel2"
        Me.grpPanel2.Size = New System.Drawing.Size(888, 116)
        Me.grpPanel2.TabIndex = 1
        Me.grpPanel2.TabStop = False
        Me.grpPanel2.Tag = "General"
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
        Me.grpPanel5.Controls.Add(Me.new_cards_only)
        Me.grpPanel5.Controls.Add(Me.lblNewCards)
        Me.grpPanel5.Controls.Add(Me.update_name)
        Me.grpPanel5.Controls.Add(Me.lblupdate_name)
        Me.grpPanel5.Controls.Add(Me.update_cardid)
        Me.grpPanel5.Controls.Add(Me.lblUpdateCardID)
        Me.grpPanel5.Controls.Add(Me.match_email)
        Me.grpPanel5.Controls.Add(Me.update_email)
        Me.grpPanel5.Controls.Add(Me.Label35)
        Me.grpPanel5.Controls.Add(Me.lblupdate_email)
        Me.grpPanel5.Controls.Add(Me.labidentifiers)
        Me.grpPanel5.Controls.Add(Me.identifiers)
        Me.grpPanel5.Controls.Add(Me.lblCustomers)
        Me.grpPanel5.Controls.Add(Me.cust_custom_list)
        Me.grpPanel5.Controls.Add(Me.cust_custom_list_value)
        Me.grpPanel5.Controls.Add(Me.labcust_custom_list)
        Me.grpPanel5.Controls.Add(Me.cust_custom_text)
        Me.grpPanel5.Controls.Add(Me.cust_custom_text_value)
        Me.grpPanel5.Controls.Add(Me.labcust_custom_text)
        Me.grpPanel5.Controls.Add(Me.card_contact)
        Me.grpPanel5.Controls.Add(Me.Label67)
        Me.grpPanel5.Controls.Add(Me.cust_freight_taxcode)
        Me.grpPanel5.Controls.Add(Me.cust_taxcode)
        Me.grpPanel5.Controls.Add(Me.Label3)
        Me.grpPanel5.Controls.Add(Me.Label8)
        Me.grpPanel5.Controls.Add(Me.customer_due_days)
        Me.grpPanel5.Controls.Add(Me.Label34)
        Me.grpPanel5.Controls.Add(Me.customer_payment_terms)
        Me.grpPanel5.Controls.Add(Me.Label33)
        Me.grpPanel5.Controls.Add(Me.customer_invoice_delivery)
        Me.grpPanel5.Controls.Add(Me.Label32)
        Me.grpPanel5.Location = New System.Drawing.Point(0, 720)
        Me.grpPanel5.Name = "grpPanel5"
        Me.grpPanel5.Size = New System.Drawing.Size(888, 257)
        Me.grpPanel5.TabIndex = 4
        Me.grpPanel5.TabStop = False
        Me.grpPanel5.Tag = "Customers"
        '
        'new_cards_only
        '
        Me.new_cards_only.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.new_cards_only.FormattingEnabled = True
        Me.new_cards_only.Location = New System.Drawing.Point(150, 44)
        Me.new_cards_only.Name = "new_cards_only"
        Me.new_cards_only.Size = New System.Drawing.Size(48, 21)
        Me.new_cards_only.TabIndex = 38
        '
        'lblNewCards
        '
        Me.lblNewCards.AutoSize = True
        Me.lblNewCards.Location = New System.Drawing.Point(25, 47)
        Me.lblNewCards.Name = "lblNewCards"
        Me.lblNewCards.Size = New System.Drawing.Size(86, 13)
        Me.lblNewCards.TabIndex = 37
        Me.lblNewCards.Text = "New Cards Only:"
        '
        'update_name
        '
        Me.update_name.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.update_name.FormattingEnabled = True
        Me.update_name.Location = New System.Drawing.Point(150, 199)
        Me.update_name.Name = "update_name"
        Me.update_name.Size = New System.Drawing.Size(48, 21)
        Me.update_name.TabIndex = 36
        '
        'lblupdate_name
        '
        Me.lblupdate_name.AutoSize = True
        Me.lblupdate_name.Location = New System.Drawing.Point(25, 202)
        Me.lblupdate_name.Name = "lblupdate_name"
        Me.lblupdate_name.Size = New System.Drawing.Size(82, 13)
        Me.lblupdate_name.TabIndex = 35
        Me.lblupdate_name.Text = "Update Name?:"
        '
        'update_cardid
        '
        Me.update_cardid.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.update_cardid.FormattingEnabled = True
        Me.update_cardid.Location = New System.Drawing.Point(150, 226)
        Me.update_cardid.Name = "update_cardid"
        Me.update_cardid.Size = New System.Drawing.Size(48, 21)
        Me.update_cardid.TabIndex = 34
        '
        'lblUpdateCardID
        '
        Me.lblUpdateCardID.AutoSize = True
        Me.lblUpdateCardID.Location = New System.Drawing.Point(25, 229)
        Me.lblUpdateCardID.Name = "lblUpdateCardID"
        Me.lblUpdateCardID.Size = New System.Drawing.Size(90, 13)
        Me.lblUpdateCardID.TabIndex = 33
        Me.lblUpdateCardID.Text = "Update Card ID?:"
        '
        'match_email
        '
        Me.match_email.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.match_email.FormattingEnabled = True
        Me.match_email.Location = New System.Drawing.Point(150, 147)
        Me.match_email.Name = "match_email"
        Me.match_email.Size = New System.Drawing.Size(48, 21)
        Me.match_email.TabIndex = 24
        '
        'update_email
        '
        Me.update_email.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.update_email.FormattingEnabled = True
        Me.update_email.Location = New System.Drawing.Point(150, 173)
        Me.update_email.Name = "update_email"
        Me.update_email.Size = New System.Drawing.Size(48, 21)
        Me.update_email.TabIndex = 23
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(25, 151)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(74, 13)
        Me.Label35.TabIndex = 22
        Me.Label35.Text = "Match Email?:"
        '
        'lblupdate_email
        '
        Me.lblupdate_email.AutoSize = True
        Me.lblupdate_email.Location = New System.Drawing.Point(25, 176)
        Me.lblupdate_email.Name = "lblupdate_email"
        Me.lblupdate_email.Size = New System.Drawing.Size(79, 13)
        Me.lblupdate_email.TabIndex = 21
        Me.lblupdate_email.Text = "Update Email?:"
        '
        'labidentifiers
        '
        Me.labidentifiers.AutoSize = True
        Me.labidentifiers.Location = New System.Drawing.Point(450, 151)
        Me.labidentifiers.Name = "labidentifiers"
        Me.labidentifiers.Size = New System.Drawing.Size(61, 13)
        Me.labidentifiers.TabIndex = 19
        Me.labidentifiers.Text = "Identifier(s):"
        '
        'identifiers
        '
        Me.identifiers.Location = New System.Drawing.Point(575, 148)
        Me.identifiers.MaxLength = 1
        Me.identifiers.Name = "identifiers"
        Me.identifiers.Size = New System.Drawing.Size(250, 20)
        Me.identifiers.TabIndex = 20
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
        'cust_custom_list
        '
        Me.cust_custom_list.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cust_custom_list.FormattingEnabled = True
        Me.cust_custom_list.Location = New System.Drawing.Point(150, 121)
        Me.cust_custom_list.Name = "cust_custom_list"
        Me.cust_custom_list.Size = New System.Drawing.Size(37, 21)
        Me.cust_custom_list.TabIndex = 8
        '
        'cust_custom_list_value
        '
        Me.cust_custom_list_value.Location = New System.Drawing.Point(193, 122)
        Me.cust_custom_list_value.Name = "cust_custom_list_value"
        Me.cust_custom_list_value.Size = New System.Drawing.Size(207, 20)
        Me.cust_custom_list_value.TabIndex = 9
        '
        'labcust_custom_list
        '
        Me.labcust_custom_list.AutoSize = True
        Me.labcust_custom_list.Location = New System.Drawing.Point(25, 125)
        Me.labcust_custom_list.Name = "labcust_custom_list"
        Me.labcust_custom_list.Size = New System.Drawing.Size(64, 13)
        Me.labcust_custom_list.TabIndex = 7
        Me.labcust_custom_list.Text = "Custom List:"
        '
        'cust_custom_text
        '
        Me.cust_custom_text.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cust_custom_text.FormattingEnabled = True
        Me.cust_custom_text.Location = New System.Drawing.Point(575, 121)
        Me.cust_custom_text.Name = "cust_custom_text"
        Me.cust_custom_text.Size = New System.Drawing.Size(37, 21)
        Me.cust_custom_text.TabIndex = 17
        '
        'cust_custom_text_value
        '
        Me.cust_custom_text_value.Location = New System.Drawing.Point(618, 121)
        Me.cust_custom_text_value.Name = "cust_custom_text_value"
        Me.cust_custom_text_value.Size = New System.Drawing.Size(207, 20)
        Me.cust_custom_text_value.TabIndex = 18
        '
        'labcust_custom_text
        '
        Me.labcust_custom_text.AutoSize = True
        Me.labcust_custom_text.Location = New System.Drawing.Point(450, 125)
        Me.labcust_custom_text.Name = "labcust_custom_text"
        Me.labcust_custom_text.Size = New System.Drawing.Size(70, 13)
        Me.labcust_custom_text.TabIndex = 16
        Me.labcust_custom_text.Text = "Custom Field:"
        '
        'card_contact
        '
        Me.card_contact.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.card_contact.FormattingEnabled = True
        Me.card_contact.Location = New System.Drawing.Point(575, 96)
        Me.card_contact.Name = "card_contact"
        Me.card_contact.Size = New System.Drawing.Size(250, 21)
        Me.card_contact.TabIndex = 15
        '
        'Label67
        '
        Me.Label67.AutoSize = True
        Me.Label67.Location = New System.Drawing.Point(450, 100)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(47, 13)
        Me.Label67.TabIndex = 14
        Me.Label67.Text = "Contact:"
        '
        'cust_freight_taxcode
        '
        Me.cust_freight_taxcode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cust_freight_taxcode.FormattingEnabled = True
        Me.cust_freight_taxcode.Location = New System.Drawing.Point(575, 72)
        Me.cust_freight_taxcode.Name = "cust_freight_taxcode"
        Me.cust_freight_taxcode.Size = New System.Drawing.Size(75, 21)
        Me.cust_freight_taxcode.TabIndex = 13
        '
        'cust_taxcode
        '
        Me.cust_taxcode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cust_taxcode.FormattingEnabled = True
        Me.cust_taxcode.Location = New System.Drawing.Point(575, 47)
        Me.cust_taxcode.Name = "cust_taxcode"
        Me.cust_taxcode.Size = New System.Drawing.Size(75, 21)
        Me.cust_taxcode.TabIndex = 11
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(450, 75)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(87, 13)
        Me.Label3.TabIndex = 12
        Me.Label3.Text = "Freight Taxcode:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(450, 50)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(52, 13)
        Me.Label8.TabIndex = 10
        Me.Label8.Text = "Taxcode:"
        '
        'customer_due_days
        '
        Me.customer_due_days.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.customer_due_days.FormattingEnabled = True
        Me.customer_due_days.Location = New System.Drawing.Point(150, 96)
        Me.customer_due_days.Name = "customer_due_days"
        Me.customer_due_days.Size = New System.Drawing.Size(75, 21)
        Me.customer_due_days.TabIndex = 6
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(25, 100)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(99, 13)
        Me.Label34.TabIndex = 5
        Me.Label34.Text = "Balance Due Days:"
        '
        'customer_payment_terms
        '
        Me.customer_payment_terms.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.customer_payment_terms.FormattingEnabled = True
        Me.customer_payment_terms.Location = New System.Drawing.Point(150, 72)
        Me.customer_payment_terms.Name = "customer_payment_terms"
        Me.customer_payment_terms.Size = New System.Drawing.Size(250, 21)
        Me.customer_payment_terms.TabIndex = 4
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(25, 75)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(83, 13)
        Me.Label33.TabIndex = 3
        Me.Label33.Text = "Payment Terms:"
        '
        'customer_invoice_delivery
        '
        Me.customer_invoice_delivery.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.customer_invoice_delivery.FormattingEnabled = True
        Me.customer_invoice_delivery.Location = New System.Drawing.Point(575, 173)
        Me.customer_invoice_delivery.Name = "customer_invoice_delivery"
        Me.customer_invoice_delivery.Size = New System.Drawing.Size(250, 21)
        Me.customer_invoice_delivery.TabIndex = 2
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(450, 176)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(86, 13)
        Me.Label32.TabIndex = 1
        Me.Label32.Text = "Invoice Delivery:"
        '
        'grpPanel6
        '
        Me.grpPanel6.Controls.Add(Me.item_description)
        Me.grpPanel6.Controls.Add(Me.Label11)
        Me.grpPanel6.Controls.Add(Me.base_item_price)
        Me.grpPanel6.Controls.Add(Me.Label2)
        Me.grpPanel6.Controls.Add(Me.fee_item)
        Me.grpPanel6.Controls.Add(Me.Label4)
        Me.grpPanel6.Controls.Add(Me.customer_po_no)
        Me.grpPanel6.Controls.Add(Me.labCustPOField)
        Me.grpPanel6.Controls.Add(Me.freight_as_item)
        Me.grpPanel6.Controls.Add(Me.invoice_gst_inclusive)
        Me.grpPanel6.Controls.Add(Me.lblSales)
        Me.grpPanel6.Controls.Add(Me.invoice_numbers)
        Me.grpPanel6.Controls.Add(Me.Label37)
        Me.grpPanel6.Controls.Add(Me.category_text)
        Me.grpPanel6.Controls.Add(Me.cash_customer_id)
        Me.grpPanel6.Controls.Add(Me.cash_customer)
        Me.grpPanel6.Controls.Add(Me.labcash_customer)
        Me.grpPanel6.Controls.Add(Me.labcategory_text)
        Me.grpPanel6.Controls.Add(Me.default_location)
        Me.grpPanel6.Controls.Add(Me.labdefault_location)
        Me.grpPanel6.Controls.Add(Me.income_account)
        Me.grpPanel6.Controls.Add(Me.labincome_account)
        Me.grpPanel6.Controls.Add(Me.coupon_item)
        Me.grpPanel6.Controls.Add(Me.Label36)
        Me.grpPanel6.Controls.Add(Me.invoice_late_charge)
        Me.grpPanel6.Controls.Add(Me.labLateCharge)
        Me.grpPanel6.Controls.Add(Me.invoice_discount)
        Me.grpPanel6.Controls.Add(Me.labDiscountAmount)
        Me.grpPanel6.Controls.Add(Me.labPaymentTerms)
        Me.grpPanel6.Controls.Add(Me.invoice_discount_date)
        Me.grpPanel6.Controls.Add(Me.labDiscountDue)
        Me.grpPanel6.Controls.Add(Me.salesperson)
        Me.grpPanel6.Controls.Add(Me.Label49)
        Me.grpPanel6.Controls.Add(Me.Label47)
        Me.grpPanel6.Controls.Add(Me.freight_item)
        Me.grpPanel6.Controls.Add(Me.labfreight_as_item)
        Me.grpPanel6.Controls.Add(Me.job_id)
        Me.grpPanel6.Controls.Add(Me.labJob_id)
        Me.grpPanel6.Controls.Add(Me.ship_via)
        Me.grpPanel6.Controls.Add(Me.labship_via)
        Me.grpPanel6.Controls.Add(Me.payment_methods)
        Me.grpPanel6.Controls.Add(Me.labPaymentMethods)
        Me.grpPanel6.Controls.Add(Me.import_payments)
        Me.grpPanel6.Controls.Add(Me.labimport_payments)
        Me.grpPanel6.Controls.Add(Me.sale_status)
        Me.grpPanel6.Controls.Add(Me.labsale_status)
        Me.grpPanel6.Controls.Add(Me.reorder_invoice_lines)
        Me.grpPanel6.Controls.Add(Me.Label54)
        Me.grpPanel6.Controls.Add(Me.invoice_due_date)
        Me.grpPanel6.Controls.Add(Me.labBalanceDue)
        Me.grpPanel6.Controls.Add(Me.invoice_payment_terms)
        Me.grpPanel6.Controls.Add(Me.invoice_invoice_delivery)
        Me.grpPanel6.Controls.Add(Me.labinvoice_invoice_delivery)
        Me.grpPanel6.Location = New System.Drawing.Point(0, 798)
        Me.grpPanel6.Name = "grpPanel6"
        Me.grpPanel6.Size = New System.Drawing.Size(888, 383)
        Me.grpPanel6.TabIndex = 5
        Me.grpPanel6.TabStop = False
        Me.grpPanel6.Tag = "Sales"
        '
        'item_description
        '
        Me.item_description.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.item_description.FormattingEnabled = True
        Me.item_description.Location = New System.Drawing.Point(150, 347)
        Me.item_description.Name = "item_description"
        Me.item_description.Size = New System.Drawing.Size(250, 21)
        Me.item_description.TabIndex = 53
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(25, 352)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(91, 13)
        Me.Label11.TabIndex = 52
        Me.Label11.Text = "Item Descriptions:"
        '
        'base_item_price
        '
        Me.base_item_price.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.base_item_price.FormattingEnabled = True
        Me.base_item_price.Location = New System.Drawing.Point(150, 322)
        Me.base_item_price.Name = "base_item_price"
        Me.base_item_price.Size = New System.Drawing.Size(250, 21)
        Me.base_item_price.TabIndex = 48
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(25, 325)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(84, 13)
        Me.Label2.TabIndex = 47
        Me.Label2.Text = "Base Item Price:"
        '
        'fee_item
        '
        Me.fee_item.Location = New System.Drawing.Point(575, 197)
        Me.fee_item.Name = "fee_item"
        Me.fee_item.Size = New System.Drawing.Size(75, 20)
        Me.fee_item.TabIndex = 29
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(450, 198)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(51, 13)
        Me.Label4.TabIndex = 28
        Me.Label4.Text = "Fee Item:"
        '
        'customer_po_no
        '
        Me.customer_po_no.Location = New System.Drawing.Point(575, 172)
        Me.customer_po_no.Name = "customer_po_no"
        Me.customer_po_no.Size = New System.Drawing.Size(75, 20)
        Me.customer_po_no.TabIndex = 25
        '
        'labCustPOField
        '
        Me.labCustPOField.AutoSize = True
        Me.labCustPOField.Location = New System.Drawing.Point(450, 175)
        Me.labCustPOField.Name = "labCustPOField"
        Me.labCustPOField.Size = New System.Drawing.Size(91, 13)
        Me.labCustPOField.TabIndex = 24
        Me.labCustPOField.Text = "Cust PO No Field:"
        '
        'freight_as_item
        '
        Me.freight_as_item.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.freight_as_item.FormattingEnabled = True
        Me.freight_as_item.Location = New System.Drawing.Point(575, 222)
        Me.freight_as_item.Name = "freight_as_item"
        Me.freight_as_item.Size = New System.Drawing.Size(48, 21)
        Me.freight_as_item.TabIndex = 33
        '
        'invoice_gst_inclusive
        '
        Me.invoice_gst_inclusive.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.invoice_gst_inclusive.FormattingEnabled = True
        Me.invoice_gst_inclusive.Location = New System.Drawing.Point(575, 97)
        Me.invoice_gst_inclusive.Name = "invoice_gst_inclusive"
        Me.invoice_gst_inclusive.Size = New System.Drawing.Size(48, 21)
        Me.invoice_gst_inclusive.TabIndex = 12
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
        'invoice_numbers
        '
        Me.invoice_numbers.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.invoice_numbers.FormattingEnabled = True
        Me.invoice_numbers.Location = New System.Drawing.Point(575, 47)
        Me.invoice_numbers.Name = "invoice_numbers"
        Me.invoice_numbers.Size = New System.Drawing.Size(250, 21)
        Me.invoice_numbers.TabIndex = 4
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(25, 275)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(52, 13)
        Me.Label37.TabIndex = 39
        Me.Label37.Text = "Category:"
        '
        'category_text
        '
        Me.category_text.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.category_text.FormattingEnabled = True
        Me.category_text.Location = New System.Drawing.Point(150, 272)
        Me.category_text.Name = "category_text"
        Me.category_text.Size = New System.Drawing.Size(250, 21)
        Me.category_text.TabIndex = 40
        '
        'cash_customer_id
        '
        Me.cash_customer_id.Location = New System.Drawing.Point(280, 173)
        Me.cash_customer_id.Name = "cash_customer_id"
        Me.cash_customer_id.Size = New System.Drawing.Size(120, 20)
        Me.cash_customer_id.TabIndex = 23
        '
        'cash_customer
        '
        Me.cash_customer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cash_customer.FormattingEnabled = True
        Me.cash_customer.Location = New System.Drawing.Point(150, 172)
        Me.cash_customer.Name = "cash_customer"
        Me.cash_customer.Size = New System.Drawing.Size(127, 21)
        Me.cash_customer.TabIndex = 22
        '
        'labcash_customer
        '
        Me.labcash_customer.AutoSize = True
        Me.labcash_customer.Location = New System.Drawing.Point(25, 175)
        Me.labcash_customer.Name = "labcash_customer"
        Me.labcash_customer.Size = New System.Drawing.Size(81, 13)
        Me.labcash_customer.TabIndex = 21
        Me.labcash_customer.Text = "Cash Customer:"
        '
        'labcategory_text
        '
        Me.labcategory_text.AutoSize = True
        Me.labcategory_text.Location = New System.Drawing.Point(450, 50)
        Me.labcategory_text.Name = "labcategory_text"
        Me.labcategory_text.Size = New System.Drawing.Size(90, 13)
        Me.labcategory_text.TabIndex = 3
        Me.labcategory_text.Text = "Invoice Numbers:"
        '
        'default_location
        '
        Me.default_location.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.default_location.FormattingEnabled = True
        Me.default_location.Location = New System.Drawing.Point(575, 247)
        Me.default_location.Name = "default_location"
        Me.default_location.Size = New System.Drawing.Size(250, 21)
        Me.default_location.TabIndex = 38
        '
        'labdefault_location
        '
        Me.labdefault_location.AutoSize = True
        Me.labdefault_location.Location = New System.Drawing.Point(450, 250)
        Me.labdefault_location.Name = "labdefault_location"
        Me.labdefault_location.Size = New System.Drawing.Size(88, 13)
        Me.labdefault_location.TabIndex = 37
        Me.labdefault_location.Text = "Default Location:"
        '
        'income_account
        '
        Me.income_account.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.income_account.FormattingEnabled = True
        Me.income_account.Location = New System.Drawing.Point(575, 297)
        Me.income_account.Name = "income_account"
        Me.income_account.Size = New System.Drawing.Size(250, 21)
        Me.income_account.TabIndex = 46
        '
        'labincome_account
        '
        Me.labincome_account.AutoSize = True
        Me.labincome_account.Location = New System.Drawing.Point(450, 300)
        Me.labincome_account.Name = "labincome_account"
        Me.labincome_account.Size = New System.Drawing.Size(88, 13)
        Me.labincome_account.TabIndex = 45
        Me.labincome_account.Text = "Income Account:"
        '
        'coupon_item
        '
        Me.coupon_item.Location = New System.Drawing.Point(575, 324)
        Me.coupon_item.Name = "coupon_item"
        Me.coupon_item.Size = New System.Drawing.Size(75, 20)
        Me.coupon_item.TabIndex = 51
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(450, 325)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(70, 13)
        Me.Label36.TabIndex = 50
        Me.Label36.Text = "Coupon Item:"
        '
        'invoice_late_charge
        '
        Me.invoice_late_charge.Location = New System.Drawing.Point(575, 147)
        Me.invoice_late_charge.Name = "invoice_late_charge"
        Me.invoice_late_charge.Size = New System.Drawing.Size(75, 20)
        Me.invoice_late_charge.TabIndex = 20
        '
        'labLateCharge
        '
        Me.labLateCharge.AutoSize = True
        Me.labLateCharge.Location = New System.Drawing.Point(450, 150)
        Me.labLateCharge.Name = "labLateCharge"
        Me.labLateCharge.Size = New System.Drawing.Size(79, 13)
        Me.labLateCharge.TabIndex = 19
        Me.labLateCharge.Text = "Late Charge %:"
        '
        'invoice_discount
        '
        Me.invoice_discount.Location = New System.Drawing.Point(150, 147)
        Me.invoice_discount.Name = "invoice_discount"
        Me.invoice_discount.Size = New System.Drawing.Size(75, 20)
        Me.invoice_discount.TabIndex = 18
        '
        'labDiscountAmount
        '
        Me.labDiscountAmount.AutoSize = True
        Me.labDiscountAmount.Location = New System.Drawing.Point(25, 150)
        Me.labDiscountAmount.Name = "labDiscountAmount"
        Me.labDiscountAmount.Size = New System.Drawing.Size(63, 13)
        Me.labDiscountAmount.TabIndex = 17
        Me.labDiscountAmount.Text = "Discount %:"
        '
        'labPaymentTerms
        '
        Me.labPaymentTerms.AutoSize = True
        Me.labPaymentTerms.Location = New System.Drawing.Point(25, 100)
        Me.labPaymentTerms.Name = "labPaymentTerms"
        Me.labPaymentTerms.Size = New System.Drawing.Size(83, 13)
        Me.labPaymentTerms.TabIndex = 9
        Me.labPaymentTerms.Text = "Payment Terms:"
        '
        'invoice_discount_date
        '
        Me.invoice_discount_date.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.invoice_discount_date.FormattingEnabled = True
        Me.invoice_discount_date.Location = New System.Drawing.Point(150, 122)
        Me.invoice_discount_date.Name = "invoice_discount_date"
        Me.invoice_discount_date.Size = New System.Drawing.Size(75, 21)
        Me.invoice_discount_date.TabIndex = 14
        '
        'labDiscountDue
        '
        Me.labDiscountDue.AutoSize = True
        Me.labDiscountDue.Location = New System.Drawing.Point(25, 125)
        Me.labDiscountDue.Name = "labDiscountDue"
        Me.labDiscountDue.Size = New System.Drawing.Size(75, 13)
        Me.labDiscountDue.TabIndex = 13
        Me.labDiscountDue.Text = "Discount Due:"
        '
        'salesperson
        '
        Me.salesperson.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.salesperson.FormattingEnabled = True
        Me.salesperson.Location = New System.Drawing.Point(150, 222)
        Me.salesperson.Name = "salesperson"
        Me.salesperson.Size = New System.Drawing.Size(127, 21)
        Me.salesperson.TabIndex = 31
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Location = New System.Drawing.Point(25, 225)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(68, 13)
        Me.Label49.TabIndex = 30
        Me.Label49.Text = "Salesperson:"
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Location = New System.Drawing.Point(450, 100)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(73, 13)
        Me.Label47.TabIndex = 11
        Me.Label47.Text = "Tax Inclusive:"
        '
        'freight_item
        '
        Me.freight_item.Location = New System.Drawing.Point(705, 222)
        Me.freight_item.Name = "freight_item"
        Me.freight_item.Size = New System.Drawing.Size(120, 20)
        Me.freight_item.TabIndex = 34
        Me.freight_item.Visible = False
        '
        'labfreight_as_item
        '
        Me.labfreight_as_item.AutoSize = True
        Me.labfreight_as_item.Location = New System.Drawing.Point(450, 225)
        Me.labfreight_as_item.Name = "labfreight_as_item"
        Me.labfreight_as_item.Size = New System.Drawing.Size(65, 13)
        Me.labfreight_as_item.TabIndex = 32
        Me.labfreight_as_item.Text = "Freight Item:"
        '
        'job_id
        '
        Me.job_id.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.job_id.FormattingEnabled = True
        Me.job_id.Location = New System.Drawing.Point(575, 272)
        Me.job_id.Name = "job_id"
        Me.job_id.Size = New System.Drawing.Size(142, 21)
        Me.job_id.TabIndex = 42
        '
        'labJob_id
        '
        Me.labJob_id.AutoSize = True
        Me.labJob_id.Location = New System.Drawing.Point(450, 275)
        Me.labJob_id.Name = "labJob_id"
        Me.labJob_id.Size = New System.Drawing.Size(41, 13)
        Me.labJob_id.TabIndex = 41
        Me.labJob_id.Text = "Job ID:"
        '
        'ship_via
        '
        Me.ship_via.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ship_via.FormattingEnabled = True
        Me.ship_via.Location = New System.Drawing.Point(150, 197)
        Me.ship_via.Name = "ship_via"
        Me.ship_via.Size = New System.Drawing.Size(127, 21)
        Me.ship_via.TabIndex = 27
        '
        'labship_via
        '
        Me.labship_via.AutoSize = True
        Me.labship_via.Location = New System.Drawing.Point(25, 200)
        Me.labship_via.Name = "labship_via"
        Me.labship_via.Size = New System.Drawing.Size(49, 13)
        Me.labship_via.TabIndex = 26
        Me.labship_via.Text = "Ship Via:"
        '
        'payment_methods
        '
        Me.payment_methods.Location = New System.Drawing.Point(575, 72)
        Me.payment_methods.Name = "payment_methods"
        Me.payment_methods.Size = New System.Drawing.Size(250, 20)
        Me.payment_methods.TabIndex = 8
        '
        'labPaymentMethods
        '
        Me.labPaymentMethods.AutoSize = True
        Me.labPaymentMethods.Location = New System.Drawing.Point(450, 75)
        Me.labPaymentMethods.Name = "labPaymentMethods"
        Me.labPaymentMethods.Size = New System.Drawing.Size(100, 13)
        Me.labPaymentMethods.TabIndex = 7
        Me.labPaymentMethods.Text = "Payments Methods:"
        '
        'import_payments
        '
        Me.import_payments.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.import_payments.FormattingEnabled = True
        Me.import_payments.Location = New System.Drawing.Point(150, 72)
        Me.import_payments.Name = "import_payments"
        Me.import_payments.Size = New System.Drawing.Size(127, 21)
        Me.import_payments.TabIndex = 6
        '
        'labimport_payments
        '
        Me.labimport_payments.AutoSize = True
        Me.labimport_payments.Location = New System.Drawing.Point(25, 75)
        Me.labimport_payments.Name = "labimport_payments"
        Me.labimport_payments.Size = New System.Drawing.Size(88, 13)
        Me.labimport_payments.TabIndex = 5
        Me.labimport_payments.Text = "Import Payments:"
        '
        'sale_status
        '
        Me.sale_status.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.sale_status.FormattingEnabled = True
        Me.sale_status.Location = New System.Drawing.Point(150, 47)
        Me.sale_status.Name = "sale_status"
        Me.sale_status.Size = New System.Drawing.Size(127, 21)
        Me.sale_status.TabIndex = 2
        '
        'labsale_status
        '
        Me.labsale_status.AutoSize = True
        Me.labsale_status.Location = New System.Drawing.Point(25, 50)
        Me.labsale_status.Name = "labsale_status"
        Me.labsale_status.Size = New System.Drawing.Size(83, 13)
        Me.labsale_status.TabIndex = 1
        Me.labsale_status.Text = "Import Sales As:"
        '
        'reorder_invoice_lines
        '
        Me.reorder_invoice_lines.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.reorder_invoice_lines.FormattingEnabled = True
        Me.reorder_invoice_lines.Location = New System.Drawing.Point(150, 297)
        Me.reorder_invoice_lines.Name = "reorder_invoice_lines"
        Me.reorder_invoice_lines.Size = New System.Drawing.Size(250, 21)
        Me.reorder_invoice_lines.TabIndex = 44
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.Location = New System.Drawing.Point(25, 300)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(91, 13)
        Me.Label54.TabIndex = 43
        Me.Label54.Text = "Reorder Lines By:"
        '
        'invoice_due_date
        '
        Me.invoice_due_date.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.invoice_due_date.FormattingEnabled = True
        Me.invoice_due_date.Location = New System.Drawing.Point(575, 122)
        Me.invoice_due_date.Name = "invoice_due_date"
        Me.invoice_due_date.Size = New System.Drawing.Size(75, 21)
        Me.invoice_due_date.TabIndex = 16
        '
        'labBalanceDue
        '
        Me.labBalanceDue.AutoSize = True
        Me.labBalanceDue.Location = New System.Drawing.Point(450, 125)
        Me.labBalanceDue.Name = "labBalanceDue"
        Me.labBalanceDue.Size = New System.Drawing.Size(72, 13)
        Me.labBalanceDue.TabIndex = 15
        Me.labBalanceDue.Text = "Balance Due:"
        '
        'invoice_payment_terms
        '
        Me.invoice_payment_terms.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.invoice_payment_terms.FormattingEnabled = True
        Me.invoice_payment_terms.Location = New System.Drawing.Point(150, 97)
        Me.invoice_payment_terms.Name = "invoice_payment_terms"
        Me.invoice_payment_terms.Size = New System.Drawing.Size(250, 21)
        Me.invoice_payment_terms.TabIndex = 10
        '
        'invoice_invoice_delivery
        '
        Me.invoice_invoice_delivery.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.invoice_invoice_delivery.FormattingEnabled = True
        Me.invoice_invoice_delivery.Location = New System.Drawing.Point(150, 247)
        Me.invoice_invoice_delivery.Name = "invoice_invoice_delivery"
        Me.invoice_invoice_delivery.Size = New System.Drawing.Size(250, 21)
        Me.invoice_invoice_delivery.TabIndex = 36
        '
        'labinvoice_invoice_delivery
        '
        Me.labinvoice_invoice_delivery.AutoSize = True
        Me.labinvoice_invoice_delivery.Location = New System.Drawing.Point(25, 250)
        Me.labinvoice_invoice_delivery.Name = "labinvoice_invoice_delivery"
        Me.labinvoice_invoice_delivery.Size = New System.Drawing.Size(86, 13)
        Me.labinvoice_invoice_delivery.TabIndex = 35
        Me.labinvoice_invoice_delivery.Text = "Invoice Delivery:"
        '
        'grpPanel3
        '
        Me.grpPanel3.BackColor = System.Drawing.Color.Transparent
        Me.grpPanel3.Controls.Add(Me.lblDepartments)
        Me.grpPanel3.Controls.Add(Me.existing_departments)
        Me.grpPanel3.Controls.Add(Me.lblExistingDepartments)
        Me.grpPanel3.Location = New System.Drawing.Point(0, 370)
        Me.grpPanel3.Name = "grpPanel3"
        Me.grpPanel3.Size = New System.Drawing.Size(888, 80)
        Me.grpPanel3.TabIndex = 2
        Me.grpPanel3.TabStop = False
        Me.grpPanel3.Tag = "Departments"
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
        'existing_departments
        '
        Me.existing_departments.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.existing_departments.FormattingEnabled = True
        Me.existing_departments.Location = New System.Drawing.Point(150, 47)
        Me.existing_departments.Name = "existing_departments"
        Me.existing_departments.Size = New System.Drawing.Size(250, 21)
        Me.existing_departments.TabIndex = 2
        '
        'lblExistingDepartments
        '
        Me.lblExistingDepartments.AutoSize = True
        Me.lblExistingDepartments.Location = New System.Drawing.Point(25, 50)
        Me.lblExistingDepartments.Name = "lblExistingDepartments"
        Me.lblExistingDepartments.Size = New System.Drawing.Size(109, 13)
        Me.lblExistingDepartments.TabIndex = 1
        Me.lblExistingDepartments.Text = "Existing Departments:"
        '
        'grpPanel4
        '
        Me.grpPanel4.Controls.Add(Me.update_names)
        Me.grpPanel4.Controls.Add(Me.update_descriptions)
        Me.grpPanel4.Controls.Add(Me.Label9)
        Me.grpPanel4.Controls.Add(Me.Label6)
        Me.grpPanel4.Controls.Add(Me.lblItems)
        Me.grpPanel4.Controls.Add(Me.default_price_level)
        Me.grpPanel4.Controls.Add(Me.Label79)
        Me.grpPanel4.Controls.Add(Me.qty_stock_on_hand)
        Me.grpPanel4.Controls.Add(Me.Label46)
        Me.grpPanel4.Controls.Add(Me.btnSetupItemDimensions)
        Me.grpPanel4.Controls.Add(Me.custom_field_3)
        Me.grpPanel4.Controls.Add(Me.custom_field_2)
        Me.grpPanel4.Controls.Add(Me.custom_field_1)
        Me.grpPanel4.Controls.Add(Me.custom_list_3)
        Me.grpPanel4.Controls.Add(Me.custom_list_2)
        Me.grpPanel4.Controls.Add(Me.custom_list_1)
        Me.grpPanel4.Controls.Add(Me.Label60)
        Me.grpPanel4.Controls.Add(Me.Label61)
        Me.grpPanel4.Controls.Add(Me.Label62)
        Me.grpPanel4.Controls.Add(Me.Label57)
        Me.grpPanel4.Controls.Add(Me.Label58)
        Me.grpPanel4.Controls.Add(Me.Label59)
        Me.grpPanel4.Location = New System.Drawing.Point(0, 503)
        Me.grpPanel4.Name = "grpPanel4"
        Me.grpPanel4.Size = New System.Drawing.Size(888, 209)
        Me.grpPanel4.TabIndex = 3
        Me.grpPanel4.TabStop = False
        Me.grpPanel4.Tag = "Items"
        Me.grpPanel4.Text = "Item:"
        '
        'update_names
        '
        Me.update_names.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.update_names.FormattingEnabled = True
        Me.update_names.Location = New System.Drawing.Point(150, 172)
        Me.update_names.Name = "update_names"
        Me.update_names.Size = New System.Drawing.Size(48, 21)
        Me.update_names.TabIndex = 22
        '
        'update_descriptions
        '
        Me.update_descriptions.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.update_descriptions.FormattingEnabled = True
        Me.update_descriptions.Location = New System.Drawing.Point(575, 172)
        Me.update_descriptions.Name = "update_descriptions"
        Me.update_descriptions.Size = New System.Drawing.Size(48, 21)
        Me.update_descriptions.TabIndex = 21
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(450, 175)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(106, 13)
        Me.Label9.TabIndex = 20
        Me.Label9.Text = "Update Descriptions:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(25, 175)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(81, 13)
        Me.Label6.TabIndex = 18
        Me.Label6.Text = "Update Names:"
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
        'default_price_level
        '
        Me.default_price_level.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.default_price_level.FormattingEnabled = True
        Me.default_price_level.Location = New System.Drawing.Point(150, 147)
        Me.default_price_level.Name = "default_price_level"
        Me.default_price_level.Size = New System.Drawing.Size(250, 21)
        Me.default_price_level.TabIndex = 17
        '
        'Label79
        '
        Me.Label79.AutoSize = True
        Me.Label79.Location = New System.Drawing.Point(25, 150)
        Me.Label79.Name = "Label79"
        Me.Label79.Size = New System.Drawing.Size(93, 13)
        Me.Label79.TabIndex = 16
        Me.Label79.Text = "Retail Price Level:"
        '
        'qty_stock_on_hand
        '
        Me.qty_stock_on_hand.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.qty_stock_on_hand.FormattingEnabled = True
        Me.qty_stock_on_hand.Location = New System.Drawing.Point(150, 122)
        Me.qty_stock_on_hand.Name = "qty_stock_on_hand"
        Me.qty_stock_on_hand.Size = New System.Drawing.Size(250, 21)
        Me.qty_stock_on_hand.TabIndex = 15
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Location = New System.Drawing.Point(25, 125)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(59, 13)
        Me.Label46.TabIndex = 14
        Me.Label46.Text = "Quantity is:"
        '
        'btnSetupItemDimensions
        '
        Me.btnSetupItemDimensions.Enabled = False
        Me.btnSetupItemDimensions.Location = New System.Drawing.Point(575, 122)
        Me.btnSetupItemDimensions.Name = "btnSetupItemDimensions"
        Me.btnSetupItemDimensions.Size = New System.Drawing.Size(146, 21)
        Me.btnSetupItemDimensions.TabIndex = 13
        Me.btnSetupItemDimensions.Text = "Setup Item Dimensions"
        Me.btnSetupItemDimensions.UseVisualStyleBackColor = True
        '
        'custom_field_3
        '
        Me.custom_field_3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.custom_field_3.FormattingEnabled = True
        Me.custom_field_3.Location = New System.Drawing.Point(575, 97)
        Me.custom_field_3.Name = "custom_field_3"
        Me.custom_field_3.Size = New System.Drawing.Size(250, 21)
        Me.custom_field_3.TabIndex = 12
        '
        'custom_field_2
        '
        Me.custom_field_2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.custom_field_2.FormattingEnabled = True
        Me.custom_field_2.Location = New System.Drawing.Point(575, 72)
        Me.custom_field_2.Name = "custom_field_2"
        Me.custom_field_2.Size = New System.Drawing.Size(250, 21)
        Me.custom_field_2.TabIndex = 10
        '
        'custom_field_1
        '
        Me.custom_field_1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.custom_field_1.FormattingEnabled = True
        Me.custom_field_1.Location = New System.Drawing.Point(575, 47)
        Me.custom_field_1.Name = "custom_field_1"
        Me.custom_field_1.Size = New System.Drawing.Size(250, 21)
        Me.custom_field_1.TabIndex = 8
        '
        'custom_list_3
        '
        Me.custom_list_3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.custom_list_3.FormattingEnabled = True
        Me.custom_list_3.Location = New System.Drawing.Point(150, 97)
        Me.custom_list_3.Name = "custom_list_3"
        Me.custom_list_3.Size = New System.Drawing.Size(250, 21)
        Me.custom_list_3.TabIndex = 6
        '
        'custom_list_2
        '
        Me.custom_list_2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.custom_list_2.FormattingEnabled = True
        Me.custom_list_2.Location = New System.Drawing.Point(150, 72)
        Me.custom_list_2.Name = "custom_list_2"
        Me.custom_list_2.Size = New System.Drawing.Size(250, 21)
        Me.custom_list_2.TabIndex = 4
        '
        'custom_list_1
        '
        Me.custom_list_1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.custom_list_1.FormattingEnabled = True
        Me.custom_list_1.Location = New System.Drawing.Point(150, 47)
        Me.custom_list_1.Name = "custom_list_1"
        Me.custom_list_1.Size = New System.Drawing.Size(250, 21)
        Me.custom_list_1.TabIndex = 2
        '
        'Label60
        '
        Me.Label60.AutoSize = True
        Me.Label60.Location = New System.Drawing.Point(450, 100)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(79, 13)
        Me.Label60.TabIndex = 11
        Me.Label60.Text = "Custom Field 3:"
        '
        'Label61
        '
        Me.Label61.AutoSize = True
        Me.Label61.Location = New System.Drawing.Point(450, 75)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(79, 13)
        Me.Label61.TabIndex = 9
        Me.Label61.Text = "Custom Field 2:"
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.Location = New System.Drawing.Point(450, 50)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(79, 13)
        Me.Label62.TabIndex = 7
        Me.Label62.Text = "Custom Field 1:"
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.Location = New System.Drawing.Point(25, 100)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(73, 13)
        Me.Label57.TabIndex = 5
        Me.Label57.Text = "Custom List 3:"
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.Location = New System.Drawing.Point(25, 75)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(73, 13)
        Me.Label58.TabIndex = 3
        Me.Label58.Text = "Custom List 2:"
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.Location = New System.Drawing.Point(25, 50)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(73, 13)
        Me.Label59.TabIndex = 1
        Me.Label59.Text = "Custom List 1:"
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
        Me.lblTitle.Size = New System.Drawing.Size(138, 26)
        Me.lblTitle.TabIndex = 8
        Me.lblTitle.Text = "MYOB Options"
        '
        'MYOB19Options
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(908, 1198)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.grpPanel4)
        Me.Controls.Add(Me.grpPanel3)
        Me.Controls.Add(Me.grpPanel6)
        Me.Controls.Add(Me.grpPanel5)
        Me.Controls.Add(Me.grpPanel2)
        Me.Controls.Add(Me.grpPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "MYOB19Options"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Tag = "MYOB19"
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
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents grpPanel1 As System.Windows.Forms.GroupBox
    Friend WithEvents driver As System.Windows.Forms.ComboBox
    Friend WithEvents myob_drv_lbl As System.Windows.Forms.Label
    Friend WithEvents password As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents username As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents btnBrowseEXEFile As System.Windows.Forms.Button
    Friend WithEvents exe_file As System.Windows.Forms.TextBox
    Friend WithEvents labmyob_exe As System.Windows.Forms.Label
    Friend WithEvents data_file As System.Windows.Forms.TextBox
    Friend WithEvents btnBrowseDataFile As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblConnection As System.Windows.Forms.Label
    Friend WithEvents grpPanel2 As System.Windows.Forms.GroupBox
    Friend WithEvents lblGeneral As System.Windows.Forms.Label
    Friend WithEvents id_header As System.Windows.Forms.ComboBox
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents grpPanel5 As System.Windows.Forms.GroupBox
    Friend WithEvents cust_custom_list As System.Windows.Forms.ComboBox
    Friend WithEvents cust_custom_list_value As System.Windows.Forms.TextBox
    Friend WithEvents labcust_custom_list As System.Windows.Forms.Label
    Friend WithEvents cust_custom_text As System.Windows.Forms.ComboBox
    Friend WithEvents cust_custom_text_value As System.Windows.Forms.TextBox
    Friend WithEvents labcust_custom_text As System.Windows.Forms.Label
    Friend WithEvents card_contact As System.Windows.Forms.ComboBox
    Friend WithEvents Label67 As System.Windows.Forms.Label
    Friend WithEvents cust_freight_taxcode As System.Windows.Forms.ComboBox
    Friend WithEvents cust_taxcode As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents customer_due_days As System.Windows.Forms.ComboBox
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents customer_payment_terms As System.Windows.Forms.ComboBox
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents customer_invoice_delivery As System.Windows.Forms.ComboBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents grpPanel6 As System.Windows.Forms.GroupBox
    Friend WithEvents coupon_item As System.Windows.Forms.TextBox
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents invoice_late_charge As System.Windows.Forms.TextBox
    Friend WithEvents labLateCharge As System.Windows.Forms.Label
    Friend WithEvents invoice_discount As System.Windows.Forms.TextBox
    Friend WithEvents labDiscountAmount As System.Windows.Forms.Label
    Friend WithEvents labPaymentTerms As System.Windows.Forms.Label
    Friend WithEvents invoice_discount_date As System.Windows.Forms.ComboBox
    Friend WithEvents labDiscountDue As System.Windows.Forms.Label
    Friend WithEvents salesperson As System.Windows.Forms.ComboBox
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents freight_item As System.Windows.Forms.TextBox
    Friend WithEvents labfreight_as_item As System.Windows.Forms.Label
    Friend WithEvents job_id As System.Windows.Forms.ComboBox
    Friend WithEvents labJob_id As System.Windows.Forms.Label
    Friend WithEvents ship_via As System.Windows.Forms.ComboBox
    Friend WithEvents labship_via As System.Windows.Forms.Label
    Friend WithEvents payment_methods As System.Windows.Forms.TextBox
    Friend WithEvents labPaymentMethods As System.Windows.Forms.Label
    Friend WithEvents import_payments As System.Windows.Forms.ComboBox
    Friend WithEvents labimport_payments As System.Windows.Forms.Label
    Friend WithEvents sale_status As System.Windows.Forms.ComboBox
    Friend WithEvents labsale_status As System.Windows.Forms.Label
    Friend WithEvents reorder_invoice_lines As System.Windows.Forms.ComboBox
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents invoice_due_date As System.Windows.Forms.ComboBox
    Friend WithEvents labBalanceDue As System.Windows.Forms.Label
    Friend WithEvents invoice_payment_terms As System.Windows.Forms.ComboBox
    Friend WithEvents invoice_invoice_delivery As System.Windows.Forms.ComboBox
    Friend WithEvents labinvoice_invoice_delivery As System.Windows.Forms.Label
    Friend WithEvents lblCustomers As System.Windows.Forms.Label
    Friend WithEvents invoice_numbers As System.Windows.Forms.ComboBox
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents category_text As System.Windows.Forms.ComboBox
    Friend WithEvents cash_customer_id As System.Windows.Forms.TextBox
    Friend WithEvents cash_customer As System.Windows.Forms.ComboBox
    Friend WithEvents labcash_customer As System.Windows.Forms.Label
    Friend WithEvents labcategory_text As System.Windows.Forms.Label
    Friend WithEvents default_location As System.Windows.Forms.ComboBox
    Friend WithEvents labdefault_location As System.Windows.Forms.Label
    Friend WithEvents income_account As System.Windows.Forms.ComboBox
    Friend WithEvents labincome_account As System.Windows.Forms.Label
    Friend WithEvents lblSales As System.Windows.Forms.Label
    Friend WithEvents grpPanel3 As System.Windows.Forms.GroupBox
    Friend WithEvents lblDepartments As System.Windows.Forms.Label
    Friend WithEvents existing_departments As System.Windows.Forms.ComboBox
    Friend WithEvents lblExistingDepartments As System.Windows.Forms.Label
    Friend WithEvents grpPanel4 As System.Windows.Forms.GroupBox
    Friend WithEvents lblItems As System.Windows.Forms.Label
    Friend WithEvents default_price_level As System.Windows.Forms.ComboBox
    Friend WithEvents Label79 As System.Windows.Forms.Label
    Friend WithEvents qty_stock_on_hand As System.Windows.Forms.ComboBox
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents btnSetupItemDimensions As System.Windows.Forms.Button
    Friend WithEvents custom_field_3 As System.Windows.Forms.ComboBox
    Friend WithEvents custom_field_2 As System.Windows.Forms.ComboBox
    Friend WithEvents custom_field_1 As System.Windows.Forms.ComboBox
    Friend WithEvents custom_list_3 As System.Windows.Forms.ComboBox
    Friend WithEvents custom_list_2 As System.Windows.Forms.ComboBox
    Friend WithEvents custom_list_1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label60 As System.Windows.Forms.Label
    Friend WithEvents Label61 As System.Windows.Forms.Label
    Friend WithEvents Label62 As System.Windows.Forms.Label
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents Label58 As System.Windows.Forms.Label
    Friend WithEvents Label59 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents invoice_gst_inclusive As System.Windows.Forms.ComboBox
    Friend WithEvents update_names As System.Windows.Forms.ComboBox
    Friend WithEvents update_descriptions As System.Windows.Forms.ComboBox
    Friend WithEvents freight_as_item As System.Windows.Forms.ComboBox
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents match_email As System.Windows.Forms.ComboBox
    Friend WithEvents update_email As System.Windows.Forms.ComboBox
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents lblupdate_email As System.Windows.Forms.Label
    Friend WithEvents labidentifiers As System.Windows.Forms.Label
    Friend WithEvents identifiers As System.Windows.Forms.TextBox
    Friend WithEvents customer_po_no As System.Windows.Forms.TextBox
    Friend WithEvents labCustPOField As System.Windows.Forms.Label
    Friend WithEvents fee_item As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents base_item_price As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents update_cardid As System.Windows.Forms.ComboBox
    Friend WithEvents lblUpdateCardID As System.Windows.Forms.Label
    Friend WithEvents item_description As System.Windows.Forms.ComboBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents update_name As System.Windows.Forms.ComboBox
    Friend WithEvents lblupdate_name As System.Windows.Forms.Label
    Friend WithEvents new_cards_only As System.Windows.Forms.ComboBox
    Friend WithEvents lblNewCards As System.Windows.Forms.Label
End Class
End Namespace
