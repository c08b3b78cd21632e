' Partial declaration of a Windows options form that holds its designer component container, one
' label, integer identifiers for eight settings panels and two public arrays for combo box data.
Imports System.Windows.Forms
Imports System.Data.SqlClient
Imports PrisaVel.General
Imports MYOB.AccountRight.SDK.Services
Imports PrisaVel.Windows
Imports RalleBex.General.SQLite
Imports RalleBex.Tables.Woocommerce
Imports RalleBex.Tables
Imports PrisaVel.ComboBoxLists

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmOptions
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer
    Friend WithEvents Label56 As System.Windows.Forms.Label

    ''' <summary>
    ''' Panel identifiers run consecutively from 1, so the last one, PANEL_DASHBOARD, equals
    ''' TOTAL_PANELS at 8.
    ''' </summary>
    Protected Const PANEL_CONNECTION As Integer = 1
    Protected Const PANEL_GENERAL As Integer = 2
    Protected Const PANEL_DEPARTMENTS As Integer = 3
    Protected Const PANEL_MANUFACTURERS As Integer = 4
    Protected Const PANEL_ITEMS As Integer = 5
    Protected Const PANEL_INVOICES As Integer = 6
    Protected Const PANEL_CUSTOMERS As Integer = 7
    Protected Const PANEL_DASHBOARD As Integer = 8
    Protected Const TOTAL_PANELS As Integer = 8

    ''' <summary>
    ''' Both arrays are declared without bounds, so each stays Nothing until it is sized or
    ''' assigned.
    ''' </summary>
    Public ComboItemList() As PrisaVel.ComboBoxLists

    Public SQLCombos() As String

    ' Used to avoid retesting completed forms
End Class
