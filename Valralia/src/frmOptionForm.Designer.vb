<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmOptionForm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.tabOptions = New System.Windows.Forms.TabControl()
        Me.tabGeneral = New System.Windows.Forms.TabPage()
        Me.tabCart = New System.Windows.Forms.TabPage()
        Me.tabCustomLists = New System.Windows.Forms.TabPage()
        Me.tabOptions.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabOptions
        '
        Me.tabOptions.Controls.Add(Me.tabGeneral)
        Me.tabOptions.Controls.Add(Me.tabCart)
        Me.tabOptions.Controls.Add(Me.tabCustomLists)
        Me.tabOptions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabOptions.Name = "tabOptions"
        '
        'tabGeneral
        '
        Me.tabGeneral.Name = "tabGeneral"
        Me.tabGeneral.Text = "General"
        '
        'tabCart
        '
        Me.tabCart.Name = "tabCart"
        Me.tabCart.Text = "Cart"
        '
        'tabCustomLists
        '
        Me.tabCustomLists.Name = "tabCustomLists"
        Me.tabCustomLists.Text = "Custom Lists"
        '
        'frmOptionForm
        '
        Me.ClientSize = New System.Drawing.Size(700, 500)
        Me.Controls.Add(Me.tabOptions)
        Me.Name = "frmOptionForm"
        Me.Text = "Options"
        Me.tabOptions.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents tabOptions As System.Windows.Forms.TabControl
    Friend WithEvents tabGeneral As System.Windows.Forms.TabPage
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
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
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents gstrate As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents tabCart As System.Windows.Forms.TabPage
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents Panel_Ubercart As System.Windows.Forms.Panel
    Friend WithEvents picUbercart As System.Windows.Forms.PictureBox
    Friend WithEvents transfer_pics As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents grpImage As System.Windows.Forms.GroupBox
    Friend WithEvents image_full_height As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents image_full_width As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents webimagepage As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnTempBrowse As System.Windows.Forms.Button
    Friend WithEvents image_width As System.Windows.Forms.TextBox
    Friend WithEvents labImageWidth As System.Windows.Forms.Label
    Friend WithEvents temp_path As System.Windows.Forms.TextBox
    Friend WithEvents labTempPath As System.Windows.Forms.Label
    Friend WithEvents image_height As System.Windows.Forms.TextBox
    Friend WithEvents labImageHeight As System.Windows.Forms.Label
    Friend WithEvents uc_transfer_status As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents uc_order_status As System.Windows.Forms.ListBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents uc_po_field As System.Windows.Forms.ComboBox
    Friend WithEvents enable_customers As System.Windows.Forms.CheckBox
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents enable_stock As System.Windows.Forms.CheckBox
    Friend WithEvents enable_sales As System.Windows.Forms.CheckBox
    Friend WithEvents enable_departments As System.Windows.Forms.CheckBox
    Friend WithEvents enable_items As System.Windows.Forms.CheckBox
    Friend WithEvents enable_pricing As System.Windows.Forms.CheckBox
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents Panel_Virtuemart As System.Windows.Forms.Panel
    Friend WithEvents vm_always_transfer_pricing As System.Windows.Forms.CheckBox
    Friend WithEvents vm_transfer_status As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents vmOS As System.Windows.Forms.Label
    Friend WithEvents vm_order_status As System.Windows.Forms.ListBox
    Friend WithEvents picVirtuemart As System.Windows.Forms.PictureBox
    Friend WithEvents Panel_OsCommerce As System.Windows.Forms.Panel
    Friend WithEvents os_po_field As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents os_transfer_status As System.Windows.Forms.ComboBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents os_order_status As System.Windows.Forms.ListBox
    Friend WithEvents picOsCommerce As System.Windows.Forms.PictureBox
    Friend WithEvents Panel_Magento As System.Windows.Forms.Panel
    Friend WithEvents mg_use_product_cache As System.Windows.Forms.CheckBox
    Friend WithEvents mg_use_category_cache As System.Windows.Forms.CheckBox
    Friend WithEvents http_password As System.Windows.Forms.TextBox
    Friend WithEvents http_username As System.Windows.Forms.TextBox
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents mg_api_password As System.Windows.Forms.TextBox
    Friend WithEvents mg_api_username As System.Windows.Forms.TextBox
    Friend WithEvents mg_api_url As System.Windows.Forms.TextBox
    Friend WithEvents lblMGApiPassword As System.Windows.Forms.Label
    Friend WithEvents lblMGApiUsername As System.Windows.Forms.Label
    Friend WithEvents labMagConUrl As System.Windows.Forms.Label
    Friend WithEvents picMagento As System.Windows.Forms.PictureBox
    Friend WithEvents vm_version As System.Windows.Forms.ComboBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents vc_joomla_header As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents check_version As System.Windows.Forms.ComboBox
    Friend WithEvents export_gst_code As System.Windows.Forms.TextBox
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents mg_order_status As System.Windows.Forms.TextBox
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents currency_code As System.Windows.Forms.TextBox
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents country_on_invoice As System.Windows.Forms.ComboBox
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents company_attn_line As System.Windows.Forms.ComboBox
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents Label56 As System.Windows.Forms.Label
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox18 As System.Windows.Forms.TextBox
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents Label58 As System.Windows.Forms.Label
    Friend WithEvents Label59 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Panel_OpenCart As System.Windows.Forms.Panel
    Friend WithEvents oc_opencart_header As System.Windows.Forms.TextBox
    Friend WithEvents Label63 As System.Windows.Forms.Label
    Friend WithEvents oc_po_field As System.Windows.Forms.ComboBox
    Friend WithEvents Label60 As System.Windows.Forms.Label
    Friend WithEvents oc_transfer_status As System.Windows.Forms.ComboBox
    Friend WithEvents Label61 As System.Windows.Forms.Label
    Friend WithEvents Label62 As System.Windows.Forms.Label
    Friend WithEvents oc_order_status As System.Windows.Forms.ListBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents Label64 As System.Windows.Forms.Label
    Friend WithEvents enable_pricing_levels As System.Windows.Forms.CheckBox
    Friend WithEvents Label66 As System.Windows.Forms.Label
    Friend WithEvents mg_transferred_status As System.Windows.Forms.TextBox
    Friend WithEvents Label65 As System.Windows.Forms.Label
    Friend WithEvents uc_version As System.Windows.Forms.ComboBox
    Friend WithEvents Label67 As System.Windows.Forms.Label
    Friend WithEvents mg_store_id As System.Windows.Forms.TextBox
    Friend WithEvents mg_website_id As System.Windows.Forms.TextBox
    Friend WithEvents labStoreID As System.Windows.Forms.Label
    Friend WithEvents Label69 As System.Windows.Forms.Label
    Friend WithEvents btnSchedule As System.Windows.Forms.Button
    Friend WithEvents vendor_country As System.Windows.Forms.TextBox
    Friend WithEvents Label68 As System.Windows.Forms.Label
    Friend WithEvents vm_special_is_featured As System.Windows.Forms.CheckBox
    Friend WithEvents Label70 As System.Windows.Forms.Label
    Friend WithEvents enable_manufacturers As System.Windows.Forms.CheckBox
    Friend WithEvents mg_order_po_num As System.Windows.Forms.CheckBox
    Friend WithEvents customer_po_no As System.Windows.Forms.TextBox
    Friend WithEvents labCustPOField As System.Windows.Forms.Label
    Friend WithEvents adjust_timezone As System.Windows.Forms.CheckBox
    Friend WithEvents Label72 As System.Windows.Forms.Label
    Friend WithEvents mg_attribute_set_id As System.Windows.Forms.TextBox
    Friend WithEvents Label73 As System.Windows.Forms.Label
    Friend WithEvents item_update_desc As System.Windows.Forms.CheckBox
    Friend WithEvents labUpdateDescription As System.Windows.Forms.Label
    Friend WithEvents item_update_name As System.Windows.Forms.CheckBox
    Friend WithEvents labUpdateName As System.Windows.Forms.Label
    Friend WithEvents cart_type As System.Windows.Forms.ComboBox
    Friend WithEvents magento_version As System.Windows.Forms.ComboBox
    Friend WithEvents Label74 As System.Windows.Forms.Label
    Friend WithEvents os_order_po_num As System.Windows.Forms.CheckBox
    Friend WithEvents Label75 As System.Windows.Forms.Label
    Friend WithEvents mg_disable_inactive_products As System.Windows.Forms.CheckBox
    Friend WithEvents mg_default_sort_by As System.Windows.Forms.ComboBox
    Friend WithEvents Label77 As System.Windows.Forms.Label
    Friend WithEvents labUseOrderWarning As System.Windows.Forms.Label
    Friend WithEvents mg_use_order_no As System.Windows.Forms.CheckBox
    Friend WithEvents mg_sync_existing_product_categories As System.Windows.Forms.CheckBox
    Friend WithEvents multiuser_warning As System.Windows.Forms.CheckBox
    Friend WithEvents Label79 As System.Windows.Forms.Label
    Friend WithEvents mage_surcharge As System.Windows.Forms.CheckBox
    Friend WithEvents use_cust_vat As System.Windows.Forms.CheckBox
    Friend WithEvents tabCustomLists As System.Windows.Forms.TabPage
    Friend WithEvents lstCategories As System.Windows.Forms.ListBox
    Friend WithEvents lblCategories As System.Windows.Forms.Label
    Friend WithEvents lstPricingLevelNames As System.Windows.Forms.ListBox
    Friend WithEvents Label81 As System.Windows.Forms.Label
    Friend WithEvents Label82 As System.Windows.Forms.Label
    Friend WithEvents vm_add_date_to_slug As System.Windows.Forms.CheckBox
    Friend WithEvents vm_discount_as_group As System.Windows.Forms.CheckBox
    Friend WithEvents Label84 As System.Windows.Forms.Label
    Friend WithEvents mg_only_add_products As System.Windows.Forms.CheckBox
    Friend WithEvents vm_new_cust_to_group As System.Windows.Forms.CheckBox
    Friend WithEvents vm_reorder_cats As System.Windows.Forms.CheckBox
    Friend WithEvents accounting_product As System.Windows.Forms.ComboBox
    Friend WithEvents Label85 As System.Windows.Forms.Label
    Friend WithEvents mg_always_in_stock As System.Windows.Forms.CheckBox
    Friend WithEvents mg_prices_include_tax As System.Windows.Forms.CheckBox
    Friend WithEvents continuous_delay As System.Windows.Forms.ComboBox
    Friend WithEvents Label88 As System.Windows.Forms.Label
    Friend WithEvents Panel_WooCommerce As System.Windows.Forms.Panel
    Friend WithEvents Label97 As System.Windows.Forms.Label
    Friend WithEvents wc_user_order_no As System.Windows.Forms.CheckBox
    Friend WithEvents Label98 As System.Windows.Forms.Label
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents Label99 As System.Windows.Forms.Label
    Friend WithEvents wc_order_as_po As System.Windows.Forms.CheckBox
    Friend WithEvents Label103 As System.Windows.Forms.Label
    Friend WithEvents Label106 As System.Windows.Forms.Label
    Friend WithEvents Label107 As System.Windows.Forms.Label
    Friend WithEvents Label108 As System.Windows.Forms.Label
    Friend WithEvents wc_api_password As System.Windows.Forms.TextBox
    Friend WithEvents wc_api_key As System.Windows.Forms.TextBox
    Friend WithEvents wc_api_url As System.Windows.Forms.TextBox
    Friend WithEvents Label112 As System.Windows.Forms.Label
    Friend WithEvents Label113 As System.Windows.Forms.Label
    Friend WithEvents Label114 As System.Windows.Forms.Label
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents labSurchargeField As System.Windows.Forms.Label
    Friend WithEvents mg_update_status_on_success As System.Windows.Forms.CheckBox
    Friend WithEvents mg_surcharge_field As System.Windows.Forms.ComboBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents resize_images As System.Windows.Forms.CheckBox
    Friend WithEvents wc_transferred_status As System.Windows.Forms.TextBox
    Friend WithEvents wc_order_status As System.Windows.Forms.TextBox
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents Label71 As System.Windows.Forms.Label
    Friend WithEvents wc_http_password As System.Windows.Forms.TextBox
    Friend WithEvents wc_http_username As System.Windows.Forms.TextBox
    Friend WithEvents Label76 As System.Windows.Forms.Label
    Friend WithEvents wc_sync_existing_product_categories As System.Windows.Forms.CheckBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents mg_api_token As TextBox
    Friend WithEvents zc_zencart_header As TextBox
    Friend WithEvents Label24 As Label

    Public OptionsChanged As Boolean
End Class
