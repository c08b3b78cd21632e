' Provides the Xero accounting options dialog, with several panels that the user moves between by
' clicking labels. On load, the form first hands its buttons and first panel to SetupPanels
' through the shared FormObjects. It then fills the Xero combo lists and after that calls
' LoadFormControlValues to load stored values into the controls. OK writes the controls back with
' SaveFormControlValues before closing, while Cancel closes without saving.
Imports PrisaVel
Imports RalleBex.modOptionFormMethods
Imports RalleBex.RegOptions

Namespace Tables.GenericEntites.Xero
Public Class XeroOptions
  Inherits System.Windows.Forms.Form

  'required properties for handling of loading / saving of form
  Public Property REGKEY_OPTIONS As PrisaVel.Crypting.EncryptionProperties
    Get
      Return _REGKEY_OPTIONS
    End Get
    Set(ByVal value As PrisaVel.Crypting.EncryptionProperties)
      _REGKEY_OPTIONS = value
    End Set
  End Property
  Public Property CURRENT_SCREEN_SCALING As Double
    Get
      Return _CURRENT_SCREEN_SCALING
    End Get
    Set(ByVal value As Double)
      _CURRENT_SCREEN_SCALING = value
    End Set
  End Property

  'classes
  Protected Class GenItem
    Public internalid As String
    Public name As String
  End Class

  Protected _APPLICATION_OPTIONS As clsApplicationOptions
  Public Property APPLICATION_OPTIONS As clsApplicationOptions
    Get
      Return _APPLICATION_OPTIONS
    End Get
    Set(ByVal value As clsApplicationOptions)
      _APPLICATION_OPTIONS = value
    End Set
  End Property

  'init the objects
  Private FormObjects As OptionsFormObjects = New OptionsFormObjects With {.CancelButton = btnCancel, .OKButton = btnOK, .FullForm = Me, .FirstPanel = grpPanel1}
  ''' <summary>
  ''' Fixed at Xero and never reassigned here, so the guard in LoadXeroDetails lets the combo lists
  ''' load.
  ''' </summary>
  Private AccountProduct As AccountingProductOptions = AccountingProductOptions.Xero
  Protected dicSearchTypes As New Dictionary(Of String, Object)

  'constants
  Public Const OPTIONS_PANEL_MANUFACTURERS = 7
  ''' <summary>
  ''' The dashboard panel has the highest index, 8, which matches the panel total below.
  ''' </summary>
  Public Const OPTIONS_PANEL_DASHBOARD = 8
  Public Const OPTIONS_TOTAL_PANELS = 8

#Region "Load Form"
  'loads the form and controls
  Protected Sub LoadFormFields()

    Dim asConstants = {PROFILE, "Accounting", Tag.ToString, grpPanel1.Tag.ToString}
    LoadXeroDetails()

  End Sub

  Private Sub LoadXeroDetails()

    Try

      ' Only the Xero product gets these lists; any other product leaves the combos unfilled.
      If AccountProduct <> AccountingProductOptions.Xero Then Exit Sub

      Dim sSearchTypes As String = ""
      Dim sXeroIDHeader As String = ""
      'now create the xero id headers
      For i As Integer = 0 To 25
        ' The first entry has no leading comma. For example, i=0 gives "0|A|A", i=1 adds ",1|B|B",
        ' and the string ends with ",25|Z|Z", so there are 26 letter entries.
        If sXeroIDHeader = "" Then
          sXeroIDHeader = sXeroIDHeader & i & "|" & Chr(65 + i) & "|" & Chr(65 + i)
        Else
          sXeroIDHeader = sXeroIDHeader & "," & i & "|" & Chr(65 + i) & "|" & Chr(65 + i)
        End If
        ' Pending window messages are processed on every pass of the loop.
        Application.DoEvents()
      Next

      ' Entries use the same format as the id header list: comma-separated items of three
      ' pipe-separated fields.
      AddToComboList("import_payments", "0|Never|0,1|Always|1,2|Web Payment Method|2")

      ' The last field holds a letter code, C or N, rather than a number.
      sSearchTypes = "0|From Cart|C,1|Next in Accounting|N"

      AddToComboList("invoice_numbers", sSearchTypes)

      Application.DoEvents()

      AddToComboList("id_header", sXeroIDHeader)


    Catch ex As Exception
      ' Errors are shown and not rethrown, so frmOptions_Load still goes on to load the stored
      ' values.
      MsgBox("Unhandled Error loading xero options, " & ex.Message, MsgBoxStyle.Exclamation)
    End Try

  End Sub

  Private Sub frmOptions_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    Try

      'setup the form objects so send / save will work based on the panel count
      FormObjects.CancelButton = btnCancel
      ' These are set again at load time, when the designer controls exist, because SetupPanels
      ' depends on them.
      FormObjects.OKButton = btnOK
      FormObjects.FirstPanel = grpPanel1
      SetupPanels(FormObjects, OPTIONS_TOTAL_PANELS)

      'center the form
      Me.CenterToParent()

      'load up the values
      LoadFormFields()
      ' A False result only shows a warning, and the form stays open with whatever values were
      ' loaded.
      If LoadFormControlValues(Me) = False Then MsgBox("Unable to load form values", MsgBoxStyle.Exclamation)

    Catch ex As Exception
      ' The exception details are dropped, and the same message as a failed load is shown.
      MsgBox("Unable to load form values", MsgBoxStyle.Exclamation)
    End Try

  End Sub

#End Region
#Region "Form Buttons / User Input"

  Private Sub lblSales_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblSales.Click
    ' Each navigation label passes its panel index, the first panel and the panel total to
    ' SlidePanels.
    SlidePanels(OPTIONS_PANEL_SALES, Me, Me.grpPanel1, OPTIONS_TOTAL_PANELS)
  End Sub
  Private Sub lblItems_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblItems.Click
    SlidePanels(OPTIONS_PANEL_ITEMS, Me, Me.grpPanel1, OPTIONS_TOTAL_PANELS)
  End Sub
  Private Sub lblCustomers_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblCustomers.Click
    SlidePanels(OPTIONS_PANEL_CUSTOMERS, Me, Me.grpPanel1, OPTIONS_TOTAL_PANELS)
  End Sub
  Private Sub lblDepartments_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblDepartments.Click
    SlidePanels(OPTIONS_PANEL_DEPARTMENTS, Me, Me.grpPanel1, OPTIONS_TOTAL_PANELS)
  End Sub
  Private Sub lblGeneral_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblGeneral.Click
    SlidePanels(OPTIONS_PANEL_GENERAL, Me, Me.grpPanel1, OPTIONS_TOTAL_PANELS)
  End Sub
  Private Sub lblConnection_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblConnection.Click
    SlidePanels(OPTIONS_PANEL_CONNECTION, Me, Me.grpPanel1, OPTIONS_TOTAL_PANELS)
  End Sub
  Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
    ' Closes without calling SaveFormControlValues, so any edits are thrown away.
    Me.Close()
  End Sub
  Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
    'save the values and close
    SaveFormControlValues(Me)
    ' Closes only after SaveFormControlValues has run, so the values are written first.
    Me.Close()
  End Sub
  Private Sub labManufacturer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles labManufacturer.Click
    SlidePanels(OPTIONS_PANEL_MANUFACTURERS, Me, Me.grpPanel1, OPTIONS_TOTAL_PANELS)
  End Sub
  Private Sub labDashboard_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles labDashboard.Click
    SlidePanels(OPTIONS_PANEL_DASHBOARD, Me, Me.grpPanel1, OPTIONS_TOTAL_PANELS)
  End Sub
  Private Sub freight_as_item_SelectedIndexChanged(sender As Object, e As EventArgs) Handles freight_as_item.SelectedIndexChanged
    ' The freight item id field is visible only while the selected option's value is 1; the value
    ' is read late-bound from SelectedItem.
    freight_item_id.Visible = If(freight_as_item.SelectedItem.value = 1, True, False)
  End Sub
#End Region

End Class
End Namespace
