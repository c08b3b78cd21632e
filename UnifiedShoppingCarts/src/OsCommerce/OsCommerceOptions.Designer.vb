Namespace OsCommerce
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OsCommerceOptions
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
        Me.pfx_cert = New System.Windows.Forms.TextBox()
        Me.labPFX = New System.Windows.Forms.Label()
        Me.use_ssl = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.table_prefix = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.cmdTest = New System.Windows.Forms.Button()
        Me.driver = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.port = New System.Windows.Forms.TextBox()
        Me.labMYSQLPort = New System.Windows.Forms.Label()
        Me.password = New System.Windows.Forms.TextBox()
        Me.labMYSQLPassword = New System.Windows.Forms.Label()
        Me.username = New System.Windows.Forms.TextBox()
        Me.labMYSQLUsername = New System.Windows.Forms.Label()
        Me.database = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.server = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblConnection = New System.Windows.Forms.Label()
        Me.grpPanel4 = New System.Windows.Forms.GroupBox()
        Me.freight_includes_tax = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.order_po_num = New System.Windows.Forms.ComboBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.transferred_status = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.vmOS = New System.Windows.Forms.Label()
        Me.order_status = New System.Windows.Forms.ListBox()
        Me.lblSales = New System.Windows.Forms.Label()
        Me.grpPanel3 = New System.Windows.Forms.GroupBox()
        Me.always_in_stock = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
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
        Me.update_categories_on_existing = New System.Windows.Forms.ComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.grpPanel1.SuspendLayout()
        Me.grpPanel4.SuspendLayout()
        Me.grpPanel3.SuspendLayout()
        Me.grpPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpPanel1
        '
        Me.grpPanel1.BackColor = System.Drawing.Color.Transparent
        Me.grpPanel1.Controls.Add(Me.btnBrowsePFX)
        Me.grpPanel1.Controls.Add(Me.pfx_cert)
        Me.grpPanel1.Controls.Add(Me.labPFX)
        Me.grpPanel1.Controls.Add(Me.use_ssl)
        Me.grpPanel1.Controls.Add(Me.Label3)
        Me.grpPanel1.Controls.Add(Me.table_prefix)
        Me.grpPanel1.Controls.Add(Me.Label20)
        Me.grpPanel1.Controls.Add(Me.cmdTest)
        Me.grpPanel1.Controls.Add(Me.driver)
        Me.grpPanel1.Controls.Add(Me.Label1)
        Me.grpPanel1.Controls.Add(Me.port)
        Me.grpPanel1.Controls.Add(Me.labMYSQLPort)
        Me.grpPanel1.Controls.Add(Me.password)
        Me.grpPanel1.Controls.Add(Me.labMYSQLPassword)
        Me.grpPanel1.Controls.Add(Me.username)
        Me.grpPanel1.Controls.Add(Me.labMYSQLUsername)
        Me.grpPanel1.Controls.Add(Me.database)
        Me.grpPanel1.Controls.Add(Me.Label2)
        Me.grpPanel1.Controls.Add(Me.server)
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
        'pfx_cert
        '
        Me.pfx_cert.Location = New System.Drawing.Point(575, 122)
        Me.pfx_cert.Name = "pfx_cert"
        Me.pfx_cert.Size = New System.Drawing.Size(231, 20)
        Me.pfx_cert.TabIndex = 20
        '
        'labPFX
        '
        Me.labPFX.AutoSize = True
        Me.labPFX.Location = New System.Drawing.Point(450, 125)
        Me.labPFX.Name = "labPFX"
        Me.labPFX.Size = New System.Drawing.Size(52, 13)
        Me.labPFX.TabIndex = 19
        Me.labPFX.Text = "PFX Cert:"
        '
        'use_ssl
        '
        Me.use_ssl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.use_ssl.FormattingEnabled = True
        Me.use_ssl.Location = New System.Drawing.Point(575, 97)
        Me.use_ssl.Name = "use_ssl"
        Me.use_ssl.Size = New System.Drawing.Size(48, 21)
        Me.use_ssl.TabIndex = 18
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(450, 100)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(52, 13)
        Me.Label3.TabIndex = 17
        Me.Label3.Text = "Use SSL:"
        '
        'table_prefix
        '
        Me.table_prefix.Location = New System.Drawing.Point(575, 47)
        Me.table_prefix.Name = "table_prefix"
        Me.table_prefix.Size = New System.Drawing.Size(100, 20)
        Me.table_prefix.TabIndex = 14
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(450, 50)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(66, 13)
        Me.Label20.TabIndex = 13
        Me.Label20.Text = "Table Prefix:"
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
        'driver
        '
        Me.driver.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.driver.FormattingEnabled = True
        Me.driver.Location = New System.Drawing.Point(150, 172)
        Me.driver.Name = "driver"
        Me.driver.Size = New System.Drawing.Size(258, 21)
        Me.driver.TabIndex = 12
        Me.driver.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(25, 175)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(38, 13)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "Driver:"
        Me.Label1.Visible = False
        '
        'port
        '
        Me.port.Location = New System.Drawing.Point(150, 147)
        Me.port.Name = "port"
        Me.port.Size = New System.Drawing.Size(55, 20)
        Me.port.TabIndex = 10
        '
        'labMYSQLPort
        '
        Me.labMYSQLPort.AutoSize = True
        Me.labMYSQLPort.Location = New System.Drawing.Point(25, 150)
        Me.labMYSQLPort.Name = "labMYSQLPort"
        Me.labMYSQLPort.Size = New System.Drawing.Size(29, 13)
        Me.labMYSQLPort.TabIndex = 9
        Me.labMYSQLPort.Text = "Port:"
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
        Me.labMYSQLPassword.Size = New System.Drawing.Size(56, 13)
        Me.labMYSQLPassword.TabIndex = 7
        Me.labMYSQLPassword.Text = "Password:"
        '
        'username
        '
        Me.username.Location = New System.Drawing.Point(150, 97)
        Me.username.Name = "username"
        Me.username.Size = New System.Drawing.Size(122, 20)
        Me.username.TabIndex = 6
        '
        'labMYSQLUsername
        '
        Me.labMYSQLUsername.AutoSize = True
        Me.labMYSQLUsername.Location = New System.Drawing.Point(25, 100)
        Me.labMYSQLUsername.Name = "labMYSQLUsername"
        Me.labMYSQLUsername.Size = New System.Drawing.Size(58, 13)
        Me.labMYSQLUsername.TabIndex = 5
        Me.labMYSQLUsername.Text = "Username:"
        '
        'database
        '
        Me.database.Location = New System.Drawing.Point(150, 72)
        Me.database.Name = "database"
        Me.database.Size = New System.Drawing.Size(231, 20)
        Me.database.TabIndex = 4
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(25, 75)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(56, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Database:"
        '
        'server
        '
        Me.server.Location = New System.Drawing.Point(150, 47)
        Me.server.Name = "server"
        Me.server.Size = New System.Drawing.Size(231, 20)
        Me.server.TabIndex = 2
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(25, 50)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(41, 13)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "Server:"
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
        'grpPanel4
        '
        Me.grpPanel4.Controls.Add(Me.freight_includes_tax)
        Me.grpPanel4.Controls.Add(Me.Label6)
        Me.grpPanel4.Controls.Add(Me.order_po_num)
        Me.grpPanel4.Controls.Add(Me.Label12)
        Me.grpPanel4.Controls.Add(Me.transferred_status)
        Me.grpPanel4.Controls.Add(Me.Label5)
        Me.grpPanel4.Controls.Add(Me.vmOS)
        Me.grpPanel4.Controls.Add(Me.order_status)
        Me.grpPanel4.Controls.Add(Me.lblSales)
        Me.grpPanel4.Location = New System.Drawing.Point(0, 580)
        Me.grpPanel4.Name = "grpPanel4"
        Me.grpPanel4.Size = New System.Drawing.Size(888, 189)
        Me.grpPanel4.TabIndex = 5
        Me.grpPanel4.TabStop = False
        Me.grpPanel4.Tag = "Sales"
        '
        'freight_includes_tax
        '
        Me.freight_includes_tax.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.freight_includes_tax.FormattingEnabled = True
        Me.freight_includes_tax.Location = New System.Drawing.Point(575, 72)
        Me.freight_includes_tax.Name = "freight_includes_tax"
        Me.freight_includes_tax.Size = New System.Drawing.Size(48, 21)
        Me.freight_includes_tax.TabIndex = 76
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(450, 75)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(106, 13)
        Me.Label6.TabIndex = 75
        Me.Label6.Text = "Freight Includes Tax:"
        '
        'order_po_num
        '
        Me.order_po_num.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.order_po_num.FormattingEnabled = True
        Me.order_po_num.Location = New System.Drawing.Point(150, 122)
        Me.order_po_num.Name = "order_po_num"
        Me.order_po_num.Size = New System.Drawing.Size(48, 21)
        Me.order_po_num.TabIndex = 74
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(25, 125)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(88, 13)
        Me.Label12.TabIndex = 73
        Me.Label12.Text = "Order # as PO #:"
        '
        'transferred_status
        '
        Me.transferred_status.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.transferred_status.FormattingEnabled = True
        Me.transferred_status.Location = New System.Drawing.Point(575, 47)
        Me.transferred_status.Name = "transferred_status"
        Me.transferred_status.Size = New System.Drawing.Size(191, 21)
        Me.transferred_status.TabIndex = 4
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(450, 50)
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
        Me.grpPanel3.Controls.Add(Me.update_categories_on_existing)
        Me.grpPanel3.Controls.Add(Me.Label13)
        Me.grpPanel3.Controls.Add(Me.always_in_stock)
        Me.grpPanel3.Controls.Add(Me.Label8)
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
        Me.grpPanel3.Controls.Add(Me.lblItems)
        Me.grpPanel3.Location = New System.Drawing.Point(0, 370)
        Me.grpPanel3.Name = "grpPanel3"
        Me.grpPanel3.Size = New System.Drawing.Size(888, 209)
        Me.grpPanel3.TabIndex = 4
        Me.grpPanel3.TabStop = False
        Me.grpPanel3.Tag = "Items"
        Me.grpPanel3.Text = "Item:"
        '
        'always_in_stock
        '
        Me.always_in_stock.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.always_in_stock.FormattingEnabled = True
        Me.always_in_stock.Location = New System.Drawing.Point(150, 47)
        Me.always_in_stock.Name = "always_in_stock"
        Me.always_in_stock.Size = New System.Drawing.Size(48, 21)
        Me.always_in_stock.TabIndex = 24
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(25, 50)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(85, 13)
        Me.Label8.TabIndex = 23
        Me.Label8.Text = "Always in Stock:"
        '
        'resize_images
        '
        Me.resize_images.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.resize_images.FormattingEnabled = True
        Me.resize_images.Location = New System.Drawing.Point(575, 72)
        Me.resize_images.Name = "resize_images"
        Me.resize_images.Size = New System.Drawing.Size(48, 21)
        Me.resize_images.TabIndex = 22
        '
        'lblresize_images
        '
        Me.lblresize_images.AutoSize = True
        Me.lblresize_images.Location = New System.Drawing.Point(450, 75)
        Me.lblresize_images.Name = "lblresize_images"
        Me.lblresize_images.Size = New System.Drawing.Size(79, 13)
        Me.lblresize_images.TabIndex = 21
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
        Me.lblTitle.Size = New System.Drawing.Size(200, 26)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.Text = "OsCommerce Options"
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
        'update_categories_on_existing
        '
        Me.update_categories_on_existing.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.update_categories_on_existing.FormattingEnabled = True
        Me.update_categories_on_existing.Location = New System.Drawing.Point(150, 72)
        Me.update_categories_on_existing.Name = "update_categories_on_existing"
        Me.update_categories_on_existing.Size = New System.Drawing.Size(48, 21)
        Me.update_categories_on_existing.TabIndex = 26
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(25, 75)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(98, 13)
        Me.Label13.TabIndex = 25
        Me.Label13.Text = "Update Categories:"
        '
        'OsCommerceOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(886, 1161)
        Me.ControlBox = False
        Me.Controls.Add(Me.grpPanel2)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.grpPanel3)
        Me.Controls.Add(Me.grpPanel4)
        Me.Controls.Add(Me.grpPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "OsCommerceOptions"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Tag = "OsCommerce"
        Me.grpPanel1.ResumeLayout(False)
        Me.grpPanel1.PerformLayout()
        Me.grpPanel4.ResumeLayout(False)
        Me.grpPanel4.PerformLayout()
        Me.grpPanel3.ResumeLayout(False)
        Me.grpPanel3.PerformLayout()
        Me.grpPanel2.ResumeLayout(False)
        Me.grpPanel2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents grpPanel1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblConnection As System.Windows.Forms.Label
    Friend WithEvents grpPanel4 As System.Windows.Forms.GroupBox
    Friend WithEvents lblSales As System.Windows.Forms.Label
    Friend WithEvents grpPanel3 As System.Windows.Forms.GroupBox
    Friend WithEvents lblItems As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents lblTitle As Windows.Forms.Label
    Friend WithEvents table_prefix As Windows.Forms.TextBox
    Friend WithEvents Label20 As Windows.Forms.Label
    Friend WithEvents cmdTest As Windows.Forms.Button
    Friend WithEvents driver As Windows.Forms.ComboBox
    Friend WithEvents Label1 As Windows.Forms.Label
    Friend WithEvents port As Windows.Forms.TextBox
    Friend WithEvents labMYSQLPort As Windows.Forms.Label
    Friend WithEvents password As Windows.Forms.TextBox
    Friend WithEvents labMYSQLPassword As Windows.Forms.Label
    Friend WithEvents username As Windows.Forms.TextBox
    Friend WithEvents labMYSQLUsername As Windows.Forms.Label
    Friend WithEvents database As Windows.Forms.TextBox
    Friend WithEvents Label2 As Windows.Forms.Label
    Friend WithEvents server As Windows.Forms.TextBox
    Friend WithEvents Label4 As Windows.Forms.Label
    Friend WithEvents transferred_status As Windows.Forms.ComboBox
    Friend WithEvents Label5 As Windows.Forms.Label
    Friend WithEvents vmOS As Windows.Forms.Label
    Friend WithEvents order_status As Windows.Forms.ListBox
    Friend WithEvents btnBrowsePFX As Windows.Forms.Button
    Friend WithEvents pfx_cert As Windows.Forms.TextBox
    Friend WithEvents labPFX As Windows.Forms.Label
    Friend WithEvents use_ssl As Windows.Forms.ComboBox
    Friend WithEvents Label3 As Windows.Forms.Label
    Friend WithEvents transfer_images As Windows.Forms.ComboBox
    Friend WithEvents Label10 As Windows.Forms.Label
    Friend WithEvents grpPanel2 As Windows.Forms.GroupBox
    Friend WithEvents lblFTP As Windows.Forms.Label
    Friend WithEvents Label52 As Windows.Forms.Label
    Friend WithEvents Label31 As Windows.Forms.Label
    Friend WithEvents Label30 As Windows.Forms.Label
    Friend WithEvents Label29 As Windows.Forms.Label
    Friend WithEvents Label28 As Windows.Forms.Label
    Friend WithEvents Label27 As Windows.Forms.Label
    Friend WithEvents ftp_remote_path As Windows.Forms.TextBox
    Friend WithEvents ftp_port As Windows.Forms.TextBox
    Friend WithEvents ftp_password As Windows.Forms.TextBox
    Friend WithEvents ftp_username As Windows.Forms.TextBox
    Friend WithEvents ftp_host As Windows.Forms.TextBox
    Friend WithEvents use_passive As Windows.Forms.ComboBox
    Friend WithEvents lblImageX As Windows.Forms.Label
    Friend WithEvents lblThumbnailX As Windows.Forms.Label
    Friend WithEvents image_height As Windows.Forms.TextBox
    Friend WithEvents image_width As Windows.Forms.TextBox
    Friend WithEvents thumbnail_height As Windows.Forms.TextBox
    Friend WithEvents thumbnail_width As Windows.Forms.TextBox
    Friend WithEvents lblImage As Windows.Forms.Label
    Friend WithEvents lblThumbnail As Windows.Forms.Label
    Friend WithEvents order_po_num As Windows.Forms.ComboBox
    Friend WithEvents Label12 As Windows.Forms.Label
    Friend WithEvents resize_images As Windows.Forms.ComboBox
    Friend WithEvents lblresize_images As Windows.Forms.Label
    Friend WithEvents freight_includes_tax As Windows.Forms.ComboBox
    Friend WithEvents Label6 As Windows.Forms.Label
    Friend WithEvents always_in_stock As Windows.Forms.ComboBox
    Friend WithEvents Label8 As Windows.Forms.Label
    Friend WithEvents update_categories_on_existing As Windows.Forms.ComboBox
    Friend WithEvents Label13 As Windows.Forms.Label
End Class
End Namespace
