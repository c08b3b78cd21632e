Namespace Tables.GenericEntites.Netsuite
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class NetsuiteOptions
    Inherits System.Windows.Forms.Form

    'OPTION SCREEN NAVIGATION MODULES ID
    Public Const OPTIONS_PANEL_MANUFACTURERS As Integer = 7
    ''' <summary>
    ''' Panel IDs line up with the group box numbers. Here 7 is grpPanel7 (manufacturers) and 8 is
    ''' grpPanel8 (dashboard).
    ''' </summary>
    Public Const OPTIONS_PANEL_DASHBOARD As Integer = 8
    ''' <summary>
    ''' Equals the highest panel ID, so IDs run from 1 (grpPanel1) to 8 (grpPanel8) and there is no
    ''' panel 0. A new panel needs its own ID and this count raised to match. For example, a ninth
    ''' panel makes this 9.
    ''' </summary>
    Public Const OPTIONS_TOTAL_PANELS As Integer = 8

    ' Options
    Protected _APPLICATION_OPTIONS As RegOptions.clsApplicationOptions
    'Local options form objects.
    Dim FormObjects As New OptionsFormObjects With {.CancelButton = btnCancel, .OKButton = btnOK, .FullForm = Me, .FirstPanel = grpPanel1}
    'NetSuite db object to make queries
    Dim NetsuiteDB As New clsNetSuite
    'User set Accounting options if user edits NS options before M2 options.
    Dim AccountProduct As AccountingProductOptions = AccountingProductOptions.Netsuite
    ''' <summary>
    ''' The lists already fetched, by search type. Its String keys compare case-sensitively.
    ''' </summary>
    Protected dicSearchTypes As New Dictionary(Of String, Object)

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

#Region " Controls Declaration "

    Friend WithEvents kit_item_fullfillment_saved_search_id As ComboBox
    Friend WithEvents Label14 As Label
    Friend WithEvents mf_subbrand_internal_id As TextBox
    Friend WithEvents Label142 As Label
    Friend WithEvents mf_subbrand_external_id As TextBox
    Friend WithEvents Label15 As Label
    Friend WithEvents partially_paid_invoice_search_id As ComboBox
    Friend WithEvents Label16 As Label
    ''' <summary>
    ''' Although the name is singular, this is a CheckedListBox and can hold several checked terms
    ''' at once.
    ''' </summary>
    Friend WithEvents on_account_terms_id As CheckedListBox
    Friend WithEvents Label17 As Label
    Friend WithEvents stock_inbound_shipment_eta_search_id As ComboBox
    Friend WithEvents qty_stock_on_hand As ComboBox
    Friend WithEvents Label46 As Label
    Friend WithEvents atl_field As TextBox
    Friend WithEvents Label19 As Label
    Friend WithEvents delivery_instructions_field As TextBox
    Friend WithEvents Label18 As Label
    Friend WithEvents Label20 As Label
    Friend WithEvents promo_custom_record_id As TextBox
    Friend WithEvents non_inventory_saved_search_id As ComboBox
    Friend WithEvents Label21 As Label
#End Region

End Class
End Namespace
