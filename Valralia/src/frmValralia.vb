#Region "Imports"
Imports RalleBex
Imports System.Threading
Imports Microsoft.Win32
Imports Microsoft.Win32.TaskScheduler
Imports System.text
Imports System.Web
Imports ADODB
Imports System.Net.Mail
Imports ComponentOwl
Imports CookComputing.XmlRpc
Imports MYOB.AccountRight.SDK
Imports MYOB.AccountRight.SDK.Contracts
Imports MYOB.AccountRight.SDK.Contracts.Sale
Imports MYOB.AccountRight.SDK.Services
Imports MYOB.AccountRight.SDK.Services.Sale
Imports MYOB.AccountRight.SDK.Services.Contact
Imports MYOB.AccountRight.SDK.Services.Inventory
Imports MYOB.AccountRight.SDK.Communication
Imports PrisaVel.Lists
Imports PrisaVel
Imports Newtonsoft.Json
#End Region
Partial Public Class frmValralia
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code"
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmValralia))
        Me.imgSrc = New System.Windows.Forms.ImageList(Me.components)
        Me.imgDestination = New System.Windows.Forms.ImageList(Me.components)
        Me.btnHome = New System.Windows.Forms.Button()
        Me.hlpValralia = New System.Windows.Forms.HelpProvider()
        Me.btnMoreOptions = New System.Windows.Forms.Button()
        Me.btnLoginLogin = New System.Windows.Forms.Button()
        Me.btnLoginForgotPassword = New System.Windows.Forms.Button()
        Me.btnLoginCreateAccount = New System.Windows.Forms.Button()
        Me.btnSyncNow = New System.Windows.Forms.Button()
        Me.btnQuickSyncNow = New System.Windows.Forms.Button()
        Me.btnUpdates = New System.Windows.Forms.Button()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.lblVersion = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblUpdateVersion = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblSubscription = New System.Windows.Forms.ToolStripStatusLabel()
        Me.btnProfile = New System.Windows.Forms.Button()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.labApplication = New System.Windows.Forms.Label()
        Me.tabPages = New System.Windows.Forms.TabControl()
        Me.tabSync = New System.Windows.Forms.TabPage()
        Me.oldlsvStatus = New System.Windows.Forms.ListView()
        Me.imgProgress = New System.Windows.Forms.ImageList(Me.components)
        Me.tabOptions = New System.Windows.Forms.TabPage()
        Me.tabUpdates = New System.Windows.Forms.TabPage()
        Me.tabProfile = New System.Windows.Forms.TabPage()
        Me.tabHome = New System.Windows.Forms.TabPage()
        Me.btnHelp = New System.Windows.Forms.Button()
        Me.labUpgradeWarning = New System.Windows.Forms.Label()
        Me.btnSync = New System.Windows.Forms.Button()
        Me.TimerStart = New System.Windows.Forms.Timer(Me.components)
        Me.tmrDelay = New System.Windows.Forms.Timer(Me.components)
        Me.lblProfile = New System.Windows.Forms.Label()
        Me.PictureBox5 = New System.Windows.Forms.PictureBox()
        Me.pnlSync = New System.Windows.Forms.Panel()
        Me.btnContinuous = New System.Windows.Forms.Button()
        Me.btnQuickSync = New System.Windows.Forms.Button()
        Me.btnFullSync = New System.Windows.Forms.Button()
        Me.pnlStatus = New System.Windows.Forms.Panel()
        Me.picProcess = New System.Windows.Forms.PictureBox()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.labTaskProgress = New System.Windows.Forms.Label()
        Me.lblStatusTaskOutput = New System.Windows.Forms.Label()
        Me.lblStatusProcessName = New System.Windows.Forms.Label()
        Me.prgTaskProgress = New System.Windows.Forms.ProgressBar()
        Me.pnlSyncSummary = New System.Windows.Forms.Panel()
        Me.pic_accounting_connect = New System.Windows.Forms.PictureBox()
        Me.pic_cart_connect = New System.Windows.Forms.PictureBox()
        Me.picTransferDirection = New System.Windows.Forms.PictureBox()
        Me.picAccounting = New System.Windows.Forms.PictureBox()
        Me.picCart = New System.Windows.Forms.PictureBox()
        Me.lsvSyncTasks = New ComponentOwl.BetterListView.BetterListView()
        Me.pnlHome = New System.Windows.Forms.Panel()
        Me.pnlHomeButtons = New System.Windows.Forms.Panel()
        Me.labHomeProfile = New System.Windows.Forms.Label()
        Me.labHomeVersion = New System.Windows.Forms.Label()
        Me.labHomeAppTitle = New System.Windows.Forms.Label()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.picHomeLogo = New System.Windows.Forms.PictureBox()
        Me.lblHomeSubscriptionStatus = New System.Windows.Forms.Label()
        Me.lblHomeRenewLink = New System.Windows.Forms.Label()
        Me.pnlProfile = New System.Windows.Forms.Panel()
        Me.pnlUpdates = New System.Windows.Forms.Panel()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.lblSubscriptionWarning = New System.Windows.Forms.Label()
        Me.lblSupportAlert = New System.Windows.Forms.Label()
        Me.btnUpdate = New System.Windows.Forms.Button()
        Me.labInstructions = New System.Windows.Forms.Label()
        Me.lab_version = New System.Windows.Forms.Label()
        Me.labStatus = New System.Windows.Forms.Label()
        Me.labUpdateCaption = New System.Windows.Forms.Label()
        Me.pnlOptions = New System.Windows.Forms.Panel()
        Me.pnlOptionsLog = New System.Windows.Forms.Panel()
        Me.picButtonOptionsLog = New System.Windows.Forms.PictureBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.picIconOptionLog = New System.Windows.Forms.PictureBox()
        Me.pnlOptionsCustom = New System.Windows.Forms.Panel()
        Me.picButtonOptionsCustom = New System.Windows.Forms.PictureBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.picIconOptionCustom = New System.Windows.Forms.PictureBox()
        Me.pnlOptionsAccounting = New System.Windows.Forms.Panel()
        Me.picButtonOptionsAccounting = New System.Windows.Forms.PictureBox()
        Me.picAccountingOption = New System.Windows.Forms.PictureBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.picIconOptionAccounting = New System.Windows.Forms.PictureBox()
        Me.pnlOptionsCart = New System.Windows.Forms.Panel()
        Me.picButtonOptionsCart = New System.Windows.Forms.PictureBox()
        Me.picCartOption = New System.Windows.Forms.PictureBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.picIconOptionCart = New System.Windows.Forms.PictureBox()
        Me.pnlOptionsGeneral = New System.Windows.Forms.Panel()
        Me.picButtonOptionsGeneral = New System.Windows.Forms.PictureBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.labGeneralOptions = New System.Windows.Forms.Label()
        Me.picIconOptionGeneral = New System.Windows.Forms.PictureBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.labOptionsTitle = New System.Windows.Forms.Label()
        Me.btnOptionPanel = New System.Windows.Forms.Button()
        Me.pnlCurrentUser = New System.Windows.Forms.Panel()
        Me.picLogin = New System.Windows.Forms.PictureBox()
        Me.lblUser = New System.Windows.Forms.Label()
        Me.pnlLogin = New System.Windows.Forms.Panel()
        Me.login_password = New System.Windows.Forms.TextBox()
        Me.login_username = New System.Windows.Forms.TextBox()
        Me.labLoginPassword = New System.Windows.Forms.Label()
        Me.labLoginUsername = New System.Windows.Forms.Label()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.tmrUpdateDelay = New System.Windows.Forms.Timer(Me.components)
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.btnExit = New System.Windows.Forms.Button()
        Me.StatusStrip1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPages.SuspendLayout()
        Me.tabSync.SuspendLayout()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSync.SuspendLayout()
        Me.pnlStatus.SuspendLayout()
        CType(Me.picProcess, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSyncSummary.SuspendLayout()
        CType(Me.pic_accounting_connect, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pic_cart_connect, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picTransferDirection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picAccounting, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picCart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lsvSyncTasks, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlHome.SuspendLayout()
        Me.pnlHomeButtons.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picHomeLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlUpdates.SuspendLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlOptions.SuspendLayout()
        Me.pnlOptionsLog.SuspendLayout()
        CType(Me.picButtonOptionsLog, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picIconOptionLog, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlOptionsCustom.SuspendLayout()
        CType(Me.picButtonOptionsCustom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picIconOptionCustom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlOptionsAccounting.SuspendLayout()
        CType(Me.picButtonOptionsAccounting, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picAccountingOption, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picIconOptionAccounting, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlOptionsCart.SuspendLayout()
        CType(Me.picButtonOptionsCart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picCartOption, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picIconOptionCart, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlOptionsGeneral.SuspendLayout()
        CType(Me.picButtonOptionsGeneral, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picIconOptionGeneral, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlCurrentUser.SuspendLayout()
        CType(Me.picLogin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlLogin.SuspendLayout()
        Me.SuspendLayout()
        '
        'imgSrc
        '
        Me.imgSrc.ImageStream = CType(resources.GetObject("imgSrc.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgSrc.TransparentColor = System.Drawing.Color.Transparent
        Me.imgSrc.Images.SetKeyName(0, "ubercart.png")
        Me.imgSrc.Images.SetKeyName(1, "cart_logo_blue_big.png")
        Me.imgSrc.Images.SetKeyName(2, "oscommerce.png")
        Me.imgSrc.Images.SetKeyName(3, "magento.png")
        Me.imgSrc.Images.SetKeyName(4, "zencart.png")
        Me.imgSrc.Images.SetKeyName(5, "opencart.png")
        Me.imgSrc.Images.SetKeyName(6, "cart_fairscan_ico.png")
        '
        'imgDestination
        '
        Me.imgDestination.ImageStream = CType(resources.GetObject("imgDestination.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgDestination.TransparentColor = System.Drawing.Color.Transparent
        Me.imgDestination.Images.SetKeyName(0, "MYOB_sm.png")
        Me.imgDestination.Images.SetKeyName(1, "accountright2011.png")
        '
        'btnHome
        '
        Me.btnHome.BackColor = System.Drawing.Color.Transparent
        Me.btnHome.FlatAppearance.BorderSize = 0
        Me.btnHome.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnHome.Font = New System.Drawing.Font("Calibri", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnHome.Image = My.Resources.Resources.home32grey
        Me.btnHome.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnHome.Location = New System.Drawing.Point(1, 78)
        Me.btnHome.Name = "btnHome"
        Me.btnHome.Size = New System.Drawing.Size(_CONST_LEFT_PANEL_WIDTH, 40)
        Me.btnHome.TabIndex = 1
        Me.btnHome.Text = "Home"
        Me.btnHome.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnHome.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnHome.UseVisualStyleBackColor = False
        '
        'hlpValralia
        '
        Me.hlpValralia.HelpNamespace = ""
        '
        'btnMoreOptions
        '
        Me.btnMoreOptions.BackColor = System.Drawing.Color.LightSkyBlue
        Me.btnMoreOptions.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMoreOptions.ForeColor = System.Drawing.Color.White
        Me.btnMoreOptions.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnMoreOptions.Location = New System.Drawing.Point(23, 398)
        Me.btnMoreOptions.Name = "btnMoreOptions"
        Me.hlpValralia.SetShowHelp(Me.btnMoreOptions, True)
        Me.btnMoreOptions.Size = New System.Drawing.Size(117, 25)
        Me.btnMoreOptions.TabIndex = 19
        Me.btnMoreOptions.Text = "More Options"
        Me.btnMoreOptions.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnMoreOptions.UseVisualStyleBackColor = False
        '
        'btnLoginLogin
        '
        Me.btnLoginLogin.BackColor = System.Drawing.Color.Gray
        Me.btnLoginLogin.Enabled = False
        Me.btnLoginLogin.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnLoginLogin.ForeColor = System.Drawing.Color.White
        Me.btnLoginLogin.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnLoginLogin.Location = New System.Drawing.Point(24, 84)
        Me.btnLoginLogin.Name = "btnLoginLogin"
        Me.hlpValralia.SetShowHelp(Me.btnLoginLogin, True)
        Me.btnLoginLogin.Size = New System.Drawing.Size(117, 25)
        Me.btnLoginLogin.TabIndex = 31
        Me.btnLoginLogin.Text = "Login"
        Me.btnLoginLogin.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnLoginLogin.UseVisualStyleBackColor = False
        '
        'btnLoginForgotPassword
        '
        Me.btnLoginForgotPassword.BackColor = System.Drawing.Color.LightSkyBlue
        Me.btnLoginForgotPassword.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnLoginForgotPassword.ForeColor = System.Drawing.Color.White
        Me.btnLoginForgotPassword.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnLoginForgotPassword.Location = New System.Drawing.Point(147, 84)
        Me.btnLoginForgotPassword.Name = "btnLoginForgotPassword"
        Me.hlpValralia.SetShowHelp(Me.btnLoginForgotPassword, True)
        Me.btnLoginForgotPassword.Size = New System.Drawing.Size(117, 25)
        Me.btnLoginForgotPassword.TabIndex = 32
        Me.btnLoginForgotPassword.Text = "Forgot Password"
        Me.btnLoginForgotPassword.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnLoginForgotPassword.UseVisualStyleBackColor = False
        '
        'btnLoginCreateAccount
        '
        Me.btnLoginCreateAccount.BackColor = System.Drawing.Color.LightSkyBlue
        Me.btnLoginCreateAccount.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnLoginCreateAccount.ForeColor = System.Drawing.Color.White
        Me.btnLoginCreateAccount.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnLoginCreateAccount.Location = New System.Drawing.Point(270, 84)
        Me.btnLoginCreateAccount.Name = "btnLoginCreateAccount"
        Me.hlpValralia.SetShowHelp(Me.btnLoginCreateAccount, True)
        Me.btnLoginCreateAccount.Size = New System.Drawing.Size(117, 25)
        Me.btnLoginCreateAccount.TabIndex = 33
        Me.btnLoginCreateAccount.Text = "Create Account"
        Me.btnLoginCreateAccount.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnLoginCreateAccount.UseVisualStyleBackColor = False
        '
        'btnSyncNow
        '
        Me.btnSyncNow.BackColor = System.Drawing.Color.LightSkyBlue
        Me.btnSyncNow.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSyncNow.ForeColor = System.Drawing.Color.White
        Me.btnSyncNow.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnSyncNow.Location = New System.Drawing.Point(75, 8)
        Me.btnSyncNow.Name = "btnSyncNow"
        Me.hlpValralia.SetShowHelp(Me.btnSyncNow, True)
        Me.btnSyncNow.Size = New System.Drawing.Size(117, 25)
        Me.btnSyncNow.TabIndex = 32
        Me.btnSyncNow.Text = "Run Sync"
        Me.btnSyncNow.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnSyncNow.UseVisualStyleBackColor = False
        '
        'btnQuickSyncNow
        '
        Me.btnQuickSyncNow.BackColor = System.Drawing.Color.LightSkyBlue
        Me.btnQuickSyncNow.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnQuickSyncNow.ForeColor = System.Drawing.Color.White
        Me.btnQuickSyncNow.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnQuickSyncNow.Location = New System.Drawing.Point(225, 8)
        Me.btnQuickSyncNow.Name = "btnQuickSyncNow"
        Me.hlpValralia.SetShowHelp(Me.btnQuickSyncNow, True)
        Me.btnQuickSyncNow.Size = New System.Drawing.Size(117, 25)
        Me.btnQuickSyncNow.TabIndex = 31
        Me.btnQuickSyncNow.Text = "Run &Quick Sync"
        Me.btnQuickSyncNow.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnQuickSyncNow.UseVisualStyleBackColor = False
        '
        'btnUpdates
        '
        Me.btnUpdates.BackColor = System.Drawing.Color.Transparent
        Me.btnUpdates.FlatAppearance.BorderSize = 0
        Me.btnUpdates.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnUpdates.Font = New System.Drawing.Font("Calibri", 15.75!)
        Me.btnUpdates.Image = My.Resources.Resources.update32grey
        Me.btnUpdates.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUpdates.Location = New System.Drawing.Point(1, 158)
        Me.btnUpdates.Name = "btnUpdates"
        Me.btnUpdates.Size = New System.Drawing.Size(_CONST_LEFT_PANEL_WIDTH, 40)
        Me.btnUpdates.TabIndex = 3
        Me.btnUpdates.Text = "Updates"
        Me.btnUpdates.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUpdates.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnUpdates.UseVisualStyleBackColor = False
        '
        'StatusStrip1
        '
        Me.StatusStrip1.BackColor = System.Drawing.Color.Transparent
        Me.StatusStrip1.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblVersion, Me.lblUpdateVersion, Me.lblSubscription})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 1087)
        Me.StatusStrip1.Margin = New System.Windows.Forms.Padding(1)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(2122, 24)
        Me.StatusStrip1.TabIndex = 14
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'lblVersion
        '
        Me.lblVersion.AutoSize = False
        Me.lblVersion.BackColor = System.Drawing.Color.Transparent
        Me.lblVersion.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVersion.ForeColor = System.Drawing.Color.FromArgb(CType(CType(120, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(135, Byte), Integer))
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(_VERSION_DEFAULT_LABEL_WIDTH, 19)
        Me.lblVersion.Text = "Version 4.0.0.0"
        Me.lblVersion.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblUpdateVersion
        '
        Me.lblUpdateVersion.AutoSize = False
        Me.lblUpdateVersion.IsLink = True
        Me.lblUpdateVersion.LinkBehavior = System.Windows.Forms.LinkBehavior.NeverUnderline
        Me.lblUpdateVersion.LinkColor = System.Drawing.Color.FromArgb(CType(CType(44, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(112, Byte), Integer))
        Me.lblUpdateVersion.Name = "lblUpdateVersion"
        Me.lblUpdateVersion.Size = New System.Drawing.Size(650, 19)
        Me.lblUpdateVersion.Text = "You are running the latest version"
        Me.lblUpdateVersion.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSubscription
        '
        Me.lblSubscription.AutoSize = False
        Me.lblSubscription.IsLink = True
        Me.lblSubscription.LinkBehavior = System.Windows.Forms.LinkBehavior.NeverUnderline
        Me.lblSubscription.LinkColor = System.Drawing.Color.Red
        Me.lblSubscription.Name = "lblSubscription"
        Me.lblSubscription.Size = New System.Drawing.Size(_SUBSCRIPTION_DEFAULT_UPDATE_LABEL_WIDTH, 19)
        Me.lblSubscription.Text = "Not Logged In"
        Me.lblSubscription.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnProfile
        '
        Me.btnProfile.BackColor = System.Drawing.Color.Transparent
        Me.btnProfile.FlatAppearance.BorderSize = 0
        Me.btnProfile.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnProfile.Font = New System.Drawing.Font("Calibri", 15.75!)
        Me.btnProfile.Image = My.Resources.Resources.profile32grey
        Me.btnProfile.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnProfile.Location = New System.Drawing.Point(1, 198)
        Me.btnProfile.Name = "btnProfile"
        Me.btnProfile.Size = New System.Drawing.Size(_CONST_LEFT_PANEL_WIDTH, 40)
        Me.btnProfile.TabIndex = 4
        Me.btnProfile.Text = "&Profile"
        Me.btnProfile.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnProfile.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnProfile.UseVisualStyleBackColor = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.tornevio_logo_sm_transparent
        Me.PictureBox1.Location = New System.Drawing.Point(50, 513)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(134, 68)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 14
        Me.PictureBox1.TabStop = False
        '
        'labApplication
        '
        Me.labApplication.BackColor = System.Drawing.Color.Transparent
        Me.labApplication.Font = New System.Drawing.Font("Calibri", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labApplication.ForeColor = System.Drawing.Color.FromArgb(CType(CType(120, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(130, Byte), Integer))
        Me.labApplication.Location = New System.Drawing.Point(90, 21)
        Me.labApplication.Name = "labApplication"
        Me.labApplication.Padding = New System.Windows.Forms.Padding(20, 0, 0, 0)
        Me.labApplication.Size = New System.Drawing.Size(142, 20)
        Me.labApplication.TabIndex = 0
        Me.labApplication.Text = "VALRALIA"
        Me.labApplication.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tabPages
        '
        Me.tabPages.Appearance = System.Windows.Forms.TabAppearance.Buttons
        Me.tabPages.Controls.Add(Me.tabSync)
        Me.tabPages.Controls.Add(Me.tabOptions)
        Me.tabPages.Controls.Add(Me.tabUpdates)
        Me.tabPages.Controls.Add(Me.tabProfile)
        Me.tabPages.Controls.Add(Me.tabHome)
        Me.tabPages.ItemSize = New System.Drawing.Size(0, 1)
        Me.tabPages.Location = New System.Drawing.Point(135, 378)
        Me.tabPages.Margin = New System.Windows.Forms.Padding(0)
        Me.tabPages.Name = "tabPages"
        Me.tabPages.Padding = New System.Drawing.Point(0, 0)
        Me.tabPages.SelectedIndex = 0
        Me.tabPages.Size = New System.Drawing.Size(650, 450)
        Me.tabPages.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.tabPages.TabIndex = 9
        '
        'tabSync
        '
        Me.tabSync.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.tabSync.Controls.Add(Me.oldlsvStatus)
        Me.tabSync.Location = New System.Drawing.Point(4, 5)
        Me.tabSync.Name = "tabSync"
        Me.tabSync.Padding = New System.Windows.Forms.Padding(3)
        Me.tabSync.Size = New System.Drawing.Size(642, 441)
        Me.tabSync.TabIndex = 1
        Me.tabSync.Text = "tabSync"
        '
        'oldlsvStatus
        '
        Me.oldlsvStatus.BackColor = System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(244, Byte), Integer), CType(CType(244, Byte), Integer))
        Me.oldlsvStatus.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.oldlsvStatus.HideSelection = False
        Me.oldlsvStatus.Location = New System.Drawing.Point(50, 300)
        Me.oldlsvStatus.Name = "oldlsvStatus"
        Me.oldlsvStatus.Size = New System.Drawing.Size(880, 173)
        Me.oldlsvStatus.SmallImageList = Me.imgProgress
        Me.oldlsvStatus.TabIndex = 10
        Me.oldlsvStatus.UseCompatibleStateImageBehavior = False
        Me.oldlsvStatus.View = System.Windows.Forms.View.List
        '
        'imgProgress
        '
        Me.imgProgress.ImageStream = CType(resources.GetObject("imgProgress.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgProgress.TransparentColor = System.Drawing.Color.Transparent
        Me.imgProgress.Images.SetKeyName(0, "status_pending.png")
        Me.imgProgress.Images.SetKeyName(1, "status_syncing.png")
        Me.imgProgress.Images.SetKeyName(2, "status_ok.png")
        Me.imgProgress.Images.SetKeyName(3, "status_skipped.png")
        Me.imgProgress.Images.SetKeyName(4, "import_16.png")
        Me.imgProgress.Images.SetKeyName(5, "status_error.png")
        '
        'tabOptions
        '
        Me.tabOptions.BackColor = System.Drawing.Color.White
        Me.tabOptions.Location = New System.Drawing.Point(4, 5)
        Me.tabOptions.Name = "tabOptions"
        Me.tabOptions.Padding = New System.Windows.Forms.Padding(3)
        Me.tabOptions.Size = New System.Drawing.Size(642, 441)
        Me.tabOptions.TabIndex = 2
        Me.tabOptions.Text = "tabOptions"
        '
        'tabUpdates
        '
        Me.tabUpdates.BackColor = System.Drawing.Color.White
        Me.tabUpdates.Location = New System.Drawing.Point(4, 5)
        Me.tabUpdates.Name = "tabUpdates"
        Me.tabUpdates.Size = New System.Drawing.Size(642, 441)
        Me.tabUpdates.TabIndex = 3
        Me.tabUpdates.Text = "tabUpdates"
        '
        'tabProfile
        '
        Me.tabProfile.BackColor = System.Drawing.Color.White
        Me.tabProfile.Location = New System.Drawing.Point(4, 5)
        Me.tabProfile.Name = "tabProfile"
        Me.tabProfile.Size = New System.Drawing.Size(642, 441)
        Me.tabProfile.TabIndex = 4
        Me.tabProfile.Text = "tabProfile"
        '
        'tabHome
        '
        Me.tabHome.BackColor = System.Drawing.Color.White
        Me.tabHome.Location = New System.Drawing.Point(4, 5)
        Me.tabHome.Margin = New System.Windows.Forms.Padding(0)
        Me.tabHome.Name = "tabHome"
        Me.tabHome.Size = New System.Drawing.Size(642, 441)
        Me.tabHome.TabIndex = 0
        Me.tabHome.Text = "tabHome"
        '
        'btnHelp
        '
        Me.btnHelp.BackColor = System.Drawing.Color.Transparent
        Me.btnHelp.FlatAppearance.BorderSize = 0
        Me.btnHelp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnHelp.Font = New System.Drawing.Font("Calibri", 15.75!)
        Me.btnHelp.Image = My.Resources.Resources.help32grey
        Me.btnHelp.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnHelp.Location = New System.Drawing.Point(1, 278)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(_CONST_LEFT_PANEL_WIDTH, 40)
        Me.btnHelp.TabIndex = 6
        Me.btnHelp.Text = "Help"
        Me.btnHelp.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnHelp.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnHelp.UseVisualStyleBackColor = False
        '
        'labUpgradeWarning
        '
        Me.labUpgradeWarning.Location = New System.Drawing.Point(127, 45)
        Me.labUpgradeWarning.Name = "labUpgradeWarning"
        Me.labUpgradeWarning.Size = New System.Drawing.Size(35, 379)
        Me.labUpgradeWarning.TabIndex = 8
        Me.labUpgradeWarning.Text = " "
        '
        'btnSync
        '
        Me.btnSync.BackColor = System.Drawing.Color.Transparent
        Me.btnSync.FlatAppearance.BorderSize = 0
        Me.btnSync.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSync.Font = New System.Drawing.Font("Calibri", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSync.Image = My.Resources.Resources.sync32grey
        Me.btnSync.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSync.Location = New System.Drawing.Point(1, 118)
        Me.btnSync.Name = "btnSync"
        Me.btnSync.Size = New System.Drawing.Size(_CONST_LEFT_PANEL_WIDTH, 40)
        Me.btnSync.TabIndex = 2
        Me.btnSync.Text = "Sync"
        Me.btnSync.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSync.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSync.UseVisualStyleBackColor = False
        '
        'tmrDelay
        '
        Me.tmrDelay.Interval = 60000
        '
        'lblProfile
        '
        Me.lblProfile.AutoSize = True
        Me.lblProfile.Font = New System.Drawing.Font("Calibri", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProfile.ForeColor = System.Drawing.Color.FromArgb(CType(CType(120, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(135, Byte), Integer))
        Me.lblProfile.Location = New System.Drawing.Point(239, 21)
        Me.lblProfile.Name = "lblProfile"
        Me.lblProfile.Size = New System.Drawing.Size(213, 23)
        Me.lblProfile.TabIndex = 15
        Me.lblProfile.Text = "Profile: www.shop.example"
        '
        'PictureBox5
        '
        Me.PictureBox5.Image = My.Resources.Resources.valralia_simple_64
        Me.PictureBox5.Location = New System.Drawing.Point(12, 9)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(64, 48)
        Me.PictureBox5.TabIndex = 16
        Me.PictureBox5.TabStop = False
        '
        'pnlSync
        '
        Me.pnlSync.BackColor = System.Drawing.Color.Transparent
        Me.pnlSync.Controls.Add(Me.btnContinuous)
        Me.pnlSync.Controls.Add(Me.btnQuickSync)
        Me.pnlSync.Controls.Add(Me.btnFullSync)
        Me.pnlSync.Controls.Add(Me.pnlStatus)
        Me.pnlSync.Controls.Add(Me.pnlSyncSummary)
        Me.pnlSync.Controls.Add(Me.lsvSyncTasks)
        Me.pnlSync.Location = New System.Drawing.Point(235, 78)
        Me.pnlSync.Name = "pnlSync"
        Me.pnlSync.Size = New System.Drawing.Size(888, 508)
        Me.pnlSync.TabIndex = 17
        Me.pnlSync.Visible = False
        '
        'btnContinuous
        '
        Me.btnContinuous.BackColor = System.Drawing.Color.ForestGreen
        Me.btnContinuous.FlatAppearance.BorderSize = 0
        Me.btnContinuous.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnContinuous.ForeColor = System.Drawing.Color.White
        Me.btnContinuous.Location = New System.Drawing.Point(469, 478)
        Me.btnContinuous.Name = "btnContinuous"
        Me.btnContinuous.Size = New System.Drawing.Size(117, 25)
        Me.btnContinuous.TabIndex = 26
        Me.btnContinuous.Text = "&Continuous Sync"
        Me.btnContinuous.UseVisualStyleBackColor = False
        '
        'btnQuickSync
        '
        Me.btnQuickSync.BackColor = System.Drawing.Color.LightSkyBlue
        Me.btnQuickSync.FlatAppearance.BorderSize = 0
        Me.btnQuickSync.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnQuickSync.ForeColor = System.Drawing.Color.White
        Me.btnQuickSync.Location = New System.Drawing.Point(594, 478)
        Me.btnQuickSync.Name = "btnQuickSync"
        Me.btnQuickSync.Size = New System.Drawing.Size(117, 25)
        Me.btnQuickSync.TabIndex = 25
        Me.btnQuickSync.Text = "&Quick Sync"
        Me.btnQuickSync.UseVisualStyleBackColor = False
        '
        'btnFullSync
        '
        Me.btnFullSync.BackColor = System.Drawing.Color.LightSkyBlue
        Me.btnFullSync.FlatAppearance.BorderSize = 0
        Me.btnFullSync.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnFullSync.ForeColor = System.Drawing.Color.White
        Me.btnFullSync.Location = New System.Drawing.Point(719, 478)
        Me.btnFullSync.Name = "btnFullSync"
        Me.btnFullSync.Size = New System.Drawing.Size(117, 25)
        Me.btnFullSync.TabIndex = 24
        Me.btnFullSync.Text = "&Full Sync"
        Me.btnFullSync.UseVisualStyleBackColor = False
        '
        'pnlStatus
        '
        Me.pnlStatus.BackColor = System.Drawing.Color.White
        Me.pnlStatus.Controls.Add(Me.picProcess)
        Me.pnlStatus.Controls.Add(Me.btnCancel)
        Me.pnlStatus.Controls.Add(Me.labTaskProgress)
        Me.pnlStatus.Controls.Add(Me.lblStatusTaskOutput)
        Me.pnlStatus.Controls.Add(Me.lblStatusProcessName)
        Me.pnlStatus.Controls.Add(Me.prgTaskProgress)
        Me.pnlStatus.Location = New System.Drawing.Point(0, 120)
        Me.pnlStatus.Name = "pnlStatus"
        Me.pnlStatus.Size = New System.Drawing.Size(888, 151)
        Me.pnlStatus.TabIndex = 23
        Me.pnlStatus.Visible = False
        '
        'picProcess
        '
        Me.picProcess.Image = My.Resources.Resources.dollarbag48grey
        Me.picProcess.Location = New System.Drawing.Point(15, 16)
        Me.picProcess.Name = "picProcess"
        Me.picProcess.Size = New System.Drawing.Size(48, 48)
        Me.picProcess.TabIndex = 19
        Me.picProcess.TabStop = False
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.Color.LightSkyBlue
        Me.btnCancel.FlatAppearance.BorderSize = 0
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.ForeColor = System.Drawing.Color.White
        Me.btnCancel.Image = My.Resources.Resources.cross32white
        Me.btnCancel.Location = New System.Drawing.Point(791, 75)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(45, 45)
        Me.btnCancel.TabIndex = 18
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'labTaskProgress
        '
        Me.labTaskProgress.AutoSize = True
        Me.labTaskProgress.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labTaskProgress.ForeColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.labTaskProgress.Location = New System.Drawing.Point(77, 92)
        Me.labTaskProgress.Name = "labTaskProgress"
        Me.labTaskProgress.Size = New System.Drawing.Size(93, 14)
        Me.labTaskProgress.TabIndex = 17
        Me.labTaskProgress.Text = "{current_status}"
        '
        'lblStatusTaskOutput
        '
        Me.lblStatusTaskOutput.AutoSize = True
        Me.lblStatusTaskOutput.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatusTaskOutput.Location = New System.Drawing.Point(76, 71)
        Me.lblStatusTaskOutput.Name = "lblStatusTaskOutput"
        Me.lblStatusTaskOutput.Size = New System.Drawing.Size(104, 19)
        Me.lblStatusTaskOutput.TabIndex = 16
        Me.lblStatusTaskOutput.Text = "{current task}"
        '
        'lblStatusProcessName
        '
        Me.lblStatusProcessName.AutoSize = True
        Me.lblStatusProcessName.Font = New System.Drawing.Font("Calibri", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatusProcessName.Location = New System.Drawing.Point(76, 20)
        Me.lblStatusProcessName.Name = "lblStatusProcessName"
        Me.lblStatusProcessName.Size = New System.Drawing.Size(148, 23)
        Me.lblStatusProcessName.TabIndex = 15
        Me.lblStatusProcessName.Text = "{current_process}"
        '
        'prgTaskProgress
        '
        Me.prgTaskProgress.BackColor = System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(244, Byte), Integer), CType(CType(244, Byte), Integer))
        Me.prgTaskProgress.ForeColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(170, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.prgTaskProgress.Location = New System.Drawing.Point(79, 110)
        Me.prgTaskProgress.Name = "prgTaskProgress"
        Me.prgTaskProgress.Size = New System.Drawing.Size(688, 10)
        Me.prgTaskProgress.Step = 1
        Me.prgTaskProgress.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.prgTaskProgress.TabIndex = 14
        '
        'pnlSyncSummary
        '
        Me.pnlSyncSummary.Controls.Add(Me.pic_accounting_connect)
        Me.pnlSyncSummary.Controls.Add(Me.pic_cart_connect)
        Me.pnlSyncSummary.Controls.Add(Me.picTransferDirection)
        Me.pnlSyncSummary.Controls.Add(Me.picAccounting)
        Me.pnlSyncSummary.Controls.Add(Me.picCart)
        Me.pnlSyncSummary.Location = New System.Drawing.Point(0, 0)
        Me.pnlSyncSummary.Name = "pnlSyncSummary"
        Me.pnlSyncSummary.Size = New System.Drawing.Size(888, 112)
        Me.pnlSyncSummary.TabIndex = 20
        '
        'pic_accounting_connect
        '
        Me.pic_accounting_connect.Image = My.Resources.Resources.plugs
        Me.pic_accounting_connect.Location = New System.Drawing.Point(697, 28)
        Me.pic_accounting_connect.Name = "pic_accounting_connect"
        Me.pic_accounting_connect.Size = New System.Drawing.Size(120, 64)
        Me.pic_accounting_connect.TabIndex = 4
        Me.pic_accounting_connect.TabStop = False
        Me.pic_accounting_connect.Visible = False
        '
        'pic_cart_connect
        '
        Me.pic_cart_connect.Image = My.Resources.Resources.plugs
        Me.pic_cart_connect.Location = New System.Drawing.Point(66, 28)
        Me.pic_cart_connect.Name = "pic_cart_connect"
        Me.pic_cart_connect.Size = New System.Drawing.Size(120, 64)
        Me.pic_cart_connect.TabIndex = 3
        Me.pic_cart_connect.TabStop = False
        Me.pic_cart_connect.Visible = False
        '
        'picTransferDirection
        '
        Me.picTransferDirection.Image = My.Resources.Resources.transfer_direction_both
        Me.picTransferDirection.Location = New System.Drawing.Point(384, 28)
        Me.picTransferDirection.Name = "picTransferDirection"
        Me.picTransferDirection.Size = New System.Drawing.Size(120, 64)
        Me.picTransferDirection.TabIndex = 2
        Me.picTransferDirection.TabStop = False
        '
        'picAccounting
        '
        Me.picAccounting.Location = New System.Drawing.Point(567, 28)
        Me.picAccounting.Name = "picAccounting"
        Me.picAccounting.Size = New System.Drawing.Size(120, 64)
        Me.picAccounting.TabIndex = 1
        Me.picAccounting.TabStop = False
        '
        'picCart
        '
        Me.picCart.Location = New System.Drawing.Point(196, 28)
        Me.picCart.Name = "picCart"
        Me.picCart.Size = New System.Drawing.Size(120, 64)
        Me.picCart.TabIndex = 0
        Me.picCart.TabStop = False
        '
        'lsvSyncTasks
        '
        Me.lsvSyncTasks.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.lsvSyncTasks.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lsvSyncTasks.Font = New System.Drawing.Font("Calibri", 12.0!)
        Me.lsvSyncTasks.FontItems = New System.Drawing.Font("Calibri", 12.0!)
        Me.lsvSyncTasks.ImageList = Me.imgProgress
        Me.lsvSyncTasks.Location = New System.Drawing.Point(79, 277)
        Me.lsvSyncTasks.Name = "lsvSyncTasks"
        Me.lsvSyncTasks.Size = New System.Drawing.Size(757, 194)
        Me.lsvSyncTasks.TabIndex = 27
        Me.lsvSyncTasks.TileSize = New System.Drawing.Size(216, 28)
        Me.lsvSyncTasks.View = ComponentOwl.BetterListView.BetterListViewView.Tile
        Me.lsvSyncTasks.VScrollBarDisplayMode = ComponentOwl.BetterListView.BetterListViewScrollBarDisplayMode.Never
        '
        'pnlHome
        '
        Me.pnlHome.Controls.Add(Me.pnlHomeButtons)
        Me.pnlHome.Controls.Add(Me.labHomeProfile)
        Me.pnlHome.Controls.Add(Me.labHomeVersion)
        Me.pnlHome.Controls.Add(Me.labHomeAppTitle)
        Me.pnlHome.Controls.Add(Me.PictureBox2)
        Me.pnlHome.Controls.Add(Me.picHomeLogo)
        Me.pnlHome.Controls.Add(Me.lblHomeSubscriptionStatus)
        Me.pnlHome.Controls.Add(Me.lblHomeRenewLink)
        Me.pnlHome.Location = New System.Drawing.Point(1152, 120)
        Me.pnlHome.Name = "pnlHome"
        Me.pnlHome.Size = New System.Drawing.Size(888, 548)
        Me.pnlHome.TabIndex = 18
        '
        'pnlHomeButtons
        '
        Me.pnlHomeButtons.Controls.Add(Me.btnSyncNow)
        Me.pnlHomeButtons.Controls.Add(Me.btnQuickSyncNow)
        Me.pnlHomeButtons.Location = New System.Drawing.Point(236, 319)
        Me.pnlHomeButtons.Name = "pnlHomeButtons"
        Me.pnlHomeButtons.Size = New System.Drawing.Size(417, 41)
        Me.pnlHomeButtons.TabIndex = 31
        '
        'labHomeProfile
        '
        Me.labHomeProfile.AutoSize = True
        Me.labHomeProfile.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labHomeProfile.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.labHomeProfile.Location = New System.Drawing.Point(20, 60)
        Me.labHomeProfile.Name = "labHomeProfile"
        Me.labHomeProfile.Size = New System.Drawing.Size(62, 24)
        Me.labHomeProfile.TabIndex = 29
        Me.labHomeProfile.Text = "Profile"
        Me.labHomeProfile.Visible = False
        '
        'labHomeVersion
        '
        Me.labHomeVersion.Font = New System.Drawing.Font("Calibri", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labHomeVersion.Location = New System.Drawing.Point(0, 212)
        Me.labHomeVersion.Name = "labHomeVersion"
        Me.labHomeVersion.Size = New System.Drawing.Size(888, 26)
        Me.labHomeVersion.TabIndex = 28
        Me.labHomeVersion.Text = "Version"
        Me.labHomeVersion.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'labHomeAppTitle
        '
        Me.labHomeAppTitle.AutoSize = True
        Me.labHomeAppTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labHomeAppTitle.Location = New System.Drawing.Point(20, 12)
        Me.labHomeAppTitle.Name = "labHomeAppTitle"
        Me.labHomeAppTitle.Size = New System.Drawing.Size(88, 16)
        Me.labHomeAppTitle.TabIndex = 27
        Me.labHomeAppTitle.Text = "labAppTitle"
        Me.labHomeAppTitle.Visible = False
        '
        'PictureBox2
        '
        Me.PictureBox2.ErrorImage = My.Resources.Resources.usllogo
        Me.PictureBox2.Image = My.Resources.Resources.tornevio_logo_sm_transparent
        Me.PictureBox2.InitialImage = My.Resources.Resources.usllogo
        Me.PictureBox2.Location = New System.Drawing.Point(712, 409)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(164, 97)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox2.TabIndex = 26
        Me.PictureBox2.TabStop = False
        Me.PictureBox2.Visible = False
        '
        'picHomeLogo
        '
        Me.picHomeLogo.Image = My.Resources.Resources.cart256x256
        Me.picHomeLogo.Location = New System.Drawing.Point(378, 68)
        Me.picHomeLogo.Name = "picHomeLogo"
        Me.picHomeLogo.Size = New System.Drawing.Size(132, 130)
        Me.picHomeLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picHomeLogo.TabIndex = 25
        Me.picHomeLogo.TabStop = False
        '
        'lblHomeSubscriptionStatus
        '
        Me.lblHomeSubscriptionStatus.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblHomeSubscriptionStatus.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHomeSubscriptionStatus.Location = New System.Drawing.Point(0, 248)
        Me.lblHomeSubscriptionStatus.Name = "lblHomeSubscriptionStatus"
        Me.lblHomeSubscriptionStatus.Size = New System.Drawing.Size(888, 33)
        Me.lblHomeSubscriptionStatus.TabIndex = 24
        Me.lblHomeSubscriptionStatus.Text = "<Subscription Status>"
        Me.lblHomeSubscriptionStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblHomeRenewLink
        '
        Me.lblHomeRenewLink.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHomeRenewLink.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.lblHomeRenewLink.Location = New System.Drawing.Point(0, 283)
        Me.lblHomeRenewLink.Name = "lblHomeRenewLink"
        Me.lblHomeRenewLink.Size = New System.Drawing.Size(888, 33)
        Me.lblHomeRenewLink.TabIndex = 23
        Me.lblHomeRenewLink.Text = "Click Here to purchase a new Subscription"
        Me.lblHomeRenewLink.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlProfile
        '
        Me.pnlProfile.Location = New System.Drawing.Point(95, 407)
        Me.pnlProfile.Name = "pnlProfile"
        Me.pnlProfile.Size = New System.Drawing.Size(200, 100)
        Me.pnlProfile.TabIndex = 20
        '
        'pnlUpdates
        '
        Me.pnlUpdates.Controls.Add(Me.PictureBox3)
        Me.pnlUpdates.Controls.Add(Me.lblSubscriptionWarning)
        Me.pnlUpdates.Controls.Add(Me.lblSupportAlert)
        Me.pnlUpdates.Controls.Add(Me.btnUpdate)
        Me.pnlUpdates.Controls.Add(Me.labInstructions)
        Me.pnlUpdates.Controls.Add(Me.lab_version)
        Me.pnlUpdates.Controls.Add(Me.labStatus)
        Me.pnlUpdates.Controls.Add(Me.labUpdateCaption)
        Me.pnlUpdates.Location = New System.Drawing.Point(1158, 481)
        Me.pnlUpdates.Name = "pnlUpdates"
        Me.pnlUpdates.Size = New System.Drawing.Size(548, 286)
        Me.pnlUpdates.TabIndex = 21
        '
        'PictureBox3
        '
        Me.PictureBox3.Image = My.Resources.Resources.updateapp
        Me.PictureBox3.Location = New System.Drawing.Point(355, 22)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(180, 164)
        Me.PictureBox3.TabIndex = 22
        Me.PictureBox3.TabStop = False
        '
        'lblSubscriptionWarning
        '
        Me.lblSubscriptionWarning.BackColor = System.Drawing.Color.Transparent
        Me.lblSubscriptionWarning.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSubscriptionWarning.ForeColor = System.Drawing.Color.Red
        Me.lblSubscriptionWarning.Location = New System.Drawing.Point(15, 228)
        Me.lblSubscriptionWarning.Name = "lblSubscriptionWarning"
        Me.lblSubscriptionWarning.Size = New System.Drawing.Size(393, 56)
        Me.lblSubscriptionWarning.TabIndex = 21
        Me.lblSubscriptionWarning.Text = "A valid subscription is required to run any version of Valralia that is 4.0.0 or la" &
    "ter."
        '
        'lblSupportAlert
        '
        Me.lblSupportAlert.BackColor = System.Drawing.Color.Transparent
        Me.lblSupportAlert.Location = New System.Drawing.Point(15, 189)
        Me.lblSupportAlert.Name = "lblSupportAlert"
        Me.lblSupportAlert.Size = New System.Drawing.Size(363, 39)
        Me.lblSupportAlert.TabIndex = 20
        Me.lblSupportAlert.Text = "Because you have a valid support agreement you are able to run the latest version" &
    " of Valralia"
        '
        'btnUpdate
        '
        Me.btnUpdate.BackColor = System.Drawing.Color.LightSkyBlue
        Me.btnUpdate.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnUpdate.ForeColor = System.Drawing.Color.White
        Me.btnUpdate.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnUpdate.Location = New System.Drawing.Point(18, 145)
        Me.btnUpdate.Name = "btnUpdate"
        Me.btnUpdate.Size = New System.Drawing.Size(117, 25)
        Me.btnUpdate.TabIndex = 19
        Me.btnUpdate.Text = "Update"
        Me.btnUpdate.UseVisualStyleBackColor = False
        '
        'labInstructions
        '
        Me.labInstructions.BackColor = System.Drawing.Color.Transparent
        Me.labInstructions.Location = New System.Drawing.Point(14, 109)
        Me.labInstructions.Name = "labInstructions"
        Me.labInstructions.Size = New System.Drawing.Size(302, 33)
        Me.labInstructions.TabIndex = 18
        Me.labInstructions.Text = "Please go to https://www.vendor.example and download the latest version."
        '
        'lab_version
        '
        Me.lab_version.AutoSize = True
        Me.lab_version.BackColor = System.Drawing.Color.Transparent
        Me.lab_version.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_version.Location = New System.Drawing.Point(14, 78)
        Me.lab_version.Name = "lab_version"
        Me.lab_version.Size = New System.Drawing.Size(51, 16)
        Me.lab_version.TabIndex = 17
        Me.lab_version.Text = "0.0.0.0"
        '
        'labStatus
        '
        Me.labStatus.AutoSize = True
        Me.labStatus.BackColor = System.Drawing.Color.Transparent
        Me.labStatus.Location = New System.Drawing.Point(14, 49)
        Me.labStatus.Name = "labStatus"
        Me.labStatus.Size = New System.Drawing.Size(211, 13)
        Me.labStatus.TabIndex = 16
        Me.labStatus.Text = "There is a new version of Valralia available:"
        '
        'labUpdateCaption
        '
        Me.labUpdateCaption.AutoSize = True
        Me.labUpdateCaption.BackColor = System.Drawing.Color.Transparent
        Me.labUpdateCaption.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labUpdateCaption.Location = New System.Drawing.Point(14, 16)
        Me.labUpdateCaption.Name = "labUpdateCaption"
        Me.labUpdateCaption.Size = New System.Drawing.Size(145, 20)
        Me.labUpdateCaption.TabIndex = 15
        Me.labUpdateCaption.Text = "Update Available"
        '
        'pnlOptions
        '
        Me.pnlOptions.Controls.Add(Me.pnlOptionsLog)
        Me.pnlOptions.Controls.Add(Me.pnlOptionsCustom)
        Me.pnlOptions.Controls.Add(Me.pnlOptionsAccounting)
        Me.pnlOptions.Controls.Add(Me.pnlOptionsCart)
        Me.pnlOptions.Controls.Add(Me.pnlOptionsGeneral)
        Me.pnlOptions.Controls.Add(Me.Button1)
        Me.pnlOptions.Controls.Add(Me.btnMoreOptions)
        Me.pnlOptions.Controls.Add(Me.labOptionsTitle)
        Me.pnlOptions.Location = New System.Drawing.Point(1152, 729)
        Me.pnlOptions.Name = "pnlOptions"
        Me.pnlOptions.Size = New System.Drawing.Size(888, 548)
        Me.pnlOptions.TabIndex = 22
        '
        'pnlOptionsLog
        '
        Me.pnlOptionsLog.Controls.Add(Me.picButtonOptionsLog)
        Me.pnlOptionsLog.Controls.Add(Me.Label9)
        Me.pnlOptionsLog.Controls.Add(Me.Label10)
        Me.pnlOptionsLog.Controls.Add(Me.picIconOptionLog)
        Me.pnlOptionsLog.Location = New System.Drawing.Point(0, 350)
        Me.pnlOptionsLog.Name = "pnlOptionsLog"
        Me.pnlOptionsLog.Size = New System.Drawing.Size(888, 75)
        Me.pnlOptionsLog.TabIndex = 25
        '
        'picButtonOptionsLog
        '
        Me.picButtonOptionsLog.Image = My.Resources.Resources.gears_32
        Me.picButtonOptionsLog.Location = New System.Drawing.Point(806, 28)
        Me.picButtonOptionsLog.Name = "picButtonOptionsLog"
        Me.picButtonOptionsLog.Size = New System.Drawing.Size(32, 32)
        Me.picButtonOptionsLog.TabIndex = 26
        Me.picButtonOptionsLog.TabStop = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.Label9.Location = New System.Drawing.Point(68, 46)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(150, 14)
        Me.Label9.TabIndex = 23
        Me.Label9.Text = "Configure the Error Logging"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(67, 12)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(90, 19)
        Me.Label10.TabIndex = 22
        Me.Label10.Text = "Log Options"
        '
        'picIconOptionLog
        '
        Me.picIconOptionLog.Image = My.Resources.Resources.clipboard_48_gray
        Me.picIconOptionLog.Location = New System.Drawing.Point(6, 12)
        Me.picIconOptionLog.Name = "picIconOptionLog"
        Me.picIconOptionLog.Size = New System.Drawing.Size(48, 48)
        Me.picIconOptionLog.TabIndex = 20
        Me.picIconOptionLog.TabStop = False
        '
        'pnlOptionsCustom
        '
        Me.pnlOptionsCustom.Controls.Add(Me.picButtonOptionsCustom)
        Me.pnlOptionsCustom.Controls.Add(Me.Label7)
        Me.pnlOptionsCustom.Controls.Add(Me.Label8)
        Me.pnlOptionsCustom.Controls.Add(Me.picIconOptionCustom)
        Me.pnlOptionsCustom.Location = New System.Drawing.Point(0, 275)
        Me.pnlOptionsCustom.Name = "pnlOptionsCustom"
        Me.pnlOptionsCustom.Size = New System.Drawing.Size(888, 75)
        Me.pnlOptionsCustom.TabIndex = 24
        '
        'picButtonOptionsCustom
        '
        Me.picButtonOptionsCustom.Image = My.Resources.Resources.gears_32
        Me.picButtonOptionsCustom.Location = New System.Drawing.Point(806, 28)
        Me.picButtonOptionsCustom.Name = "picButtonOptionsCustom"
        Me.picButtonOptionsCustom.Size = New System.Drawing.Size(32, 32)
        Me.picButtonOptionsCustom.TabIndex = 26
        Me.picButtonOptionsCustom.TabStop = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.Label7.Location = New System.Drawing.Point(68, 46)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(183, 14)
        Me.Label7.TabIndex = 23
        Me.Label7.Text = "Configure the Custom Extensions"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(67, 12)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(117, 19)
        Me.Label8.TabIndex = 22
        Me.Label8.Text = "Custom Options"
        '
        'picIconOptionCustom
        '
        Me.picIconOptionCustom.Image = My.Resources.Resources.plus48
        Me.picIconOptionCustom.Location = New System.Drawing.Point(6, 12)
        Me.picIconOptionCustom.Name = "picIconOptionCustom"
        Me.picIconOptionCustom.Size = New System.Drawing.Size(48, 48)
        Me.picIconOptionCustom.TabIndex = 20
        Me.picIconOptionCustom.TabStop = False
        '
        'pnlOptionsAccounting
        '
        Me.pnlOptionsAccounting.Controls.Add(Me.picButtonOptionsAccounting)
        Me.pnlOptionsAccounting.Controls.Add(Me.picAccountingOption)
        Me.pnlOptionsAccounting.Controls.Add(Me.Label5)
        Me.pnlOptionsAccounting.Controls.Add(Me.Label6)
        Me.pnlOptionsAccounting.Controls.Add(Me.picIconOptionAccounting)
        Me.pnlOptionsAccounting.Location = New System.Drawing.Point(0, 200)
        Me.pnlOptionsAccounting.Name = "pnlOptionsAccounting"
        Me.pnlOptionsAccounting.Size = New System.Drawing.Size(888, 75)
        Me.pnlOptionsAccounting.TabIndex = 23
        '
        'picButtonOptionsAccounting
        '
        Me.picButtonOptionsAccounting.Image = My.Resources.Resources.gears_32
        Me.picButtonOptionsAccounting.Location = New System.Drawing.Point(806, 28)
        Me.picButtonOptionsAccounting.Name = "picButtonOptionsAccounting"
        Me.picButtonOptionsAccounting.Size = New System.Drawing.Size(32, 32)
        Me.picButtonOptionsAccounting.TabIndex = 26
        Me.picButtonOptionsAccounting.TabStop = False
        '
        'picAccountingOption
        '
        Me.picAccountingOption.Image = My.Resources.Resources.select_icon
        Me.picAccountingOption.Location = New System.Drawing.Point(390, 4)
        Me.picAccountingOption.Name = "picAccountingOption"
        Me.picAccountingOption.Size = New System.Drawing.Size(120, 64)
        Me.picAccountingOption.TabIndex = 25
        Me.picAccountingOption.TabStop = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(68, 46)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(180, 14)
        Me.Label5.TabIndex = 23
        Me.Label5.Text = "Configure the Accounting System"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(67, 12)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(143, 19)
        Me.Label6.TabIndex = 22
        Me.Label6.Text = "Accounting Options"
        '
        'picIconOptionAccounting
        '
        Me.picIconOptionAccounting.Image = My.Resources.Resources.dollarbag48grey
        Me.picIconOptionAccounting.Location = New System.Drawing.Point(6, 12)
        Me.picIconOptionAccounting.Name = "picIconOptionAccounting"
        Me.picIconOptionAccounting.Size = New System.Drawing.Size(48, 48)
        Me.picIconOptionAccounting.TabIndex = 20
        Me.picIconOptionAccounting.TabStop = False
        '
        'pnlOptionsCart
        '
        Me.pnlOptionsCart.Controls.Add(Me.picButtonOptionsCart)
        Me.pnlOptionsCart.Controls.Add(Me.picCartOption)
        Me.pnlOptionsCart.Controls.Add(Me.Label3)
        Me.pnlOptionsCart.Controls.Add(Me.Label4)
        Me.pnlOptionsCart.Controls.Add(Me.picIconOptionCart)
        Me.pnlOptionsCart.Location = New System.Drawing.Point(0, 125)
        Me.pnlOptionsCart.Name = "pnlOptionsCart"
        Me.pnlOptionsCart.Size = New System.Drawing.Size(888, 75)
        Me.pnlOptionsCart.TabIndex = 22
        '
        'picButtonOptionsCart
        '
        Me.picButtonOptionsCart.Image = My.Resources.Resources.gears_32
        Me.picButtonOptionsCart.Location = New System.Drawing.Point(806, 28)
        Me.picButtonOptionsCart.Name = "picButtonOptionsCart"
        Me.picButtonOptionsCart.Size = New System.Drawing.Size(32, 32)
        Me.picButtonOptionsCart.TabIndex = 27
        Me.picButtonOptionsCart.TabStop = False
        Me.picButtonOptionsCart.Visible = False
        '
        'picCartOption
        '
        Me.picCartOption.Image = My.Resources.Resources.select_icon
        Me.picCartOption.Location = New System.Drawing.Point(390, 5)
        Me.picCartOption.Name = "picCartOption"
        Me.picCartOption.Size = New System.Drawing.Size(120, 64)
        Me.picCartOption.TabIndex = 26
        Me.picCartOption.TabStop = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(68, 46)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(156, 14)
        Me.Label3.TabIndex = 23
        Me.Label3.Text = "Configure the Shopping Cart"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(67, 12)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(94, 19)
        Me.Label4.TabIndex = 22
        Me.Label4.Text = "Cart Options"
        '
        'picIconOptionCart
        '
        Me.picIconOptionCart.Image = CType(resources.GetObject("picIconOptionCart.Image"), System.Drawing.Image)
        Me.picIconOptionCart.Location = New System.Drawing.Point(6, 12)
        Me.picIconOptionCart.Name = "picIconOptionCart"
        Me.picIconOptionCart.Size = New System.Drawing.Size(48, 48)
        Me.picIconOptionCart.TabIndex = 20
        Me.picIconOptionCart.TabStop = False
        '
        'pnlOptionsGeneral
        '
        Me.pnlOptionsGeneral.Controls.Add(Me.picButtonOptionsGeneral)
        Me.pnlOptionsGeneral.Controls.Add(Me.Label1)
        Me.pnlOptionsGeneral.Controls.Add(Me.labGeneralOptions)
        Me.pnlOptionsGeneral.Controls.Add(Me.picIconOptionGeneral)
        Me.pnlOptionsGeneral.Location = New System.Drawing.Point(0, 50)
        Me.pnlOptionsGeneral.Name = "pnlOptionsGeneral"
        Me.pnlOptionsGeneral.Size = New System.Drawing.Size(888, 75)
        Me.pnlOptionsGeneral.TabIndex = 21
        '
        'picButtonOptionsGeneral
        '
        Me.picButtonOptionsGeneral.Image = My.Resources.Resources.gears_32
        Me.picButtonOptionsGeneral.Location = New System.Drawing.Point(806, 28)
        Me.picButtonOptionsGeneral.Name = "picButtonOptionsGeneral"
        Me.picButtonOptionsGeneral.Size = New System.Drawing.Size(32, 32)
        Me.picButtonOptionsGeneral.TabIndex = 25
        Me.picButtonOptionsGeneral.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(68, 46)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(364, 14)
        Me.Label1.TabIndex = 23
        Me.Label1.Text = "Setup basic options and turn on and off individual sync processes"
        '
        'labGeneralOptions
        '
        Me.labGeneralOptions.AutoSize = True
        Me.labGeneralOptions.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labGeneralOptions.Location = New System.Drawing.Point(67, 12)
        Me.labGeneralOptions.Name = "labGeneralOptions"
        Me.labGeneralOptions.Size = New System.Drawing.Size(119, 19)
        Me.labGeneralOptions.TabIndex = 22
        Me.labGeneralOptions.Text = "General Options"
        '
        'picIconOptionGeneral
        '
        Me.picIconOptionGeneral.Image = My.Resources.Resources.double_tick48
        Me.picIconOptionGeneral.Location = New System.Drawing.Point(6, 12)
        Me.picIconOptionGeneral.Name = "picIconOptionGeneral"
        Me.picIconOptionGeneral.Size = New System.Drawing.Size(48, 48)
        Me.picIconOptionGeneral.TabIndex = 20
        Me.picIconOptionGeneral.TabStop = False
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(485, 274)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 20
        Me.Button1.Text = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'labOptionsTitle
        '
        Me.labOptionsTitle.AutoSize = True
        Me.labOptionsTitle.Font = New System.Drawing.Font("Calibri", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labOptionsTitle.Location = New System.Drawing.Point(3, 13)
        Me.labOptionsTitle.Name = "labOptionsTitle"
        Me.labOptionsTitle.Size = New System.Drawing.Size(79, 26)
        Me.labOptionsTitle.TabIndex = 0
        Me.labOptionsTitle.Text = "Options"
        '
        'btnOptionPanel
        '
        Me.btnOptionPanel.BackColor = System.Drawing.Color.Transparent
        Me.btnOptionPanel.FlatAppearance.BorderSize = 0
        Me.btnOptionPanel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOptionPanel.Font = New System.Drawing.Font("Calibri", 15.75!)
        Me.btnOptionPanel.Image = My.Resources.Resources.cogs32grey
        Me.btnOptionPanel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOptionPanel.Location = New System.Drawing.Point(1, 238)
        Me.btnOptionPanel.Name = "btnOptionPanel"
        Me.btnOptionPanel.Size = New System.Drawing.Size(_CONST_LEFT_PANEL_WIDTH, 40)
        Me.btnOptionPanel.TabIndex = 5
        Me.btnOptionPanel.Text = "Options"
        Me.btnOptionPanel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOptionPanel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnOptionPanel.UseVisualStyleBackColor = False
        '
        'pnlCurrentUser
        '
        Me.pnlCurrentUser.BackColor = System.Drawing.Color.FromArgb(CType(CType(44, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(112, Byte), Integer))
        Me.pnlCurrentUser.Controls.Add(Me.picLogin)
        Me.pnlCurrentUser.Controls.Add(Me.lblUser)
        Me.pnlCurrentUser.Location = New System.Drawing.Point(694, 9)
        Me.pnlCurrentUser.Name = "pnlCurrentUser"
        Me.pnlCurrentUser.Size = New System.Drawing.Size(255, 48)
        Me.pnlCurrentUser.TabIndex = 24
        '
        'picLogin
        '
        Me.picLogin.Image = My.Resources.Resources.signin32white
        Me.picLogin.Location = New System.Drawing.Point(213, 7)
        Me.picLogin.Name = "picLogin"
        Me.picLogin.Size = New System.Drawing.Size(32, 32)
        Me.picLogin.TabIndex = 1
        Me.picLogin.TabStop = False
        '
        'lblUser
        '
        Me.lblUser.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUser.ForeColor = System.Drawing.Color.White
        Me.lblUser.Location = New System.Drawing.Point(3, 9)
        Me.lblUser.Name = "lblUser"
        Me.lblUser.Size = New System.Drawing.Size(204, 29)
        Me.lblUser.TabIndex = 0
        Me.lblUser.Text = _CONST_USER_MESSAGE_LOGIN
        Me.lblUser.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'pnlLogin
        '
        Me.pnlLogin.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.pnlLogin.Controls.Add(Me.btnLoginCreateAccount)
        Me.pnlLogin.Controls.Add(Me.btnLoginForgotPassword)
        Me.pnlLogin.Controls.Add(Me.btnLoginLogin)
        Me.pnlLogin.Controls.Add(Me.login_password)
        Me.pnlLogin.Controls.Add(Me.login_username)
        Me.pnlLogin.Controls.Add(Me.labLoginPassword)
        Me.pnlLogin.Controls.Add(Me.labLoginUsername)
        Me.pnlLogin.Location = New System.Drawing.Point(1026, 9)
        Me.pnlLogin.Name = "pnlLogin"
        Me.pnlLogin.Size = New System.Drawing.Size(411, 130)
        Me.pnlLogin.TabIndex = 25
        Me.pnlLogin.Visible = False
        '
        'login_password
        '
        Me.login_password.Location = New System.Drawing.Point(114, 50)
        Me.login_password.Name = "login_password"
        Me.login_password.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.login_password.Size = New System.Drawing.Size(273, 20)
        Me.login_password.TabIndex = 3
        '
        'login_username
        '
        Me.login_username.Location = New System.Drawing.Point(114, 19)
        Me.login_username.Name = "login_username"
        Me.login_username.Size = New System.Drawing.Size(273, 20)
        Me.login_username.TabIndex = 2
        '
        'labLoginPassword
        '
        Me.labLoginPassword.AutoSize = True
        Me.labLoginPassword.Location = New System.Drawing.Point(21, 53)
        Me.labLoginPassword.Name = "labLoginPassword"
        Me.labLoginPassword.Size = New System.Drawing.Size(56, 13)
        Me.labLoginPassword.TabIndex = 1
        Me.labLoginPassword.Text = "Password:"
        '
        'labLoginUsername
        '
        Me.labLoginUsername.AutoSize = True
        Me.labLoginUsername.Location = New System.Drawing.Point(21, 22)
        Me.labLoginUsername.Name = "labLoginUsername"
        Me.labLoginUsername.Size = New System.Drawing.Size(88, 13)
        Me.labLoginUsername.TabIndex = 0
        Me.labLoginUsername.Text = "Username/Email:"
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(527, 34)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 23)
        Me.Button2.TabIndex = 26
        Me.Button2.Text = "Button2"
        Me.Button2.UseVisualStyleBackColor = True
        Me.Button2.Visible = False
        '
        'tmrUpdateDelay
        '
        Me.tmrUpdateDelay.Enabled = True
        Me.tmrUpdateDelay.Interval = 60000
        '
        'NotifyIcon1
        '
        Me.NotifyIcon1.Text = "NotifyIcon1"
        Me.NotifyIcon1.Visible = True
        '
        'btnExit
        '
        Me.btnExit.BackColor = System.Drawing.Color.Transparent
        Me.btnExit.FlatAppearance.BorderSize = 0
        Me.btnExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnExit.Font = New System.Drawing.Font("Calibri", 15.75!)
        Me.btnExit.Image = My.Resources.Resources.door32grey
        Me.btnExit.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnExit.Location = New System.Drawing.Point(1, 318)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(_CONST_LEFT_PANEL_WIDTH, 40)
        Me.btnExit.TabIndex = 7
        Me.btnExit.Text = "Exit"
        Me.btnExit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnExit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnExit.UseVisualStyleBackColor = False
        '
        'frmValralia
        '
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(2122, 1111)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.pnlLogin)
        Me.Controls.Add(Me.pnlHome)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.pnlSync)
        Me.Controls.Add(Me.pnlCurrentUser)
        Me.Controls.Add(Me.btnOptionPanel)
        Me.Controls.Add(Me.pnlOptions)
        Me.Controls.Add(Me.pnlUpdates)
        Me.Controls.Add(Me.btnSync)
        Me.Controls.Add(Me.btnUpdates)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.btnProfile)
        Me.Controls.Add(Me.btnHome)
        Me.Controls.Add(Me.tabPages)
        Me.Controls.Add(Me.pnlProfile)
        Me.Controls.Add(Me.PictureBox5)
        Me.Controls.Add(Me.lblProfile)
        Me.Controls.Add(Me.labApplication)
        Me.Controls.Add(Me.labUpgradeWarning)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.PictureBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frmValralia"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = " "
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPages.ResumeLayout(False)
        Me.tabSync.ResumeLayout(False)
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSync.ResumeLayout(False)
        Me.pnlStatus.ResumeLayout(False)
        Me.pnlStatus.PerformLayout()
        CType(Me.picProcess, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSyncSummary.ResumeLayout(False)
        CType(Me.pic_accounting_connect, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pic_cart_connect, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picTransferDirection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picAccounting, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picCart, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lsvSyncTasks, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlHome.ResumeLayout(False)
        Me.pnlHome.PerformLayout()
        Me.pnlHomeButtons.ResumeLayout(False)
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picHomeLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlUpdates.ResumeLayout(False)
        Me.pnlUpdates.PerformLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlOptions.ResumeLayout(False)
        Me.pnlOptions.PerformLayout()
        Me.pnlOptionsLog.ResumeLayout(False)
        Me.pnlOptionsLog.PerformLayout()
        CType(Me.picButtonOptionsLog, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picIconOptionLog, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlOptionsCustom.ResumeLayout(False)
        Me.pnlOptionsCustom.PerformLayout()
        CType(Me.picButtonOptionsCustom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picIconOptionCustom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlOptionsAccounting.ResumeLayout(False)
        Me.pnlOptionsAccounting.PerformLayout()
        CType(Me.picButtonOptionsAccounting, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picAccountingOption, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picIconOptionAccounting, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlOptionsCart.ResumeLayout(False)
        Me.pnlOptionsCart.PerformLayout()
        CType(Me.picButtonOptionsCart, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picCartOption, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picIconOptionCart, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlOptionsGeneral.ResumeLayout(False)
        Me.pnlOptionsGeneral.PerformLayout()
        CType(Me.picButtonOptionsGeneral, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picIconOptionGeneral, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlCurrentUser.ResumeLayout(False)
        CType(Me.picLogin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlLogin.ResumeLayout(False)
        Me.pnlLogin.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#End Region

End Class
