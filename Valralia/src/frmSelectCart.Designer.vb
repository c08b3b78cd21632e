<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelectCart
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
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.grpPanel1 = New System.Windows.Forms.GroupBox()
        Me.Panel10 = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.picCartShopify = New System.Windows.Forms.PictureBox()
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.lblWebsiteFairscan = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblCartFairscan = New System.Windows.Forms.Label()
        Me.picCartFairscan = New System.Windows.Forms.PictureBox()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.lblWebsiteZencart = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.lblCartZencart = New System.Windows.Forms.Label()
        Me.picCartZencart = New System.Windows.Forms.PictureBox()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.lblWebsiteWooCommerce = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.lblCartWooCommerce = New System.Windows.Forms.Label()
        Me.picCartWooCommerce = New System.Windows.Forms.PictureBox()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.lblWebsiteVirtuemart = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblCartVirtuemart = New System.Windows.Forms.Label()
        Me.picCartVirtuemart = New System.Windows.Forms.PictureBox()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.lblWebsiteOsCommerce = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.lblCartOsCommerce = New System.Windows.Forms.Label()
        Me.picCartOsCommerce = New System.Windows.Forms.PictureBox()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.lblWebsiteOpenCart = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lblCartOpenCart = New System.Windows.Forms.Label()
        Me.picCartOpenCart = New System.Windows.Forms.PictureBox()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.lblWebsiteMagento2 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lblCartMagento2 = New System.Windows.Forms.Label()
        Me.picCartMagento2 = New System.Windows.Forms.PictureBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.lblWebsiteMagento1 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblCartMagento1 = New System.Windows.Forms.Label()
        Me.picCartMagento1 = New System.Windows.Forms.PictureBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblWebsiteNone = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblAccountingNameNone = New System.Windows.Forms.Label()
        Me.picAccountingNone = New System.Windows.Forms.PictureBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.lblConnection = New System.Windows.Forms.Label()
        Me.grpPanel1.SuspendLayout()
        Me.Panel10.SuspendLayout()
        CType(Me.picCartShopify, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel9.SuspendLayout()
        CType(Me.picCartFairscan, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel8.SuspendLayout()
        CType(Me.picCartZencart, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel7.SuspendLayout()
        CType(Me.picCartWooCommerce, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel6.SuspendLayout()
        CType(Me.picCartVirtuemart, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel5.SuspendLayout()
        CType(Me.picCartOsCommerce, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel4.SuspendLayout()
        CType(Me.picCartOpenCart, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        CType(Me.picCartMagento2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        CType(Me.picCartMagento1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.picAccountingNone, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblTitle
        '
        Me.lblTitle.AutoSize = True
        Me.lblTitle.Font = New System.Drawing.Font("Calibri", 15.75!, System.Drawing.FontStyle.Bold)
        Me.lblTitle.Location = New System.Drawing.Point(15, 10)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(132, 26)
        Me.lblTitle.TabIndex = 40
        Me.lblTitle.Text = "Shopping Cart"
        '
        'btnOK
        '
        Me.btnOK.BackColor = System.Drawing.Color.LightSkyBlue
        Me.btnOK.FlatAppearance.BorderSize = 0
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOK.ForeColor = System.Drawing.Color.White
        Me.btnOK.Location = New System.Drawing.Point(632, 539)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(117, 25)
        Me.btnOK.TabIndex = 67
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.Color.LightSkyBlue
        Me.btnCancel.FlatAppearance.BorderSize = 0
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.ForeColor = System.Drawing.Color.White
        Me.btnCancel.Location = New System.Drawing.Point(757, 539)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(117, 25)
        Me.btnCancel.TabIndex = 68
        Me.btnCancel.Text = "C&ancel"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'grpPanel1
        '
        Me.grpPanel1.Controls.Add(Me.Panel10)
        Me.grpPanel1.Controls.Add(Me.Panel9)
        Me.grpPanel1.Controls.Add(Me.Panel8)
        Me.grpPanel1.Controls.Add(Me.Panel7)
        Me.grpPanel1.Controls.Add(Me.Panel6)
        Me.grpPanel1.Controls.Add(Me.Panel5)
        Me.grpPanel1.Controls.Add(Me.Panel4)
        Me.grpPanel1.Controls.Add(Me.Panel3)
        Me.grpPanel1.Controls.Add(Me.Panel2)
        Me.grpPanel1.Controls.Add(Me.Panel1)
        Me.grpPanel1.Controls.Add(Me.Button1)
        Me.grpPanel1.Controls.Add(Me.Button2)
        Me.grpPanel1.Controls.Add(Me.lblConnection)
        Me.grpPanel1.Location = New System.Drawing.Point(0, 50)
        Me.grpPanel1.Name = "grpPanel1"
        Me.grpPanel1.Size = New System.Drawing.Size(888, 483)
        Me.grpPanel1.TabIndex = 69
        Me.grpPanel1.TabStop = False
        Me.grpPanel1.Tag = "Custom"
        Me.grpPanel1.Text = "grpPanel1"
        '
        'Panel10
        '
        Me.Panel10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel10.Controls.Add(Me.Label2)
        Me.Panel10.Controls.Add(Me.Label6)
        Me.Panel10.Controls.Add(Me.Label9)
        Me.Panel10.Controls.Add(Me.picCartShopify)
        Me.Panel10.Location = New System.Drawing.Point(194, 269)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(144, 208)
        Me.Panel10.TabIndex = 83
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label2.Location = New System.Drawing.Point(9, 173)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(123, 23)
        Me.Label2.TabIndex = 77
        Me.Label2.Tag = "4"
        Me.Label2.Text = "Website"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(10, 123)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(122, 50)
        Me.Label6.TabIndex = 76
        Me.Label6.Text = "Shopify online webstore"
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(-1, 70)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(144, 53)
        Me.Label9.TabIndex = 75
        Me.Label9.Text = "Shopify"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'picCartShopify
        '
        Me.picCartShopify.Image = Global.Valralia.My.Resources.Resources.cart_shopify
        Me.picCartShopify.Location = New System.Drawing.Point(12, 3)
        Me.picCartShopify.Name = "picCartShopify"
        Me.picCartShopify.Size = New System.Drawing.Size(120, 64)
        Me.picCartShopify.TabIndex = 69
        Me.picCartShopify.TabStop = False
        Me.picCartShopify.Tag = "9"
        '
        'Panel9
        '
        Me.Panel9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel9.Controls.Add(Me.lblWebsiteFairscan)
        Me.Panel9.Controls.Add(Me.Label5)
        Me.Panel9.Controls.Add(Me.lblCartFairscan)
        Me.Panel9.Controls.Add(Me.picCartFairscan)
        Me.Panel9.Location = New System.Drawing.Point(194, 48)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(144, 208)
        Me.Panel9.TabIndex = 82
        '
        'lblWebsiteFairscan
        '
        Me.lblWebsiteFairscan.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWebsiteFairscan.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblWebsiteFairscan.Location = New System.Drawing.Point(9, 173)
        Me.lblWebsiteFairscan.Name = "lblWebsiteFairscan"
        Me.lblWebsiteFairscan.Size = New System.Drawing.Size(123, 23)
        Me.lblWebsiteFairscan.TabIndex = 77
        Me.lblWebsiteFairscan.Tag = "8"
        Me.lblWebsiteFairscan.Text = "Website"
        Me.lblWebsiteFairscan.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(10, 123)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(122, 50)
        Me.Label5.TabIndex = 76
        Me.Label5.Text = "FairScan Ordering System"
        '
        'lblCartFairscan
        '
        Me.lblCartFairscan.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCartFairscan.Location = New System.Drawing.Point(-1, 70)
        Me.lblCartFairscan.Name = "lblCartFairscan"
        Me.lblCartFairscan.Size = New System.Drawing.Size(144, 53)
        Me.lblCartFairscan.TabIndex = 75
        Me.lblCartFairscan.Text = "Fairscan"
        Me.lblCartFairscan.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'picCartFairscan
        '
        Me.picCartFairscan.Image = Global.Valralia.My.Resources.Resources.cart_fairscan1
        Me.picCartFairscan.Location = New System.Drawing.Point(12, 3)
        Me.picCartFairscan.Name = "picCartFairscan"
        Me.picCartFairscan.Size = New System.Drawing.Size(120, 64)
        Me.picCartFairscan.TabIndex = 69
        Me.picCartFairscan.TabStop = False
        Me.picCartFairscan.Tag = "8"
        '
        'Panel8
        '
        Me.Panel8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel8.Controls.Add(Me.lblWebsiteZencart)
        Me.Panel8.Controls.Add(Me.Label12)
        Me.Panel8.Controls.Add(Me.lblCartZencart)
        Me.Panel8.Controls.Add(Me.picCartZencart)
        Me.Panel8.Location = New System.Drawing.Point(686, 269)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(144, 208)
        Me.Panel8.TabIndex = 81
        '
        'lblWebsiteZencart
        '
        Me.lblWebsiteZencart.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWebsiteZencart.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblWebsiteZencart.Location = New System.Drawing.Point(9, 173)
        Me.lblWebsiteZencart.Name = "lblWebsiteZencart"
        Me.lblWebsiteZencart.Size = New System.Drawing.Size(123, 23)
        Me.lblWebsiteZencart.TabIndex = 77
        Me.lblWebsiteZencart.Tag = "4"
        Me.lblWebsiteZencart.Text = "Website"
        Me.lblWebsiteZencart.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(10, 123)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(122, 50)
        Me.Label12.TabIndex = 76
        Me.Label12.Text = "Free, user-friendly, open source shopping cart software"
        '
        'lblCartZencart
        '
        Me.lblCartZencart.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCartZencart.Location = New System.Drawing.Point(-1, 70)
        Me.lblCartZencart.Name = "lblCartZencart"
        Me.lblCartZencart.Size = New System.Drawing.Size(144, 53)
        Me.lblCartZencart.TabIndex = 75
        Me.lblCartZencart.Text = "Zencart"
        Me.lblCartZencart.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'picCartZencart
        '
        Me.picCartZencart.Image = Global.Valralia.My.Resources.Resources.cart_zencart
        Me.picCartZencart.Location = New System.Drawing.Point(12, 3)
        Me.picCartZencart.Name = "picCartZencart"
        Me.picCartZencart.Size = New System.Drawing.Size(120, 64)
        Me.picCartZencart.TabIndex = 69
        Me.picCartZencart.TabStop = False
        Me.picCartZencart.Tag = "7"
        '
        'Panel7
        '
        Me.Panel7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel7.Controls.Add(Me.lblWebsiteWooCommerce)
        Me.Panel7.Controls.Add(Me.Label8)
        Me.Panel7.Controls.Add(Me.lblCartWooCommerce)
        Me.Panel7.Controls.Add(Me.picCartWooCommerce)
        Me.Panel7.Location = New System.Drawing.Point(522, 269)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(144, 208)
        Me.Panel7.TabIndex = 80
        '
        'lblWebsiteWooCommerce
        '
        Me.lblWebsiteWooCommerce.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWebsiteWooCommerce.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblWebsiteWooCommerce.Location = New System.Drawing.Point(9, 173)
        Me.lblWebsiteWooCommerce.Name = "lblWebsiteWooCommerce"
        Me.lblWebsiteWooCommerce.Size = New System.Drawing.Size(123, 23)
        Me.lblWebsiteWooCommerce.TabIndex = 77
        Me.lblWebsiteWooCommerce.Tag = "4"
        Me.lblWebsiteWooCommerce.Text = "Website"
        Me.lblWebsiteWooCommerce.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(10, 123)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(122, 50)
        Me.Label8.TabIndex = 76
        Me.Label8.Text = "Most customizable eCommerce platform for your online business"
        '
        'lblCartWooCommerce
        '
        Me.lblCartWooCommerce.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCartWooCommerce.Location = New System.Drawing.Point(-1, 70)
        Me.lblCartWooCommerce.Name = "lblCartWooCommerce"
        Me.lblCartWooCommerce.Size = New System.Drawing.Size(144, 53)
        Me.lblCartWooCommerce.TabIndex = 75
        Me.lblCartWooCommerce.Text = "WooCommerce"
        Me.lblCartWooCommerce.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'picCartWooCommerce
        '
        Me.picCartWooCommerce.Image = Global.Valralia.My.Resources.Resources.cart_woocommerce
        Me.picCartWooCommerce.Location = New System.Drawing.Point(12, 3)
        Me.picCartWooCommerce.Name = "picCartWooCommerce"
        Me.picCartWooCommerce.Size = New System.Drawing.Size(120, 64)
        Me.picCartWooCommerce.TabIndex = 69
        Me.picCartWooCommerce.TabStop = False
        Me.picCartWooCommerce.Tag = "6"
        '
        'Panel6
        '
        Me.Panel6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel6.Controls.Add(Me.lblWebsiteVirtuemart)
        Me.Panel6.Controls.Add(Me.Label3)
        Me.Panel6.Controls.Add(Me.lblCartVirtuemart)
        Me.Panel6.Controls.Add(Me.picCartVirtuemart)
        Me.Panel6.Location = New System.Drawing.Point(358, 269)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(144, 208)
        Me.Panel6.TabIndex = 79
        '
        'lblWebsiteVirtuemart
        '
        Me.lblWebsiteVirtuemart.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWebsiteVirtuemart.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblWebsiteVirtuemart.Location = New System.Drawing.Point(9, 173)
        Me.lblWebsiteVirtuemart.Name = "lblWebsiteVirtuemart"
        Me.lblWebsiteVirtuemart.Size = New System.Drawing.Size(123, 23)
        Me.lblWebsiteVirtuemart.TabIndex = 77
        Me.lblWebsiteVirtuemart.Tag = "4"
        Me.lblWebsiteVirtuemart.Text = "Website"
        Me.lblWebsiteVirtuemart.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(10, 123)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(122, 50)
        Me.Label3.TabIndex = 76
        Me.Label3.Text = "Free Open Source E-commerce solution"
        '
        'lblCartVirtuemart
        '
        Me.lblCartVirtuemart.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCartVirtuemart.Location = New System.Drawing.Point(-1, 70)
        Me.lblCartVirtuemart.Name = "lblCartVirtuemart"
        Me.lblCartVirtuemart.Size = New System.Drawing.Size(144, 53)
        Me.lblCartVirtuemart.TabIndex = 75
        Me.lblCartVirtuemart.Text = "Virtuemart"
        Me.lblCartVirtuemart.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'picCartVirtuemart
        '
        Me.picCartVirtuemart.Image = Global.Valralia.My.Resources.Resources.cart_virtuemart
        Me.picCartVirtuemart.Location = New System.Drawing.Point(12, 3)
        Me.picCartVirtuemart.Name = "picCartVirtuemart"
        Me.picCartVirtuemart.Size = New System.Drawing.Size(120, 64)
        Me.picCartVirtuemart.TabIndex = 69
        Me.picCartVirtuemart.TabStop = False
        Me.picCartVirtuemart.Tag = "5"
        '
        'Panel5
        '
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.Controls.Add(Me.lblWebsiteOsCommerce)
        Me.Panel5.Controls.Add(Me.Label13)
        Me.Panel5.Controls.Add(Me.lblCartOsCommerce)
        Me.Panel5.Controls.Add(Me.picCartOsCommerce)
        Me.Panel5.Location = New System.Drawing.Point(30, 269)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(144, 208)
        Me.Panel5.TabIndex = 78
        '
        'lblWebsiteOsCommerce
        '
        Me.lblWebsiteOsCommerce.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWebsiteOsCommerce.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblWebsiteOsCommerce.Location = New System.Drawing.Point(9, 173)
        Me.lblWebsiteOsCommerce.Name = "lblWebsiteOsCommerce"
        Me.lblWebsiteOsCommerce.Size = New System.Drawing.Size(123, 23)
        Me.lblWebsiteOsCommerce.TabIndex = 77
        Me.lblWebsiteOsCommerce.Tag = "4"
        Me.lblWebsiteOsCommerce.Text = "Website"
        Me.lblWebsiteOsCommerce.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(10, 123)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(122, 50)
        Me.Label13.TabIndex = 76
        Me.Label13.Text = "Complete online store solution"
        '
        'lblCartOsCommerce
        '
        Me.lblCartOsCommerce.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCartOsCommerce.Location = New System.Drawing.Point(-1, 70)
        Me.lblCartOsCommerce.Name = "lblCartOsCommerce"
        Me.lblCartOsCommerce.Size = New System.Drawing.Size(144, 53)
        Me.lblCartOsCommerce.TabIndex = 75
        Me.lblCartOsCommerce.Text = "OsCommerce"
        Me.lblCartOsCommerce.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'picCartOsCommerce
        '
        Me.picCartOsCommerce.Image = Global.Valralia.My.Resources.Resources.cart_oscommerce
        Me.picCartOsCommerce.Location = New System.Drawing.Point(12, 3)
        Me.picCartOsCommerce.Name = "picCartOsCommerce"
        Me.picCartOsCommerce.Size = New System.Drawing.Size(120, 64)
        Me.picCartOsCommerce.TabIndex = 69
        Me.picCartOsCommerce.TabStop = False
        Me.picCartOsCommerce.Tag = "4"
        '
        'Panel4
        '
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.lblWebsiteOpenCart)
        Me.Panel4.Controls.Add(Me.Label10)
        Me.Panel4.Controls.Add(Me.lblCartOpenCart)
        Me.Panel4.Controls.Add(Me.picCartOpenCart)
        Me.Panel4.Location = New System.Drawing.Point(686, 48)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(144, 208)
        Me.Panel4.TabIndex = 77
        '
        'lblWebsiteOpenCart
        '
        Me.lblWebsiteOpenCart.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWebsiteOpenCart.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblWebsiteOpenCart.Location = New System.Drawing.Point(9, 173)
        Me.lblWebsiteOpenCart.Name = "lblWebsiteOpenCart"
        Me.lblWebsiteOpenCart.Size = New System.Drawing.Size(123, 23)
        Me.lblWebsiteOpenCart.TabIndex = 77
        Me.lblWebsiteOpenCart.Tag = "3"
        Me.lblWebsiteOpenCart.Text = "Website"
        Me.lblWebsiteOpenCart.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(10, 123)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(122, 50)
        Me.Label10.TabIndex = 76
        Me.Label10.Text = "The best FREE and open-source eCommerce platform"
        '
        'lblCartOpenCart
        '
        Me.lblCartOpenCart.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCartOpenCart.Location = New System.Drawing.Point(-1, 70)
        Me.lblCartOpenCart.Name = "lblCartOpenCart"
        Me.lblCartOpenCart.Size = New System.Drawing.Size(144, 53)
        Me.lblCartOpenCart.TabIndex = 75
        Me.lblCartOpenCart.Text = "OpenCart"
        Me.lblCartOpenCart.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'picCartOpenCart
        '
        Me.picCartOpenCart.Image = Global.Valralia.My.Resources.Resources.cart_opencart
        Me.picCartOpenCart.Location = New System.Drawing.Point(12, 3)
        Me.picCartOpenCart.Name = "picCartOpenCart"
        Me.picCartOpenCart.Size = New System.Drawing.Size(120, 64)
        Me.picCartOpenCart.TabIndex = 69
        Me.picCartOpenCart.TabStop = False
        Me.picCartOpenCart.Tag = "3"
        '
        'Panel3
        '
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.lblWebsiteMagento2)
        Me.Panel3.Controls.Add(Me.Label7)
        Me.Panel3.Controls.Add(Me.lblCartMagento2)
        Me.Panel3.Controls.Add(Me.picCartMagento2)
        Me.Panel3.Location = New System.Drawing.Point(522, 48)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(144, 208)
        Me.Panel3.TabIndex = 76
        '
        'lblWebsiteMagento2
        '
        Me.lblWebsiteMagento2.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWebsiteMagento2.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblWebsiteMagento2.Location = New System.Drawing.Point(9, 173)
        Me.lblWebsiteMagento2.Name = "lblWebsiteMagento2"
        Me.lblWebsiteMagento2.Size = New System.Drawing.Size(123, 23)
        Me.lblWebsiteMagento2.TabIndex = 77
        Me.lblWebsiteMagento2.Tag = "2"
        Me.lblWebsiteMagento2.Text = "Website"
        Me.lblWebsiteMagento2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(10, 123)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(122, 50)
        Me.Label7.TabIndex = 76
        Me.Label7.Text = "Meet the world's most flexible eCommerce platform."
        '
        'lblCartMagento2
        '
        Me.lblCartMagento2.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCartMagento2.Location = New System.Drawing.Point(-1, 70)
        Me.lblCartMagento2.Name = "lblCartMagento2"
        Me.lblCartMagento2.Size = New System.Drawing.Size(144, 53)
        Me.lblCartMagento2.TabIndex = 75
        Me.lblCartMagento2.Text = "Magento 2"
        Me.lblCartMagento2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'picCartMagento2
        '
        Me.picCartMagento2.Image = Global.Valralia.My.Resources.Resources.cart_magento2
        Me.picCartMagento2.Location = New System.Drawing.Point(12, 3)
        Me.picCartMagento2.Name = "picCartMagento2"
        Me.picCartMagento2.Size = New System.Drawing.Size(120, 64)
        Me.picCartMagento2.TabIndex = 69
        Me.picCartMagento2.TabStop = False
        Me.picCartMagento2.Tag = "2"
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.lblWebsiteMagento1)
        Me.Panel2.Controls.Add(Me.Label4)
        Me.Panel2.Controls.Add(Me.lblCartMagento1)
        Me.Panel2.Controls.Add(Me.picCartMagento1)
        Me.Panel2.Location = New System.Drawing.Point(358, 48)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(144, 208)
        Me.Panel2.TabIndex = 75
        '
        'lblWebsiteMagento1
        '
        Me.lblWebsiteMagento1.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWebsiteMagento1.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblWebsiteMagento1.Location = New System.Drawing.Point(9, 173)
        Me.lblWebsiteMagento1.Name = "lblWebsiteMagento1"
        Me.lblWebsiteMagento1.Size = New System.Drawing.Size(123, 23)
        Me.lblWebsiteMagento1.TabIndex = 77
        Me.lblWebsiteMagento1.Tag = "1"
        Me.lblWebsiteMagento1.Text = "Website"
        Me.lblWebsiteMagento1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(10, 123)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(122, 50)
        Me.Label4.TabIndex = 76
        Me.Label4.Text = "Meet the world's most flexible eCommerce platform."
        '
        'lblCartMagento1
        '
        Me.lblCartMagento1.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCartMagento1.Location = New System.Drawing.Point(-1, 70)
        Me.lblCartMagento1.Name = "lblCartMagento1"
        Me.lblCartMagento1.Size = New System.Drawing.Size(144, 53)
        Me.lblCartMagento1.TabIndex = 75
        Me.lblCartMagento1.Text = "Magento 1"
        Me.lblCartMagento1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'picCartMagento1
        '
        Me.picCartMagento1.Image = Global.Valralia.My.Resources.Resources.cart_magento1
        Me.picCartMagento1.Location = New System.Drawing.Point(12, 3)
        Me.picCartMagento1.Name = "picCartMagento1"
        Me.picCartMagento1.Size = New System.Drawing.Size(120, 64)
        Me.picCartMagento1.TabIndex = 69
        Me.picCartMagento1.TabStop = False
        Me.picCartMagento1.Tag = "1"
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.lblWebsiteNone)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.lblAccountingNameNone)
        Me.Panel1.Controls.Add(Me.picAccountingNone)
        Me.Panel1.Location = New System.Drawing.Point(30, 48)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(144, 208)
        Me.Panel1.TabIndex = 74
        '
        'lblWebsiteNone
        '
        Me.lblWebsiteNone.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWebsiteNone.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblWebsiteNone.Location = New System.Drawing.Point(9, 173)
        Me.lblWebsiteNone.Name = "lblWebsiteNone"
        Me.lblWebsiteNone.Size = New System.Drawing.Size(123, 23)
        Me.lblWebsiteNone.TabIndex = 77
        Me.lblWebsiteNone.Tag = "0"
        Me.lblWebsiteNone.Text = "Website"
        Me.lblWebsiteNone.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(10, 123)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(122, 50)
        Me.Label1.TabIndex = 76
        Me.Label1.Text = "You need to select a shopping cart to run Valralia"
        '
        'lblAccountingNameNone
        '
        Me.lblAccountingNameNone.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAccountingNameNone.Location = New System.Drawing.Point(-1, 70)
        Me.lblAccountingNameNone.Name = "lblAccountingNameNone"
        Me.lblAccountingNameNone.Size = New System.Drawing.Size(144, 53)
        Me.lblAccountingNameNone.TabIndex = 75
        Me.lblAccountingNameNone.Text = "None"
        Me.lblAccountingNameNone.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'picAccountingNone
        '
        Me.picAccountingNone.Location = New System.Drawing.Point(12, 3)
        Me.picAccountingNone.Name = "picAccountingNone"
        Me.picAccountingNone.Size = New System.Drawing.Size(120, 64)
        Me.picAccountingNone.TabIndex = 69
        Me.picAccountingNone.TabStop = False
        Me.picAccountingNone.Tag = "0"
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.LightSkyBlue
        Me.Button1.FlatAppearance.BorderSize = 0
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.ForeColor = System.Drawing.Color.White
        Me.Button1.Location = New System.Drawing.Point(632, 531)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(117, 25)
        Me.Button1.TabIndex = 65
        Me.Button1.Text = "&OK"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.Color.LightSkyBlue
        Me.Button2.FlatAppearance.BorderSize = 0
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button2.ForeColor = System.Drawing.Color.White
        Me.Button2.Location = New System.Drawing.Point(757, 531)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(117, 25)
        Me.Button2.TabIndex = 66
        Me.Button2.Text = "C&ancel"
        Me.Button2.UseVisualStyleBackColor = False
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
        Me.lblConnection.Text = "Shopping Cart"
        '
        'frmSelectCart
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(886, 576)
        Me.ControlBox = False
        Me.Controls.Add(Me.grpPanel1)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.lblTitle)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSelectCart"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.grpPanel1.ResumeLayout(False)
        Me.Panel10.ResumeLayout(False)
        CType(Me.picCartShopify, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel9.ResumeLayout(False)
        CType(Me.picCartFairscan, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel8.ResumeLayout(False)
        CType(Me.picCartZencart, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel7.ResumeLayout(False)
        CType(Me.picCartWooCommerce, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel6.ResumeLayout(False)
        CType(Me.picCartVirtuemart, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel5.ResumeLayout(False)
        CType(Me.picCartOsCommerce, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel4.ResumeLayout(False)
        CType(Me.picCartOpenCart, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        CType(Me.picCartMagento2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        CType(Me.picCartMagento1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        CType(Me.picAccountingNone, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents grpPanel1 As System.Windows.Forms.GroupBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents lblConnection As System.Windows.Forms.Label
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents lblWebsiteOsCommerce As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents lblCartOsCommerce As System.Windows.Forms.Label
    Friend WithEvents picCartOsCommerce As System.Windows.Forms.PictureBox
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents lblWebsiteOpenCart As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lblCartOpenCart As System.Windows.Forms.Label
    Friend WithEvents picCartOpenCart As System.Windows.Forms.PictureBox
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents lblWebsiteMagento2 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lblCartMagento2 As System.Windows.Forms.Label
    Friend WithEvents picCartMagento2 As System.Windows.Forms.PictureBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents lblWebsiteMagento1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblCartMagento1 As System.Windows.Forms.Label
    Friend WithEvents picCartMagento1 As System.Windows.Forms.PictureBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblWebsiteNone As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblAccountingNameNone As System.Windows.Forms.Label
    Friend WithEvents picAccountingNone As System.Windows.Forms.PictureBox
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents lblWebsiteZencart As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents lblCartZencart As System.Windows.Forms.Label
    Friend WithEvents picCartZencart As System.Windows.Forms.PictureBox
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents lblWebsiteWooCommerce As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents lblCartWooCommerce As System.Windows.Forms.Label
    Friend WithEvents picCartWooCommerce As System.Windows.Forms.PictureBox
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents lblWebsiteVirtuemart As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblCartVirtuemart As System.Windows.Forms.Label
    Friend WithEvents picCartVirtuemart As System.Windows.Forms.PictureBox
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents lblWebsiteFairscan As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblCartFairscan As System.Windows.Forms.Label
    Friend WithEvents picCartFairscan As System.Windows.Forms.PictureBox
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents picCartShopify As System.Windows.Forms.PictureBox
End Class
