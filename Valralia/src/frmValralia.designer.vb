Imports ComponentOwl.BetterListView

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmValralia
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents imgSrc As System.Windows.Forms.ImageList
    Friend WithEvents imgDestination As System.Windows.Forms.ImageList
    Friend WithEvents btnHome As System.Windows.Forms.Button
    Friend WithEvents hlpValralia As System.Windows.Forms.HelpProvider
    Friend WithEvents btnUpdates As System.Windows.Forms.Button
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents lblVersion As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents btnProfile As System.Windows.Forms.Button
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents labApplication As System.Windows.Forms.Label
    Friend WithEvents tabPages As System.Windows.Forms.TabControl
    Friend WithEvents tabHome As System.Windows.Forms.TabPage
    Friend WithEvents tabSync As System.Windows.Forms.TabPage
    Friend WithEvents tabOptions As System.Windows.Forms.TabPage
    Friend WithEvents tabUpdates As System.Windows.Forms.TabPage
    Friend WithEvents tabProfile As System.Windows.Forms.TabPage
    Friend WithEvents oldlsvStatus As System.Windows.Forms.ListView
    Friend WithEvents btnHelp As System.Windows.Forms.Button
    Friend WithEvents labUpgradeWarning As System.Windows.Forms.Label
    Friend WithEvents imgProgress As System.Windows.Forms.ImageList
    Friend WithEvents btnSync As System.Windows.Forms.Button
    Friend WithEvents TimerStart As System.Windows.Forms.Timer
    Friend WithEvents tmrDelay As System.Windows.Forms.Timer
    Friend WithEvents lblProfile As Label
    Friend WithEvents PictureBox5 As PictureBox
    Friend WithEvents lblUpdateVersion As ToolStripStatusLabel
    Friend WithEvents lblSubscription As ToolStripStatusLabel
    Friend WithEvents pnlSync As Panel
    Friend WithEvents pnlSyncSummary As Panel
    Friend WithEvents picTransferDirection As PictureBox
    Friend WithEvents picAccounting As PictureBox
    Friend WithEvents picCart As PictureBox
    Public MyForm As IxraVel.frmOptions
    Friend WithEvents pnlStatus As Panel
    Friend WithEvents picProcess As PictureBox
    Friend WithEvents btnCancel As Button
    Friend WithEvents labTaskProgress As Label
    Friend WithEvents lblStatusTaskOutput As Label
    Friend WithEvents lblStatusProcessName As Label
    Friend WithEvents prgTaskProgress As ProgressBar
    Friend WithEvents pnlHome As Panel
    Friend WithEvents pnlProfile As Panel
    Friend WithEvents pnlUpdates As Panel
    Friend WithEvents labInstructions As Label
    Friend WithEvents lab_version As Label
    Friend WithEvents labStatus As Label
    Friend WithEvents labUpdateCaption As Label
    Friend WithEvents lblSubscriptionWarning As Label
    Friend WithEvents lblSupportAlert As Label
    Friend WithEvents btnUpdate As Button
    Friend WithEvents PictureBox2 As PictureBox
    Friend WithEvents picHomeLogo As PictureBox
    Friend WithEvents lblHomeSubscriptionStatus As Label
    Friend WithEvents lblHomeRenewLink As Label
    Friend WithEvents labHomeProfile As Label
    Friend WithEvents labHomeVersion As Label
    Friend WithEvents labHomeAppTitle As Label
    Friend WithEvents btnQuickSync As Button
    Friend WithEvents btnFullSync As Button
    Friend WithEvents btnContinuous As Button
    Friend WithEvents pnlOptions As Panel
    Friend WithEvents labOptionsTitle As Label
    Friend WithEvents btnOptionPanel As Button
    Friend WithEvents btnMoreOptions As Button
    Friend WithEvents lsvSyncTasks As BetterListView
    Friend WithEvents pnlCurrentUser As Panel
    Friend WithEvents lblUser As Label
    Protected Friend strEnabledOptions As String = "General;"
    Protected Friend strDisabledOptions As String = ""
    Protected Friend ExtraPages() As System.Windows.Forms.TabPage
    Protected Friend ComboItemList() As PrisaVel.ComboBoxLists
    Protected Friend RegistryKey As String = "HKEY_CURRENT_USER"
    Protected Friend OptionsChanged As Boolean = False
    Friend WithEvents pnlLogin As Panel
    Friend WithEvents login_username As TextBox
    Friend WithEvents labLoginPassword As Label
    Friend WithEvents labLoginUsername As Label
    Friend WithEvents btnLoginCreateAccount As Button
    Friend WithEvents btnLoginForgotPassword As Button
    Friend WithEvents btnLoginLogin As Button
    Friend WithEvents login_password As TextBox
    Friend WithEvents picLogin As PictureBox
    Friend WithEvents pnlHomeButtons As Panel
    Friend WithEvents btnSyncNow As Button
    Friend WithEvents btnQuickSyncNow As Button
    Friend WithEvents Button1 As Button
    Protected Friend SQLCombos() As String
    Protected Const _CONST_BTNCANCEL_MARGIN = 97
    Protected Const _CONST_BTNCONTINOUS_MARGIN = 419
    Protected Const _CONST_BTNFULLSYNC_MARGIN = 169
    Protected Const _CONST_BTNQUICK_MARGIN = 294
    Protected Const _CONST_LEFT_PANEL_WIDTH = 232
    Protected Const _CONST_PROGRESS_MARGIN = 200

    Protected Const _IMG_UBERCART = 0
    Protected Const _IMG_VIRTUEMART = 1
    Protected Const _IMG_OSCOMMERCE = 2
    Protected Const _IMG_MAGENTO = 3
    Protected Const _IMG_ZENCART = 4
    Protected Const _IMG_OPENCART = 5
    Protected pwProgressWindow As New RalleBex.ProgressWindow
    Public MoveForm As Boolean
    Public MoveForm_MousePosition As Point
    Protected Const _VERSION_DEFAULT_LABEL_WIDTH As Integer = 120
    Protected Const _VERSION_UPDATE_DEFAULT_LABEL_WIDTH As Integer = 620
    Protected Const _SUBSCRIPTION_DEFAULT_UPDATE_LABEL_WIDTH As Integer = 340

    Protected _UNIFIED_BLUE_COLOUR As Color = Color.FromArgb(44, 45, 112)
    Protected _UNIFIED_RED_COLOUR As Color = Color.Red

    Protected _FORM_WIDTH As Integer = Math.Min(Screen.PrimaryScreen.Bounds.Width, 1127)
    Protected _FORM_HEIGHT As Integer = Math.Min(Screen.PrimaryScreen.Bounds.Height, 650)
    Protected _RIGHT_PANEL_WIDTH As Integer = Math.Min(1138, _FORM_WIDTH - _CONST_LEFT_PANEL_WIDTH - 20)
    Private MyMYOB As New RalleBex.Common.clsMYOBConnection
    Private MYOB_Database As RalleBex.Tables.clsMYOBClassic
    Private bolTestMyobConnected As Boolean = False
    Public Loaded As Boolean = False
    Friend WithEvents pnlOptionsCart As Panel
    Friend WithEvents Label3 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents picIconOptionCart As PictureBox
    Friend WithEvents pnlOptionsGeneral As Panel
    Friend WithEvents Label1 As Label
    Friend WithEvents labGeneralOptions As Label


    Friend WithEvents picIconOptionGeneral As PictureBox
    Friend WithEvents pnlOptionsAccounting As Panel
    Friend WithEvents Label5 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents picIconOptionAccounting As PictureBox
    Friend WithEvents picAccountingOption As PictureBox
    Friend WithEvents picCartOption As PictureBox
    Friend WithEvents pnlOptionsCustom As Panel
    Friend WithEvents Label7 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents picIconOptionCustom As PictureBox
    Friend WithEvents picButtonOptionsCustom As PictureBox
    Friend WithEvents picButtonOptionsAccounting As PictureBox
    Friend WithEvents picButtonOptionsCart As PictureBox
    Friend WithEvents picButtonOptionsGeneral As PictureBox
    Friend WithEvents pnlOptionsLog As Panel
    Friend WithEvents picButtonOptionsLog As PictureBox
    Friend WithEvents Label9 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents picIconOptionLog As PictureBox
    Friend WithEvents pic_accounting_connect As PictureBox
    Friend WithEvents pic_cart_connect As PictureBox
    Friend WithEvents Button2 As Button
    Friend WithEvents tmrUpdateDelay As Timer
    Friend WithEvents NotifyIcon1 As NotifyIcon
    Friend WithEvents PictureBox3 As PictureBox
    Friend WithEvents btnExit As Button
End Class
