''' <summary>
''' Settings form that loads and saves sync options through the clCommon registry helpers, under a
''' key made from the profile and grpPanel1's Tag. On Load it registers combo lists, restores saved
''' control values, reads the toggles, and only then sets bolAlreadyLoadedOnce. Handlers that fire
''' while values are being restored therefore do not write anything back. After that, each toggle
''' change is written at once through SaveToggleOption. Text fields are written only when OK is
''' pressed, and the form closes only if that save succeeds.
''' </summary>
Public Class frmSyncOptions

    ''' <summary>
    ''' Stays False until frmSyncOptions_Load has finished; SaveToggleOption checks it so that
    ''' setting Checked during loading does not save the value it just read.
    ''' </summary>
    Protected bolAlreadyLoadedOnce As Boolean = False
    Protected ReadOnly Property sRegKey() As String()
        Get
            ' Two-segment key path: the profile name, then the group panel's Tag, so each panel's
            ' options are kept apart under one profile.
            Return {sProfile, CStr(grpPanel1.Tag)}
        End Get
    End Property

    ''' <summary>
    ''' Writes the toggle's state as the text "True" or "False" under the control's name. It returns
    ''' True even when the write is skipped before loading finishes, and False only when the write
    ''' throws, after warning the user.
    ''' </summary>
    Protected Function SaveToggleOption(sender As JCS.ToggleSwitch, e As EventArgs) As Boolean
        Try
            If bolAlreadyLoadedOnce Then
                clCommon.SetRegValue(sRegKey, sender.Name, CStr(sender.Checked))
            End If
            Return True
        Catch ex As Exception
            MsgBox("Unable to save setting " & sender.Name & ", " & ex.Message, MsgBoxStyle.Exclamation)
            Return False
        End Try
    End Function

    Protected Function LoadOptionToggles() As Boolean
        ' Reads each listed toggle by its control name. A missing value comes back as "", which
        ' cannot convert to Boolean, so the empty Catch leaves that toggle as it was instead of
        ' stopping the loop.
        For Each optionToggle As JCS.ToggleSwitch In {enable_customers, enable_departments, enable_items, enable_manufacturers, enable_pricing, enable_pricing_levels, enable_sales, enable_stock, enable_tax, enable_light}
            Try
                optionToggle.Checked = clCommon.GetRegValue(sRegKey, optionToggle.Name, "")
            Catch ex As Exception

            End Try
        Next

        'Load in transfer options
        vendor_country.Text = clCommon.GetRegValue(sRegKey, "vendor_country", "")

        ' Always True, because each per-toggle failure is swallowed above.
        Return True
    End Function

    Protected Function SaveTransferOptions() As Boolean
        Try
            ' Version is written directly under the profile, one level above the panel key used
            ' for the other values.
            clCommon.SetRegValue({sProfile}, "Version", "4.1")
            clCommon.SetRegValue(sRegKey, vendor_country.Name, vendor_country.Text)
            clCommon.SetRegValue(sRegKey, export_gst_code.Name, export_gst_code.Text)
            clCommon.SetRegValue(sRegKey, currency_code.Name, currency_code.Text)
            clCommon.SetRegValue(sRegKey, temp_path.Name, temp_path.Text)
            ' A False result is turned into an exception so it goes through the same message and
            ' False return as a registry failure.
            If Not SaveFormControlValues(Me, "") Then Throw New Exception("the form values were not saved")
            Return True
        Catch ex As Exception
            MsgBox("Unable to save transfer options, " & ex.Message, MsgBoxStyle.Exclamation)
            Return False
        End Try
    End Function

    Private Sub enable_customers_CheckedChanged(sender As Object, e As EventArgs) Handles enable_customers.CheckedChanged
        SaveToggleOption(sender, e)
    End Sub

    Private Sub enable_departments_CheckedChanged(sender As Object, e As EventArgs) Handles enable_departments.CheckedChanged
        SaveToggleOption(sender, e)
    End Sub

    Private Sub enable_items_CheckedChanged(sender As Object, e As EventArgs) Handles enable_items.CheckedChanged
        SaveToggleOption(sender, e)
    End Sub

    Private Sub enable_manufacturers_CheckedChanged(sender As Object, e As EventArgs) Handles enable_manufacturers.CheckedChanged
        SaveToggleOption(sender, e)
    End Sub

    Private Sub enable_pricing_CheckedChanged(sender As Object, e As EventArgs) Handles enable_pricing.CheckedChanged
        SaveToggleOption(sender, e)
    End Sub

    Private Sub enable_pricing_levels_CheckedChanged(sender As Object, e As EventArgs) Handles enable_pricing_levels.CheckedChanged
        SaveToggleOption(sender, e)
    End Sub

    Private Sub enable_sales_CheckedChanged(sender As Object, e As EventArgs) Handles enable_sales.CheckedChanged
        SaveToggleOption(sender, e)
    End Sub

    Private Sub enable_stock_CheckedChanged(sender As Object, e As EventArgs) Handles enable_stock.CheckedChanged
        SaveToggleOption(sender, e)
    End Sub

    Private Sub enable_tax_CheckedChanged(sender As Object, e As EventArgs) Handles enable_tax.CheckedChanged
        SaveToggleOption(sender, e)
    End Sub

    Private Sub frmSyncOptions_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LoadFormFields()
        If LoadFormControlValues(Me, "") = False Then
            MsgBox("Unable to load form values", MsgBoxStyle.Exclamation)
        End If
        LoadOptionToggles()
        ' Set last so that CheckedChanged events raised by the two loads above are ignored.
        bolAlreadyLoadedOnce = True
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        If SaveTransferOptions() Then
            Me.Close()
        End If
    End Sub

    Private Sub multiuser_warning_CheckedChanged(sender As Object, e As EventArgs) Handles multiuser_warning.CheckedChanged
        SaveToggleOption(sender, e)
    End Sub

    Protected Sub LoadFormFields()
        Dim sFullKey() As String = {sProfile, Me.Tag.ToString, grpPanel1.Tag.ToString}
        Dim clComboList As New PrisaVel.ComboBoxLists
        Try
            continuous_delay.Items.Clear()
            Dim Combination As String = ""
            ' Builds 60 comma-separated entries, for example "1|1 minutes|1,2|2 minutes|2,3|3 minutes|3".
            For I As Integer = 1 To 60
                ' The first entry gets no leading comma; each later entry is appended after one.
                If Combination = "" Then
                    Combination = I & "|" & I & " minutes|" & I
                Else
                    Combination = Combination & "," & I & "|" & I & " minutes|" & I
                End If
            Next
            ' Each comma-separated entry has three pipe-separated parts, for example "5|5
            ' minutes|5".
            AddToComboList("continuous_delay", Combination)
            AddToComboList("use_category_cache", "0|No|False,1|Yes|True")

            AddToComboList("postcode_location", "0|After City|0,1|After State|1")
        Catch ex As Exception
            MsgBox("Unhandled Error loading transfer options, " & ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Public Function AddToComboList(strName As String, strValues As String) As Boolean
        Try
            Try
                ' One string array per list name, for example "0|No|False,1|Yes|True" becomes two
                ' entries.
                ComboItemList.Add(strName, strValues.Split(","c))
            Catch ex As Exception
                'There is already a key with that name, so skip
            End Try

            ' Returns True whether the list was added or already present, so a repeat call for the
            ' same name keeps the first values.
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

    Private Sub btnTempBrowse_Click(sender As Object, e As EventArgs) Handles btnTempBrowse.Click
        With FolderBrowserDialog1
            .SelectedPath = temp_path.Text
            ' The dialog result is not checked; temp_path is saved to the registry only later,
            ' when OK is pressed.
            .ShowDialog()
            temp_path.Text = .SelectedPath
        End With
    End Sub


    Private Sub adjust_timezone_CheckedChanged(sender As Object, e As EventArgs) Handles adjust_timezone.CheckedChanged
        SaveToggleOption(sender, e)
    End Sub

    Private Sub enable_light_CheckedChanged(sender As Object, e As EventArgs) Handles enable_light.CheckedChanged
        SaveToggleOption(sender, e)
    End Sub
End Class
