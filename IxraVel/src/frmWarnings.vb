''' <summary>
''' Shows a run's logged errors and warnings in a window, either as a list view built from a
''' RalleBex.clsErrorLogging or as plain text from a "|"-separated string. The caller sets
''' OutputErrors or StringOnlyOutputErrors, and ShowEmail, before showing the form. Load builds the
''' module-name map and the severity filter, then picks a mode: string mode fills txtLog, error-log
''' mode calls DisplayOutputErrors, and with neither the form closes. Changing the filter rebuilds
''' the list, and double-clicking a row copies its cells into the pnlError detail panel over the
''' list. txtLog also holds the text that the clipboard and send buttons pass on.
''' </summary>
Public Class frmWarnings
    ''' <summary>
    ''' Structured log whose LogEntries feed the list view; when Nothing and no string is set, Load
    ''' closes the form.
    ''' </summary>
    Protected _OutputErrors As RalleBex.clsErrorLogging = Nothing
    ''' <summary>
    ''' Takes precedence over _OutputErrors: any non-blank value puts the form in plain-text mode.
    ''' </summary>
    Protected _StringOnlyOutputErrors As String = ""
    ''' <summary>
    ''' Read by both Load and Resize to show or hide btnSend.
    ''' </summary>
    Public ShowEmail As Boolean = False
    ''' <summary>
    ''' Indexes into ListViewItem.SubItems, where index 0 is the item's own Text; they must match
    ''' the order in which DisplayOutputErrors adds sub-items.
    ''' </summary>
    Protected Const COL_TASK As Integer = 0
    Protected Const COL_MODULE As Integer = 1
    Protected Const COL_ID As Integer = 2
    Protected Const COL_MESSAGE As Integer = 3
    Protected Const COL_ERROR_NUMBER As Integer = 4
    Protected Const COL_INNER_ERROR As Integer = 5
    Protected Const COL_TIMESTAMP As Integer = 6
    Protected Const COL_SEVERITY As Integer = 7
    Protected Const COL_EXPLANATION As Integer = 8
    ''' <summary>
    ''' Position equals the numeric severity value, so severity 2 maps to "Minor"; both the filter
    ''' combo and the detail panel index this array.
    ''' </summary>
    Protected sSeverity() As String = {"Critical", "Major", "Minor", "Warning", "Notice", "Information"}
    Protected sColumns() As String = {"Task", "Module", "Record ID", "Message"}
    ''' <summary>
    ''' Maps internal module names to display names for the first list column; names not found here
    ''' are shown unchanged.
    ''' </summary>
    Protected nvcModuleRename As System.Collections.Specialized.NameValueCollection
    Public Property OutputErrors() As RalleBex.clsErrorLogging
        Get
            Return _OutputErrors
        End Get
        Set(value As RalleBex.clsErrorLogging)
            _OutputErrors = value
        End Set
    End Property
    Public Property StringOnlyOutputErrors() As String
        Get
            Return _StringOnlyOutputErrors
        End Get
        Set(value As String)
            _StringOnlyOutputErrors = value
        End Set
    End Property
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Close()
    End Sub
    ''' <summary>
    ''' Adds "*All" with value -1, then one item per severity with values 0 to 5, so the selected
    ''' value can be passed straight to DisplayOutputErrors as the filter.
    ''' </summary>
    Protected Sub SetupCombos()
        Try
            Dim x As Integer
            For x = -1 To sSeverity.Count - 1
                Dim cmb As New PrisaVel.ComboItem
                cmb.id = CStr(x)
                cmb.value = CStr(x)
                If x < 0 Then
                    cmb.name = "*All"
                Else
                    cmb.name = sSeverity(x)
                End If
                filter_by_status.Items.Add(cmb)
            Next x
            ' Setting the index raises SelectedIndexChanged, which already calls
            ' DisplayOutputErrors(-1) during Load; this is why SetupNameMappings has to run first.
            filter_by_status.SelectedIndex = 0
        Catch ex As Exception

        End Try
    End Sub
    Protected Sub SetupNameMappings()
        nvcModuleRename = New System.Collections.Specialized.NameValueCollection
        nvcModuleRename.Add("clsMGTransferDepartments", "MG Transfer Web Categories")
        nvcModuleRename.Add("clsMGTransferItems", "MG Transfer Items")
        nvcModuleRename.Add("clsMGTransferItemsIn", "MG Transfer Items In")
        nvcModuleRename.Add("clsMGTransferCustomers", "MG Transfer Customers")
        nvcModuleRename.Add("clsMGTransferOrders", "MG Transfer Orders")
        nvcModuleRename.Add("clsMGTransferStock", "MG Transfer Stock")
        nvcModuleRename.Add("clsMGTransferPricing", "MG Transfer Pricing")

        nvcModuleRename.Add("clsVM_to_NS_TransferDepartments", "NS Transfer Web Categories")
        nvcModuleRename.Add("clsVM_to_NS_TransferManufacturers", "NS Transfer Manufacturers")
        nvcModuleRename.Add("clsVM_to_NS_TransferItems", "NS Transfer Items")
        nvcModuleRename.Add("clsVM_to_NS_TransferCustomers", "NS Transfer Customers")
        nvcModuleRename.Add("clsVM_to_NS_TransferOrders", "NS Transfer Orders")
        nvcModuleRename.Add("clsVM_to_NS_TransferStock", "NS Transfer Stock")
        nvcModuleRename.Add("clsVM_to_NS_TransferPricing", "NS Transfer Pricing")
        nvcModuleRename.Add("clsVM_to_NS_TransferPricingLevels", "NS Transfer Pricing Levels")

        nvcModuleRename.Add("clsVMTransferDepartments", "VM Transfer Web Categories")
        nvcModuleRename.Add("clsVMTransferManufacturers", "VM Transfer Manufacturers")
        nvcModuleRename.Add("clsVMTransferItems", "VM Transfer Items")
        nvcModuleRename.Add("clsVMTransferCustomers", "VM Transfer Customers")
        nvcModuleRename.Add("clsVMTransferOrders", "VM Transfer Orders")
        nvcModuleRename.Add("clsVMTransferStock", "VM Transfer Stock")
        nvcModuleRename.Add("clsVMTransferPricing", "VM Transfer Pricing")
        nvcModuleRename.Add("clsVMTransferPricingLevels", "VM Transfer Pricing Levels")
    End Sub
    ''' <summary>
    ''' Runs the setup steps, lays out the overlapping controls, then picks string mode, error-log
    ''' mode, or closing.
    ''' </summary>
    Private Sub frmWarnings_Load(sender As Object, e As EventArgs) Handles Me.Load
        txtLog.Visible = False
        SetupNameMappings()
        SetupCombos()
        ' The detail panel is inset 25 pixels on each side of txtLog, and the list view covers
        ' txtLog exactly, so only one of them is shown at a time.
        pnlError.Left = txtLog.Left + 25
        pnlError.Top = txtLog.Top + 25
        pnlError.Height = txtLog.Height - 50
        pnlError.Width = txtLog.Width - 50
        lsvOutput.Location = txtLog.Location
        lsvOutput.Width = txtLog.Width
        lsvOutput.Height = txtLog.Height

        If _StringOnlyOutputErrors.Trim().Length > 0 Then
            lsvOutput.Visible = False
            filter_by_status.Visible = False
            txtLog.Visible = True
            With lsvOutput
                Dim i As Integer
                Dim sEntries() As String
                .Clear()
                ' Each "|"-separated segment is appended to txtLog with no separator added, so any
                ' line breaks must already be in the string; the hidden list view gets the same
                ' segments with image 0.
                sEntries = Split(_StringOnlyOutputErrors, "|")
                txtLog.Text = ""
                For i = sEntries.GetLowerBound(0) To sEntries.GetUpperBound(0)
                    txtLog.Text += sEntries(i)
                    .Items.Add(sEntries(i), 0)
                Next
                If (ShowEmail) Then
                    btnSend.Top = Me.Height - 113
                    btnSend.Visible = True
                Else
                    btnSend.Visible = False
                End If
            End With
            ' Returning here skips the error-log branch, so only the text view and send button are
            ' used in this mode.
            Return
        End If

        If IsNothing(_OutputErrors) = False Then
            txtLog.Visible = False
            lsvOutput.Visible = True
            DisplayOutputErrors()
        Else
            ' Closing from Load means the form does not stay open when it has nothing to display.
            Close()
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds both the list view and txtLog from scratch for one severity, or for all severities
    ''' when iSeverity is negative. The list is hidden while it is filled. If _OutputErrors is
    ''' Nothing, the loop throws, the Catch swallows it, and the list is shown empty.
    ''' </summary>
    Protected Sub DisplayOutputErrors(Optional iSeverity As Integer = -1)
        Try
            lsvOutput.Visible = False
            lsvOutput.Items.Clear()
            txtLog.Text = ""
            Dim iOddEven As Integer = 0
            For Each entry As RalleBex.ErrorLogEntry In _OutputErrors.LogEntries
                ' Toggles for every log entry, including ones the filter skips, so row shading
                ' follows each entry's position in the full log rather than in the filtered list.
                iOddEven = 1 - iOddEven

                ' An entry passes when its severity equals the filter value or the filter is -1
                ' ("*All").
                If (CInt(entry.Severity) = iSeverity Or iSeverity < 0) And (iSeverity < 5 Or iSeverity > 0) Then
                    Dim item As New ListViewItem
                    With item
                        If iOddEven = 1 Then
                            .BackColor = Color.FromArgb(224, 224, 224)
                        Else
                            .BackColor = Color.White
                        End If
                        ' NameValueCollection returns Nothing for an unknown key, which triggers
                        ' the fallback to the raw module name.
                        Dim RenamedModule As String = nvcModuleRename.Item(entry.ModuleName)
                        If IsNothing(RenamedModule) = False Then
                            .Text = RenamedModule
                        Else
                            .Text = entry.ModuleName
                        End If
                        ' Added in COL_ constant order: function name, ID, message, error number,
                        ' inner message, timestamp, severity, explanation.
                        .SubItems.Add(entry.FunctionName)
                        .SubItems.Add(entry.IDNumber)
                        .SubItems.Add(entry.Message)
                        .SubItems.Add(entry.ErrorNumber)
                        If IsNothing(entry.InnerException) = False Then
                            .SubItems.Add(entry.InnerException.Message)
                        Else
                            .SubItems.Add("")
                        End If
                        .SubItems.Add(modUSTransfer.clCommon.MYSQLDateTime(entry.dtTimestamp))
                        ' Severity is stored as number text, such as "3", and turned back into a
                        ' name through sSeverity when the row is opened.
                        .SubItems.Add(CStr(CInt(entry.Severity)))
                        .ImageIndex = CInt(entry.Severity)
                        .SubItems.Add(entry.Explanation)
                    End With
                    ' txtLog gets the message and inner-error text, then the explanation on its
                    ' own line, for each shown entry; this is the text that is copied and sent.
                    txtLog.Text += entry.Message & " " & item.SubItems(COL_INNER_ERROR).Text & vbCrLf & item.SubItems(COL_EXPLANATION).Text & vbCrLf
                    lsvOutput.Items.Add(item)
                End If
            Next
        Catch ex As Exception

        End Try
        lsvOutput.Visible = True
    End Sub

    Private Sub frmWarnings_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint

    End Sub

    ''' <summary>
    ''' Worked example: an 800x600 form gives a 760x450 txtLog and list, a 710x400 panel, and
    ''' buttons at top 487 with the filter at 520.
    ''' </summary>
    Private Sub frmWarnings_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        Try
            With txtLog
                .Width = Me.Width - 40
                .Height = Me.Height - 150
            End With
            lsvOutput.Width = txtLog.Width
            lsvOutput.Height = txtLog.Height
            pnlError.Width = txtLog.Width - 50
            pnlError.Height = txtLog.Height - 50

            btnOK.Top = Me.Height - 113
            btnClipboard.Top = btnOK.Top
            labFilter.Top = btnOK.Top
            filter_by_status.Top = labFilter.Top + 33

            If (ShowEmail) Then
                btnSend.Top = Me.Height - 113
                btnSend.Visible = True
            Else
                btnSend.Visible = False
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnSend_Click(sender As Object, e As EventArgs) Handles btnSend.Click
        Dim frmSend As New frmSend
        frmSend.sWarnings = txtLog.Text
        frmSend.ShowDialog()
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here.
        frmSend.Dispose()
    End Sub

    Private Sub filter_by_status_SelectedIndexChanged(sender As Object, e As EventArgs) Handles filter_by_status.SelectedIndexChanged
        ' The combo item's value is the severity number, or -1 for all.
        DisplayOutputErrors(CInt(filter_by_status.SelectedItem.value))
    End Sub

    Private Sub lsvOutput_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles lsvOutput.MouseDoubleClick
        Try
            If lsvOutput.SelectedItems.Count > 0 Then
                ' Only the first selected row is used; the row's Text, which holds the renamed
                ' module, fills labTask, and sub-item 1 fills labModule.
                Dim lsvSelected As ListViewItem = lsvOutput.SelectedItems(0)
                labTask.Text = lsvSelected.Text
                labModule.Text = lsvSelected.SubItems(COL_MODULE).Text
                labRecordID.Text = lsvSelected.SubItems(COL_ID).Text
                ' Val turns the stored severity text back into an index, for example "1" gives
                ' "Major"; a value outside 0 to 5 throws and is swallowed by the Catch.
                labSeverity.Text = sSeverity(CInt(Val(lsvSelected.SubItems(COL_SEVERITY).Text)))
                labError.Text = lsvSelected.SubItems(COL_ERROR_NUMBER).Text
                labDateTime.Text = lsvSelected.SubItems(COL_TIMESTAMP).Text
                labMessage.Text = lsvSelected.SubItems(COL_MESSAGE).Text
                labAdditional.Text = lsvSelected.SubItems(COL_INNER_ERROR).Text
                labExplanation.Text = lsvSelected.SubItems(COL_EXPLANATION).Text
            End If
        Catch ex As Exception

        End Try
        ' OK stays disabled while the detail panel is open; btnHideError turns it back on.
        btnOK.Enabled = False
        pnlError.Visible = True
    End Sub

    Private Sub btnHideError_Click(sender As Object, e As EventArgs) Handles btnHideError.Click
        btnOK.Enabled = True
        pnlError.Visible = False
    End Sub

    Private Sub btnClipboard_Click(sender As Object, e As EventArgs) Handles btnClipboard.Click
        ' Clipboard.SetText rejects an empty string, so it is only called when txtLog holds text.
        If txtLog.Text.Length > 0 Then
            Clipboard.SetText(txtLog.Text)
        End If
    End Sub

    Private Sub lsvOutput_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lsvOutput.SelectedIndexChanged

    End Sub

    Private Sub labRecordID_Click(sender As Object, e As EventArgs) Handles labRecordID.Click
        ' Each detail label click copies that label's text to the clipboard.
        Clipboard.SetText(labRecordID.Text)
    End Sub

    Private Sub labMessage_Click(sender As Object, e As EventArgs) Handles labMessage.Click
        Clipboard.SetText(labMessage.Text)
    End Sub

    Private Sub labAdditional_Click(sender As Object, e As EventArgs) Handles labAdditional.Click
        Clipboard.SetText(labAdditional.Text)
    End Sub
End Class
