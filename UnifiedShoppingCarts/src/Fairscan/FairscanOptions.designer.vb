Namespace Fairscan
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FairscanOptions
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
        Me.btnBrowseMDB = New System.Windows.Forms.Button()
        Me.Label71 = New System.Windows.Forms.Label()
        Me.password = New System.Windows.Forms.TextBox()
        Me.username = New System.Windows.Forms.TextBox()
        Me.Label76 = New System.Windows.Forms.Label()
        Me.mdb_file = New System.Windows.Forms.TextBox()
        Me.Label114 = New System.Windows.Forms.Label()
        Me.cmdTest = New System.Windows.Forms.Button()
        Me.lblConnection = New System.Windows.Forms.Label()
        Me.grpPanel3 = New System.Windows.Forms.GroupBox()
        Me.order_po_num = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.update_status_on_success = New System.Windows.Forms.ComboBox()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.lblSales = New System.Windows.Forms.Label()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.sync_all_customers = New System.Windows.Forms.ComboBox()
        Me.grpPanel2 = New System.Windows.Forms.GroupBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.lblCustomers = New System.Windows.Forms.Label()
        Me.licensee = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.grpPanel1.SuspendLayout()
        Me.grpPanel3.SuspendLayout()
        Me.grpPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpPanel1
        '
        Me.grpPanel1.BackColor = System.Drawing.Color.Transparent
        Me.grpPanel1.Controls.Add(Me.btnBrowseMDB)
        Me.grpPanel1.Controls.Add(Me.Label71)
        Me.grpPanel1.Controls.Add(Me.password)
        Me.grpPanel1.Controls.Add(Me.username)
        Me.grpPanel1.Controls.Add(Me.Label76)
        Me.grpPanel1.Controls.Add(Me.mdb_file)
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
        'btnBrowseMDB
        '
        Me.btnBrowseMDB.Location = New System.Drawing.Point(769, 44)
        Me.btnBrowseMDB.Name = "btnBrowseMDB"
        Me.btnBrowseMDB.Size = New System.Drawing.Size(25, 25)
        Me.btnBrowseMDB.TabIndex = 85
        Me.btnBrowseMDB.Text = "..."
        Me.btnBrowseMDB.UseVisualStyleBackColor = True
        '
        'Label71
        '
        Me.Label71.AutoSize = True
        Me.Label71.Location = New System.Drawing.Point(26, 76)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(58, 13)
        Me.Label71.TabIndex = 78
        Me.Label71.Text = "Username:"
        '
        'password
        '
        Me.password.Location = New System.Drawing.Point(150, 99)
        Me.password.Name = "password"
        Me.password.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.password.Size = New System.Drawing.Size(200, 20)
        Me.password.TabIndex = 77
        Me.ToolTip1.SetToolTip(Me.password, "Optional, only used if you need a http password in order to reach your site.  Th" & _
        "is is normally blank")
        '
        'username
        '
        Me.username.Location = New System.Drawing.Point(150, 73)
        Me.username.Name = "username"
        Me.username.Size = New System.Drawing.Size(200, 20)
        Me.username.TabIndex = 75
        Me.ToolTip1.SetToolTip(Me.username, "Optional, only used if you need a http username in order to reach your site.  Th" & _
        "is is normally blank")
        '
        'Label76
        '
        Me.Label76.AutoSize = True
        Me.Label76.Location = New System.Drawing.Point(28, 102)
        Me.Label76.Name = "Label76"
        Me.Label76.Size = New System.Drawing.Size(56, 13)
        Me.Label76.TabIndex = 76
        Me.Label76.Text = "Password:"
        '
        'mdb_file
        '
        Me.mdb_file.Location = New System.Drawing.Point(150, 47)
        Me.mdb_file.Name = "mdb_file"
        Me.mdb_file.Size = New System.Drawing.Size(613, 20)
        Me.mdb_file.TabIndex = 70
        Me.ToolTip1.SetToolTip(Me.mdb_file, "The website URL of your store, eg ""https://www.mystore.co.nz""")
        '
        'Label114
        '
        Me.Label114.AutoSize = True
        Me.Label114.Location = New System.Drawing.Point(25, 50)
        Me.Label114.Name = "Label114"
        Me.Label114.Size = New System.Drawing.Size(53, 13)
        Me.Label114.TabIndex = 69
        Me.Label114.Text = "MDB File:"
        '
        'cmdTest
        '
        Me.cmdTest.BackColor = System.Drawing.Color.LightSkyBlue
        Me.cmdTest.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdTest.ForeColor = System.Drawing.Color.White
        Me.cmdTest.Location = New System.Drawing.Point(646, 102)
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
        'grpPanel3
        '
        Me.grpPanel3.Controls.Add(Me.order_po_num)
        Me.grpPanel3.Controls.Add(Me.Label4)
        Me.grpPanel3.Controls.Add(Me.update_status_on_success)
        Me.grpPanel3.Controls.Add(Me.Label52)
        Me.grpPanel3.Controls.Add(Me.lblSales)
        Me.grpPanel3.Location = New System.Drawing.Point(0, 490)
        Me.grpPanel3.Name = "grpPanel3"
        Me.grpPanel3.Size = New System.Drawing.Size(888, 215)
        Me.grpPanel3.TabIndex = 5
        Me.grpPanel3.TabStop = False
        Me.grpPanel3.Tag = "Sales"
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
        'update_status_on_success
        '
        Me.update_status_on_success.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.update_status_on_success.FormattingEnabled = True
        Me.update_status_on_success.Location = New System.Drawing.Point(150, 97)
        Me.update_status_on_success.Name = "update_status_on_success"
        Me.update_status_on_success.Size = New System.Drawing.Size(48, 21)
        Me.update_status_on_success.TabIndex = 65
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Location = New System.Drawing.Point(25, 100)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(104, 13)
        Me.Label52.TabIndex = 64
        Me.Label52.Text = "Update on Success:"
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
        Me.lblTitle.Size = New System.Drawing.Size(153, 26)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.Text = "Fairscan Options"
        '
        'ToolTip1
        '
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
        'grpPanel2
        '
        Me.grpPanel2.Controls.Add(Me.licensee)
        Me.grpPanel2.Controls.Add(Me.Label1)
        Me.grpPanel2.Controls.Add(Me.sync_all_customers)
        Me.grpPanel2.Controls.Add(Me.Label18)
        Me.grpPanel2.Controls.Add(Me.lblCustomers)
        Me.grpPanel2.Location = New System.Drawing.Point(-1, 273)
        Me.grpPanel2.Name = "grpPanel2"
        Me.grpPanel2.Size = New System.Drawing.Size(888, 215)
        Me.grpPanel2.TabIndex = 8
        Me.grpPanel2.TabStop = False
        Me.grpPanel2.Tag = "Customers"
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
        'licensee
        '
        Me.licensee.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.licensee.FormattingEnabled = True
        Me.licensee.Location = New System.Drawing.Point(151, 74)
        Me.licensee.Name = "licensee"
        Me.licensee.Size = New System.Drawing.Size(48, 21)
        Me.licensee.TabIndex = 69
        Me.ToolTip1.SetToolTip(Me.licensee, "If you are using a surcharge module you can enable it here")
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(25, 77)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(53, 13)
        Me.Label1.TabIndex = 68
        Me.Label1.Text = "Licensee:"
        '
        'FairscanOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(886, 740)
        Me.ControlBox = False
        Me.Controls.Add(Me.grpPanel2)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.grpPanel3)
        Me.Controls.Add(Me.grpPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FairscanOptions"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Tag = "Fairscan"
        Me.grpPanel1.ResumeLayout(False)
        Me.grpPanel1.PerformLayout()
        Me.grpPanel3.ResumeLayout(False)
        Me.grpPanel3.PerformLayout()
        Me.grpPanel2.ResumeLayout(False)
        Me.grpPanel2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents grpPanel1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblConnection As System.Windows.Forms.Label
    Friend WithEvents grpPanel3 As System.Windows.Forms.GroupBox
    Friend WithEvents lblSales As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents cmdTest As System.Windows.Forms.Button
    Friend WithEvents Label71 As System.Windows.Forms.Label
    Friend WithEvents password As System.Windows.Forms.TextBox
    Friend WithEvents username As System.Windows.Forms.TextBox
    Friend WithEvents Label76 As System.Windows.Forms.Label
    Friend WithEvents mdb_file As System.Windows.Forms.TextBox
    Friend WithEvents Label114 As System.Windows.Forms.Label
    Friend WithEvents update_status_on_success As System.Windows.Forms.ComboBox
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents order_po_num As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents grpPanel2 As System.Windows.Forms.GroupBox
    Friend WithEvents sync_all_customers As System.Windows.Forms.ComboBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents lblCustomers As System.Windows.Forms.Label
    Friend WithEvents btnBrowseMDB As System.Windows.Forms.Button
    Friend WithEvents licensee As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
End Namespace
