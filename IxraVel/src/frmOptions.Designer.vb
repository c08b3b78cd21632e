Partial Class frmOptions
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.tabMYSQL = New System.Windows.Forms.TabPage()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtMySQLPort = New System.Windows.Forms.TextBox()
        Me.labMYSQLPort = New System.Windows.Forms.Label()
        Me.txtMySQLPassword = New System.Windows.Forms.TextBox()
        Me.labMYSQLPassword = New System.Windows.Forms.Label()
        Me.txtMySQLUsername = New System.Windows.Forms.TextBox()
        Me.labMYSQLUsername = New System.Windows.Forms.Label()
        Me.txtMySQLDatabase = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtMYSQLServer = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmbMySQLDriver = New System.Windows.Forms.ComboBox()
        Me.tabMYOB = New System.Windows.Forms.TabPage()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.tabMSSQL = New System.Windows.Forms.TabPage()
        Me.cmbSQLSvr = New System.Windows.Forms.ComboBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtSQLPwd = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtSQLUN = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txtSQLDB = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txtSQLServer = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.chkTrusted = New System.Windows.Forms.CheckBox()
        Me.chkIntegrated = New System.Windows.Forms.CheckBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.tabCSV = New System.Windows.Forms.TabPage()
        Me.grpSingleFile = New System.Windows.Forms.GroupBox()
        Me.optMultiple = New System.Windows.Forms.RadioButton()
        Me.optCSV = New System.Windows.Forms.RadioButton()
        Me.grpFolder = New System.Windows.Forms.GroupBox()
        Me.btnCSVFolder = New System.Windows.Forms.Button()
        Me.txtCSVEntireFolder = New System.Windows.Forms.TextBox()
        Me.btnCSVFile = New System.Windows.Forms.Button()
        Me.txtCSVFile = New System.Windows.Forms.TextBox()
        Me.labExtens = New System.Windows.Forms.Label()
        Me.txtCSVExtension = New System.Windows.Forms.TextBox()
        Me.btnCSVOutFolder = New System.Windows.Forms.Button()
        Me.txtCSVOutput = New System.Windows.Forms.TextBox()
        Me.chkMoveDoneCSV = New System.Windows.Forms.CheckBox()
        Me.chkCSVFirstRow = New System.Windows.Forms.CheckBox()
        Me.tabMDB = New System.Windows.Forms.TabPage()
        Me.btnBrowseMDB = New System.Windows.Forms.Button()
        Me.txtMDBPassword = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtMDBUsername = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.txtMDBFile = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.pnlSSL = New System.Windows.Forms.Panel()
        Me.txtSSLCa = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.txtSSLCert = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.txtSSLKey = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.chkUseSSL = New System.Windows.Forms.CheckBox()
        Me.btnBrowseSSLCA = New System.Windows.Forms.Button()
        Me.btnBrowseSSLCert = New System.Windows.Forms.Button()
        Me.btnBrowseSSLKey = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.tabFTP = New System.Windows.Forms.TabPage()
        Me.txtFTPhost = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.txtFTPusername = New System.Windows.Forms.TextBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.txtFTPpassword = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.txtFTPPort = New System.Windows.Forms.TextBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.txtFTPRemote = New System.Windows.Forms.TextBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.tabOptions = New System.Windows.Forms.TabControl()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.grpMYOBCust = New System.Windows.Forms.GroupBox()
        Me.customer_due_date = New System.Windows.Forms.ComboBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.customer_payment_terms = New System.Windows.Forms.ComboBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.customer_invoice_delivery = New System.Windows.Forms.ComboBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.grpMYOBInv = New System.Windows.Forms.GroupBox()
        Me.invoice_due_date = New System.Windows.Forms.ComboBox()
        Me.labBalanceDue = New System.Windows.Forms.Label()
        Me.invoice_payment_terms = New System.Windows.Forms.ComboBox()
        Me.invoice_invoice_delivery = New System.Windows.Forms.ComboBox()
        Me.labinvoice_invoice_delivery = New System.Windows.Forms.Label()
        Me.grpItems = New System.Windows.Forms.GroupBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.grpConnection = New System.Windows.Forms.GroupBox()
        Me.btnMYOBExe = New System.Windows.Forms.Button()
        Me.btnMYOBFile = New System.Windows.Forms.Button()
        Me.MYODriver = New System.Windows.Forms.ComboBox()
        Me.myob_drv_lbl = New System.Windows.Forms.Label()
        Me.MYOPassword = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.MYOUsername = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.EXEName = New System.Windows.Forms.TextBox()
        Me.labmyob_exe = New System.Windows.Forms.Label()
        Me.MYOFile = New System.Windows.Forms.TextBox()
        Me.labMYOBFile = New System.Windows.Forms.Label()
        Me.labcategory_text = New System.Windows.Forms.Label()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.cmdTest = New System.Windows.Forms.Button()
        Me.sql_svr_port = New System.Windows.Forms.TextBox()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.existing_categories = New System.Windows.Forms.ComboBox()
        Me.labexisting_categories = New System.Windows.Forms.Label()
        Me.income_account = New System.Windows.Forms.ComboBox()
        Me.labincome_account = New System.Windows.Forms.Label()
        Me.cash_customer = New System.Windows.Forms.ComboBox()
        Me.labcash_customer = New System.Windows.Forms.Label()
        Me.default_location = New System.Windows.Forms.ComboBox()
        Me.labdefault_location = New System.Windows.Forms.Label()
        Me.chkPassive = New System.Windows.Forms.CheckBox()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.cash_customer_id = New System.Windows.Forms.TextBox()
        Me.category_text = New System.Windows.Forms.ComboBox()
        Me.tabCustom = New System.Windows.Forms.TabPage()
        Me.custom_field_3 = New System.Windows.Forms.ComboBox()
        Me.custom_field_2 = New System.Windows.Forms.ComboBox()
        Me.custom_field_1 = New System.Windows.Forms.ComboBox()
        Me.custom_list_3 = New System.Windows.Forms.ComboBox()
        Me.custom_list_2 = New System.Windows.Forms.ComboBox()
        Me.custom_list_1 = New System.Windows.Forms.ComboBox()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.btnSetupItemDimensions = New System.Windows.Forms.Button()
        Me.btnApply = New System.Windows.Forms.Button()
        Me.tabLog = New System.Windows.Forms.TabPage()
        Me.grpLogging = New System.Windows.Forms.GroupBox()
        Me.append_timestamp = New System.Windows.Forms.CheckBox()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.replace_log = New System.Windows.Forms.CheckBox()
        Me.btnLogPath = New System.Windows.Forms.Button()
        Me.log_path = New System.Windows.Forms.TextBox()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.enable_logging = New System.Windows.Forms.CheckBox()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.btnBrowsePFX = New System.Windows.Forms.Button()
        Me.PFXCert = New System.Windows.Forms.TextBox()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.myob_version = New System.Windows.Forms.ComboBox()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.myob_data_location = New System.Windows.Forms.ComboBox()
        Me.cust_freight_taxcode = New System.Windows.Forms.ComboBox()
        Me.cust_taxcode = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.reorder_invoice_lines = New System.Windows.Forms.ComboBox()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.sale_status = New System.Windows.Forms.ComboBox()
        Me.labsale_status = New System.Windows.Forms.Label()
        Me.import_payments = New System.Windows.Forms.ComboBox()
        Me.labimport_payments = New System.Windows.Forms.Label()
        Me.payment_methods = New System.Windows.Forms.TextBox()
        Me.labPaymentMethods = New System.Windows.Forms.Label()
        Me.btnSaveSettings = New System.Windows.Forms.Button()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.labidentifiers = New System.Windows.Forms.Label()
        Me.identifiers = New System.Windows.Forms.TextBox()
        Me.update_email = New System.Windows.Forms.ComboBox()
        Me.labupdate_email = New System.Windows.Forms.Label()
        Me.brivodex_data_file = New System.Windows.Forms.ComboBox()
        Me.tabProfiles = New System.Windows.Forms.TabPage()
        Me.Label71 = New System.Windows.Forms.Label()
        Me.default_profile = New System.Windows.Forms.ComboBox()
        Me.card_contact = New System.Windows.Forms.ComboBox()
        Me.Label67 = New System.Windows.Forms.Label()
        Me.job_id = New System.Windows.Forms.ComboBox()
        Me.labJob_id = New System.Windows.Forms.Label()
        Me.ship_via = New System.Windows.Forms.ComboBox()
        Me.labship_via = New System.Windows.Forms.Label()
        Me.cust_custom_list = New System.Windows.Forms.ComboBox()
        Me.cust_custom_list_value = New System.Windows.Forms.TextBox()
        Me.labcust_custom_list = New System.Windows.Forms.Label()
        Me.cust_custom_text = New System.Windows.Forms.ComboBox()
        Me.cust_custom_text_value = New System.Windows.Forms.TextBox()
        Me.labcust_custom_text = New System.Windows.Forms.Label()
        Me.labfreight_as_item = New System.Windows.Forms.Label()
        Me.freight_item = New System.Windows.Forms.TextBox()
        Me.freight_as_item = New System.Windows.Forms.ComboBox()
        Me.invoice_numbers = New System.Windows.Forms.ComboBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.qty_stock_on_hand = New System.Windows.Forms.ComboBox()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.default_price_level = New System.Windows.Forms.ComboBox()
        Me.Label79 = New System.Windows.Forms.Label()
        Me.invoice_gst_inclusive = New System.Windows.Forms.ComboBox()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.salesperson = New System.Windows.Forms.ComboBox()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.invoice_discount = New System.Windows.Forms.TextBox()
        Me.labDiscountAmount = New System.Windows.Forms.Label()
        Me.labPaymentTerms = New System.Windows.Forms.Label()
        Me.invoice_discount_date = New System.Windows.Forms.ComboBox()
        Me.labDiscountDue = New System.Windows.Forms.Label()
        Me.invoice_late_charge = New System.Windows.Forms.TextBox()
        Me.labLateCharge = New System.Windows.Forms.Label()
        Me.match_email = New System.Windows.Forms.ComboBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.coupon_item = New System.Windows.Forms.TextBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.id_header = New System.Windows.Forms.ComboBox()
        Me.tabNetsuite = New System.Windows.Forms.TabPage()
        Me.grpPanel1 = New System.Windows.Forms.GroupBox()
        Me.Label64 = New System.Windows.Forms.Label()
        Me.ns_applicationid = New System.Windows.Forms.TextBox()
        Me.Label65 = New System.Windows.Forms.Label()
        Me.ns_accountid = New System.Windows.Forms.TextBox()
        Me.Label66 = New System.Windows.Forms.Label()
        Me.grpPanel2 = New System.Windows.Forms.GroupBox()
        Me.ns_id_header = New System.Windows.Forms.ComboBox()
        Me.ns_match_email = New System.Windows.Forms.ComboBox()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.ns_update_email = New System.Windows.Forms.ComboBox()
        Me.Label68 = New System.Windows.Forms.Label()
        Me.ns_department = New System.Windows.Forms.ComboBox()
        Me.ns_cash_cust_id = New System.Windows.Forms.TextBox()
        Me.ns_income = New System.Windows.Forms.ComboBox()
        Me.Label72 = New System.Windows.Forms.Label()
        Me.ns_cash_cust = New System.Windows.Forms.ComboBox()
        Me.Label73 = New System.Windows.Forms.Label()
        Me.Label76 = New System.Windows.Forms.Label()
        Me.ns_class = New System.Windows.Forms.ComboBox()
        Me.Label69 = New System.Windows.Forms.Label()
        Me.labConnection = New System.Windows.Forms.Label()
        Me.labGeneral = New System.Windows.Forms.Label()
        Me.grpPanel5 = New System.Windows.Forms.GroupBox()
        Me.labItems = New System.Windows.Forms.Label()
        Me.Label100 = New System.Windows.Forms.Label()
        Me.Label105 = New System.Windows.Forms.Label()
        Me.Label110 = New System.Windows.Forms.Label()
        Me.ns_item_inventory_saved_search = New System.Windows.Forms.ComboBox()
        Me.ns_item_item_saved_search = New System.Windows.Forms.ComboBox()
        Me.Label117 = New System.Windows.Forms.Label()
        Me.grpPanel4 = New System.Windows.Forms.GroupBox()
        Me.labManufacturer = New System.Windows.Forms.Label()
        Me.Label85 = New System.Windows.Forms.Label()
        Me.grpPanel6 = New System.Windows.Forms.GroupBox()
        Me.labInvoices = New System.Windows.Forms.Label()
        Me.Label86 = New System.Windows.Forms.Label()
        Me.Label89 = New System.Windows.Forms.Label()
        Me.ns_inv_salesperson = New System.Windows.Forms.ComboBox()
        Me.Label91 = New System.Windows.Forms.Label()
        Me.ns_inv_freight_item = New System.Windows.Forms.ComboBox()
        Me.Label93 = New System.Windows.Forms.Label()
        Me.ns_inv_job = New System.Windows.Forms.ComboBox()
        Me.Label94 = New System.Windows.Forms.Label()
        Me.ns_inv_shipvia = New System.Windows.Forms.ComboBox()
        Me.Label95 = New System.Windows.Forms.Label()
        Me.Label96 = New System.Windows.Forms.Label()
        Me.ns_inv_payments = New System.Windows.Forms.ComboBox()
        Me.Label97 = New System.Windows.Forms.Label()
        Me.ns_inv_salestype = New System.Windows.Forms.ComboBox()
        Me.Label98 = New System.Windows.Forms.Label()
        Me.ns_salesorder_outgoing_saved_search = New System.Windows.Forms.ComboBox()
        Me.Label99 = New System.Windows.Forms.Label()
        Me.ns_inv_payment_terms = New System.Windows.Forms.ComboBox()
        Me.ns_inv_inv_delivery = New System.Windows.Forms.ComboBox()
        Me.Label101 = New System.Windows.Forms.Label()
        Me.grpPanel3 = New System.Windows.Forms.GroupBox()
        Me.labDepartments = New System.Windows.Forms.Label()
        Me.ns_wc_product_layout_id = New System.Windows.Forms.ComboBox()
        Me.Label87 = New System.Windows.Forms.Label()
        Me.Label102 = New System.Windows.Forms.Label()
        Me.ns_wc_items_per_row = New System.Windows.Forms.ComboBox()
        Me.ns_cust_contact = New System.Windows.Forms.ComboBox()
        Me.Label104 = New System.Windows.Forms.Label()
        Me.ns_cust_taxcode = New System.Windows.Forms.ComboBox()
        Me.Label106 = New System.Windows.Forms.Label()
        Me.ns_wc_category_layout_id = New System.Windows.Forms.ComboBox()
        Me.Label108 = New System.Windows.Forms.Label()
        Me.Label109 = New System.Windows.Forms.Label()
        Me.ns_mf_customrecord_id = New System.Windows.Forms.TextBox()
        Me.ns_wc_customrecord_id = New System.Windows.Forms.TextBox()
        Me.grpPanel7 = New System.Windows.Forms.GroupBox()
        Me.labCustomers = New System.Windows.Forms.Label()
        Me.ns_cust_account_shoppergroup = New System.Windows.Forms.ComboBox()
        Me.Label75 = New System.Windows.Forms.Label()
        Me.ComboBox21 = New System.Windows.Forms.ComboBox()
        Me.Label90 = New System.Windows.Forms.Label()
        Me.ns_cust_on_account_terms = New System.Windows.Forms.ComboBox()
        Me.Label92 = New System.Windows.Forms.Label()
        Me.ns_cust_tax_code = New System.Windows.Forms.ComboBox()
        Me.Label118 = New System.Windows.Forms.Label()
        Me.ns_cust_industry = New System.Windows.Forms.ComboBox()
        Me.labCustIndustry = New System.Windows.Forms.Label()
        Me.Label120 = New System.Windows.Forms.Label()
        Me.ns_cust_create_contact = New System.Windows.Forms.CheckBox()
        Me.ns_cust_website_usergroup = New System.Windows.Forms.ComboBox()
        Me.Label70 = New System.Windows.Forms.Label()
        Me.Label88 = New System.Windows.Forms.Label()
        Me.ns_item_description_template = New System.Windows.Forms.ComboBox()
        Me.Label78 = New System.Windows.Forms.Label()
        Me.log_to_db = New System.Windows.Forms.CheckBox()
        Me.Label77 = New System.Windows.Forms.Label()
        Me.abort_sync_status = New System.Windows.Forms.ComboBox()
        Me.send_to_unified = New System.Windows.Forms.CheckBox()
        Me.Label80 = New System.Windows.Forms.Label()
        Me.ns_transfer_dispatch = New System.Windows.Forms.CheckBox()
        Me.Label82 = New System.Windows.Forms.Label()
        Me.ns_dispatch_saved_search = New System.Windows.Forms.ComboBox()
        Me.Label81 = New System.Windows.Forms.Label()
        Me.ns_salesorder_incoming_saved_search = New System.Windows.Forms.ComboBox()
        Me.Label83 = New System.Windows.Forms.Label()
        Me.ns_warranty_field = New System.Windows.Forms.ComboBox()
        Me.Label84 = New System.Windows.Forms.Label()
        Me.ns_warranty_rounding = New System.Windows.Forms.ComboBox()
        Me.Label103 = New System.Windows.Forms.Label()
        Me.ns_warranty_threshold = New System.Windows.Forms.TextBox()
        Me.Label107 = New System.Windows.Forms.Label()
        Me.ns_website_description = New System.Windows.Forms.TextBox()
        Me.ns_cust_inv_delivery = New System.Windows.Forms.ComboBox()
        Me.Label74 = New System.Windows.Forms.Label()
        Me.Label111 = New System.Windows.Forms.Label()
        Me.ns_item_kit_saved_search = New System.Windows.Forms.ComboBox()
        Me.ns_inv_coupon_item = New System.Windows.Forms.ComboBox()
        Me.ns_inv_item_freight_saved_search = New System.Windows.Forms.ComboBox()
        Me.Label112 = New System.Windows.Forms.Label()
        Me.ns_inv_item_coupon_saved_search = New System.Windows.Forms.ComboBox()
        Me.ns_transfer_receipt = New System.Windows.Forms.CheckBox()
        Me.Label113 = New System.Windows.Forms.Label()
        Me.ns_receipt_saved_search = New System.Windows.Forms.ComboBox()
        Me.Label114 = New System.Windows.Forms.Label()
        Me.Label115 = New System.Windows.Forms.Label()
        Me.ns_item_special_qty_schedule = New System.Windows.Forms.TextBox()
        Me.Label116 = New System.Windows.Forms.Label()
        Me.ns_item_eta = New System.Windows.Forms.ComboBox()
        Me.ns_addon_product_field = New System.Windows.Forms.ComboBox()
        Me.Label119 = New System.Windows.Forms.Label()
        Me.ns_item_addon_saved_search = New System.Windows.Forms.ComboBox()
        Me.Label121 = New System.Windows.Forms.Label()
        Me.ns_salesorder_to_invoice_saved_search = New System.Windows.Forms.ComboBox()
        Me.Label122 = New System.Windows.Forms.Label()
        Me.ns_invoices_to_email_saved_search = New System.Windows.Forms.ComboBox()
        Me.Label125 = New System.Windows.Forms.Label()
        Me.Label126 = New System.Windows.Forms.Label()
        Me.ns_item_serial_search_id = New System.Windows.Forms.ComboBox()
        Me.ns_item_serial_location_search_id = New System.Windows.Forms.ComboBox()
        Me.Label127 = New System.Windows.Forms.Label()
        Me.Label129 = New System.Windows.Forms.Label()
        Me.Label128 = New System.Windows.Forms.Label()
        Me.ns_item_noserial_inventory_transfer_search_id = New System.Windows.Forms.ComboBox()
        Me.ns_item_inventory_transfer_search_id = New System.Windows.Forms.ComboBox()
        Me.trmStart = New System.Windows.Forms.Timer(Me.components)
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label130 = New System.Windows.Forms.Label()
        Me.ns_cust_customer_saved_search = New System.Windows.Forms.ComboBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.grpSlack = New System.Windows.Forms.GroupBox()
        Me.slack_bot_app_password = New System.Windows.Forms.TextBox()
        Me.Label132 = New System.Windows.Forms.Label()
        Me.log_to_slack = New System.Windows.Forms.CheckBox()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.slack_recipients = New System.Windows.Forms.TextBox()
        Me.Label133 = New System.Windows.Forms.Label()
        Me.slack_bot_password = New System.Windows.Forms.TextBox()
        Me.Label131 = New System.Windows.Forms.Label()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.slack_webhook_url = New System.Windows.Forms.TextBox()
        Me.Label134 = New System.Windows.Forms.Label()
        Me.ns_invoices_paid_invoices = New System.Windows.Forms.ComboBox()
        Me.Label135 = New System.Windows.Forms.Label()
        Me.ns_transfer_payments = New System.Windows.Forms.CheckBox()
        Me.Label136 = New System.Windows.Forms.Label()
        Me.grpPanel8 = New System.Windows.Forms.GroupBox()
        Me.ns_dashboard_item = New System.Windows.Forms.CheckedListBox()
        Me.ns_dashboard_transaction = New System.Windows.Forms.CheckedListBox()
        Me.Label139 = New System.Windows.Forms.Label()
        Me.labDashboard = New System.Windows.Forms.Label()
        Me.Label158 = New System.Windows.Forms.Label()
        Me.pnl_ns_auth_token = New System.Windows.Forms.Panel()
        Me.ns_auth_token_secret = New System.Windows.Forms.TextBox()
        Me.ns_auth_token_id = New System.Windows.Forms.TextBox()
        Me.ns_auth_consumer_secret = New System.Windows.Forms.TextBox()
        Me.ns_auth_consumer_key = New System.Windows.Forms.TextBox()
        Me.Label123 = New System.Windows.Forms.Label()
        Me.Label124 = New System.Windows.Forms.Label()
        Me.Label137 = New System.Windows.Forms.Label()
        Me.Label138 = New System.Windows.Forms.Label()
        Me.pnl_ns_auth_username = New System.Windows.Forms.Panel()
        Me.Label140 = New System.Windows.Forms.Label()
        Me.ns_password = New System.Windows.Forms.TextBox()
        Me.Label63 = New System.Windows.Forms.Label()
        Me.ns_email = New System.Windows.Forms.TextBox()
        Me.ns_auth_type = New System.Windows.Forms.ComboBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ns_credits_to_email_saved_search = New System.Windows.Forms.ComboBox()
        Me.Label141 = New System.Windows.Forms.Label()
        Me.grpcustom = New System.Windows.Forms.GroupBox()
        Me.enabled_extensions = New System.Windows.Forms.CheckedListBox()
        Me.btnBrowseCustomPath = New System.Windows.Forms.Button()
        Me.custom_path = New System.Windows.Forms.TextBox()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.labExtensions = New System.Windows.Forms.Label()
        Me.enable_custom = New System.Windows.Forms.CheckBox()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        Me.btnCancel.Location = New System.Drawing.Point(697, 544)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.Text = "Cancel"
        Me.tabMYSQL.Controls.Add(Me.Label6)
        Me.tabMYSQL.Controls.Add(Me.txtMySQLPort)
        Me.tabMYSQL.Controls.Add(Me.labMYSQLPort)
        Me.tabMYSQL.Controls.Add(Me.txtMySQLPassword)
        Me.tabMYSQL.Controls.Add(Me.labMYSQLPassword)
        Me.tabMYSQL.Controls.Add(Me.txtMySQLUsername)
        Me.tabMYSQL.Controls.Add(Me.labMYSQLUsername)
        Me.tabMYSQL.Controls.Add(Me.txtMySQLDatabase)
        Me.tabMYSQL.Controls.Add(Me.Label2)
        Me.tabMYSQL.Controls.Add(Me.txtMYSQLServer)
        Me.tabMYSQL.Controls.Add(Me.Label1)
        Me.tabMYSQL.Controls.Add(Me.cmbMySQLDriver)
        Me.tabMYSQL.Controls.Add(Me.pnlSSL)
        Me.tabMYSQL.Controls.Add(Me.chkUseSSL)
        Me.tabMYSQL.Controls.Add(Me.cmdTest)
        Me.tabMYSQL.Controls.Add(Me.btnBrowsePFX)
        Me.tabMYSQL.Controls.Add(Me.PFXCert)
        Me.tabMYSQL.Controls.Add(Me.Label44)
        Me.tabMYSQL.AutoScroll = True
        Me.tabMYSQL.Location = New System.Drawing.Point(4, 22)
        Me.tabMYSQL.Name = "tabMYSQL"
        Me.tabMYSQL.Size = New System.Drawing.Size(752, 494)
        Me.tabMYSQL.Text = "MYSQL"
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(10, 11)
        Me.Label6.Name = "Label6"
        Me.Label6.Text = "Label6"
        Me.txtMySQLPort.Location = New System.Drawing.Point(220, 34)
        Me.txtMySQLPort.Name = "txtMySQLPort"
        Me.txtMySQLPort.Size = New System.Drawing.Size(250, 20)
        Me.labMYSQLPort.AutoSize = True
        Me.labMYSQLPort.Location = New System.Drawing.Point(10, 37)
        Me.labMYSQLPort.Name = "labMYSQLPort"
        Me.labMYSQLPort.Text = "My SQL Port:"
        Me.txtMySQLPassword.Location = New System.Drawing.Point(220, 60)
        Me.txtMySQLPassword.Name = "txtMySQLPassword"
        Me.txtMySQLPassword.Size = New System.Drawing.Size(250, 20)
        Me.txtMySQLPassword.UseSystemPasswordChar = True
        Me.labMYSQLPassword.AutoSize = True
        Me.labMYSQLPassword.Location = New System.Drawing.Point(10, 63)
        Me.labMYSQLPassword.Name = "labMYSQLPassword"
        Me.labMYSQLPassword.Text = "My SQL Password:"
        Me.txtMySQLUsername.Location = New System.Drawing.Point(220, 86)
        Me.txtMySQLUsername.Name = "txtMySQLUsername"
        Me.txtMySQLUsername.Size = New System.Drawing.Size(250, 20)
        Me.labMYSQLUsername.AutoSize = True
        Me.labMYSQLUsername.Location = New System.Drawing.Point(10, 89)
        Me.labMYSQLUsername.Name = "labMYSQLUsername"
        Me.labMYSQLUsername.Text = "My SQL Username:"
        Me.txtMySQLDatabase.Location = New System.Drawing.Point(220, 112)
        Me.txtMySQLDatabase.Name = "txtMySQLDatabase"
        Me.txtMySQLDatabase.Size = New System.Drawing.Size(250, 20)
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(10, 115)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "My SQL Database:"
        Me.txtMYSQLServer.Location = New System.Drawing.Point(220, 138)
        Me.txtMYSQLServer.Name = "txtMYSQLServer"
        Me.txtMYSQLServer.Size = New System.Drawing.Size(250, 20)
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(10, 141)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "MYSQL Server:"
        Me.cmbMySQLDriver.Location = New System.Drawing.Point(220, 164)
        Me.cmbMySQLDriver.Name = "cmbMySQLDriver"
        Me.cmbMySQLDriver.Size = New System.Drawing.Size(250, 21)
        Me.tabMYOB.Controls.Add(Me.grpMYOBCust)
        Me.tabMYOB.Controls.Add(Me.grpMYOBInv)
        Me.tabMYOB.Controls.Add(Me.grpItems)
        Me.tabMYOB.Controls.Add(Me.GroupBox2)
        Me.tabMYOB.Controls.Add(Me.grpConnection)
        Me.tabMYOB.AutoScroll = True
        Me.tabMYOB.Location = New System.Drawing.Point(4, 22)
        Me.tabMYOB.Name = "tabMYOB"
        Me.tabMYOB.Size = New System.Drawing.Size(752, 494)
        Me.tabMYOB.Text = "MYOB"
        Me.tabMSSQL.Controls.Add(Me.cmbSQLSvr)
        Me.tabMSSQL.Controls.Add(Me.Label15)
        Me.tabMSSQL.Controls.Add(Me.Label16)
        Me.tabMSSQL.Controls.Add(Me.txtSQLPwd)
        Me.tabMSSQL.Controls.Add(Me.Label17)
        Me.tabMSSQL.Controls.Add(Me.txtSQLUN)
        Me.tabMSSQL.Controls.Add(Me.Label18)
        Me.tabMSSQL.Controls.Add(Me.txtSQLDB)
        Me.tabMSSQL.Controls.Add(Me.Label19)
        Me.tabMSSQL.Controls.Add(Me.txtSQLServer)
        Me.tabMSSQL.Controls.Add(Me.Label20)
        Me.tabMSSQL.Controls.Add(Me.ComboBox1)
        Me.tabMSSQL.Controls.Add(Me.Label9)
        Me.tabMSSQL.Controls.Add(Me.TextBox2)
        Me.tabMSSQL.Controls.Add(Me.Label10)
        Me.tabMSSQL.Controls.Add(Me.TextBox3)
        Me.tabMSSQL.Controls.Add(Me.Label11)
        Me.tabMSSQL.Controls.Add(Me.TextBox4)
        Me.tabMSSQL.Controls.Add(Me.Label12)
        Me.tabMSSQL.Controls.Add(Me.TextBox5)
        Me.tabMSSQL.Controls.Add(Me.Label13)
        Me.tabMSSQL.Controls.Add(Me.TextBox6)
        Me.tabMSSQL.Controls.Add(Me.Label14)
        Me.tabMSSQL.Controls.Add(Me.chkTrusted)
        Me.tabMSSQL.Controls.Add(Me.chkIntegrated)
        Me.tabMSSQL.Controls.Add(Me.Label21)
        Me.tabMSSQL.Controls.Add(Me.sql_svr_port)
        Me.tabMSSQL.Controls.Add(Me.Label45)
        Me.tabMSSQL.AutoScroll = True
        Me.tabMSSQL.Location = New System.Drawing.Point(4, 22)
        Me.tabMSSQL.Name = "tabMSSQL"
        Me.tabMSSQL.Size = New System.Drawing.Size(752, 494)
        Me.tabMSSQL.Text = "MSSQL"
        Me.cmbSQLSvr.Location = New System.Drawing.Point(220, 8)
        Me.cmbSQLSvr.Name = "cmbSQLSvr"
        Me.cmbSQLSvr.Size = New System.Drawing.Size(250, 21)
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(10, 11)
        Me.Label15.Name = "Label15"
        Me.Label15.Text = "SQL Svr:"
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(10, 38)
        Me.Label16.Name = "Label16"
        Me.Label16.Text = "Label16"
        Me.txtSQLPwd.Location = New System.Drawing.Point(220, 61)
        Me.txtSQLPwd.Name = "txtSQLPwd"
        Me.txtSQLPwd.Size = New System.Drawing.Size(250, 20)
        Me.txtSQLPwd.UseSystemPasswordChar = True
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(10, 64)
        Me.Label17.Name = "Label17"
        Me.Label17.Text = "SQL Pwd:"
        Me.txtSQLUN.Location = New System.Drawing.Point(220, 87)
        Me.txtSQLUN.Name = "txtSQLUN"
        Me.txtSQLUN.Size = New System.Drawing.Size(250, 20)
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(10, 90)
        Me.Label18.Name = "Label18"
        Me.Label18.Text = "SQLUN:"
        Me.txtSQLDB.Location = New System.Drawing.Point(220, 113)
        Me.txtSQLDB.Name = "txtSQLDB"
        Me.txtSQLDB.Size = New System.Drawing.Size(250, 20)
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(10, 116)
        Me.Label19.Name = "Label19"
        Me.Label19.Text = "SQLDB:"
        Me.txtSQLServer.Location = New System.Drawing.Point(220, 139)
        Me.txtSQLServer.Name = "txtSQLServer"
        Me.txtSQLServer.Size = New System.Drawing.Size(250, 20)
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(10, 142)
        Me.Label20.Name = "Label20"
        Me.Label20.Text = "SQL Server:"
        Me.ComboBox1.Location = New System.Drawing.Point(220, 165)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(250, 21)
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(10, 168)
        Me.Label9.Name = "Label9"
        Me.Label9.Text = "Combo Box1:"
        Me.TextBox2.Location = New System.Drawing.Point(220, 192)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(250, 20)
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(10, 195)
        Me.Label10.Name = "Label10"
        Me.Label10.Text = "Text Box2:"
        Me.TextBox3.Location = New System.Drawing.Point(220, 218)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(250, 20)
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(10, 221)
        Me.Label11.Name = "Label11"
        Me.Label11.Text = "Text Box3:"
        Me.TextBox4.Location = New System.Drawing.Point(220, 244)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(250, 20)
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(10, 247)
        Me.Label12.Name = "Label12"
        Me.Label12.Text = "Text Box4:"
        Me.TextBox5.Location = New System.Drawing.Point(220, 270)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(250, 20)
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(10, 273)
        Me.Label13.Name = "Label13"
        Me.Label13.Text = "Text Box5:"
        Me.TextBox6.Location = New System.Drawing.Point(220, 296)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(250, 20)
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(10, 299)
        Me.Label14.Name = "Label14"
        Me.Label14.Text = "Text Box6:"
        Me.chkTrusted.Location = New System.Drawing.Point(220, 322)
        Me.chkTrusted.Name = "chkTrusted"
        Me.chkTrusted.Size = New System.Drawing.Size(250, 17)
        Me.chkTrusted.Text = "Trusted"
        Me.chkIntegrated.Location = New System.Drawing.Point(220, 345)
        Me.chkIntegrated.Name = "chkIntegrated"
        Me.chkIntegrated.Size = New System.Drawing.Size(250, 17)
        Me.chkIntegrated.Text = "Integrated"
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(10, 348)
        Me.Label21.Name = "Label21"
        Me.Label21.Text = "Integrated:"
        Me.tabCSV.Controls.Add(Me.grpSingleFile)
        Me.tabCSV.Controls.Add(Me.optMultiple)
        Me.tabCSV.Controls.Add(Me.optCSV)
        Me.tabCSV.Controls.Add(Me.grpFolder)
        Me.tabCSV.Controls.Add(Me.btnCSVOutFolder)
        Me.tabCSV.Controls.Add(Me.txtCSVOutput)
        Me.tabCSV.Controls.Add(Me.chkMoveDoneCSV)
        Me.tabCSV.Controls.Add(Me.chkCSVFirstRow)
        Me.tabCSV.AutoScroll = True
        Me.tabCSV.Location = New System.Drawing.Point(4, 22)
        Me.tabCSV.Name = "tabCSV"
        Me.tabCSV.Size = New System.Drawing.Size(752, 494)
        Me.tabCSV.Text = "CSV"
        Me.grpSingleFile.Controls.Add(Me.btnCSVFile)
        Me.grpSingleFile.Controls.Add(Me.txtCSVFile)
        Me.grpSingleFile.Location = New System.Drawing.Point(10, 8)
        Me.grpSingleFile.Name = "grpSingleFile"
        Me.grpSingleFile.Size = New System.Drawing.Size(720, 79)
        Me.grpSingleFile.Text = "Single File"
        Me.optMultiple.Location = New System.Drawing.Point(220, 93)
        Me.optMultiple.Name = "optMultiple"
        Me.optMultiple.Size = New System.Drawing.Size(250, 17)
        Me.optMultiple.Text = "Entire folder"
        Me.optCSV.Location = New System.Drawing.Point(220, 116)
        Me.optCSV.Name = "optCSV"
        Me.optCSV.Size = New System.Drawing.Size(250, 17)
        Me.optCSV.Text = "Single file"
        Me.grpFolder.Controls.Add(Me.btnCSVFolder)
        Me.grpFolder.Controls.Add(Me.txtCSVEntireFolder)
        Me.grpFolder.Controls.Add(Me.labExtens)
        Me.grpFolder.Controls.Add(Me.txtCSVExtension)
        Me.grpFolder.Location = New System.Drawing.Point(10, 139)
        Me.grpFolder.Name = "grpFolder"
        Me.grpFolder.Size = New System.Drawing.Size(720, 131)
        Me.grpFolder.Text = "Folder"
        Me.btnCSVFolder.Location = New System.Drawing.Point(220, 20)
        Me.btnCSVFolder.Name = "btnCSVFolder"
        Me.btnCSVFolder.Size = New System.Drawing.Size(75, 23)
        Me.btnCSVFolder.Text = "..."
        Me.txtCSVEntireFolder.Location = New System.Drawing.Point(220, 49)
        Me.txtCSVEntireFolder.Name = "txtCSVEntireFolder"
        Me.txtCSVEntireFolder.Size = New System.Drawing.Size(250, 20)
        Me.btnCSVFile.Location = New System.Drawing.Point(220, 20)
        Me.btnCSVFile.Name = "btnCSVFile"
        Me.btnCSVFile.Size = New System.Drawing.Size(75, 23)
        Me.btnCSVFile.Text = "..."
        Me.txtCSVFile.Location = New System.Drawing.Point(220, 49)
        Me.txtCSVFile.Name = "txtCSVFile"
        Me.txtCSVFile.Size = New System.Drawing.Size(250, 20)
        Me.labExtens.AutoSize = True
        Me.labExtens.Location = New System.Drawing.Point(10, 78)
        Me.labExtens.Name = "labExtens"
        Me.labExtens.Text = "Extens"
        Me.txtCSVExtension.Location = New System.Drawing.Point(220, 101)
        Me.txtCSVExtension.Name = "txtCSVExtension"
        Me.txtCSVExtension.Size = New System.Drawing.Size(250, 20)
        Me.btnCSVOutFolder.Location = New System.Drawing.Point(220, 276)
        Me.btnCSVOutFolder.Name = "btnCSVOutFolder"
        Me.btnCSVOutFolder.Size = New System.Drawing.Size(75, 23)
        Me.btnCSVOutFolder.Text = "..."
        Me.txtCSVOutput.Location = New System.Drawing.Point(220, 305)
        Me.txtCSVOutput.Name = "txtCSVOutput"
        Me.txtCSVOutput.Size = New System.Drawing.Size(250, 20)
        Me.chkMoveDoneCSV.Location = New System.Drawing.Point(220, 331)
        Me.chkMoveDoneCSV.Name = "chkMoveDoneCSV"
        Me.chkMoveDoneCSV.Size = New System.Drawing.Size(250, 17)
        Me.chkMoveDoneCSV.Text = "Move Done CSV"
        Me.chkCSVFirstRow.Location = New System.Drawing.Point(220, 354)
        Me.chkCSVFirstRow.Name = "chkCSVFirstRow"
        Me.chkCSVFirstRow.Size = New System.Drawing.Size(250, 17)
        Me.chkCSVFirstRow.Text = "CSV First Row"
        Me.tabMDB.Controls.Add(Me.btnBrowseMDB)
        Me.tabMDB.Controls.Add(Me.txtMDBPassword)
        Me.tabMDB.Controls.Add(Me.Label4)
        Me.tabMDB.Controls.Add(Me.txtMDBUsername)
        Me.tabMDB.Controls.Add(Me.Label22)
        Me.tabMDB.Controls.Add(Me.txtMDBFile)
        Me.tabMDB.Controls.Add(Me.Label24)
        Me.tabMDB.AutoScroll = True
        Me.tabMDB.Location = New System.Drawing.Point(4, 22)
        Me.tabMDB.Name = "tabMDB"
        Me.tabMDB.Size = New System.Drawing.Size(752, 494)
        Me.tabMDB.Text = "MDB"
        Me.btnBrowseMDB.Location = New System.Drawing.Point(220, 8)
        Me.btnBrowseMDB.Name = "btnBrowseMDB"
        Me.btnBrowseMDB.Size = New System.Drawing.Size(75, 23)
        Me.btnBrowseMDB.Text = "..."
        Me.txtMDBPassword.Location = New System.Drawing.Point(220, 37)
        Me.txtMDBPassword.Name = "txtMDBPassword"
        Me.txtMDBPassword.Size = New System.Drawing.Size(250, 20)
        Me.txtMDBPassword.UseSystemPasswordChar = True
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(10, 40)
        Me.Label4.Name = "Label4"
        Me.Label4.Text = "MDB Password:"
        Me.txtMDBUsername.Location = New System.Drawing.Point(220, 63)
        Me.txtMDBUsername.Name = "txtMDBUsername"
        Me.txtMDBUsername.Size = New System.Drawing.Size(250, 20)
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(10, 66)
        Me.Label22.Name = "Label22"
        Me.Label22.Text = "MDB Username:"
        Me.txtMDBFile.Location = New System.Drawing.Point(220, 89)
        Me.txtMDBFile.Name = "txtMDBFile"
        Me.txtMDBFile.Size = New System.Drawing.Size(250, 20)
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(10, 92)
        Me.Label24.Name = "Label24"
        Me.Label24.Text = "MDB File:"
        Me.pnlSSL.Controls.Add(Me.txtSSLCa)
        Me.pnlSSL.Controls.Add(Me.Label26)
        Me.pnlSSL.Controls.Add(Me.txtSSLCert)
        Me.pnlSSL.Controls.Add(Me.Label25)
        Me.pnlSSL.Controls.Add(Me.txtSSLKey)
        Me.pnlSSL.Controls.Add(Me.Label23)
        Me.pnlSSL.Controls.Add(Me.btnBrowseSSLCA)
        Me.pnlSSL.Controls.Add(Me.btnBrowseSSLCert)
        Me.pnlSSL.Controls.Add(Me.btnBrowseSSLKey)
        Me.pnlSSL.Location = New System.Drawing.Point(10, 191)
        Me.pnlSSL.Name = "pnlSSL"
        Me.pnlSSL.Size = New System.Drawing.Size(720, 177)
        Me.txtSSLCa.Location = New System.Drawing.Point(220, 8)
        Me.txtSSLCa.Name = "txtSSLCa"
        Me.txtSSLCa.Size = New System.Drawing.Size(250, 20)
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(10, 11)
        Me.Label26.Name = "Label26"
        Me.Label26.Text = "SSL Ca:"
        Me.txtSSLCert.Location = New System.Drawing.Point(220, 34)
        Me.txtSSLCert.Name = "txtSSLCert"
        Me.txtSSLCert.Size = New System.Drawing.Size(250, 20)
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(10, 37)
        Me.Label25.Name = "Label25"
        Me.Label25.Text = "SSL Cert:"
        Me.txtSSLKey.Location = New System.Drawing.Point(220, 60)
        Me.txtSSLKey.Name = "txtSSLKey"
        Me.txtSSLKey.Size = New System.Drawing.Size(250, 20)
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(10, 63)
        Me.Label23.Name = "Label23"
        Me.Label23.Text = "SSL Key:"
        Me.chkUseSSL.Location = New System.Drawing.Point(220, 374)
        Me.chkUseSSL.Name = "chkUseSSL"
        Me.chkUseSSL.Size = New System.Drawing.Size(250, 17)
        Me.chkUseSSL.Text = "Use SSL"
        Me.btnBrowseSSLCA.Location = New System.Drawing.Point(220, 86)
        Me.btnBrowseSSLCA.Name = "btnBrowseSSLCA"
        Me.btnBrowseSSLCA.Size = New System.Drawing.Size(75, 23)
        Me.btnBrowseSSLCA.Text = "..."
        Me.btnBrowseSSLCert.Location = New System.Drawing.Point(220, 115)
        Me.btnBrowseSSLCert.Name = "btnBrowseSSLCert"
        Me.btnBrowseSSLCert.Size = New System.Drawing.Size(75, 23)
        Me.btnBrowseSSLCert.Text = "..."
        Me.btnBrowseSSLKey.Location = New System.Drawing.Point(220, 144)
        Me.btnBrowseSSLKey.Name = "btnBrowseSSLKey"
        Me.btnBrowseSSLKey.Size = New System.Drawing.Size(75, 23)
        Me.btnBrowseSSLKey.Text = "..."
        Me.btnOK.Location = New System.Drawing.Point(616, 544)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.Text = "OK"
        Me.tabFTP.Controls.Add(Me.txtFTPhost)
        Me.tabFTP.Controls.Add(Me.Label27)
        Me.tabFTP.Controls.Add(Me.txtFTPusername)
        Me.tabFTP.Controls.Add(Me.Label28)
        Me.tabFTP.Controls.Add(Me.txtFTPpassword)
        Me.tabFTP.Controls.Add(Me.Label29)
        Me.tabFTP.Controls.Add(Me.txtFTPPort)
        Me.tabFTP.Controls.Add(Me.Label30)
        Me.tabFTP.Controls.Add(Me.txtFTPRemote)
        Me.tabFTP.Controls.Add(Me.Label31)
        Me.tabFTP.Controls.Add(Me.chkPassive)
        Me.tabFTP.Controls.Add(Me.Label52)
        Me.tabFTP.AutoScroll = True
        Me.tabFTP.Location = New System.Drawing.Point(4, 22)
        Me.tabFTP.Name = "tabFTP"
        Me.tabFTP.Size = New System.Drawing.Size(752, 494)
        Me.tabFTP.Text = "FTP"
        Me.txtFTPhost.Location = New System.Drawing.Point(220, 8)
        Me.txtFTPhost.Name = "txtFTPhost"
        Me.txtFTPhost.Size = New System.Drawing.Size(250, 20)
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(10, 11)
        Me.Label27.Name = "Label27"
        Me.Label27.Text = "FT Phost:"
        Me.txtFTPusername.Location = New System.Drawing.Point(220, 34)
        Me.txtFTPusername.Name = "txtFTPusername"
        Me.txtFTPusername.Size = New System.Drawing.Size(250, 20)
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(10, 37)
        Me.Label28.Name = "Label28"
        Me.Label28.Text = "FT Pusername:"
        Me.txtFTPpassword.Location = New System.Drawing.Point(220, 60)
        Me.txtFTPpassword.Name = "txtFTPpassword"
        Me.txtFTPpassword.Size = New System.Drawing.Size(250, 20)
        Me.txtFTPpassword.UseSystemPasswordChar = True
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(10, 63)
        Me.Label29.Name = "Label29"
        Me.Label29.Text = "FT Ppassword:"
        Me.txtFTPPort.Location = New System.Drawing.Point(220, 86)
        Me.txtFTPPort.Name = "txtFTPPort"
        Me.txtFTPPort.Size = New System.Drawing.Size(250, 20)
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(10, 89)
        Me.Label30.Name = "Label30"
        Me.Label30.Text = "FTP Port:"
        Me.txtFTPRemote.Location = New System.Drawing.Point(220, 112)
        Me.txtFTPRemote.Name = "txtFTPRemote"
        Me.txtFTPRemote.Size = New System.Drawing.Size(250, 20)
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(10, 115)
        Me.Label31.Name = "Label31"
        Me.Label31.Text = "FTP Remote:"
        Me.tabOptions.Controls.Add(Me.tabMYSQL)
        Me.tabOptions.Controls.Add(Me.tabMYOB)
        Me.tabOptions.Controls.Add(Me.tabMSSQL)
        Me.tabOptions.Controls.Add(Me.tabCSV)
        Me.tabOptions.Controls.Add(Me.tabMDB)
        Me.tabOptions.Controls.Add(Me.tabFTP)
        Me.tabOptions.Controls.Add(Me.tabCustom)
        Me.tabOptions.Controls.Add(Me.tabLog)
        Me.tabOptions.Controls.Add(Me.tabProfiles)
        Me.tabOptions.Controls.Add(Me.tabNetsuite)
        Me.tabOptions.Location = New System.Drawing.Point(12, 12)
        Me.tabOptions.Name = "tabOptions"
        Me.tabOptions.Size = New System.Drawing.Size(760, 520)
        Me.tabOptions.SelectedIndex = 0
        Me.grpMYOBCust.Controls.Add(Me.customer_due_date)
        Me.grpMYOBCust.Controls.Add(Me.Label34)
        Me.grpMYOBCust.Controls.Add(Me.customer_payment_terms)
        Me.grpMYOBCust.Controls.Add(Me.Label33)
        Me.grpMYOBCust.Controls.Add(Me.customer_invoice_delivery)
        Me.grpMYOBCust.Controls.Add(Me.Label32)
        Me.grpMYOBCust.Controls.Add(Me.cash_customer)
        Me.grpMYOBCust.Controls.Add(Me.labcash_customer)
        Me.grpMYOBCust.Controls.Add(Me.cash_customer_id)
        Me.grpMYOBCust.Controls.Add(Me.cust_freight_taxcode)
        Me.grpMYOBCust.Controls.Add(Me.cust_taxcode)
        Me.grpMYOBCust.Controls.Add(Me.Label3)
        Me.grpMYOBCust.Controls.Add(Me.Label8)
        Me.grpMYOBCust.Controls.Add(Me.identifiers)
        Me.grpMYOBCust.Controls.Add(Me.update_email)
        Me.grpMYOBCust.Controls.Add(Me.labupdate_email)
        Me.grpMYOBCust.Controls.Add(Me.card_contact)
        Me.grpMYOBCust.Controls.Add(Me.Label67)
        Me.grpMYOBCust.Controls.Add(Me.cust_custom_list)
        Me.grpMYOBCust.Controls.Add(Me.cust_custom_list_value)
        Me.grpMYOBCust.Controls.Add(Me.labcust_custom_list)
        Me.grpMYOBCust.Controls.Add(Me.cust_custom_text)
        Me.grpMYOBCust.Controls.Add(Me.cust_custom_text_value)
        Me.grpMYOBCust.Controls.Add(Me.labcust_custom_text)
        Me.grpMYOBCust.Controls.Add(Me.labfreight_as_item)
        Me.grpMYOBCust.Controls.Add(Me.match_email)
        Me.grpMYOBCust.Controls.Add(Me.Label35)
        Me.grpMYOBCust.Controls.Add(Me.id_header)
        Me.grpMYOBCust.Location = New System.Drawing.Point(10, 8)
        Me.grpMYOBCust.Name = "grpMYOBCust"
        Me.grpMYOBCust.Size = New System.Drawing.Size(720, 504)
        Me.grpMYOBCust.Text = "MYOB Cust"
        Me.customer_due_date.Location = New System.Drawing.Point(220, 20)
        Me.customer_due_date.Name = "customer_due_date"
        Me.customer_due_date.Size = New System.Drawing.Size(250, 21)
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(10, 23)
        Me.Label34.Name = "Label34"
        Me.Label34.Text = "Customer due date:"
        Me.customer_payment_terms.Location = New System.Drawing.Point(220, 47)
        Me.customer_payment_terms.Name = "customer_payment_terms"
        Me.customer_payment_terms.Size = New System.Drawing.Size(250, 21)
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(10, 50)
        Me.Label33.Name = "Label33"
        Me.Label33.Text = "Customer payment terms:"
        Me.customer_invoice_delivery.Location = New System.Drawing.Point(220, 74)
        Me.customer_invoice_delivery.Name = "customer_invoice_delivery"
        Me.customer_invoice_delivery.Size = New System.Drawing.Size(250, 21)
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(10, 77)
        Me.Label32.Name = "Label32"
        Me.Label32.Text = "Customer invoice delivery:"
        Me.grpMYOBInv.Controls.Add(Me.invoice_due_date)
        Me.grpMYOBInv.Controls.Add(Me.labBalanceDue)
        Me.grpMYOBInv.Controls.Add(Me.invoice_payment_terms)
        Me.grpMYOBInv.Controls.Add(Me.invoice_invoice_delivery)
        Me.grpMYOBInv.Controls.Add(Me.labinvoice_invoice_delivery)
        Me.grpMYOBInv.Controls.Add(Me.income_account)
        Me.grpMYOBInv.Controls.Add(Me.labincome_account)
        Me.grpMYOBInv.Controls.Add(Me.default_location)
        Me.grpMYOBInv.Controls.Add(Me.labdefault_location)
        Me.grpMYOBInv.Controls.Add(Me.reorder_invoice_lines)
        Me.grpMYOBInv.Controls.Add(Me.Label54)
        Me.grpMYOBInv.Controls.Add(Me.sale_status)
        Me.grpMYOBInv.Controls.Add(Me.labsale_status)
        Me.grpMYOBInv.Controls.Add(Me.import_payments)
        Me.grpMYOBInv.Controls.Add(Me.labimport_payments)
        Me.grpMYOBInv.Controls.Add(Me.payment_methods)
        Me.grpMYOBInv.Controls.Add(Me.labPaymentMethods)
        Me.grpMYOBInv.Controls.Add(Me.job_id)
        Me.grpMYOBInv.Controls.Add(Me.labJob_id)
        Me.grpMYOBInv.Controls.Add(Me.ship_via)
        Me.grpMYOBInv.Controls.Add(Me.labship_via)
        Me.grpMYOBInv.Controls.Add(Me.freight_item)
        Me.grpMYOBInv.Controls.Add(Me.freight_as_item)
        Me.grpMYOBInv.Controls.Add(Me.invoice_numbers)
        Me.grpMYOBInv.Controls.Add(Me.Label37)
        Me.grpMYOBInv.Controls.Add(Me.invoice_gst_inclusive)
        Me.grpMYOBInv.Controls.Add(Me.Label47)
        Me.grpMYOBInv.Controls.Add(Me.salesperson)
        Me.grpMYOBInv.Controls.Add(Me.Label49)
        Me.grpMYOBInv.Controls.Add(Me.invoice_discount)
        Me.grpMYOBInv.Controls.Add(Me.labDiscountAmount)
        Me.grpMYOBInv.Controls.Add(Me.labPaymentTerms)
        Me.grpMYOBInv.Controls.Add(Me.invoice_discount_date)
        Me.grpMYOBInv.Controls.Add(Me.labDiscountDue)
        Me.grpMYOBInv.Controls.Add(Me.invoice_late_charge)
        Me.grpMYOBInv.Controls.Add(Me.labLateCharge)
        Me.grpMYOBInv.Controls.Add(Me.coupon_item)
        Me.grpMYOBInv.Controls.Add(Me.Label36)
        Me.grpMYOBInv.Location = New System.Drawing.Point(10, 518)
        Me.grpMYOBInv.Name = "grpMYOBInv"
        Me.grpMYOBInv.Size = New System.Drawing.Size(720, 585)
        Me.grpMYOBInv.Text = "MYOB Inv"
        Me.invoice_due_date.Location = New System.Drawing.Point(220, 20)
        Me.invoice_due_date.Name = "invoice_due_date"
        Me.invoice_due_date.Size = New System.Drawing.Size(250, 21)
        Me.labBalanceDue.AutoSize = True
        Me.labBalanceDue.Location = New System.Drawing.Point(10, 23)
        Me.labBalanceDue.Name = "labBalanceDue"
        Me.labBalanceDue.Text = "Invoice due date:"
        Me.invoice_payment_terms.Location = New System.Drawing.Point(220, 47)
        Me.invoice_payment_terms.Name = "invoice_payment_terms"
        Me.invoice_payment_terms.Size = New System.Drawing.Size(250, 21)
        Me.invoice_invoice_delivery.Location = New System.Drawing.Point(220, 74)
        Me.invoice_invoice_delivery.Name = "invoice_invoice_delivery"
        Me.invoice_invoice_delivery.Size = New System.Drawing.Size(250, 21)
        Me.labinvoice_invoice_delivery.AutoSize = True
        Me.labinvoice_invoice_delivery.Location = New System.Drawing.Point(10, 77)
        Me.labinvoice_invoice_delivery.Name = "labinvoice_invoice_delivery"
        Me.labinvoice_invoice_delivery.Text = "Invoice invoice delivery:"
        Me.grpItems.Controls.Add(Me.existing_categories)
        Me.grpItems.Controls.Add(Me.labexisting_categories)
        Me.grpItems.Controls.Add(Me.category_text)
        Me.grpItems.Controls.Add(Me.custom_field_3)
        Me.grpItems.Controls.Add(Me.custom_field_2)
        Me.grpItems.Controls.Add(Me.custom_field_1)
        Me.grpItems.Controls.Add(Me.custom_list_3)
        Me.grpItems.Controls.Add(Me.custom_list_2)
        Me.grpItems.Controls.Add(Me.custom_list_1)
        Me.grpItems.Controls.Add(Me.Label60)
        Me.grpItems.Controls.Add(Me.Label61)
        Me.grpItems.Controls.Add(Me.Label62)
        Me.grpItems.Controls.Add(Me.Label57)
        Me.grpItems.Controls.Add(Me.Label58)
        Me.grpItems.Controls.Add(Me.Label59)
        Me.grpItems.Controls.Add(Me.btnSetupItemDimensions)
        Me.grpItems.Controls.Add(Me.qty_stock_on_hand)
        Me.grpItems.Controls.Add(Me.Label46)
        Me.grpItems.Controls.Add(Me.default_price_level)
        Me.grpItems.Controls.Add(Me.Label79)
        Me.grpItems.Location = New System.Drawing.Point(10, 1109)
        Me.grpItems.Name = "grpItems"
        Me.grpItems.Size = New System.Drawing.Size(720, 453)
        Me.grpItems.Text = "Items"
        Me.GroupBox2.Location = New System.Drawing.Point(10, 1568)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(720, 30)
        Me.GroupBox2.Text = "Group Box2"
        Me.grpConnection.Controls.Add(Me.btnMYOBExe)
        Me.grpConnection.Controls.Add(Me.btnMYOBFile)
        Me.grpConnection.Controls.Add(Me.MYODriver)
        Me.grpConnection.Controls.Add(Me.myob_drv_lbl)
        Me.grpConnection.Controls.Add(Me.MYOPassword)
        Me.grpConnection.Controls.Add(Me.Label5)
        Me.grpConnection.Controls.Add(Me.MYOUsername)
        Me.grpConnection.Controls.Add(Me.Label7)
        Me.grpConnection.Controls.Add(Me.EXEName)
        Me.grpConnection.Controls.Add(Me.labmyob_exe)
        Me.grpConnection.Controls.Add(Me.MYOFile)
        Me.grpConnection.Controls.Add(Me.labMYOBFile)
        Me.grpConnection.Controls.Add(Me.labcategory_text)
        Me.grpConnection.Controls.Add(Me.Label48)
        Me.grpConnection.Controls.Add(Me.myob_version)
        Me.grpConnection.Controls.Add(Me.Label53)
        Me.grpConnection.Controls.Add(Me.myob_data_location)
        Me.grpConnection.Controls.Add(Me.brivodex_data_file)
        Me.grpConnection.Location = New System.Drawing.Point(10, 1604)
        Me.grpConnection.Name = "grpConnection"
        Me.grpConnection.Size = New System.Drawing.Size(720, 346)
        Me.grpConnection.Text = "Connection"
        Me.btnMYOBExe.Location = New System.Drawing.Point(220, 20)
        Me.btnMYOBExe.Name = "btnMYOBExe"
        Me.btnMYOBExe.Size = New System.Drawing.Size(75, 23)
        Me.btnMYOBExe.Text = "..."
        Me.btnMYOBFile.Location = New System.Drawing.Point(220, 49)
        Me.btnMYOBFile.Name = "btnMYOBFile"
        Me.btnMYOBFile.Size = New System.Drawing.Size(75, 23)
        Me.btnMYOBFile.Text = "..."
        Me.MYODriver.Location = New System.Drawing.Point(220, 78)
        Me.MYODriver.Name = "MYODriver"
        Me.MYODriver.Size = New System.Drawing.Size(250, 21)
        Me.myob_drv_lbl.AutoSize = True
        Me.myob_drv_lbl.Location = New System.Drawing.Point(10, 81)
        Me.myob_drv_lbl.Name = "myob_drv_lbl"
        Me.myob_drv_lbl.Text = "MYO Driver:"
        Me.MYOPassword.Location = New System.Drawing.Point(220, 105)
        Me.MYOPassword.Name = "MYOPassword"
        Me.MYOPassword.Size = New System.Drawing.Size(250, 20)
        Me.MYOPassword.UseSystemPasswordChar = True
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(10, 108)
        Me.Label5.Name = "Label5"
        Me.Label5.Text = "MYO Password:"
        Me.MYOUsername.Location = New System.Drawing.Point(220, 131)
        Me.MYOUsername.Name = "MYOUsername"
        Me.MYOUsername.Size = New System.Drawing.Size(250, 20)
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(10, 134)
        Me.Label7.Name = "Label7"
        Me.Label7.Text = "MYO Username:"
        Me.EXEName.Location = New System.Drawing.Point(220, 157)
        Me.EXEName.Name = "EXEName"
        Me.EXEName.Size = New System.Drawing.Size(250, 20)
        Me.labmyob_exe.AutoSize = True
        Me.labmyob_exe.Location = New System.Drawing.Point(10, 160)
        Me.labmyob_exe.Name = "labmyob_exe"
        Me.labmyob_exe.Text = "EXE Name:"
        Me.MYOFile.Location = New System.Drawing.Point(220, 183)
        Me.MYOFile.Name = "MYOFile"
        Me.MYOFile.Size = New System.Drawing.Size(250, 20)
        Me.labMYOBFile.AutoSize = True
        Me.labMYOBFile.Location = New System.Drawing.Point(10, 186)
        Me.labMYOBFile.Name = "labMYOBFile"
        Me.labMYOBFile.Text = "MYO File:"
        Me.labcategory_text.AutoSize = True
        Me.labcategory_text.Location = New System.Drawing.Point(10, 212)
        Me.labcategory_text.Name = "labcategory_text"
        Me.labcategory_text.Text = "Labcategory text"
        Me.Label48.AutoSize = True
        Me.Label48.Location = New System.Drawing.Point(10, 238)
        Me.Label48.Name = "Label48"
        Me.Label48.Text = "Label48"
        Me.cmdTest.Location = New System.Drawing.Point(220, 397)
        Me.cmdTest.Name = "cmdTest"
        Me.cmdTest.Size = New System.Drawing.Size(75, 23)
        Me.cmdTest.Text = "Test"
        Me.sql_svr_port.Location = New System.Drawing.Point(220, 368)
        Me.sql_svr_port.Name = "sql_svr_port"
        Me.sql_svr_port.Size = New System.Drawing.Size(250, 20)
        Me.Label45.AutoSize = True
        Me.Label45.Location = New System.Drawing.Point(10, 371)
        Me.Label45.Name = "Label45"
        Me.Label45.Text = "Sql svr port:"
        Me.existing_categories.Location = New System.Drawing.Point(220, 20)
        Me.existing_categories.Name = "existing_categories"
        Me.existing_categories.Size = New System.Drawing.Size(250, 21)
        Me.labexisting_categories.AutoSize = True
        Me.labexisting_categories.Location = New System.Drawing.Point(10, 23)
        Me.labexisting_categories.Name = "labexisting_categories"
        Me.labexisting_categories.Text = "Existing categories:"
        Me.income_account.Location = New System.Drawing.Point(220, 101)
        Me.income_account.Name = "income_account"
        Me.income_account.Size = New System.Drawing.Size(250, 21)
        Me.labincome_account.AutoSize = True
        Me.labincome_account.Location = New System.Drawing.Point(10, 104)
        Me.labincome_account.Name = "labincome_account"
        Me.labincome_account.Text = "Income account:"
        Me.cash_customer.Location = New System.Drawing.Point(220, 101)
        Me.cash_customer.Name = "cash_customer"
        Me.cash_customer.Size = New System.Drawing.Size(250, 21)
        Me.labcash_customer.AutoSize = True
        Me.labcash_customer.Location = New System.Drawing.Point(10, 104)
        Me.labcash_customer.Name = "labcash_customer"
        Me.labcash_customer.Text = "Cash customer:"
        Me.default_location.Location = New System.Drawing.Point(220, 128)
        Me.default_location.Name = "default_location"
        Me.default_location.Size = New System.Drawing.Size(250, 21)
        Me.labdefault_location.AutoSize = True
        Me.labdefault_location.Location = New System.Drawing.Point(10, 131)
        Me.labdefault_location.Name = "labdefault_location"
        Me.labdefault_location.Text = "Default location:"
        Me.chkPassive.Location = New System.Drawing.Point(220, 138)
        Me.chkPassive.Name = "chkPassive"
        Me.chkPassive.Size = New System.Drawing.Size(250, 17)
        Me.chkPassive.Text = "Passive"
        Me.Label52.AutoSize = True
        Me.Label52.Location = New System.Drawing.Point(10, 141)
        Me.Label52.Name = "Label52"
        Me.Label52.Text = "Passive:"
        Me.cash_customer_id.Location = New System.Drawing.Point(220, 128)
        Me.cash_customer_id.Name = "cash_customer_id"
        Me.cash_customer_id.Size = New System.Drawing.Size(250, 20)
        Me.category_text.Location = New System.Drawing.Point(220, 47)
        Me.category_text.Name = "category_text"
        Me.category_text.Size = New System.Drawing.Size(250, 21)
        Me.tabCustom.Controls.Add(Me.grpcustom)
        Me.tabCustom.AutoScroll = True
        Me.tabCustom.Location = New System.Drawing.Point(4, 22)
        Me.tabCustom.Name = "tabCustom"
        Me.tabCustom.Size = New System.Drawing.Size(752, 494)
        Me.tabCustom.Text = "Custom"
        Me.custom_field_3.Location = New System.Drawing.Point(220, 74)
        Me.custom_field_3.Name = "custom_field_3"
        Me.custom_field_3.Size = New System.Drawing.Size(250, 21)
        Me.custom_field_2.Location = New System.Drawing.Point(220, 101)
        Me.custom_field_2.Name = "custom_field_2"
        Me.custom_field_2.Size = New System.Drawing.Size(250, 21)
        Me.custom_field_1.Location = New System.Drawing.Point(220, 128)
        Me.custom_field_1.Name = "custom_field_1"
        Me.custom_field_1.Size = New System.Drawing.Size(250, 21)
        Me.custom_list_3.Location = New System.Drawing.Point(220, 155)
        Me.custom_list_3.Name = "custom_list_3"
        Me.custom_list_3.Size = New System.Drawing.Size(250, 21)
        Me.custom_list_2.Location = New System.Drawing.Point(220, 182)
        Me.custom_list_2.Name = "custom_list_2"
        Me.custom_list_2.Size = New System.Drawing.Size(250, 21)
        Me.custom_list_1.Location = New System.Drawing.Point(220, 209)
        Me.custom_list_1.Name = "custom_list_1"
        Me.custom_list_1.Size = New System.Drawing.Size(250, 21)
        Me.Label60.AutoSize = True
        Me.Label60.Location = New System.Drawing.Point(10, 212)
        Me.Label60.Name = "Label60"
        Me.Label60.Text = "Custom list 1:"
        Me.Label61.AutoSize = True
        Me.Label61.Location = New System.Drawing.Point(10, 239)
        Me.Label61.Name = "Label61"
        Me.Label61.Text = "Label61"
        Me.Label62.AutoSize = True
        Me.Label62.Location = New System.Drawing.Point(10, 265)
        Me.Label62.Name = "Label62"
        Me.Label62.Text = "Label62"
        Me.Label57.AutoSize = True
        Me.Label57.Location = New System.Drawing.Point(10, 291)
        Me.Label57.Name = "Label57"
        Me.Label57.Text = "Label57"
        Me.Label58.AutoSize = True
        Me.Label58.Location = New System.Drawing.Point(10, 317)
        Me.Label58.Name = "Label58"
        Me.Label58.Text = "Label58"
        Me.Label59.AutoSize = True
        Me.Label59.Location = New System.Drawing.Point(10, 343)
        Me.Label59.Name = "Label59"
        Me.Label59.Text = "Label59"
        Me.btnSetupItemDimensions.Location = New System.Drawing.Point(220, 366)
        Me.btnSetupItemDimensions.Name = "btnSetupItemDimensions"
        Me.btnSetupItemDimensions.Size = New System.Drawing.Size(75, 23)
        Me.btnSetupItemDimensions.Text = "Item Dimensions"
        Me.btnApply.Location = New System.Drawing.Point(535, 544)
        Me.btnApply.Name = "btnApply"
        Me.btnApply.Size = New System.Drawing.Size(75, 23)
        Me.btnApply.Text = "Apply"
        Me.tabLog.Controls.Add(Me.grpLogging)
        Me.tabLog.Controls.Add(Me.log_to_db)
        Me.tabLog.Controls.Add(Me.Label77)
        Me.tabLog.Controls.Add(Me.abort_sync_status)
        Me.tabLog.Controls.Add(Me.send_to_unified)
        Me.tabLog.Controls.Add(Me.Label80)
        Me.tabLog.Controls.Add(Me.grpSlack)
        Me.tabLog.AutoScroll = True
        Me.tabLog.Location = New System.Drawing.Point(4, 22)
        Me.tabLog.Name = "tabLog"
        Me.tabLog.Size = New System.Drawing.Size(752, 494)
        Me.tabLog.Text = "Log"
        Me.grpLogging.Controls.Add(Me.append_timestamp)
        Me.grpLogging.Controls.Add(Me.Label43)
        Me.grpLogging.Controls.Add(Me.replace_log)
        Me.grpLogging.Controls.Add(Me.btnLogPath)
        Me.grpLogging.Controls.Add(Me.log_path)
        Me.grpLogging.Controls.Add(Me.Label40)
        Me.grpLogging.Controls.Add(Me.Label41)
        Me.grpLogging.Controls.Add(Me.enable_logging)
        Me.grpLogging.Controls.Add(Me.Label42)
        Me.grpLogging.Location = New System.Drawing.Point(10, 8)
        Me.grpLogging.Name = "grpLogging"
        Me.grpLogging.Size = New System.Drawing.Size(720, 174)
        Me.grpLogging.Text = "Logging"
        Me.append_timestamp.Location = New System.Drawing.Point(220, 20)
        Me.append_timestamp.Name = "append_timestamp"
        Me.append_timestamp.Size = New System.Drawing.Size(250, 17)
        Me.append_timestamp.Text = "Append timestamp"
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(10, 23)
        Me.Label43.Name = "Label43"
        Me.Label43.Text = "Append timestamp:"
        Me.replace_log.Location = New System.Drawing.Point(220, 43)
        Me.replace_log.Name = "replace_log"
        Me.replace_log.Size = New System.Drawing.Size(250, 17)
        Me.replace_log.Text = "Replace log"
        Me.btnLogPath.Location = New System.Drawing.Point(220, 66)
        Me.btnLogPath.Name = "btnLogPath"
        Me.btnLogPath.Size = New System.Drawing.Size(75, 23)
        Me.btnLogPath.Text = "..."
        Me.log_path.Location = New System.Drawing.Point(220, 95)
        Me.log_path.Name = "log_path"
        Me.log_path.Size = New System.Drawing.Size(250, 20)
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(10, 98)
        Me.Label40.Name = "Label40"
        Me.Label40.Text = "Log path:"
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(10, 124)
        Me.Label41.Name = "Label41"
        Me.Label41.Text = "Label41"
        Me.enable_logging.Location = New System.Drawing.Point(220, 147)
        Me.enable_logging.Name = "enable_logging"
        Me.enable_logging.Size = New System.Drawing.Size(250, 17)
        Me.enable_logging.Text = "Enable logging"
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(10, 150)
        Me.Label42.Name = "Label42"
        Me.Label42.Text = "Enable logging:"
        Me.btnBrowsePFX.Location = New System.Drawing.Point(220, 426)
        Me.btnBrowsePFX.Name = "btnBrowsePFX"
        Me.btnBrowsePFX.Size = New System.Drawing.Size(75, 23)
        Me.btnBrowsePFX.Text = "..."
        Me.PFXCert.Location = New System.Drawing.Point(220, 455)
        Me.PFXCert.Name = "PFXCert"
        Me.PFXCert.Size = New System.Drawing.Size(250, 20)
        Me.Label44.AutoSize = True
        Me.Label44.Location = New System.Drawing.Point(10, 458)
        Me.Label44.Name = "Label44"
        Me.Label44.Text = "PFX Cert:"
        Me.myob_version.Location = New System.Drawing.Point(220, 261)
        Me.myob_version.Name = "myob_version"
        Me.myob_version.Size = New System.Drawing.Size(250, 21)
        Me.Label53.AutoSize = True
        Me.Label53.Location = New System.Drawing.Point(10, 264)
        Me.Label53.Name = "Label53"
        Me.Label53.Text = "Myob version:"
        Me.myob_data_location.Location = New System.Drawing.Point(220, 288)
        Me.myob_data_location.Name = "myob_data_location"
        Me.myob_data_location.Size = New System.Drawing.Size(250, 21)
        Me.cust_freight_taxcode.Location = New System.Drawing.Point(220, 154)
        Me.cust_freight_taxcode.Name = "cust_freight_taxcode"
        Me.cust_freight_taxcode.Size = New System.Drawing.Size(250, 21)
        Me.cust_taxcode.Location = New System.Drawing.Point(220, 181)
        Me.cust_taxcode.Name = "cust_taxcode"
        Me.cust_taxcode.Size = New System.Drawing.Size(250, 21)
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(10, 184)
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "Cust taxcode:"
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(10, 211)
        Me.Label8.Name = "Label8"
        Me.Label8.Text = "Label8"
        Me.reorder_invoice_lines.Location = New System.Drawing.Point(220, 155)
        Me.reorder_invoice_lines.Name = "reorder_invoice_lines"
        Me.reorder_invoice_lines.Size = New System.Drawing.Size(250, 21)
        Me.Label54.AutoSize = True
        Me.Label54.Location = New System.Drawing.Point(10, 158)
        Me.Label54.Name = "Label54"
        Me.Label54.Text = "Reorder invoice lines:"
        Me.sale_status.Location = New System.Drawing.Point(220, 182)
        Me.sale_status.Name = "sale_status"
        Me.sale_status.Size = New System.Drawing.Size(250, 21)
        Me.labsale_status.AutoSize = True
        Me.labsale_status.Location = New System.Drawing.Point(10, 185)
        Me.labsale_status.Name = "labsale_status"
        Me.labsale_status.Text = "Sale status:"
        Me.import_payments.Location = New System.Drawing.Point(220, 209)
        Me.import_payments.Name = "import_payments"
        Me.import_payments.Size = New System.Drawing.Size(250, 21)
        Me.labimport_payments.AutoSize = True
        Me.labimport_payments.Location = New System.Drawing.Point(10, 212)
        Me.labimport_payments.Name = "labimport_payments"
        Me.labimport_payments.Text = "Import payments:"
        Me.payment_methods.Location = New System.Drawing.Point(220, 236)
        Me.payment_methods.Name = "payment_methods"
        Me.payment_methods.Size = New System.Drawing.Size(250, 20)
        Me.labPaymentMethods.AutoSize = True
        Me.labPaymentMethods.Location = New System.Drawing.Point(10, 239)
        Me.labPaymentMethods.Name = "labPaymentMethods"
        Me.labPaymentMethods.Text = "Payment methods:"
        Me.btnSaveSettings.Location = New System.Drawing.Point(12, 544)
        Me.btnSaveSettings.Name = "btnSaveSettings"
        Me.btnSaveSettings.Size = New System.Drawing.Size(100, 23)
        Me.btnSaveSettings.Text = "Save Settings"
        Me.labidentifiers.AutoSize = True
        Me.labidentifiers.Location = New System.Drawing.Point(140, 540)
        Me.labidentifiers.Name = "labidentifiers"
        Me.labidentifiers.Size = New System.Drawing.Size(32, 32)
        Me.labidentifiers.Text = "Save Settings:"
        Me.identifiers.Location = New System.Drawing.Point(220, 234)
        Me.identifiers.Name = "identifiers"
        Me.identifiers.Size = New System.Drawing.Size(250, 20)
        Me.update_email.Location = New System.Drawing.Point(220, 260)
        Me.update_email.Name = "update_email"
        Me.update_email.Size = New System.Drawing.Size(250, 21)
        Me.labupdate_email.AutoSize = True
        Me.labupdate_email.Location = New System.Drawing.Point(10, 263)
        Me.labupdate_email.Name = "labupdate_email"
        Me.labupdate_email.Text = "Update email:"
        Me.brivodex_data_file.Location = New System.Drawing.Point(220, 315)
        Me.brivodex_data_file.Name = "brivodex_data_file"
        Me.brivodex_data_file.Size = New System.Drawing.Size(250, 21)
        Me.tabProfiles.Controls.Add(Me.Label71)
        Me.tabProfiles.Controls.Add(Me.default_profile)
        Me.tabProfiles.AutoScroll = True
        Me.tabProfiles.Location = New System.Drawing.Point(4, 22)
        Me.tabProfiles.Name = "tabProfiles"
        Me.tabProfiles.Size = New System.Drawing.Size(752, 494)
        Me.tabProfiles.Text = "Profiles"
        Me.Label71.AutoSize = True
        Me.Label71.Location = New System.Drawing.Point(10, 11)
        Me.Label71.Name = "Label71"
        Me.Label71.Text = "Label71"
        Me.default_profile.Location = New System.Drawing.Point(220, 34)
        Me.default_profile.Name = "default_profile"
        Me.default_profile.Size = New System.Drawing.Size(250, 21)
        Me.card_contact.Location = New System.Drawing.Point(220, 287)
        Me.card_contact.Name = "card_contact"
        Me.card_contact.Size = New System.Drawing.Size(250, 21)
        Me.Label67.AutoSize = True
        Me.Label67.Location = New System.Drawing.Point(10, 290)
        Me.Label67.Name = "Label67"
        Me.Label67.Text = "Card contact:"
        Me.job_id.Location = New System.Drawing.Point(220, 262)
        Me.job_id.Name = "job_id"
        Me.job_id.Size = New System.Drawing.Size(250, 21)
        Me.labJob_id.AutoSize = True
        Me.labJob_id.Location = New System.Drawing.Point(10, 265)
        Me.labJob_id.Name = "labJob_id"
        Me.labJob_id.Text = "Job id:"
        Me.ship_via.Location = New System.Drawing.Point(220, 289)
        Me.ship_via.Name = "ship_via"
        Me.ship_via.Size = New System.Drawing.Size(250, 21)
        Me.labship_via.AutoSize = True
        Me.labship_via.Location = New System.Drawing.Point(10, 292)
        Me.labship_via.Name = "labship_via"
        Me.labship_via.Text = "Ship via:"
        Me.cust_custom_list.Location = New System.Drawing.Point(220, 314)
        Me.cust_custom_list.Name = "cust_custom_list"
        Me.cust_custom_list.Size = New System.Drawing.Size(250, 21)
        Me.cust_custom_list_value.Location = New System.Drawing.Point(220, 341)
        Me.cust_custom_list_value.Name = "cust_custom_list_value"
        Me.cust_custom_list_value.Size = New System.Drawing.Size(250, 20)
        Me.labcust_custom_list.AutoSize = True
        Me.labcust_custom_list.Location = New System.Drawing.Point(10, 344)
        Me.labcust_custom_list.Name = "labcust_custom_list"
        Me.labcust_custom_list.Text = "Cust custom list value:"
        Me.cust_custom_text.Location = New System.Drawing.Point(220, 367)
        Me.cust_custom_text.Name = "cust_custom_text"
        Me.cust_custom_text.Size = New System.Drawing.Size(250, 21)
        Me.cust_custom_text_value.Location = New System.Drawing.Point(220, 394)
        Me.cust_custom_text_value.Name = "cust_custom_text_value"
        Me.cust_custom_text_value.Size = New System.Drawing.Size(250, 20)
        Me.labcust_custom_text.AutoSize = True
        Me.labcust_custom_text.Location = New System.Drawing.Point(10, 397)
        Me.labcust_custom_text.Name = "labcust_custom_text"
        Me.labcust_custom_text.Text = "Cust custom text value:"
        Me.labfreight_as_item.AutoSize = True
        Me.labfreight_as_item.Location = New System.Drawing.Point(10, 423)
        Me.labfreight_as_item.Name = "labfreight_as_item"
        Me.labfreight_as_item.Text = "Labfreight as item"
        Me.freight_item.Location = New System.Drawing.Point(220, 316)
        Me.freight_item.Name = "freight_item"
        Me.freight_item.Size = New System.Drawing.Size(250, 20)
        Me.freight_as_item.Location = New System.Drawing.Point(220, 342)
        Me.freight_as_item.Name = "freight_as_item"
        Me.freight_as_item.Size = New System.Drawing.Size(250, 21)
        Me.invoice_numbers.Location = New System.Drawing.Point(220, 369)
        Me.invoice_numbers.Name = "invoice_numbers"
        Me.invoice_numbers.Size = New System.Drawing.Size(250, 21)
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(10, 372)
        Me.Label37.Name = "Label37"
        Me.Label37.Text = "Invoice numbers:"
        Me.qty_stock_on_hand.Location = New System.Drawing.Point(220, 395)
        Me.qty_stock_on_hand.Name = "qty_stock_on_hand"
        Me.qty_stock_on_hand.Size = New System.Drawing.Size(250, 21)
        Me.Label46.AutoSize = True
        Me.Label46.Location = New System.Drawing.Point(10, 398)
        Me.Label46.Name = "Label46"
        Me.Label46.Text = "Qty stock on hand:"
        Me.default_price_level.Location = New System.Drawing.Point(220, 422)
        Me.default_price_level.Name = "default_price_level"
        Me.default_price_level.Size = New System.Drawing.Size(250, 21)
        Me.Label79.AutoSize = True
        Me.Label79.Location = New System.Drawing.Point(10, 425)
        Me.Label79.Name = "Label79"
        Me.Label79.Text = "Default price level:"
        Me.invoice_gst_inclusive.Location = New System.Drawing.Point(220, 396)
        Me.invoice_gst_inclusive.Name = "invoice_gst_inclusive"
        Me.invoice_gst_inclusive.Size = New System.Drawing.Size(250, 21)
        Me.Label47.AutoSize = True
        Me.Label47.Location = New System.Drawing.Point(10, 399)
        Me.Label47.Name = "Label47"
        Me.Label47.Text = "Invoice gst inclusive:"
        Me.salesperson.Location = New System.Drawing.Point(220, 423)
        Me.salesperson.Name = "salesperson"
        Me.salesperson.Size = New System.Drawing.Size(250, 21)
        Me.Label49.AutoSize = True
        Me.Label49.Location = New System.Drawing.Point(10, 426)
        Me.Label49.Name = "Label49"
        Me.Label49.Text = "Salesperson:"
        Me.invoice_discount.Location = New System.Drawing.Point(220, 450)
        Me.invoice_discount.Name = "invoice_discount"
        Me.invoice_discount.Size = New System.Drawing.Size(250, 20)
        Me.labDiscountAmount.AutoSize = True
        Me.labDiscountAmount.Location = New System.Drawing.Point(10, 453)
        Me.labDiscountAmount.Name = "labDiscountAmount"
        Me.labDiscountAmount.Text = "Invoice discount:"
        Me.labPaymentTerms.AutoSize = True
        Me.labPaymentTerms.Location = New System.Drawing.Point(10, 479)
        Me.labPaymentTerms.Name = "labPaymentTerms"
        Me.labPaymentTerms.Text = "Payment Terms"
        Me.invoice_discount_date.Location = New System.Drawing.Point(220, 502)
        Me.invoice_discount_date.Name = "invoice_discount_date"
        Me.invoice_discount_date.Size = New System.Drawing.Size(250, 21)
        Me.labDiscountDue.AutoSize = True
        Me.labDiscountDue.Location = New System.Drawing.Point(10, 505)
        Me.labDiscountDue.Name = "labDiscountDue"
        Me.labDiscountDue.Text = "Invoice discount date:"
        Me.invoice_late_charge.Location = New System.Drawing.Point(220, 529)
        Me.invoice_late_charge.Name = "invoice_late_charge"
        Me.invoice_late_charge.Size = New System.Drawing.Size(250, 20)
        Me.labLateCharge.AutoSize = True
        Me.labLateCharge.Location = New System.Drawing.Point(10, 532)
        Me.labLateCharge.Name = "labLateCharge"
        Me.labLateCharge.Text = "Invoice late charge:"
        Me.match_email.Location = New System.Drawing.Point(220, 446)
        Me.match_email.Name = "match_email"
        Me.match_email.Size = New System.Drawing.Size(250, 21)
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(10, 449)
        Me.Label35.Name = "Label35"
        Me.Label35.Text = "Match email:"
        Me.coupon_item.Location = New System.Drawing.Point(220, 555)
        Me.coupon_item.Name = "coupon_item"
        Me.coupon_item.Size = New System.Drawing.Size(250, 20)
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(10, 558)
        Me.Label36.Name = "Label36"
        Me.Label36.Text = "Coupon item:"
        Me.id_header.Location = New System.Drawing.Point(220, 473)
        Me.id_header.Name = "id_header"
        Me.id_header.Size = New System.Drawing.Size(250, 21)
        Me.tabNetsuite.Controls.Add(Me.grpPanel1)
        Me.tabNetsuite.Controls.Add(Me.grpPanel2)
        Me.tabNetsuite.Controls.Add(Me.grpPanel5)
        Me.tabNetsuite.Controls.Add(Me.grpPanel4)
        Me.tabNetsuite.Controls.Add(Me.grpPanel6)
        Me.tabNetsuite.Controls.Add(Me.grpPanel3)
        Me.tabNetsuite.Controls.Add(Me.grpPanel7)
        Me.tabNetsuite.Controls.Add(Me.grpPanel8)
        Me.tabNetsuite.AutoScroll = True
        Me.tabNetsuite.Location = New System.Drawing.Point(4, 22)
        Me.tabNetsuite.Name = "tabNetsuite"
        Me.tabNetsuite.Size = New System.Drawing.Size(752, 494)
        Me.tabNetsuite.Text = "Netsuite"
        Me.grpPanel1.Controls.Add(Me.Label64)
        Me.grpPanel1.Controls.Add(Me.ns_applicationid)
        Me.grpPanel1.Controls.Add(Me.Label65)
        Me.grpPanel1.Controls.Add(Me.ns_accountid)
        Me.grpPanel1.Controls.Add(Me.Label66)
        Me.grpPanel1.Controls.Add(Me.labConnection)
        Me.grpPanel1.Controls.Add(Me.pnl_ns_auth_token)
        Me.grpPanel1.Controls.Add(Me.pnl_ns_auth_username)
        Me.grpPanel1.Controls.Add(Me.ns_auth_type)
        Me.grpPanel1.Location = New System.Drawing.Point(10, 8)
        Me.grpPanel1.Name = "grpPanel1"
        Me.grpPanel1.Size = New System.Drawing.Size(720, 451)
        Me.grpPanel1.Text = ""
        Me.Label64.AutoSize = True
        Me.Label64.Location = New System.Drawing.Point(10, 23)
        Me.Label64.Name = "Label64"
        Me.Label64.Text = "Label64"
        Me.ns_applicationid.Location = New System.Drawing.Point(220, 46)
        Me.ns_applicationid.Name = "ns_applicationid"
        Me.ns_applicationid.Size = New System.Drawing.Size(250, 20)
        Me.Label65.AutoSize = True
        Me.Label65.Location = New System.Drawing.Point(10, 49)
        Me.Label65.Name = "Label65"
        Me.Label65.Text = "Ns applicationid:"
        Me.ns_accountid.Location = New System.Drawing.Point(220, 72)
        Me.ns_accountid.Name = "ns_accountid"
        Me.ns_accountid.Size = New System.Drawing.Size(250, 20)
        Me.Label66.AutoSize = True
        Me.Label66.Location = New System.Drawing.Point(10, 75)
        Me.Label66.Name = "Label66"
        Me.Label66.Text = "Ns accountid:"
        Me.grpPanel2.Controls.Add(Me.ns_id_header)
        Me.grpPanel2.Controls.Add(Me.ns_match_email)
        Me.grpPanel2.Controls.Add(Me.Label50)
        Me.grpPanel2.Controls.Add(Me.Label51)
        Me.grpPanel2.Controls.Add(Me.ns_update_email)
        Me.grpPanel2.Controls.Add(Me.Label68)
        Me.grpPanel2.Controls.Add(Me.ns_department)
        Me.grpPanel2.Controls.Add(Me.ns_cash_cust_id)
        Me.grpPanel2.Controls.Add(Me.ns_income)
        Me.grpPanel2.Controls.Add(Me.Label72)
        Me.grpPanel2.Controls.Add(Me.ns_cash_cust)
        Me.grpPanel2.Controls.Add(Me.Label73)
        Me.grpPanel2.Controls.Add(Me.Label76)
        Me.grpPanel2.Controls.Add(Me.ns_class)
        Me.grpPanel2.Controls.Add(Me.Label69)
        Me.grpPanel2.Controls.Add(Me.labGeneral)
        Me.grpPanel2.Location = New System.Drawing.Point(10, 465)
        Me.grpPanel2.Name = "grpPanel2"
        Me.grpPanel2.Size = New System.Drawing.Size(720, 317)
        Me.grpPanel2.Text = ""
        Me.ns_id_header.Location = New System.Drawing.Point(220, 20)
        Me.ns_id_header.Name = "ns_id_header"
        Me.ns_id_header.Size = New System.Drawing.Size(250, 21)
        Me.ns_match_email.Location = New System.Drawing.Point(220, 47)
        Me.ns_match_email.Name = "ns_match_email"
        Me.ns_match_email.Size = New System.Drawing.Size(250, 21)
        Me.Label50.AutoSize = True
        Me.Label50.Location = New System.Drawing.Point(10, 50)
        Me.Label50.Name = "Label50"
        Me.Label50.Text = "Ns match email:"
        Me.Label51.AutoSize = True
        Me.Label51.Location = New System.Drawing.Point(10, 77)
        Me.Label51.Name = "Label51"
        Me.Label51.Text = "Label51"
        Me.ns_update_email.Location = New System.Drawing.Point(220, 100)
        Me.ns_update_email.Name = "ns_update_email"
        Me.ns_update_email.Size = New System.Drawing.Size(250, 21)
        Me.Label68.AutoSize = True
        Me.Label68.Location = New System.Drawing.Point(10, 103)
        Me.Label68.Name = "Label68"
        Me.Label68.Text = "Ns update email:"
        Me.ns_department.Location = New System.Drawing.Point(220, 127)
        Me.ns_department.Name = "ns_department"
        Me.ns_department.Size = New System.Drawing.Size(250, 21)
        Me.ns_cash_cust_id.Location = New System.Drawing.Point(220, 154)
        Me.ns_cash_cust_id.Name = "ns_cash_cust_id"
        Me.ns_cash_cust_id.Size = New System.Drawing.Size(250, 20)
        Me.ns_income.Location = New System.Drawing.Point(220, 180)
        Me.ns_income.Name = "ns_income"
        Me.ns_income.Size = New System.Drawing.Size(250, 21)
        Me.Label72.AutoSize = True
        Me.Label72.Location = New System.Drawing.Point(10, 183)
        Me.Label72.Name = "Label72"
        Me.Label72.Text = "Ns income:"
        Me.ns_cash_cust.Location = New System.Drawing.Point(220, 207)
        Me.ns_cash_cust.Name = "ns_cash_cust"
        Me.ns_cash_cust.Size = New System.Drawing.Size(250, 21)
        Me.Label73.AutoSize = True
        Me.Label73.Location = New System.Drawing.Point(10, 210)
        Me.Label73.Name = "Label73"
        Me.Label73.Text = "Ns cash cust:"
        Me.Label76.AutoSize = True
        Me.Label76.Location = New System.Drawing.Point(10, 237)
        Me.Label76.Name = "Label76"
        Me.Label76.Text = "Label76"
        Me.ns_class.Location = New System.Drawing.Point(220, 260)
        Me.ns_class.Name = "ns_class"
        Me.ns_class.Size = New System.Drawing.Size(250, 21)
        Me.Label69.AutoSize = True
        Me.Label69.Location = New System.Drawing.Point(10, 263)
        Me.Label69.Name = "Label69"
        Me.Label69.Text = "Ns class:"
        Me.labConnection.AutoSize = True
        Me.labConnection.Cursor = System.Windows.Forms.Cursors.Hand
        Me.labConnection.Location = New System.Drawing.Point(10, 101)
        Me.labConnection.Name = "labConnection"
        Me.labConnection.Text = "Connection"
        Me.labGeneral.AutoSize = True
        Me.labGeneral.Cursor = System.Windows.Forms.Cursors.Hand
        Me.labGeneral.Location = New System.Drawing.Point(10, 290)
        Me.labGeneral.Name = "labGeneral"
        Me.labGeneral.Text = "General"
        Me.grpPanel5.Controls.Add(Me.labItems)
        Me.grpPanel5.Controls.Add(Me.Label100)
        Me.grpPanel5.Controls.Add(Me.Label105)
        Me.grpPanel5.Controls.Add(Me.Label110)
        Me.grpPanel5.Controls.Add(Me.ns_item_inventory_saved_search)
        Me.grpPanel5.Controls.Add(Me.ns_item_item_saved_search)
        Me.grpPanel5.Controls.Add(Me.Label117)
        Me.grpPanel5.Controls.Add(Me.ns_item_description_template)
        Me.grpPanel5.Controls.Add(Me.Label78)
        Me.grpPanel5.Controls.Add(Me.ns_warranty_field)
        Me.grpPanel5.Controls.Add(Me.Label84)
        Me.grpPanel5.Controls.Add(Me.ns_warranty_rounding)
        Me.grpPanel5.Controls.Add(Me.Label103)
        Me.grpPanel5.Controls.Add(Me.ns_warranty_threshold)
        Me.grpPanel5.Controls.Add(Me.Label107)
        Me.grpPanel5.Controls.Add(Me.ns_website_description)
        Me.grpPanel5.Controls.Add(Me.ns_item_kit_saved_search)
        Me.grpPanel5.Controls.Add(Me.ns_item_special_qty_schedule)
        Me.grpPanel5.Controls.Add(Me.Label116)
        Me.grpPanel5.Controls.Add(Me.ns_item_eta)
        Me.grpPanel5.Controls.Add(Me.ns_addon_product_field)
        Me.grpPanel5.Controls.Add(Me.Label119)
        Me.grpPanel5.Controls.Add(Me.ns_item_addon_saved_search)
        Me.grpPanel5.Controls.Add(Me.Label121)
        Me.grpPanel5.Controls.Add(Me.ns_item_serial_search_id)
        Me.grpPanel5.Controls.Add(Me.ns_item_serial_location_search_id)
        Me.grpPanel5.Controls.Add(Me.Label127)
        Me.grpPanel5.Controls.Add(Me.Label129)
        Me.grpPanel5.Controls.Add(Me.Label128)
        Me.grpPanel5.Controls.Add(Me.ns_item_noserial_inventory_transfer_search_id)
        Me.grpPanel5.Controls.Add(Me.ns_item_inventory_transfer_search_id)
        Me.grpPanel5.Location = New System.Drawing.Point(10, 788)
        Me.grpPanel5.Name = "grpPanel5"
        Me.grpPanel5.Size = New System.Drawing.Size(720, 609)
        Me.grpPanel5.Text = ""
        Me.labItems.AutoSize = True
        Me.labItems.Cursor = System.Windows.Forms.Cursors.Hand
        Me.labItems.Location = New System.Drawing.Point(10, 23)
        Me.labItems.Name = "labItems"
        Me.labItems.Text = "Items"
        Me.Label100.AutoSize = True
        Me.Label100.Location = New System.Drawing.Point(10, 49)
        Me.Label100.Name = "Label100"
        Me.Label100.Text = "Label100"
        Me.Label105.AutoSize = True
        Me.Label105.Location = New System.Drawing.Point(10, 75)
        Me.Label105.Name = "Label105"
        Me.Label105.Text = "Label105"
        Me.Label110.AutoSize = True
        Me.Label110.Location = New System.Drawing.Point(10, 101)
        Me.Label110.Name = "Label110"
        Me.Label110.Text = "Label110"
        Me.ns_item_inventory_saved_search.Location = New System.Drawing.Point(220, 124)
        Me.ns_item_inventory_saved_search.Name = "ns_item_inventory_saved_search"
        Me.ns_item_inventory_saved_search.Size = New System.Drawing.Size(250, 21)
        Me.ns_item_item_saved_search.Location = New System.Drawing.Point(220, 151)
        Me.ns_item_item_saved_search.Name = "ns_item_item_saved_search"
        Me.ns_item_item_saved_search.Size = New System.Drawing.Size(250, 21)
        Me.Label117.AutoSize = True
        Me.Label117.Location = New System.Drawing.Point(10, 154)
        Me.Label117.Name = "Label117"
        Me.Label117.Text = "Ns item item saved search:"
        Me.grpPanel4.Controls.Add(Me.labManufacturer)
        Me.grpPanel4.Controls.Add(Me.Label85)
        Me.grpPanel4.Controls.Add(Me.ns_mf_customrecord_id)
        Me.grpPanel4.Location = New System.Drawing.Point(10, 1403)
        Me.grpPanel4.Name = "grpPanel4"
        Me.grpPanel4.Size = New System.Drawing.Size(720, 102)
        Me.grpPanel4.Text = ""
        Me.labManufacturer.AutoSize = True
        Me.labManufacturer.Cursor = System.Windows.Forms.Cursors.Hand
        Me.labManufacturer.Location = New System.Drawing.Point(10, 23)
        Me.labManufacturer.Name = "labManufacturer"
        Me.labManufacturer.Text = "Manufacturer"
        Me.Label85.AutoSize = True
        Me.Label85.Location = New System.Drawing.Point(10, 49)
        Me.Label85.Name = "Label85"
        Me.Label85.Text = "Label85"
        Me.grpPanel6.Controls.Add(Me.labInvoices)
        Me.grpPanel6.Controls.Add(Me.Label86)
        Me.grpPanel6.Controls.Add(Me.Label89)
        Me.grpPanel6.Controls.Add(Me.ns_inv_salesperson)
        Me.grpPanel6.Controls.Add(Me.Label91)
        Me.grpPanel6.Controls.Add(Me.ns_inv_freight_item)
        Me.grpPanel6.Controls.Add(Me.Label93)
        Me.grpPanel6.Controls.Add(Me.ns_inv_job)
        Me.grpPanel6.Controls.Add(Me.Label94)
        Me.grpPanel6.Controls.Add(Me.ns_inv_shipvia)
        Me.grpPanel6.Controls.Add(Me.Label95)
        Me.grpPanel6.Controls.Add(Me.Label96)
        Me.grpPanel6.Controls.Add(Me.ns_inv_payments)
        Me.grpPanel6.Controls.Add(Me.Label97)
        Me.grpPanel6.Controls.Add(Me.ns_inv_salestype)
        Me.grpPanel6.Controls.Add(Me.Label98)
        Me.grpPanel6.Controls.Add(Me.ns_salesorder_outgoing_saved_search)
        Me.grpPanel6.Controls.Add(Me.Label99)
        Me.grpPanel6.Controls.Add(Me.ns_inv_payment_terms)
        Me.grpPanel6.Controls.Add(Me.ns_inv_inv_delivery)
        Me.grpPanel6.Controls.Add(Me.Label101)
        Me.grpPanel6.Controls.Add(Me.ns_transfer_dispatch)
        Me.grpPanel6.Controls.Add(Me.Label82)
        Me.grpPanel6.Controls.Add(Me.ns_dispatch_saved_search)
        Me.grpPanel6.Controls.Add(Me.Label81)
        Me.grpPanel6.Controls.Add(Me.ns_salesorder_incoming_saved_search)
        Me.grpPanel6.Controls.Add(Me.Label83)
        Me.grpPanel6.Controls.Add(Me.ns_inv_coupon_item)
        Me.grpPanel6.Controls.Add(Me.ns_inv_item_freight_saved_search)
        Me.grpPanel6.Controls.Add(Me.Label112)
        Me.grpPanel6.Controls.Add(Me.ns_inv_item_coupon_saved_search)
        Me.grpPanel6.Controls.Add(Me.ns_transfer_receipt)
        Me.grpPanel6.Controls.Add(Me.Label113)
        Me.grpPanel6.Controls.Add(Me.ns_receipt_saved_search)
        Me.grpPanel6.Controls.Add(Me.Label114)
        Me.grpPanel6.Controls.Add(Me.Label115)
        Me.grpPanel6.Controls.Add(Me.ns_salesorder_to_invoice_saved_search)
        Me.grpPanel6.Controls.Add(Me.Label122)
        Me.grpPanel6.Controls.Add(Me.ns_invoices_to_email_saved_search)
        Me.grpPanel6.Controls.Add(Me.Label125)
        Me.grpPanel6.Controls.Add(Me.Label126)
        Me.grpPanel6.Controls.Add(Me.ns_invoices_paid_invoices)
        Me.grpPanel6.Controls.Add(Me.Label135)
        Me.grpPanel6.Controls.Add(Me.ns_transfer_payments)
        Me.grpPanel6.Controls.Add(Me.Label136)
        Me.grpPanel6.Controls.Add(Me.ns_credits_to_email_saved_search)
        Me.grpPanel6.Controls.Add(Me.Label141)
        Me.grpPanel6.Location = New System.Drawing.Point(10, 1511)
        Me.grpPanel6.Name = "grpPanel6"
        Me.grpPanel6.Size = New System.Drawing.Size(720, 762)
        Me.grpPanel6.Text = ""
        Me.labInvoices.AutoSize = True
        Me.labInvoices.Cursor = System.Windows.Forms.Cursors.Hand
        Me.labInvoices.Location = New System.Drawing.Point(10, 23)
        Me.labInvoices.Name = "labInvoices"
        Me.labInvoices.Text = "Invoices"
        Me.Label86.AutoSize = True
        Me.Label86.Location = New System.Drawing.Point(10, 49)
        Me.Label86.Name = "Label86"
        Me.Label86.Text = "Label86"
        Me.Label89.AutoSize = True
        Me.Label89.Location = New System.Drawing.Point(10, 75)
        Me.Label89.Name = "Label89"
        Me.Label89.Text = "Label89"
        Me.ns_inv_salesperson.Location = New System.Drawing.Point(220, 98)
        Me.ns_inv_salesperson.Name = "ns_inv_salesperson"
        Me.ns_inv_salesperson.Size = New System.Drawing.Size(250, 21)
        Me.Label91.AutoSize = True
        Me.Label91.Location = New System.Drawing.Point(10, 101)
        Me.Label91.Name = "Label91"
        Me.Label91.Text = "Ns inv salesperson:"
        Me.ns_inv_freight_item.Location = New System.Drawing.Point(220, 125)
        Me.ns_inv_freight_item.Name = "ns_inv_freight_item"
        Me.ns_inv_freight_item.Size = New System.Drawing.Size(250, 21)
        Me.Label93.AutoSize = True
        Me.Label93.Location = New System.Drawing.Point(10, 128)
        Me.Label93.Name = "Label93"
        Me.Label93.Text = "Ns inv freight item:"
        Me.ns_inv_job.Location = New System.Drawing.Point(220, 152)
        Me.ns_inv_job.Name = "ns_inv_job"
        Me.ns_inv_job.Size = New System.Drawing.Size(250, 21)
        Me.Label94.AutoSize = True
        Me.Label94.Location = New System.Drawing.Point(10, 155)
        Me.Label94.Name = "Label94"
        Me.Label94.Text = "Ns inv job:"
        Me.ns_inv_shipvia.Location = New System.Drawing.Point(220, 179)
        Me.ns_inv_shipvia.Name = "ns_inv_shipvia"
        Me.ns_inv_shipvia.Size = New System.Drawing.Size(250, 21)
        Me.Label95.AutoSize = True
        Me.Label95.Location = New System.Drawing.Point(10, 182)
        Me.Label95.Name = "Label95"
        Me.Label95.Text = "Ns inv shipvia:"
        Me.Label96.AutoSize = True
        Me.Label96.Location = New System.Drawing.Point(10, 209)
        Me.Label96.Name = "Label96"
        Me.Label96.Text = "Label96"
        Me.ns_inv_payments.Location = New System.Drawing.Point(220, 232)
        Me.ns_inv_payments.Name = "ns_inv_payments"
        Me.ns_inv_payments.Size = New System.Drawing.Size(250, 21)
        Me.Label97.AutoSize = True
        Me.Label97.Location = New System.Drawing.Point(10, 235)
        Me.Label97.Name = "Label97"
        Me.Label97.Text = "Ns inv payments:"
        Me.ns_inv_salestype.Location = New System.Drawing.Point(220, 259)
        Me.ns_inv_salestype.Name = "ns_inv_salestype"
        Me.ns_inv_salestype.Size = New System.Drawing.Size(250, 21)
        Me.Label98.AutoSize = True
        Me.Label98.Location = New System.Drawing.Point(10, 262)
        Me.Label98.Name = "Label98"
        Me.Label98.Text = "Ns inv salestype:"
        Me.ns_salesorder_outgoing_saved_search.Location = New System.Drawing.Point(220, 286)
        Me.ns_salesorder_outgoing_saved_search.Name = "ns_salesorder_outgoing_saved_search"
        Me.ns_salesorder_outgoing_saved_search.Size = New System.Drawing.Size(250, 21)
        Me.Label99.AutoSize = True
        Me.Label99.Location = New System.Drawing.Point(10, 289)
        Me.Label99.Name = "Label99"
        Me.Label99.Text = "Ns salesorder outgoing saved search:"
        Me.ns_inv_payment_terms.Location = New System.Drawing.Point(220, 313)
        Me.ns_inv_payment_terms.Name = "ns_inv_payment_terms"
        Me.ns_inv_payment_terms.Size = New System.Drawing.Size(250, 21)
        Me.ns_inv_inv_delivery.Location = New System.Drawing.Point(220, 340)
        Me.ns_inv_inv_delivery.Name = "ns_inv_inv_delivery"
        Me.ns_inv_inv_delivery.Size = New System.Drawing.Size(250, 21)
        Me.Label101.AutoSize = True
        Me.Label101.Location = New System.Drawing.Point(10, 343)
        Me.Label101.Name = "Label101"
        Me.Label101.Text = "Ns inv inv delivery:"
        Me.grpPanel3.Controls.Add(Me.labDepartments)
        Me.grpPanel3.Controls.Add(Me.ns_wc_product_layout_id)
        Me.grpPanel3.Controls.Add(Me.Label87)
        Me.grpPanel3.Controls.Add(Me.Label102)
        Me.grpPanel3.Controls.Add(Me.ns_wc_items_per_row)
        Me.grpPanel3.Controls.Add(Me.ns_wc_category_layout_id)
        Me.grpPanel3.Controls.Add(Me.Label108)
        Me.grpPanel3.Controls.Add(Me.Label109)
        Me.grpPanel3.Controls.Add(Me.ns_wc_customrecord_id)
        Me.grpPanel3.Location = New System.Drawing.Point(10, 2279)
        Me.grpPanel3.Name = "grpPanel3"
        Me.grpPanel3.Size = New System.Drawing.Size(720, 209)
        Me.grpPanel3.Text = ""
        Me.labDepartments.AutoSize = True
        Me.labDepartments.Cursor = System.Windows.Forms.Cursors.Hand
        Me.labDepartments.Location = New System.Drawing.Point(10, 23)
        Me.labDepartments.Name = "labDepartments"
        Me.labDepartments.Text = "Departments"
        Me.ns_wc_product_layout_id.Location = New System.Drawing.Point(220, 46)
        Me.ns_wc_product_layout_id.Name = "ns_wc_product_layout_id"
        Me.ns_wc_product_layout_id.Size = New System.Drawing.Size(250, 21)
        Me.Label87.AutoSize = True
        Me.Label87.Location = New System.Drawing.Point(10, 49)
        Me.Label87.Name = "Label87"
        Me.Label87.Text = "Ns wc product layout id:"
        Me.Label102.AutoSize = True
        Me.Label102.Location = New System.Drawing.Point(10, 76)
        Me.Label102.Name = "Label102"
        Me.Label102.Text = "Label102"
        Me.ns_wc_items_per_row.Location = New System.Drawing.Point(220, 99)
        Me.ns_wc_items_per_row.Name = "ns_wc_items_per_row"
        Me.ns_wc_items_per_row.Size = New System.Drawing.Size(250, 21)
        Me.ns_cust_contact.Location = New System.Drawing.Point(220, 20)
        Me.ns_cust_contact.Name = "ns_cust_contact"
        Me.ns_cust_contact.Size = New System.Drawing.Size(250, 21)
        Me.Label104.AutoSize = True
        Me.Label104.Location = New System.Drawing.Point(10, 23)
        Me.Label104.Name = "Label104"
        Me.Label104.Text = "Ns cust contact:"
        Me.ns_cust_taxcode.Location = New System.Drawing.Point(220, 47)
        Me.ns_cust_taxcode.Name = "ns_cust_taxcode"
        Me.ns_cust_taxcode.Size = New System.Drawing.Size(250, 21)
        Me.Label106.AutoSize = True
        Me.Label106.Location = New System.Drawing.Point(10, 50)
        Me.Label106.Name = "Label106"
        Me.Label106.Text = "Ns cust taxcode:"
        Me.ns_wc_category_layout_id.Location = New System.Drawing.Point(220, 126)
        Me.ns_wc_category_layout_id.Name = "ns_wc_category_layout_id"
        Me.ns_wc_category_layout_id.Size = New System.Drawing.Size(250, 21)
        Me.Label108.AutoSize = True
        Me.Label108.Location = New System.Drawing.Point(10, 129)
        Me.Label108.Name = "Label108"
        Me.Label108.Text = "Ns wc category layout id:"
        Me.Label109.AutoSize = True
        Me.Label109.Location = New System.Drawing.Point(10, 156)
        Me.Label109.Name = "Label109"
        Me.Label109.Text = "Label109"
        Me.ns_mf_customrecord_id.Location = New System.Drawing.Point(220, 72)
        Me.ns_mf_customrecord_id.Name = "ns_mf_customrecord_id"
        Me.ns_mf_customrecord_id.Size = New System.Drawing.Size(250, 20)
        Me.ns_wc_customrecord_id.Location = New System.Drawing.Point(220, 179)
        Me.ns_wc_customrecord_id.Name = "ns_wc_customrecord_id"
        Me.ns_wc_customrecord_id.Size = New System.Drawing.Size(250, 20)
        Me.grpPanel7.Controls.Add(Me.ns_cust_contact)
        Me.grpPanel7.Controls.Add(Me.Label104)
        Me.grpPanel7.Controls.Add(Me.ns_cust_taxcode)
        Me.grpPanel7.Controls.Add(Me.Label106)
        Me.grpPanel7.Controls.Add(Me.labCustomers)
        Me.grpPanel7.Controls.Add(Me.ns_cust_account_shoppergroup)
        Me.grpPanel7.Controls.Add(Me.Label75)
        Me.grpPanel7.Controls.Add(Me.ComboBox21)
        Me.grpPanel7.Controls.Add(Me.Label90)
        Me.grpPanel7.Controls.Add(Me.ns_cust_on_account_terms)
        Me.grpPanel7.Controls.Add(Me.Label92)
        Me.grpPanel7.Controls.Add(Me.ns_cust_tax_code)
        Me.grpPanel7.Controls.Add(Me.Label118)
        Me.grpPanel7.Controls.Add(Me.ns_cust_industry)
        Me.grpPanel7.Controls.Add(Me.labCustIndustry)
        Me.grpPanel7.Controls.Add(Me.Label120)
        Me.grpPanel7.Controls.Add(Me.ns_cust_create_contact)
        Me.grpPanel7.Controls.Add(Me.ns_cust_website_usergroup)
        Me.grpPanel7.Controls.Add(Me.Label70)
        Me.grpPanel7.Controls.Add(Me.Label88)
        Me.grpPanel7.Controls.Add(Me.ns_cust_inv_delivery)
        Me.grpPanel7.Controls.Add(Me.Label74)
        Me.grpPanel7.Controls.Add(Me.Label111)
        Me.grpPanel7.Controls.Add(Me.Label130)
        Me.grpPanel7.Controls.Add(Me.ns_cust_customer_saved_search)
        Me.grpPanel7.Controls.Add(Me.Label38)
        Me.grpPanel7.Location = New System.Drawing.Point(10, 2494)
        Me.grpPanel7.Name = "grpPanel7"
        Me.grpPanel7.Size = New System.Drawing.Size(720, 447)
        Me.grpPanel7.Text = ""
        Me.labCustomers.AutoSize = True
        Me.labCustomers.Cursor = System.Windows.Forms.Cursors.Hand
        Me.labCustomers.Location = New System.Drawing.Point(10, 77)
        Me.labCustomers.Name = "labCustomers"
        Me.labCustomers.Text = "Customers"
        Me.ns_cust_account_shoppergroup.Location = New System.Drawing.Point(220, 100)
        Me.ns_cust_account_shoppergroup.Name = "ns_cust_account_shoppergroup"
        Me.ns_cust_account_shoppergroup.Size = New System.Drawing.Size(250, 21)
        Me.Label75.AutoSize = True
        Me.Label75.Location = New System.Drawing.Point(10, 103)
        Me.Label75.Name = "Label75"
        Me.Label75.Text = "Ns cust account shoppergroup:"
        Me.ComboBox21.Location = New System.Drawing.Point(220, 127)
        Me.ComboBox21.Name = "ComboBox21"
        Me.ComboBox21.Size = New System.Drawing.Size(250, 21)
        Me.Label90.AutoSize = True
        Me.Label90.Location = New System.Drawing.Point(10, 130)
        Me.Label90.Name = "Label90"
        Me.Label90.Text = "Combo Box21:"
        Me.ns_cust_on_account_terms.Location = New System.Drawing.Point(220, 154)
        Me.ns_cust_on_account_terms.Name = "ns_cust_on_account_terms"
        Me.ns_cust_on_account_terms.Size = New System.Drawing.Size(250, 21)
        Me.Label92.AutoSize = True
        Me.Label92.Location = New System.Drawing.Point(10, 157)
        Me.Label92.Name = "Label92"
        Me.Label92.Text = "Ns cust on account terms:"
        Me.ns_cust_tax_code.Location = New System.Drawing.Point(220, 181)
        Me.ns_cust_tax_code.Name = "ns_cust_tax_code"
        Me.ns_cust_tax_code.Size = New System.Drawing.Size(250, 21)
        Me.Label118.AutoSize = True
        Me.Label118.Location = New System.Drawing.Point(10, 184)
        Me.Label118.Name = "Label118"
        Me.Label118.Text = "Ns cust tax code:"
        Me.ns_cust_industry.Location = New System.Drawing.Point(220, 208)
        Me.ns_cust_industry.Name = "ns_cust_industry"
        Me.ns_cust_industry.Size = New System.Drawing.Size(250, 21)
        Me.labCustIndustry.AutoSize = True
        Me.labCustIndustry.Location = New System.Drawing.Point(10, 211)
        Me.labCustIndustry.Name = "labCustIndustry"
        Me.labCustIndustry.Text = "Ns cust industry:"
        Me.Label120.AutoSize = True
        Me.Label120.Location = New System.Drawing.Point(10, 238)
        Me.Label120.Name = "Label120"
        Me.Label120.Text = "Label120"
        Me.ns_cust_create_contact.Location = New System.Drawing.Point(220, 261)
        Me.ns_cust_create_contact.Name = "ns_cust_create_contact"
        Me.ns_cust_create_contact.Size = New System.Drawing.Size(250, 17)
        Me.ns_cust_create_contact.Text = "Ns cust create contact"
        Me.ns_cust_website_usergroup.Location = New System.Drawing.Point(220, 284)
        Me.ns_cust_website_usergroup.Name = "ns_cust_website_usergroup"
        Me.ns_cust_website_usergroup.Size = New System.Drawing.Size(250, 21)
        Me.Label70.AutoSize = True
        Me.Label70.Location = New System.Drawing.Point(10, 287)
        Me.Label70.Name = "Label70"
        Me.Label70.Text = "Ns cust website usergroup:"
        Me.Label88.AutoSize = True
        Me.Label88.Location = New System.Drawing.Point(10, 314)
        Me.Label88.Name = "Label88"
        Me.Label88.Text = "Label88"
        Me.ns_item_description_template.Location = New System.Drawing.Point(220, 178)
        Me.ns_item_description_template.Name = "ns_item_description_template"
        Me.ns_item_description_template.Size = New System.Drawing.Size(250, 21)
        Me.Label78.AutoSize = True
        Me.Label78.Location = New System.Drawing.Point(10, 181)
        Me.Label78.Name = "Label78"
        Me.Label78.Text = "Ns item description template:"
        Me.log_to_db.Location = New System.Drawing.Point(220, 188)
        Me.log_to_db.Name = "log_to_db"
        Me.log_to_db.Size = New System.Drawing.Size(250, 17)
        Me.log_to_db.Text = "Log to db"
        Me.Label77.AutoSize = True
        Me.Label77.Location = New System.Drawing.Point(10, 191)
        Me.Label77.Name = "Label77"
        Me.Label77.Text = "Log to db:"
        Me.abort_sync_status.Location = New System.Drawing.Point(220, 211)
        Me.abort_sync_status.Name = "abort_sync_status"
        Me.abort_sync_status.Size = New System.Drawing.Size(250, 21)
        Me.send_to_unified.Location = New System.Drawing.Point(220, 238)
        Me.send_to_unified.Name = "send_to_unified"
        Me.send_to_unified.Size = New System.Drawing.Size(250, 17)
        Me.send_to_unified.Text = "Send to unified"
        Me.Label80.AutoSize = True
        Me.Label80.Location = New System.Drawing.Point(10, 241)
        Me.Label80.Name = "Label80"
        Me.Label80.Text = "Send to unified:"
        Me.ns_transfer_dispatch.Location = New System.Drawing.Point(220, 367)
        Me.ns_transfer_dispatch.Name = "ns_transfer_dispatch"
        Me.ns_transfer_dispatch.Size = New System.Drawing.Size(250, 17)
        Me.ns_transfer_dispatch.Text = "Ns transfer dispatch"
        Me.Label82.AutoSize = True
        Me.Label82.Location = New System.Drawing.Point(10, 370)
        Me.Label82.Name = "Label82"
        Me.Label82.Text = "Ns transfer dispatch:"
        Me.ns_dispatch_saved_search.Location = New System.Drawing.Point(220, 390)
        Me.ns_dispatch_saved_search.Name = "ns_dispatch_saved_search"
        Me.ns_dispatch_saved_search.Size = New System.Drawing.Size(250, 21)
        Me.Label81.AutoSize = True
        Me.Label81.Location = New System.Drawing.Point(10, 393)
        Me.Label81.Name = "Label81"
        Me.Label81.Text = "Ns dispatch saved search:"
        Me.ns_salesorder_incoming_saved_search.Location = New System.Drawing.Point(220, 417)
        Me.ns_salesorder_incoming_saved_search.Name = "ns_salesorder_incoming_saved_search"
        Me.ns_salesorder_incoming_saved_search.Size = New System.Drawing.Size(250, 21)
        Me.Label83.AutoSize = True
        Me.Label83.Location = New System.Drawing.Point(10, 420)
        Me.Label83.Name = "Label83"
        Me.Label83.Text = "Ns salesorder incoming saved search:"
        Me.ns_warranty_field.Location = New System.Drawing.Point(220, 205)
        Me.ns_warranty_field.Name = "ns_warranty_field"
        Me.ns_warranty_field.Size = New System.Drawing.Size(250, 21)
        Me.Label84.AutoSize = True
        Me.Label84.Location = New System.Drawing.Point(10, 208)
        Me.Label84.Name = "Label84"
        Me.Label84.Text = "Ns warranty field:"
        Me.ns_warranty_rounding.Location = New System.Drawing.Point(220, 232)
        Me.ns_warranty_rounding.Name = "ns_warranty_rounding"
        Me.ns_warranty_rounding.Size = New System.Drawing.Size(250, 21)
        Me.Label103.AutoSize = True
        Me.Label103.Location = New System.Drawing.Point(10, 235)
        Me.Label103.Name = "Label103"
        Me.Label103.Text = "Ns warranty rounding:"
        Me.ns_warranty_threshold.Location = New System.Drawing.Point(220, 259)
        Me.ns_warranty_threshold.Name = "ns_warranty_threshold"
        Me.ns_warranty_threshold.Size = New System.Drawing.Size(250, 20)
        Me.Label107.AutoSize = True
        Me.Label107.Location = New System.Drawing.Point(10, 262)
        Me.Label107.Name = "Label107"
        Me.Label107.Text = "Ns warranty threshold:"
        Me.ns_website_description.Location = New System.Drawing.Point(220, 285)
        Me.ns_website_description.Name = "ns_website_description"
        Me.ns_website_description.Size = New System.Drawing.Size(250, 20)
        Me.ns_cust_inv_delivery.Location = New System.Drawing.Point(220, 337)
        Me.ns_cust_inv_delivery.Name = "ns_cust_inv_delivery"
        Me.ns_cust_inv_delivery.Size = New System.Drawing.Size(250, 21)
        Me.Label74.AutoSize = True
        Me.Label74.Location = New System.Drawing.Point(10, 340)
        Me.Label74.Name = "Label74"
        Me.Label74.Text = "Ns cust inv delivery:"
        Me.Label111.AutoSize = True
        Me.Label111.Location = New System.Drawing.Point(10, 367)
        Me.Label111.Name = "Label111"
        Me.Label111.Text = "Label111"
        Me.ns_item_kit_saved_search.Location = New System.Drawing.Point(220, 311)
        Me.ns_item_kit_saved_search.Name = "ns_item_kit_saved_search"
        Me.ns_item_kit_saved_search.Size = New System.Drawing.Size(250, 21)
        Me.ns_inv_coupon_item.Location = New System.Drawing.Point(220, 444)
        Me.ns_inv_coupon_item.Name = "ns_inv_coupon_item"
        Me.ns_inv_coupon_item.Size = New System.Drawing.Size(250, 21)
        Me.ns_inv_item_freight_saved_search.Location = New System.Drawing.Point(220, 471)
        Me.ns_inv_item_freight_saved_search.Name = "ns_inv_item_freight_saved_search"
        Me.ns_inv_item_freight_saved_search.Size = New System.Drawing.Size(250, 21)
        Me.Label112.AutoSize = True
        Me.Label112.Location = New System.Drawing.Point(10, 474)
        Me.Label112.Name = "Label112"
        Me.Label112.Text = "Ns inv item freight saved search:"
        Me.ns_inv_item_coupon_saved_search.Location = New System.Drawing.Point(220, 498)
        Me.ns_inv_item_coupon_saved_search.Name = "ns_inv_item_coupon_saved_search"
        Me.ns_inv_item_coupon_saved_search.Size = New System.Drawing.Size(250, 21)
        Me.ns_transfer_receipt.Location = New System.Drawing.Point(220, 525)
        Me.ns_transfer_receipt.Name = "ns_transfer_receipt"
        Me.ns_transfer_receipt.Size = New System.Drawing.Size(250, 17)
        Me.ns_transfer_receipt.Text = "Ns transfer receipt"
        Me.Label113.AutoSize = True
        Me.Label113.Location = New System.Drawing.Point(10, 528)
        Me.Label113.Name = "Label113"
        Me.Label113.Text = "Ns transfer receipt:"
        Me.ns_receipt_saved_search.Location = New System.Drawing.Point(220, 548)
        Me.ns_receipt_saved_search.Name = "ns_receipt_saved_search"
        Me.ns_receipt_saved_search.Size = New System.Drawing.Size(250, 21)
        Me.Label114.AutoSize = True
        Me.Label114.Location = New System.Drawing.Point(10, 551)
        Me.Label114.Name = "Label114"
        Me.Label114.Text = "Ns receipt saved search:"
        Me.Label115.AutoSize = True
        Me.Label115.Location = New System.Drawing.Point(10, 578)
        Me.Label115.Name = "Label115"
        Me.Label115.Text = "Label115"
        Me.ns_item_special_qty_schedule.Location = New System.Drawing.Point(220, 338)
        Me.ns_item_special_qty_schedule.Name = "ns_item_special_qty_schedule"
        Me.ns_item_special_qty_schedule.Size = New System.Drawing.Size(250, 20)
        Me.Label116.AutoSize = True
        Me.Label116.Location = New System.Drawing.Point(10, 341)
        Me.Label116.Name = "Label116"
        Me.Label116.Text = "Ns item special qty schedule:"
        Me.ns_item_eta.Location = New System.Drawing.Point(220, 364)
        Me.ns_item_eta.Name = "ns_item_eta"
        Me.ns_item_eta.Size = New System.Drawing.Size(250, 21)
        Me.ns_addon_product_field.Location = New System.Drawing.Point(220, 391)
        Me.ns_addon_product_field.Name = "ns_addon_product_field"
        Me.ns_addon_product_field.Size = New System.Drawing.Size(250, 21)
        Me.Label119.AutoSize = True
        Me.Label119.Location = New System.Drawing.Point(10, 394)
        Me.Label119.Name = "Label119"
        Me.Label119.Text = "Ns addon product field:"
        Me.ns_item_addon_saved_search.Location = New System.Drawing.Point(220, 418)
        Me.ns_item_addon_saved_search.Name = "ns_item_addon_saved_search"
        Me.ns_item_addon_saved_search.Size = New System.Drawing.Size(250, 21)
        Me.Label121.AutoSize = True
        Me.Label121.Location = New System.Drawing.Point(10, 421)
        Me.Label121.Name = "Label121"
        Me.Label121.Text = "Ns item addon saved search:"
        Me.ns_salesorder_to_invoice_saved_search.Location = New System.Drawing.Point(220, 601)
        Me.ns_salesorder_to_invoice_saved_search.Name = "ns_salesorder_to_invoice_saved_search"
        Me.ns_salesorder_to_invoice_saved_search.Size = New System.Drawing.Size(250, 21)
        Me.Label122.AutoSize = True
        Me.Label122.Location = New System.Drawing.Point(10, 604)
        Me.Label122.Name = "Label122"
        Me.Label122.Text = "Ns salesorder to invoice saved search:"
        Me.ns_invoices_to_email_saved_search.Location = New System.Drawing.Point(220, 628)
        Me.ns_invoices_to_email_saved_search.Name = "ns_invoices_to_email_saved_search"
        Me.ns_invoices_to_email_saved_search.Size = New System.Drawing.Size(250, 21)
        Me.Label125.AutoSize = True
        Me.Label125.Location = New System.Drawing.Point(10, 631)
        Me.Label125.Name = "Label125"
        Me.Label125.Text = "Ns invoices to email saved search:"
        Me.Label126.AutoSize = True
        Me.Label126.Location = New System.Drawing.Point(10, 658)
        Me.Label126.Name = "Label126"
        Me.Label126.Text = "Label126"
        Me.ns_item_serial_search_id.Location = New System.Drawing.Point(220, 445)
        Me.ns_item_serial_search_id.Name = "ns_item_serial_search_id"
        Me.ns_item_serial_search_id.Size = New System.Drawing.Size(250, 21)
        Me.ns_item_serial_location_search_id.Location = New System.Drawing.Point(220, 472)
        Me.ns_item_serial_location_search_id.Name = "ns_item_serial_location_search_id"
        Me.ns_item_serial_location_search_id.Size = New System.Drawing.Size(250, 21)
        Me.Label127.AutoSize = True
        Me.Label127.Location = New System.Drawing.Point(10, 475)
        Me.Label127.Name = "Label127"
        Me.Label127.Text = "Ns item serial location search id:"
        Me.Label129.AutoSize = True
        Me.Label129.Location = New System.Drawing.Point(10, 502)
        Me.Label129.Name = "Label129"
        Me.Label129.Text = "Label129"
        Me.Label128.AutoSize = True
        Me.Label128.Location = New System.Drawing.Point(10, 528)
        Me.Label128.Name = "Label128"
        Me.Label128.Text = "Label128"
        Me.ns_item_noserial_inventory_transfer_search_id.Location = New System.Drawing.Point(220, 551)
        Me.ns_item_noserial_inventory_transfer_search_id.Name = "ns_item_noserial_inventory_transfer_search_id"
        Me.ns_item_noserial_inventory_transfer_search_id.Size = New System.Drawing.Size(250, 21)
        Me.ns_item_inventory_transfer_search_id.Location = New System.Drawing.Point(220, 578)
        Me.ns_item_inventory_transfer_search_id.Name = "ns_item_inventory_transfer_search_id"
        Me.ns_item_inventory_transfer_search_id.Size = New System.Drawing.Size(250, 21)
        Me.trmStart.Interval = 100
        Me.PictureBox1.Location = New System.Drawing.Point(140, 540)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox1.TabStop = False
        Me.Label130.AutoSize = True
        Me.Label130.Location = New System.Drawing.Point(10, 393)
        Me.Label130.Name = "Label130"
        Me.Label130.Text = "Label130"
        Me.ns_cust_customer_saved_search.Location = New System.Drawing.Point(220, 416)
        Me.ns_cust_customer_saved_search.Name = "ns_cust_customer_saved_search"
        Me.ns_cust_customer_saved_search.Size = New System.Drawing.Size(250, 21)
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(10, 419)
        Me.Label38.Name = "Label38"
        Me.Label38.Text = "Ns cust customer saved search:"
        Me.grpSlack.Controls.Add(Me.slack_bot_app_password)
        Me.grpSlack.Controls.Add(Me.Label132)
        Me.grpSlack.Controls.Add(Me.log_to_slack)
        Me.grpSlack.Controls.Add(Me.Label39)
        Me.grpSlack.Controls.Add(Me.slack_recipients)
        Me.grpSlack.Controls.Add(Me.Label133)
        Me.grpSlack.Controls.Add(Me.slack_bot_password)
        Me.grpSlack.Controls.Add(Me.Label131)
        Me.grpSlack.Controls.Add(Me.PictureBox2)
        Me.grpSlack.Controls.Add(Me.slack_webhook_url)
        Me.grpSlack.Controls.Add(Me.Label134)
        Me.grpSlack.Location = New System.Drawing.Point(10, 261)
        Me.grpSlack.Name = "grpSlack"
        Me.grpSlack.Size = New System.Drawing.Size(720, 189)
        Me.grpSlack.Text = "Slack"
        Me.slack_bot_app_password.Location = New System.Drawing.Point(220, 20)
        Me.slack_bot_app_password.Name = "slack_bot_app_password"
        Me.slack_bot_app_password.Size = New System.Drawing.Size(250, 20)
        Me.slack_bot_app_password.UseSystemPasswordChar = True
        Me.Label132.AutoSize = True
        Me.Label132.Location = New System.Drawing.Point(10, 23)
        Me.Label132.Name = "Label132"
        Me.Label132.Text = "Slack bot app password:"
        Me.log_to_slack.Location = New System.Drawing.Point(220, 46)
        Me.log_to_slack.Name = "log_to_slack"
        Me.log_to_slack.Size = New System.Drawing.Size(250, 17)
        Me.log_to_slack.Text = "Log to slack"
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(10, 49)
        Me.Label39.Name = "Label39"
        Me.Label39.Text = "Log to slack:"
        Me.slack_recipients.Location = New System.Drawing.Point(220, 69)
        Me.slack_recipients.Name = "slack_recipients"
        Me.slack_recipients.Size = New System.Drawing.Size(250, 20)
        Me.Label133.AutoSize = True
        Me.Label133.Location = New System.Drawing.Point(10, 72)
        Me.Label133.Name = "Label133"
        Me.Label133.Text = "Slack recipients:"
        Me.slack_bot_password.Location = New System.Drawing.Point(220, 95)
        Me.slack_bot_password.Name = "slack_bot_password"
        Me.slack_bot_password.Size = New System.Drawing.Size(250, 20)
        Me.slack_bot_password.UseSystemPasswordChar = True
        Me.Label131.AutoSize = True
        Me.Label131.Location = New System.Drawing.Point(10, 98)
        Me.Label131.Name = "Label131"
        Me.Label131.Text = "Slack bot password:"
        Me.PictureBox2.Location = New System.Drawing.Point(220, 121)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox2.TabStop = False
        Me.slack_webhook_url.Location = New System.Drawing.Point(220, 159)
        Me.slack_webhook_url.Name = "slack_webhook_url"
        Me.slack_webhook_url.Size = New System.Drawing.Size(250, 20)
        Me.Label134.AutoSize = True
        Me.Label134.Location = New System.Drawing.Point(10, 162)
        Me.Label134.Name = "Label134"
        Me.Label134.Text = "Slack webhook url:"
        Me.ns_invoices_paid_invoices.Location = New System.Drawing.Point(220, 681)
        Me.ns_invoices_paid_invoices.Name = "ns_invoices_paid_invoices"
        Me.ns_invoices_paid_invoices.Size = New System.Drawing.Size(250, 21)
        Me.Label135.AutoSize = True
        Me.Label135.Location = New System.Drawing.Point(10, 684)
        Me.Label135.Name = "Label135"
        Me.Label135.Text = "Ns invoices paid invoices:"
        Me.ns_transfer_payments.Location = New System.Drawing.Point(220, 708)
        Me.ns_transfer_payments.Name = "ns_transfer_payments"
        Me.ns_transfer_payments.Size = New System.Drawing.Size(250, 17)
        Me.ns_transfer_payments.Text = "Ns transfer payments"
        Me.Label136.AutoSize = True
        Me.Label136.Location = New System.Drawing.Point(10, 711)
        Me.Label136.Name = "Label136"
        Me.Label136.Text = "Ns transfer payments:"
        Me.grpPanel8.Controls.Add(Me.ns_dashboard_item)
        Me.grpPanel8.Controls.Add(Me.ns_dashboard_transaction)
        Me.grpPanel8.Controls.Add(Me.Label139)
        Me.grpPanel8.Controls.Add(Me.labDashboard)
        Me.grpPanel8.Controls.Add(Me.Label158)
        Me.grpPanel8.Location = New System.Drawing.Point(10, 2947)
        Me.grpPanel8.Name = "grpPanel8"
        Me.grpPanel8.Size = New System.Drawing.Size(720, 276)
        Me.grpPanel8.Text = ""
        Me.ns_dashboard_item.Location = New System.Drawing.Point(220, 20)
        Me.ns_dashboard_item.Name = "ns_dashboard_item"
        Me.ns_dashboard_item.Size = New System.Drawing.Size(250, 94)
        Me.ns_dashboard_transaction.Location = New System.Drawing.Point(220, 120)
        Me.ns_dashboard_transaction.Name = "ns_dashboard_transaction"
        Me.ns_dashboard_transaction.Size = New System.Drawing.Size(250, 94)
        Me.Label139.AutoSize = True
        Me.Label139.Location = New System.Drawing.Point(10, 123)
        Me.Label139.Name = "Label139"
        Me.Label139.Text = "Ns dashboard transaction:"
        Me.labDashboard.AutoSize = True
        Me.labDashboard.Cursor = System.Windows.Forms.Cursors.Hand
        Me.labDashboard.Location = New System.Drawing.Point(10, 223)
        Me.labDashboard.Name = "labDashboard"
        Me.labDashboard.Text = "Dashboard"
        Me.Label158.AutoSize = True
        Me.Label158.Location = New System.Drawing.Point(10, 249)
        Me.Label158.Name = "Label158"
        Me.Label158.Text = "Label158"
        Me.pnl_ns_auth_token.Controls.Add(Me.ns_auth_token_secret)
        Me.pnl_ns_auth_token.Controls.Add(Me.ns_auth_token_id)
        Me.pnl_ns_auth_token.Controls.Add(Me.ns_auth_consumer_secret)
        Me.pnl_ns_auth_token.Controls.Add(Me.ns_auth_consumer_key)
        Me.pnl_ns_auth_token.Controls.Add(Me.Label123)
        Me.pnl_ns_auth_token.Controls.Add(Me.Label124)
        Me.pnl_ns_auth_token.Controls.Add(Me.Label137)
        Me.pnl_ns_auth_token.Controls.Add(Me.Label138)
        Me.pnl_ns_auth_token.Location = New System.Drawing.Point(10, 124)
        Me.pnl_ns_auth_token.Name = "pnl_ns_auth_token"
        Me.pnl_ns_auth_token.Size = New System.Drawing.Size(700, 194)
        Me.ns_auth_token_secret.Location = New System.Drawing.Point(220, 8)
        Me.ns_auth_token_secret.Name = "ns_auth_token_secret"
        Me.ns_auth_token_secret.Size = New System.Drawing.Size(250, 20)
        Me.ns_auth_token_id.Location = New System.Drawing.Point(220, 34)
        Me.ns_auth_token_id.Name = "ns_auth_token_id"
        Me.ns_auth_token_id.Size = New System.Drawing.Size(250, 20)
        Me.ns_auth_consumer_secret.Location = New System.Drawing.Point(220, 60)
        Me.ns_auth_consumer_secret.Name = "ns_auth_consumer_secret"
        Me.ns_auth_consumer_secret.Size = New System.Drawing.Size(250, 20)
        Me.ns_auth_consumer_key.Location = New System.Drawing.Point(220, 86)
        Me.ns_auth_consumer_key.Name = "ns_auth_consumer_key"
        Me.ns_auth_consumer_key.Size = New System.Drawing.Size(250, 20)
        Me.Label123.AutoSize = True
        Me.Label123.Location = New System.Drawing.Point(10, 89)
        Me.Label123.Name = "Label123"
        Me.Label123.Text = "Ns auth consumer key:"
        Me.Label124.AutoSize = True
        Me.Label124.Location = New System.Drawing.Point(10, 115)
        Me.Label124.Name = "Label124"
        Me.Label124.Text = "Label124"
        Me.Label137.AutoSize = True
        Me.Label137.Location = New System.Drawing.Point(10, 141)
        Me.Label137.Name = "Label137"
        Me.Label137.Text = "Label137"
        Me.Label138.AutoSize = True
        Me.Label138.Location = New System.Drawing.Point(10, 167)
        Me.Label138.Name = "Label138"
        Me.Label138.Text = "Label138"
        Me.pnl_ns_auth_username.Controls.Add(Me.Label140)
        Me.pnl_ns_auth_username.Controls.Add(Me.ns_password)
        Me.pnl_ns_auth_username.Controls.Add(Me.Label63)
        Me.pnl_ns_auth_username.Controls.Add(Me.ns_email)
        Me.pnl_ns_auth_username.Location = New System.Drawing.Point(10, 324)
        Me.pnl_ns_auth_username.Name = "pnl_ns_auth_username"
        Me.pnl_ns_auth_username.Size = New System.Drawing.Size(700, 90)
        Me.Label140.AutoSize = True
        Me.Label140.Location = New System.Drawing.Point(10, 11)
        Me.Label140.Name = "Label140"
        Me.Label140.Text = "Label140"
        Me.ns_password.Location = New System.Drawing.Point(220, 34)
        Me.ns_password.Name = "ns_password"
        Me.ns_password.Size = New System.Drawing.Size(250, 20)
        Me.ns_password.UseSystemPasswordChar = True
        Me.Label63.AutoSize = True
        Me.Label63.Location = New System.Drawing.Point(10, 37)
        Me.Label63.Name = "Label63"
        Me.Label63.Text = "Ns password:"
        Me.ns_email.Location = New System.Drawing.Point(220, 60)
        Me.ns_email.Name = "ns_email"
        Me.ns_email.Size = New System.Drawing.Size(250, 20)
        Me.ns_auth_type.Location = New System.Drawing.Point(220, 420)
        Me.ns_auth_type.Name = "ns_auth_type"
        Me.ns_auth_type.Size = New System.Drawing.Size(250, 21)
        Me.ns_credits_to_email_saved_search.Location = New System.Drawing.Point(220, 731)
        Me.ns_credits_to_email_saved_search.Name = "ns_credits_to_email_saved_search"
        Me.ns_credits_to_email_saved_search.Size = New System.Drawing.Size(250, 21)
        Me.Label141.AutoSize = True
        Me.Label141.Location = New System.Drawing.Point(10, 734)
        Me.Label141.Name = "Label141"
        Me.Label141.Text = "Ns credits to email saved search:"
        Me.grpcustom.Controls.Add(Me.enabled_extensions)
        Me.grpcustom.Controls.Add(Me.btnBrowseCustomPath)
        Me.grpcustom.Controls.Add(Me.custom_path)
        Me.grpcustom.Controls.Add(Me.Label55)
        Me.grpcustom.Controls.Add(Me.labExtensions)
        Me.grpcustom.Controls.Add(Me.enable_custom)
        Me.grpcustom.Controls.Add(Me.Label56)
        Me.grpcustom.Location = New System.Drawing.Point(10, 8)
        Me.grpcustom.Name = "grpcustom"
        Me.grpcustom.Size = New System.Drawing.Size(720, 228)
        Me.grpcustom.Text = "Grpcustom"
        Me.enabled_extensions.Location = New System.Drawing.Point(220, 20)
        Me.enabled_extensions.Name = "enabled_extensions"
        Me.enabled_extensions.Size = New System.Drawing.Size(250, 94)
        Me.btnBrowseCustomPath.Location = New System.Drawing.Point(220, 120)
        Me.btnBrowseCustomPath.Name = "btnBrowseCustomPath"
        Me.btnBrowseCustomPath.Size = New System.Drawing.Size(75, 23)
        Me.btnBrowseCustomPath.Text = "..."
        Me.custom_path.Location = New System.Drawing.Point(220, 149)
        Me.custom_path.Name = "custom_path"
        Me.custom_path.Size = New System.Drawing.Size(250, 20)
        Me.Label55.AutoSize = True
        Me.Label55.Location = New System.Drawing.Point(10, 152)
        Me.Label55.Name = "Label55"
        Me.Label55.Text = "Custom path:"
        Me.labExtensions.AutoSize = True
        Me.labExtensions.Location = New System.Drawing.Point(10, 178)
        Me.labExtensions.Name = "labExtensions"
        Me.labExtensions.Text = "Extensions"
        Me.enable_custom.Location = New System.Drawing.Point(220, 201)
        Me.enable_custom.Name = "enable_custom"
        Me.enable_custom.Size = New System.Drawing.Size(250, 17)
        Me.enable_custom.Text = "Enable custom"
        Me.Label56.AutoSize = True
        Me.Label56.Location = New System.Drawing.Point(10, 204)
        Me.Label56.Name = "Label56"
        Me.Label56.Text = "Enable custom:"
        '
        'frmOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(784, 579)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.tabOptions)
        Me.Controls.Add(Me.btnApply)
        Me.Controls.Add(Me.btnSaveSettings)
        Me.Controls.Add(Me.labidentifiers)
        Me.Controls.Add(Me.PictureBox1)
        Me.Name = "frmOptions"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Options"
        Me.ResumeLayout(False)

    End Sub


    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents tabMYSQL As System.Windows.Forms.TabPage
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtMySQLPort As System.Windows.Forms.TextBox
    Friend WithEvents labMYSQLPort As System.Windows.Forms.Label
    Friend WithEvents txtMySQLPassword As System.Windows.Forms.TextBox
    Friend WithEvents labMYSQLPassword As System.Windows.Forms.Label
    Friend WithEvents txtMySQLUsername As System.Windows.Forms.TextBox
    Friend WithEvents labMYSQLUsername As System.Windows.Forms.Label
    Friend WithEvents txtMySQLDatabase As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtMYSQLServer As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbMySQLDriver As System.Windows.Forms.ComboBox
    Friend WithEvents tabMYOB As System.Windows.Forms.TabPage
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents tabMSSQL As System.Windows.Forms.TabPage
    Friend WithEvents cmbSQLSvr As System.Windows.Forms.ComboBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txtSQLPwd As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txtSQLUN As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents txtSQLDB As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents txtSQLServer As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents chkTrusted As System.Windows.Forms.CheckBox
    Friend WithEvents chkIntegrated As System.Windows.Forms.CheckBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents tabCSV As System.Windows.Forms.TabPage
    Friend WithEvents grpSingleFile As System.Windows.Forms.GroupBox
    Friend WithEvents optMultiple As System.Windows.Forms.RadioButton
    Friend WithEvents optCSV As System.Windows.Forms.RadioButton
    Friend WithEvents grpFolder As System.Windows.Forms.GroupBox
    Friend WithEvents btnCSVFolder As System.Windows.Forms.Button
    Friend WithEvents txtCSVEntireFolder As System.Windows.Forms.TextBox
    Friend WithEvents btnCSVFile As System.Windows.Forms.Button
    Friend WithEvents txtCSVFile As System.Windows.Forms.TextBox
    Friend WithEvents labExtens As System.Windows.Forms.Label
    Friend WithEvents txtCSVExtension As System.Windows.Forms.TextBox
    Friend WithEvents btnCSVOutFolder As System.Windows.Forms.Button
    Friend WithEvents txtCSVOutput As System.Windows.Forms.TextBox
    Friend WithEvents chkMoveDoneCSV As System.Windows.Forms.CheckBox
    Friend WithEvents chkCSVFirstRow As System.Windows.Forms.CheckBox
    Friend WithEvents tabMDB As System.Windows.Forms.TabPage
    Friend WithEvents btnBrowseMDB As System.Windows.Forms.Button
    Friend WithEvents txtMDBPassword As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtMDBUsername As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents txtMDBFile As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents pnlSSL As System.Windows.Forms.Panel
    Friend WithEvents txtSSLCa As System.Windows.Forms.TextBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
End Class
