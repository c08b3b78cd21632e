<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLoggingOptions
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
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.grpPanel2 = New System.Windows.Forms.GroupBox()
        Me.btnBrowsePath = New System.Windows.Forms.Button()
        Me.log_path = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.replace_log = New JCS.ToggleSwitch()
        Me.lblFile = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.append_timestamp = New JCS.ToggleSwitch()
        Me.grpPanel3 = New System.Windows.Forms.GroupBox()
        Me.webhook_url = New System.Windows.Forms.TextBox()
        Me.recipients = New System.Windows.Forms.TextBox()
        Me.bot_password = New System.Windows.Forms.TextBox()
        Me.bot_app_password = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.lblSlack = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.grpPanel4 = New System.Windows.Forms.GroupBox()
        Me.teams_webhook_url = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblTeams = New System.Windows.Forms.Label()
        Me.log_to_db = New JCS.ToggleSwitch()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblLogging = New System.Windows.Forms.Label()
        Me.log_to_file = New JCS.ToggleSwitch()
        Me.log_to_slack = New JCS.ToggleSwitch()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.log_to_teams = New JCS.ToggleSwitch()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.grpPanel1 = New System.Windows.Forms.GroupBox()
        Me.grpPanel5 = New System.Windows.Forms.GroupBox()
        Me.cmdTest = New System.Windows.Forms.Button()
        Me.driver = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.port = New System.Windows.Forms.TextBox()
        Me.labMYSQLPort = New System.Windows.Forms.Label()
        Me.password = New System.Windows.Forms.TextBox()
        Me.labMYSQLPassword = New System.Windows.Forms.Label()
        Me.username = New System.Windows.Forms.TextBox()
        Me.labMYSQLUsername = New System.Windows.Forms.Label()
        Me.database = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.server = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.lblMySQL = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.use_mysql_db = New JCS.ToggleSwitch()
        Me.grpPanel2.SuspendLayout()
        Me.grpPanel3.SuspendLayout()
        Me.grpPanel4.SuspendLayout()
        Me.grpPanel1.SuspendLayout()
        Me.grpPanel5.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblTitle
        '
        Me.lblTitle.AutoSize = True
        Me.lblTitle.Font = New System.Drawing.Font("Calibri", 15.75!, System.Drawing.FontStyle.Bold)
        Me.lblTitle.Location = New System.Drawing.Point(15, 10)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(150, 26)
        Me.lblTitle.TabIndex = 39
        Me.lblTitle.Text = "Logging Options"
        '
        'btnOK
        '
        Me.btnOK.BackColor = System.Drawing.Color.LightSkyBlue
        Me.btnOK.FlatAppearance.BorderSize = 0
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOK.ForeColor = System.Drawing.Color.White
        Me.btnOK.Location = New System.Drawing.Point(632, 581)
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
        Me.btnCancel.Location = New System.Drawing.Point(757, 581)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(117, 25)
        Me.btnCancel.TabIndex = 68
        Me.btnCancel.Text = "C&ancel"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'grpPanel2
        '
        Me.grpPanel2.Controls.Add(Me.btnBrowsePath)
        Me.grpPanel2.Controls.Add(Me.log_path)
        Me.grpPanel2.Controls.Add(Me.Label6)
        Me.grpPanel2.Controls.Add(Me.Label7)
        Me.grpPanel2.Controls.Add(Me.replace_log)
        Me.grpPanel2.Controls.Add(Me.lblFile)
        Me.grpPanel2.Controls.Add(Me.Label9)
        Me.grpPanel2.Controls.Add(Me.append_timestamp)
        Me.grpPanel2.Location = New System.Drawing.Point(-1, 218)
        Me.grpPanel2.Name = "grpPanel2"
        Me.grpPanel2.Size = New System.Drawing.Size(888, 183)
        Me.grpPanel2.TabIndex = 69
        Me.grpPanel2.TabStop = False
        Me.grpPanel2.Tag = "File"
        Me.grpPanel2.Text = "grpPanel2"
        '
        'btnBrowsePath
        '
        Me.btnBrowsePath.Location = New System.Drawing.Point(384, 96)
        Me.btnBrowsePath.Name = "btnBrowsePath"
        Me.btnBrowsePath.Size = New System.Drawing.Size(29, 21)
        Me.btnBrowsePath.TabIndex = 67
        Me.btnBrowsePath.Text = "..."
        Me.btnBrowsePath.UseVisualStyleBackColor = True
        '
        'log_path
        '
        Me.log_path.Location = New System.Drawing.Point(150, 97)
        Me.log_path.Name = "log_path"
        Me.log_path.Size = New System.Drawing.Size(228, 20)
        Me.log_path.TabIndex = 66
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(25, 100)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(53, 13)
        Me.Label6.TabIndex = 59
        Me.Label6.Text = "Log Path:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(25, 75)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(71, 13)
        Me.Label7.TabIndex = 58
        Me.Label7.Text = "Replace Log:"
        '
        'replace_log
        '
        Me.replace_log.Location = New System.Drawing.Point(150, 72)
        Me.replace_log.Name = "replace_log"
        Me.replace_log.OffFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.replace_log.OnFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.replace_log.Size = New System.Drawing.Size(50, 19)
        Me.replace_log.TabIndex = 56
        '
        'lblFile
        '
        Me.lblFile.BackColor = System.Drawing.Color.DarkBlue
        Me.lblFile.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFile.ForeColor = System.Drawing.Color.White
        Me.lblFile.Location = New System.Drawing.Point(0, 0)
        Me.lblFile.Name = "lblFile"
        Me.lblFile.Size = New System.Drawing.Size(888, 21)
        Me.lblFile.TabIndex = 55
        Me.lblFile.Tag = ""
        Me.lblFile.Text = "File"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(25, 50)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(101, 13)
        Me.Label9.TabIndex = 37
        Me.Label9.Text = "Append Timestamp:"
        '
        'append_timestamp
        '
        Me.append_timestamp.Location = New System.Drawing.Point(150, 47)
        Me.append_timestamp.Name = "append_timestamp"
        Me.append_timestamp.OffFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.append_timestamp.OnFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.append_timestamp.Size = New System.Drawing.Size(50, 19)
        Me.append_timestamp.TabIndex = 38
        '
        'grpPanel3
        '
        Me.grpPanel3.Controls.Add(Me.webhook_url)
        Me.grpPanel3.Controls.Add(Me.recipients)
        Me.grpPanel3.Controls.Add(Me.bot_password)
        Me.grpPanel3.Controls.Add(Me.bot_app_password)
        Me.grpPanel3.Controls.Add(Me.Label10)
        Me.grpPanel3.Controls.Add(Me.Label11)
        Me.grpPanel3.Controls.Add(Me.Label12)
        Me.grpPanel3.Controls.Add(Me.lblSlack)
        Me.grpPanel3.Controls.Add(Me.Label14)
        Me.grpPanel3.Location = New System.Drawing.Point(0, 357)
        Me.grpPanel3.Name = "grpPanel3"
        Me.grpPanel3.Size = New System.Drawing.Size(888, 183)
        Me.grpPanel3.TabIndex = 70
        Me.grpPanel3.TabStop = False
        Me.grpPanel3.Tag = "Slack"
        Me.grpPanel3.Text = "grpPanel3"
        '
        'webhook_url
        '
        Me.webhook_url.Location = New System.Drawing.Point(149, 122)
        Me.webhook_url.Name = "webhook_url"
        Me.webhook_url.Size = New System.Drawing.Size(600, 20)
        Me.webhook_url.TabIndex = 64
        '
        'recipients
        '
        Me.recipients.Location = New System.Drawing.Point(150, 97)
        Me.recipients.Name = "recipients"
        Me.recipients.Size = New System.Drawing.Size(599, 20)
        Me.recipients.TabIndex = 63
        Me.recipients.Visible = False
        '
        'bot_password
        '
        Me.bot_password.Location = New System.Drawing.Point(150, 72)
        Me.bot_password.Name = "bot_password"
        Me.bot_password.Size = New System.Drawing.Size(599, 20)
        Me.bot_password.TabIndex = 62
        Me.bot_password.Visible = False
        '
        'bot_app_password
        '
        Me.bot_app_password.Location = New System.Drawing.Point(150, 47)
        Me.bot_app_password.Name = "bot_app_password"
        Me.bot_app_password.Size = New System.Drawing.Size(599, 20)
        Me.bot_app_password.TabIndex = 61
        Me.bot_app_password.Visible = False
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(25, 125)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(73, 13)
        Me.Label10.TabIndex = 60
        Me.Label10.Text = "Webhook Url:"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(25, 100)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(60, 13)
        Me.Label11.TabIndex = 59
        Me.Label11.Text = "Recipients:"
        Me.Label11.Visible = False
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(25, 75)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(75, 13)
        Me.Label12.TabIndex = 58
        Me.Label12.Text = "Bot Password:"
        Me.Label12.Visible = False
        '
        'lblSlack
        '
        Me.lblSlack.BackColor = System.Drawing.Color.DarkBlue
        Me.lblSlack.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSlack.ForeColor = System.Drawing.Color.White
        Me.lblSlack.Location = New System.Drawing.Point(0, 0)
        Me.lblSlack.Name = "lblSlack"
        Me.lblSlack.Size = New System.Drawing.Size(888, 21)
        Me.lblSlack.TabIndex = 55
        Me.lblSlack.Tag = ""
        Me.lblSlack.Text = "Slack"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(25, 50)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(97, 13)
        Me.Label14.TabIndex = 37
        Me.Label14.Text = "Bot App Password:"
        Me.Label14.Visible = False
        '
        'grpPanel4
        '
        Me.grpPanel4.Controls.Add(Me.teams_webhook_url)
        Me.grpPanel4.Controls.Add(Me.Label4)
        Me.grpPanel4.Controls.Add(Me.lblTeams)
        Me.grpPanel4.Location = New System.Drawing.Point(0, 496)
        Me.grpPanel4.Name = "grpPanel4"
        Me.grpPanel4.Size = New System.Drawing.Size(888, 183)
        Me.grpPanel4.TabIndex = 71
        Me.grpPanel4.TabStop = False
        Me.grpPanel4.Tag = "Teams"
        Me.grpPanel4.Text = "GroupBox1"
        '
        'teams_webhook_url
        '
        Me.teams_webhook_url.Location = New System.Drawing.Point(149, 47)
        Me.teams_webhook_url.Name = "teams_webhook_url"
        Me.teams_webhook_url.Size = New System.Drawing.Size(600, 20)
        Me.teams_webhook_url.TabIndex = 64
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(25, 50)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(73, 13)
        Me.Label4.TabIndex = 60
        Me.Label4.Text = "Webhook Url:"
        '
        'lblTeams
        '
        Me.lblTeams.BackColor = System.Drawing.Color.DarkBlue
        Me.lblTeams.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTeams.ForeColor = System.Drawing.Color.White
        Me.lblTeams.Location = New System.Drawing.Point(0, 0)
        Me.lblTeams.Name = "lblTeams"
        Me.lblTeams.Size = New System.Drawing.Size(888, 21)
        Me.lblTeams.TabIndex = 55
        Me.lblTeams.Tag = ""
        Me.lblTeams.Text = "Teams"
        '
        'log_to_db
        '
        Me.log_to_db.Location = New System.Drawing.Point(150, 47)
        Me.log_to_db.Name = "log_to_db"
        Me.log_to_db.OffFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.log_to_db.OnFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.log_to_db.Size = New System.Drawing.Size(50, 19)
        Me.log_to_db.TabIndex = 38
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(25, 50)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(89, 13)
        Me.Label1.TabIndex = 37
        Me.Label1.Text = "Log to Database:"
        '
        'lblLogging
        '
        Me.lblLogging.BackColor = System.Drawing.Color.DarkBlue
        Me.lblLogging.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLogging.ForeColor = System.Drawing.Color.White
        Me.lblLogging.Location = New System.Drawing.Point(0, 0)
        Me.lblLogging.Name = "lblLogging"
        Me.lblLogging.Size = New System.Drawing.Size(888, 21)
        Me.lblLogging.TabIndex = 55
        Me.lblLogging.Tag = ""
        Me.lblLogging.Text = "Logging"
        '
        'log_to_file
        '
        Me.log_to_file.Location = New System.Drawing.Point(150, 72)
        Me.log_to_file.Name = "log_to_file"
        Me.log_to_file.OffFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.log_to_file.OnFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.log_to_file.Size = New System.Drawing.Size(50, 19)
        Me.log_to_file.TabIndex = 56
        '
        'log_to_slack
        '
        Me.log_to_slack.Location = New System.Drawing.Point(150, 97)
        Me.log_to_slack.Name = "log_to_slack"
        Me.log_to_slack.OffFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.log_to_slack.OnFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.log_to_slack.Size = New System.Drawing.Size(50, 19)
        Me.log_to_slack.TabIndex = 57
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(25, 75)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(59, 13)
        Me.Label2.TabIndex = 58
        Me.Label2.Text = "Log to File:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(25, 100)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(70, 13)
        Me.Label3.TabIndex = 59
        Me.Label3.Text = "Log to Slack:"
        '
        'log_to_teams
        '
        Me.log_to_teams.Location = New System.Drawing.Point(150, 122)
        Me.log_to_teams.Name = "log_to_teams"
        Me.log_to_teams.OffFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.log_to_teams.OnFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.log_to_teams.Size = New System.Drawing.Size(50, 19)
        Me.log_to_teams.TabIndex = 60
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(25, 125)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(75, 13)
        Me.Label5.TabIndex = 61
        Me.Label5.Text = "Log to Teams:"
        '
        'grpPanel1
        '
        Me.grpPanel1.Controls.Add(Me.Label5)
        Me.grpPanel1.Controls.Add(Me.log_to_teams)
        Me.grpPanel1.Controls.Add(Me.Label3)
        Me.grpPanel1.Controls.Add(Me.Label2)
        Me.grpPanel1.Controls.Add(Me.log_to_slack)
        Me.grpPanel1.Controls.Add(Me.log_to_file)
        Me.grpPanel1.Controls.Add(Me.lblLogging)
        Me.grpPanel1.Controls.Add(Me.Label1)
        Me.grpPanel1.Controls.Add(Me.log_to_db)
        Me.grpPanel1.Location = New System.Drawing.Point(0, 50)
        Me.grpPanel1.Name = "grpPanel1"
        Me.grpPanel1.Size = New System.Drawing.Size(888, 183)
        Me.grpPanel1.TabIndex = 38
        Me.grpPanel1.TabStop = False
        Me.grpPanel1.Tag = ""
        Me.grpPanel1.Text = "grpPanel1"
        '
        'grpPanel5
        '
        Me.grpPanel5.Controls.Add(Me.cmdTest)
        Me.grpPanel5.Controls.Add(Me.driver)
        Me.grpPanel5.Controls.Add(Me.Label8)
        Me.grpPanel5.Controls.Add(Me.port)
        Me.grpPanel5.Controls.Add(Me.labMYSQLPort)
        Me.grpPanel5.Controls.Add(Me.password)
        Me.grpPanel5.Controls.Add(Me.labMYSQLPassword)
        Me.grpPanel5.Controls.Add(Me.username)
        Me.grpPanel5.Controls.Add(Me.labMYSQLUsername)
        Me.grpPanel5.Controls.Add(Me.database)
        Me.grpPanel5.Controls.Add(Me.Label13)
        Me.grpPanel5.Controls.Add(Me.server)
        Me.grpPanel5.Controls.Add(Me.Label17)
        Me.grpPanel5.Controls.Add(Me.lblMySQL)
        Me.grpPanel5.Controls.Add(Me.Label16)
        Me.grpPanel5.Controls.Add(Me.use_mysql_db)
        Me.grpPanel5.Location = New System.Drawing.Point(-1, 618)
        Me.grpPanel5.Name = "grpPanel5"
        Me.grpPanel5.Size = New System.Drawing.Size(888, 283)
        Me.grpPanel5.TabIndex = 72
        Me.grpPanel5.TabStop = False
        Me.grpPanel5.Tag = "MySQL"
        Me.grpPanel5.Text = "GroupBox1"
        '
        'cmdTest
        '
        Me.cmdTest.BackColor = System.Drawing.Color.LightSkyBlue
        Me.cmdTest.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdTest.ForeColor = System.Drawing.Color.White
        Me.cmdTest.Location = New System.Drawing.Point(575, 195)
        Me.cmdTest.Name = "cmdTest"
        Me.cmdTest.Size = New System.Drawing.Size(117, 25)
        Me.cmdTest.TabIndex = 68
        Me.cmdTest.Text = "Test Connection"
        Me.cmdTest.UseVisualStyleBackColor = False
        '
        'driver
        '
        Me.driver.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.driver.FormattingEnabled = True
        Me.driver.Location = New System.Drawing.Point(150, 197)
        Me.driver.Name = "driver"
        Me.driver.Size = New System.Drawing.Size(258, 21)
        Me.driver.TabIndex = 67
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(25, 200)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(38, 13)
        Me.Label8.TabIndex = 66
        Me.Label8.Text = "Driver:"
        '
        'port
        '
        Me.port.Location = New System.Drawing.Point(150, 172)
        Me.port.Name = "port"
        Me.port.Size = New System.Drawing.Size(55, 20)
        Me.port.TabIndex = 65
        '
        'labMYSQLPort
        '
        Me.labMYSQLPort.AutoSize = True
        Me.labMYSQLPort.Location = New System.Drawing.Point(25, 175)
        Me.labMYSQLPort.Name = "labMYSQLPort"
        Me.labMYSQLPort.Size = New System.Drawing.Size(29, 13)
        Me.labMYSQLPort.TabIndex = 64
        Me.labMYSQLPort.Text = "Port:"
        '
        'password
        '
        Me.password.Location = New System.Drawing.Point(150, 147)
        Me.password.Name = "password"
        Me.password.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.password.Size = New System.Drawing.Size(123, 20)
        Me.password.TabIndex = 63
        '
        'labMYSQLPassword
        '
        Me.labMYSQLPassword.AutoSize = True
        Me.labMYSQLPassword.Location = New System.Drawing.Point(25, 150)
        Me.labMYSQLPassword.Name = "labMYSQLPassword"
        Me.labMYSQLPassword.Size = New System.Drawing.Size(56, 13)
        Me.labMYSQLPassword.TabIndex = 62
        Me.labMYSQLPassword.Text = "Password:"
        '
        'username
        '
        Me.username.Location = New System.Drawing.Point(150, 122)
        Me.username.Name = "username"
        Me.username.Size = New System.Drawing.Size(122, 20)
        Me.username.TabIndex = 61
        '
        'labMYSQLUsername
        '
        Me.labMYSQLUsername.AutoSize = True
        Me.labMYSQLUsername.Location = New System.Drawing.Point(25, 125)
        Me.labMYSQLUsername.Name = "labMYSQLUsername"
        Me.labMYSQLUsername.Size = New System.Drawing.Size(58, 13)
        Me.labMYSQLUsername.TabIndex = 60
        Me.labMYSQLUsername.Text = "Username:"
        '
        'database
        '
        Me.database.Location = New System.Drawing.Point(150, 97)
        Me.database.Name = "database"
        Me.database.Size = New System.Drawing.Size(231, 20)
        Me.database.TabIndex = 59
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(25, 100)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(56, 13)
        Me.Label13.TabIndex = 58
        Me.Label13.Text = "Database:"
        '
        'server
        '
        Me.server.Location = New System.Drawing.Point(150, 72)
        Me.server.Name = "server"
        Me.server.Size = New System.Drawing.Size(231, 20)
        Me.server.TabIndex = 57
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(25, 75)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(41, 13)
        Me.Label17.TabIndex = 56
        Me.Label17.Text = "Server:"
        '
        'lblMySQL
        '
        Me.lblMySQL.BackColor = System.Drawing.Color.DarkBlue
        Me.lblMySQL.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMySQL.ForeColor = System.Drawing.Color.White
        Me.lblMySQL.Location = New System.Drawing.Point(0, 0)
        Me.lblMySQL.Name = "lblMySQL"
        Me.lblMySQL.Size = New System.Drawing.Size(888, 21)
        Me.lblMySQL.TabIndex = 55
        Me.lblMySQL.Tag = ""
        Me.lblMySQL.Text = "MySQL"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(25, 50)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(68, 13)
        Me.Label16.TabIndex = 37
        Me.Label16.Text = "Use Log DB:"
        '
        'use_mysql_db
        '
        Me.use_mysql_db.Location = New System.Drawing.Point(150, 47)
        Me.use_mysql_db.Name = "use_mysql_db"
        Me.use_mysql_db.OffFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.use_mysql_db.OnFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.use_mysql_db.Size = New System.Drawing.Size(50, 19)
        Me.use_mysql_db.TabIndex = 38
        '
        'frmLoggingOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(886, 918)
        Me.ControlBox = False
        Me.Controls.Add(Me.grpPanel5)
        Me.Controls.Add(Me.grpPanel4)
        Me.Controls.Add(Me.grpPanel3)
        Me.Controls.Add(Me.grpPanel2)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.grpPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmLoggingOptions"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Tag = "Logging"
        Me.grpPanel2.ResumeLayout(False)
        Me.grpPanel2.PerformLayout()
        Me.grpPanel3.ResumeLayout(False)
        Me.grpPanel3.PerformLayout()
        Me.grpPanel4.ResumeLayout(False)
        Me.grpPanel4.PerformLayout()
        Me.grpPanel1.ResumeLayout(False)
        Me.grpPanel1.PerformLayout()
        Me.grpPanel5.ResumeLayout(False)
        Me.grpPanel5.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents grpPanel2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents replace_log As JCS.ToggleSwitch
    Friend WithEvents lblFile As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents append_timestamp As JCS.ToggleSwitch
    Friend WithEvents grpPanel3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents lblSlack As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents webhook_url As System.Windows.Forms.TextBox
    Friend WithEvents recipients As System.Windows.Forms.TextBox
    Friend WithEvents bot_password As System.Windows.Forms.TextBox
    Friend WithEvents bot_app_password As System.Windows.Forms.TextBox
    Friend WithEvents btnBrowsePath As System.Windows.Forms.Button
    Friend WithEvents log_path As System.Windows.Forms.TextBox
    Friend WithEvents grpPanel4 As System.Windows.Forms.GroupBox
    Friend WithEvents teams_webhook_url As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblTeams As System.Windows.Forms.Label
    Friend WithEvents log_to_db As JCS.ToggleSwitch
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblLogging As System.Windows.Forms.Label
    Friend WithEvents log_to_file As JCS.ToggleSwitch
    Friend WithEvents log_to_slack As JCS.ToggleSwitch
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents log_to_teams As JCS.ToggleSwitch
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents grpPanel1 As System.Windows.Forms.GroupBox
    Friend WithEvents grpPanel5 As System.Windows.Forms.GroupBox
    Friend WithEvents lblMySQL As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents use_mysql_db As JCS.ToggleSwitch
    Friend WithEvents cmdTest As System.Windows.Forms.Button
    Friend WithEvents driver As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents port As System.Windows.Forms.TextBox
    Friend WithEvents labMYSQLPort As System.Windows.Forms.Label
    Friend WithEvents password As System.Windows.Forms.TextBox
    Friend WithEvents labMYSQLPassword As System.Windows.Forms.Label
    Friend WithEvents username As System.Windows.Forms.TextBox
    Friend WithEvents labMYSQLUsername As System.Windows.Forms.Label
    Friend WithEvents database As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents server As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
End Class
