' Declares the options form's state (page lists, accounting product, registry root, database
' helpers, loaded flags), creates the MySQL helper before the designer controls, and releases
' designer components on dispose.
Imports System.Data.SqlClient
Imports Microsoft.Win32
Imports RalleBex
Imports RalleBex.Tables
Imports PrisaVel.clsDataFunctions
Imports Microsoft.VisualBasic.FileIO
Imports System.Net.Mail
Imports System.Dynamic
Partial Public Class frmOptions
    Inherits Form


#Region "Variable Declaration "

    Private hiddenPages As New List(Of TabPage)()
    ' Variables
    Public AccountProduct As AccountingProductOptions = AccountingProductOptions.MYOB
    Public sCustomerName As String = ""
    ''' <summary>
    ''' Enabled pages start as the semicolon-terminated string holding only General; disabled pages
    ''' start empty.
    ''' </summary>
    Public strEnabledPages As String = "General;"
    Public strDisabledPages As String = ""
    Public RegistryKey As String = "HKEY_CURRENT_USER"
    Dim clEncryption As New PrisaVel.Crypting
    Public OptionsChanged As Boolean = False


    'Objects
    Private NetsuiteDB As New RalleBex.Tables.clsNetSuite
    Private clMySQLDB As RalleBex.Tables.clsMYSQL_NET
    Public myForms As New ArrayList


    '   **************************************************
    Public bolAlreadyLoaded As Boolean = False


#Region "Variables "
    ''' <summary>
    ''' With no As clause these fields are Object, holding the boxed Integer heights 300 and 25.
    ''' </summary>
    Protected PANEL_EXPANDED_HEIGHT = 300 'Put the expanded height of the Panel control here 
    Protected PANEL_COLLAPSED_HEIGHT = 25 'Put the collapsed height of the Panel control here
    Protected bolOptionsLoaded As Boolean = False

    Protected dicSearchTypes As New Dictionary(Of String, Object)
#End Region

#End Region

    Public Sub New()
        ' The MySQL helper is created before InitializeComponent, so it exists before any control
        ' setup runs.
        clMySQLDB = New RalleBex.Tables.clsMYSQL_NET
        InitializeComponent()
    End Sub

#Region "Dispose Method"
    ' The component designer

    ' Form Disposes
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally disposes the base form even if releasing components throws; components are
        ' released only on explicit disposal.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
#End Region


End Class
