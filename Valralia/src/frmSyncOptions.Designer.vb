<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSyncOptions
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
        Me.enable_light = New JCS.ToggleSwitch()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.adjust_timezone = New JCS.ToggleSwitch()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.country_on_invoice = New System.Windows.Forms.ComboBox()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.company_attn_line = New System.Windows.Forms.ComboBox()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.check_version = New System.Windows.Forms.ComboBox()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.multiuser_warning = New JCS.ToggleSwitch()
        Me.continuous_delay = New System.Windows.Forms.ComboBox()
        Me.Label88 = New System.Windows.Forms.Label()
        Me.Label79 = New System.Windows.Forms.Label()
        Me.btnTempBrowse = New System.Windows.Forms.Button()
        Me.temp_path = New System.Windows.Forms.TextBox()
        Me.labTempPath = New System.Windows.Forms.Label()
        Me.export_gst_code = New System.Windows.Forms.TextBox()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.currency_code = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.vendor_country = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.lblConnection = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.enable_tax = New JCS.ToggleSwitch()
        Me.enable_stock = New JCS.ToggleSwitch()
        Me.enable_sales = New JCS.ToggleSwitch()
        Me.enable_customers = New JCS.ToggleSwitch()
        Me.enable_pricing_levels = New JCS.ToggleSwitch()
        Me.enable_pricing = New JCS.ToggleSwitch()
        Me.enable_items = New JCS.ToggleSwitch()
        Me.enable_manufacturers = New JCS.ToggleSwitch()
        Me.enable_departments = New JCS.ToggleSwitch()
        Me.Label70 = New System.Windows.Forms.Label()
        Me.Label64 = New System.Windows.Forms.Label()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.postcode_location = New System.Windows.Forms.ComboBox()
        Me.grpPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpPanel1
        '
        Me.grpPanel1.Controls.Add(Me.postcode_location)
        Me.grpPanel1.Controls.Add(Me.Label6)
        Me.grpPanel1.Controls.Add(Me.enable_light)
        Me.grpPanel1.Controls.Add(Me.Label5)
        Me.grpPanel1.Controls.Add(Me.adjust_timezone)
        Me.grpPanel1.Controls.Add(Me.Label4)
        Me.grpPanel1.Controls.Add(Me.country_on_invoice)
        Me.grpPanel1.Controls.Add(Me.Label51)
        Me.grpPanel1.Controls.Add(Me.company_attn_line)
        Me.grpPanel1.Controls.Add(Me.Label50)
        Me.grpPanel1.Controls.Add(Me.check_version)
        Me.grpPanel1.Controls.Add(Me.Label46)
        Me.grpPanel1.Controls.Add(Me.multiuser_warning)
        Me.grpPanel1.Controls.Add(Me.continuous_delay)
        Me.grpPanel1.Controls.Add(Me.Label88)
        Me.grpPanel1.Controls.Add(Me.Label79)
        Me.grpPanel1.Controls.Add(Me.btnTempBrowse)
        Me.grpPanel1.Controls.Add(Me.temp_path)
        Me.grpPanel1.Controls.Add(Me.labTempPath)
        Me.grpPanel1.Controls.Add(Me.export_gst_code)
        Me.grpPanel1.Controls.Add(Me.Label47)
        Me.grpPanel1.Controls.Add(Me.currency_code)
        Me.grpPanel1.Controls.Add(Me.Label3)
        Me.grpPanel1.Controls.Add(Me.vendor_country)
        Me.grpPanel1.Controls.Add(Me.Label2)
        Me.grpPanel1.Controls.Add(Me.btnOK)
        Me.grpPanel1.Controls.Add(Me.lblConnection)
        Me.grpPanel1.Controls.Add(Me.Label1)
        Me.grpPanel1.Controls.Add(Me.enable_tax)
        Me.grpPanel1.Controls.Add(Me.enable_stock)
        Me.grpPanel1.Controls.Add(Me.enable_sales)
        Me.grpPanel1.Controls.Add(Me.enable_customers)
        Me.grpPanel1.Controls.Add(Me.enable_pricing_levels)
        Me.grpPanel1.Controls.Add(Me.enable_pricing)
        Me.grpPanel1.Controls.Add(Me.enable_items)
        Me.grpPanel1.Controls.Add(Me.enable_manufacturers)
        Me.grpPanel1.Controls.Add(Me.enable_departments)
        Me.grpPanel1.Controls.Add(Me.Label70)
        Me.grpPanel1.Controls.Add(Me.Label64)
        Me.grpPanel1.Controls.Add(Me.Label42)
        Me.grpPanel1.Controls.Add(Me.Label41)
        Me.grpPanel1.Controls.Add(Me.Label28)
        Me.grpPanel1.Controls.Add(Me.Label27)
        Me.grpPanel1.Controls.Add(Me.Label26)
        Me.grpPanel1.Controls.Add(Me.Label23)
        Me.grpPanel1.Location = New System.Drawing.Point(0, 50)
        Me.grpPanel1.Name = "grpPanel1"
        Me.grpPanel1.Size = New System.Drawing.Size(888, 570)
        Me.grpPanel1.TabIndex = 38
        Me.grpPanel1.TabStop = False
        Me.grpPanel1.Tag = "Transfers"
        Me.grpPanel1.Text = "grpPanel1"
        '
        'enable_light
        '
        Me.enable_light.Location = New System.Drawing.Point(575, 222)
        Me.enable_light.Name = "enable_light"
        '
        '
        '
        Me.enable_light.OffFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.enable_light.OnFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.enable_light.Size = New System.Drawing.Size(50, 19)
        Me.enable_light.TabIndex = 80
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(450, 225)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(56, 13)
        Me.Label5.TabIndex = 79
        Me.Label5.Text = "Run Light:"
        '
        'adjust_timezone
        '
        Me.adjust_timezone.Location = New System.Drawing.Point(575, 197)
        Me.adjust_timezone.Name = "adjust_timezone"
        '
        '
        '
        Me.adjust_timezone.OffFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.adjust_timezone.OnFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.adjust_timezone.Size = New System.Drawing.Size(50, 19)
        Me.adjust_timezone.TabIndex = 78
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(450, 200)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(88, 13)
        Me.Label4.TabIndex = 77
        Me.Label4.Text = "Adjust Timezone:"
        '
        'country_on_invoice
        '
        Me.country_on_invoice.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.country_on_invoice.FormattingEnabled = True
        Me.country_on_invoice.Items.AddRange(New Object() {"Always", "Never", "Non-Local"})
        Me.country_on_invoice.Location = New System.Drawing.Point(575, 147)
        Me.country_on_invoice.Name = "country_on_invoice"
        Me.country_on_invoice.Size = New System.Drawing.Size(107, 21)
        Me.country_on_invoice.TabIndex = 76
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Location = New System.Drawing.Point(450, 150)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(99, 13)
        Me.Label51.TabIndex = 75
        Me.Label51.Text = "Country on Invoice:"
        '
        'company_attn_line
        '
        Me.company_attn_line.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.company_attn_line.FormattingEnabled = True
        Me.company_attn_line.Items.AddRange(New Object() {"None", "Firstname", "Full Name"})
        Me.company_attn_line.Location = New System.Drawing.Point(575, 122)
        Me.company_attn_line.Name = "company_attn_line"
        Me.company_attn_line.Size = New System.Drawing.Size(107, 21)
        Me.company_attn_line.TabIndex = 74
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Location = New System.Drawing.Point(450, 125)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(105, 13)
        Me.Label50.TabIndex = 73
        Me.Label50.Text = "Company Order Attn:"
        '
        'check_version
        '
        Me.check_version.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.check_version.FormattingEnabled = True
        Me.check_version.Items.AddRange(New Object() {"Ask", "Always", "Never"})
        Me.check_version.Location = New System.Drawing.Point(575, 97)
        Me.check_version.Name = "check_version"
        Me.check_version.Size = New System.Drawing.Size(107, 21)
        Me.check_version.TabIndex = 72
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Location = New System.Drawing.Point(450, 100)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(116, 13)
        Me.Label46.TabIndex = 71
        Me.Label46.Text = "Check for new version:"
        '
        'multiuser_warning
        '
        Me.multiuser_warning.Location = New System.Drawing.Point(575, 47)
        Me.multiuser_warning.Name = "multiuser_warning"
        '
        '
        '
        Me.multiuser_warning.OffFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.multiuser_warning.OnFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.multiuser_warning.Size = New System.Drawing.Size(50, 19)
        Me.multiuser_warning.TabIndex = 70
        '
        'continuous_delay
        '
        Me.continuous_delay.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.continuous_delay.FormattingEnabled = True
        Me.continuous_delay.Location = New System.Drawing.Point(575, 72)
        Me.continuous_delay.Name = "continuous_delay"
        Me.continuous_delay.Size = New System.Drawing.Size(107, 21)
        Me.continuous_delay.TabIndex = 69
        '
        'Label88
        '
        Me.Label88.AutoSize = True
        Me.Label88.Location = New System.Drawing.Point(450, 75)
        Me.Label88.Name = "Label88"
        Me.Label88.Size = New System.Drawing.Size(93, 13)
        Me.Label88.TabIndex = 68
        Me.Label88.Text = "Continuous Delay:"
        '
        'Label79
        '
        Me.Label79.AutoSize = True
        Me.Label79.Location = New System.Drawing.Point(450, 50)
        Me.Label79.Name = "Label79"
        Me.Label79.Size = New System.Drawing.Size(95, 13)
        Me.Label79.TabIndex = 66
        Me.Label79.Text = "Multiuser Warning:"
        '
        'btnTempBrowse
        '
        Me.btnTempBrowse.Location = New System.Drawing.Point(387, 346)
        Me.btnTempBrowse.Name = "btnTempBrowse"
        Me.btnTempBrowse.Size = New System.Drawing.Size(29, 21)
        Me.btnTempBrowse.TabIndex = 65
        Me.btnTempBrowse.Text = "..."
        Me.btnTempBrowse.UseVisualStyleBackColor = True
        '
        'temp_path
        '
        Me.temp_path.Location = New System.Drawing.Point(150, 347)
        Me.temp_path.Name = "temp_path"
        Me.temp_path.Size = New System.Drawing.Size(228, 20)
        Me.temp_path.TabIndex = 64
        '
        'labTempPath
        '
        Me.labTempPath.AutoSize = True
        Me.labTempPath.Location = New System.Drawing.Point(25, 350)
        Me.labTempPath.Name = "labTempPath"
        Me.labTempPath.Size = New System.Drawing.Size(62, 13)
        Me.labTempPath.TabIndex = 63
        Me.labTempPath.Text = "Temp Path:"
        '
        'export_gst_code
        '
        Me.export_gst_code.Location = New System.Drawing.Point(150, 322)
        Me.export_gst_code.Name = "export_gst_code"
        Me.export_gst_code.Size = New System.Drawing.Size(50, 20)
        Me.export_gst_code.TabIndex = 62
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Location = New System.Drawing.Point(25, 325)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(93, 13)
        Me.Label47.TabIndex = 61
        Me.Label47.Text = "Export GST Code:"
        '
        'currency_code
        '
        Me.currency_code.Location = New System.Drawing.Point(150, 297)
        Me.currency_code.Name = "currency_code"
        Me.currency_code.Size = New System.Drawing.Size(50, 20)
        Me.currency_code.TabIndex = 60
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(25, 300)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(80, 13)
        Me.Label3.TabIndex = 59
        Me.Label3.Text = "Currency Code:"
        '
        'vendor_country
        '
        Me.vendor_country.Location = New System.Drawing.Point(150, 272)
        Me.vendor_country.Name = "vendor_country"
        Me.vendor_country.Size = New System.Drawing.Size(228, 20)
        Me.vendor_country.TabIndex = 58
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(25, 275)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(83, 13)
        Me.Label2.TabIndex = 57
        Me.Label2.Text = "Vendor Country:"
        '
        'btnOK
        '
        Me.btnOK.BackColor = System.Drawing.Color.LightSkyBlue
        Me.btnOK.FlatAppearance.BorderSize = 0
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOK.ForeColor = System.Drawing.Color.White
        Me.btnOK.Location = New System.Drawing.Point(757, 531)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(117, 25)
        Me.btnOK.TabIndex = 56
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'lblConnection
        '
        Me.lblConnection.BackColor = System.Drawing.Color.DarkBlue
        Me.lblConnection.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblConnection.ForeColor = System.Drawing.Color.White
        Me.lblConnection.Location = New System.Drawing.Point(0, 0)
        Me.lblConnection.Name = "lblConnection"
        Me.lblConnection.Size = New System.Drawing.Size(888, 21)
        Me.lblConnection.TabIndex = 55
        Me.lblConnection.Tag = "Transfers"
        Me.lblConnection.Text = "Connection"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(25, 50)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(70, 13)
        Me.Label1.TabIndex = 37
        Me.Label1.Text = "Transfer Tax:"
        '
        'enable_tax
        '
        Me.enable_tax.Location = New System.Drawing.Point(150, 47)
        Me.enable_tax.Name = "enable_tax"
        '
        '
        '
        Me.enable_tax.OffFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.enable_tax.OnFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.enable_tax.Size = New System.Drawing.Size(50, 19)
        Me.enable_tax.TabIndex = 38
        '
        'enable_stock
        '
        Me.enable_stock.Location = New System.Drawing.Point(150, 247)
        Me.enable_stock.Name = "enable_stock"
        '
        '
        '
        Me.enable_stock.OffFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.enable_stock.OnFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.enable_stock.Size = New System.Drawing.Size(50, 19)
        Me.enable_stock.TabIndex = 54
        '
        'enable_sales
        '
        Me.enable_sales.Location = New System.Drawing.Point(150, 222)
        Me.enable_sales.Name = "enable_sales"
        '
        '
        '
        Me.enable_sales.OffFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.enable_sales.OnFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.enable_sales.Size = New System.Drawing.Size(50, 19)
        Me.enable_sales.TabIndex = 52
        '
        'enable_customers
        '
        Me.enable_customers.Location = New System.Drawing.Point(150, 197)
        Me.enable_customers.Name = "enable_customers"
        '
        '
        '
        Me.enable_customers.OffFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.enable_customers.OnFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.enable_customers.Size = New System.Drawing.Size(50, 19)
        Me.enable_customers.TabIndex = 50
        '
        'enable_pricing_levels
        '
        Me.enable_pricing_levels.Location = New System.Drawing.Point(150, 172)
        Me.enable_pricing_levels.Name = "enable_pricing_levels"
        '
        '
        '
        Me.enable_pricing_levels.OffFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.enable_pricing_levels.OnFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.enable_pricing_levels.Size = New System.Drawing.Size(50, 19)
        Me.enable_pricing_levels.TabIndex = 48
        '
        'enable_pricing
        '
        Me.enable_pricing.Location = New System.Drawing.Point(150, 147)
        Me.enable_pricing.Name = "enable_pricing"
        '
        '
        '
        Me.enable_pricing.OffFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.enable_pricing.OnFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.enable_pricing.Size = New System.Drawing.Size(50, 19)
        Me.enable_pricing.TabIndex = 46
        '
        'enable_items
        '
        Me.enable_items.Location = New System.Drawing.Point(150, 122)
        Me.enable_items.Name = "enable_items"
        '
        '
        '
        Me.enable_items.OffFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.enable_items.OnFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.enable_items.Size = New System.Drawing.Size(50, 19)
        Me.enable_items.TabIndex = 44
        '
        'enable_manufacturers
        '
        Me.enable_manufacturers.Location = New System.Drawing.Point(150, 97)
        Me.enable_manufacturers.Name = "enable_manufacturers"
        '
        '
        '
        Me.enable_manufacturers.OffFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.enable_manufacturers.OnFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.enable_manufacturers.Size = New System.Drawing.Size(50, 19)
        Me.enable_manufacturers.TabIndex = 42
        '
        'enable_departments
        '
        Me.enable_departments.Location = New System.Drawing.Point(150, 72)
        Me.enable_departments.Name = "enable_departments"
        '
        '
        '
        Me.enable_departments.OffFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.enable_departments.OnFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.enable_departments.Size = New System.Drawing.Size(50, 19)
        Me.enable_departments.TabIndex = 40
        '
        'Label70
        '
        Me.Label70.AutoSize = True
        Me.Label70.Location = New System.Drawing.Point(25, 100)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(120, 13)
        Me.Label70.TabIndex = 41
        Me.Label70.Text = "Transfer Manufacturers:"
        '
        'Label64
        '
        Me.Label64.AutoSize = True
        Me.Label64.Location = New System.Drawing.Point(25, 175)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(118, 13)
        Me.Label64.TabIndex = 47
        Me.Label64.Text = "Transfer Pricing Levels:"
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(25, 150)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(84, 13)
        Me.Label42.TabIndex = 45
        Me.Label42.Text = "Transfer Pricing:"
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(25, 250)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(80, 13)
        Me.Label41.TabIndex = 53
        Me.Label41.Text = "Transfer Stock:"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(25, 225)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(78, 13)
        Me.Label28.TabIndex = 51
        Me.Label28.Text = "Transfer Sales:"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(25, 75)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(112, 13)
        Me.Label27.TabIndex = 39
        Me.Label27.Text = "Transfer Departments:"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(25, 125)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(77, 13)
        Me.Label26.TabIndex = 43
        Me.Label26.Text = "Transfer Items:"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(25, 200)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(101, 13)
        Me.Label23.TabIndex = 49
        Me.Label23.Text = "Transfer Customers:"
        '
        'lblTitle
        '
        Me.lblTitle.AutoSize = True
        Me.lblTitle.Font = New System.Drawing.Font("Calibri", 15.75!, System.Drawing.FontStyle.Bold)
        Me.lblTitle.Location = New System.Drawing.Point(15, 10)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(124, 26)
        Me.lblTitle.TabIndex = 39
        Me.lblTitle.Text = "Sync Options"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(450, 175)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(99, 13)
        Me.Label6.TabIndex = 81
        Me.Label6.Text = "Postcode Location:"
        '
        'postcode_location
        '
        Me.postcode_location.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.postcode_location.FormattingEnabled = True
        Me.postcode_location.Items.AddRange(New Object() {"Always", "Never", "Non-Local"})
        Me.postcode_location.Location = New System.Drawing.Point(575, 172)
        Me.postcode_location.Name = "postcode_location"
        Me.postcode_location.Size = New System.Drawing.Size(107, 21)
        Me.postcode_location.TabIndex = 82
        '
        'frmSyncOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(886, 618)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.grpPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSyncOptions"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Tag = "Transfers"
        Me.grpPanel1.ResumeLayout(False)
        Me.grpPanel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents grpPanel1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblConnection As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents enable_tax As JCS.ToggleSwitch
    Friend WithEvents enable_stock As JCS.ToggleSwitch
    Friend WithEvents enable_sales As JCS.ToggleSwitch
    Friend WithEvents enable_customers As JCS.ToggleSwitch
    Friend WithEvents enable_pricing_levels As JCS.ToggleSwitch
    Friend WithEvents enable_pricing As JCS.ToggleSwitch
    Friend WithEvents enable_items As JCS.ToggleSwitch
    Friend WithEvents enable_manufacturers As JCS.ToggleSwitch
    Friend WithEvents enable_departments As JCS.ToggleSwitch
    Friend WithEvents Label70 As System.Windows.Forms.Label
    Friend WithEvents Label64 As System.Windows.Forms.Label
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents vendor_country As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents currency_code As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents export_gst_code As System.Windows.Forms.TextBox
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents btnTempBrowse As System.Windows.Forms.Button
    Friend WithEvents temp_path As System.Windows.Forms.TextBox
    Friend WithEvents labTempPath As System.Windows.Forms.Label
    Friend WithEvents multiuser_warning As JCS.ToggleSwitch
    Friend WithEvents continuous_delay As System.Windows.Forms.ComboBox
    Friend WithEvents Label88 As System.Windows.Forms.Label
    Friend WithEvents Label79 As System.Windows.Forms.Label
    Friend WithEvents country_on_invoice As System.Windows.Forms.ComboBox
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents company_attn_line As System.Windows.Forms.ComboBox
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents check_version As System.Windows.Forms.ComboBox
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents adjust_timezone As JCS.ToggleSwitch
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents enable_light As JCS.ToggleSwitch
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents postcode_location As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
End Class
