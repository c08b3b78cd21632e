''' <remarks>Allow the user to toggle specific transfer items</remarks>
Partial Public Class frmOptionForm
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' The dialog starts at the current temp_path text, and its result is not checked. On Cancel,
    ''' SelectedPath keeps that preset, so the text box is written back unchanged.
    ''' </summary>
    Private Sub btnTempBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTempBrowse.Click
        With FolderBrowserDialog1
            .SelectedPath = temp_path.Text
            .ShowDialog()
            temp_path.Text = .SelectedPath
        End With
    End Sub

#Region "form close"

    ''' <summary>
    ''' Both close handlers set the shared OptionsChanged flag whenever they run, whether or not any
    ''' option was edited.
    ''' </summary>
    Protected Sub frmOptionForm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs)
        OptionsChanged = True
    End Sub


    Protected Sub frmOptionForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        OptionsChanged = True
    End Sub

#End Region

    Private Sub card_type_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cart_type.SelectedIndexChanged
        CheckChildren(Me.tabCart)
    End Sub


    ''' <summary>
    ''' Hides every control named Panel_... under MyParent and stacks it at Panel_Virtuemart's
    ''' position, then shows the panel named Panel_ plus the cart type under tabCart, e.g. "Magento"
    ''' shows Panel_Magento. MyParent and ctl are Object, so Controls is late-bound. The method
    ''' recurses into every child control, and each nested call repeats the show step.
    ''' </summary>
    Private Sub CheckChildren(ByRef MyParent As Object)
        Dim s As String = cart_type.Text

        Dim ctl As Object
        ' Zen Cart reuses Panel_Oscommerce and only swaps the logo, so picking "ZenCart" shows
        ' Panel_Oscommerce with the zencart image.
        If s.ToUpper.Trim = "ZENCART" Then
            s = "Oscommerce"
            picOsCommerce.Image = My.Resources.zencart
        Else
            picOsCommerce.Image = My.Resources.oscommerce
        End If

        Try
            For Each ctl In MyParent.Controls
                If ctl.GetType.Name = "Panel" Then
                    Try


                        Dim p As Panel = CType(ctl, Panel)
                        If Microsoft.VisualBasic.Left(p.Name, 6) = "Panel_" Then
                            p.Visible = False
                            p.Left = Panel_Virtuemart.Left
                            p.Top = Panel_Virtuemart.Top

                        End If
                    Catch ex As Exception

                    End Try
                End If
                CheckChildren(ctl)
            Next

            ' Only tabCart's direct children are searched. If no panel matches, CType yields
            ' Nothing, curr.Visible throws, and the outer Catch leaves every panel hidden.
            Dim curr As Panel = CType(tabCart.Controls("Panel_" & s), Panel)

            curr.Visible = True
        Catch ex As Exception

        End Try
    End Sub

    Private Sub transfer_pics_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles transfer_pics.CheckedChanged
        grpImage.Visible = transfer_pics.Checked
    End Sub

    Private Sub frmOptionForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)
        TogglePricingOptions()
    End Sub

    Private Sub enable_items_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles enable_items.CheckedChanged
        TogglePricingOptions()
    End Sub

    ''' <summary>
    ''' Turning items off disables and clears the pricing, name and description updates. When MYOB19
    ''' options exist, any of the four feature boxes that is disabled is also unchecked; otherwise
    ''' manufacturers is cleared and locked. It runs from load, from enable_items changes and when
    ''' enable_pricing_levels gets its window handle, so the rules hold as the form is shown.
    ''' </summary>
    Sub TogglePricingOptions()
        enable_pricing.Enabled = enable_items.Checked
        item_update_name.Enabled = enable_items.Checked
        item_update_desc.Enabled = enable_items.Checked

        If Not enable_items.Checked Then
            enable_pricing.Checked = False
        End If

        If Not enable_items.Checked Then
            item_update_name.Checked = False
        End If

        If Not enable_items.Checked Then
            item_update_desc.Checked = False
        End If

        If Not IsNothing(VALRALIA_OPTIONS.Accounting.MYOB19) Then


            If Not enable_departments.Enabled Then
                enable_departments.Checked = False
            End If

            If Not enable_manufacturers.Enabled Then
                enable_manufacturers.Checked = False
            End If

            If Not enable_pricing.Enabled Then
                enable_pricing.Checked = False
            End If

            If Not enable_pricing_levels.Enabled Then
                enable_pricing_levels.Checked = False
            End If
        Else
            enable_manufacturers.Checked = False
            enable_manufacturers.Enabled = False
        End If
        ' Uses the same rule as mage_surcharge_CheckedChanged, so the surcharge field matches the
        ' checkbox on first display.
        mg_surcharge_field.Visible = mage_surcharge.Checked
        labSurchargeField.Visible = mage_surcharge.Checked
    End Sub

    Private Sub enable_pricing_levels_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles enable_pricing_levels.CheckedChanged

    End Sub

    Private Sub enable_pricing_levels_HandleCreated(ByVal sender As Object, ByVal e As System.EventArgs) Handles enable_pricing_levels.HandleCreated
        TogglePricingOptions()
    End Sub

    ''' <summary>
    ''' Using disposes the schedule form once its modal dialog closes; any error while opening it is
    ''' ignored.
    ''' </summary>
    Private Sub btnSchedule_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSchedule.Click
        Try
            Using f As New frmSchedule
                f.ShowDialog()
            End Using

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' The warning follows mg_use_order_no, not the clicked control: it is red and visible when
    ''' that box is checked, and hidden and black otherwise.
    ''' </summary>
    Private Sub mg_order_po_num_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mg_order_po_num.Click

        If mg_use_order_no.Checked Then
            labUseOrderWarning.Visible = True
            labUseOrderWarning.ForeColor = Drawing.Color.Red
        Else
            labUseOrderWarning.Visible = False
            labUseOrderWarning.ForeColor = Drawing.Color.Black

        End If


    End Sub

    ''' <summary>
    ''' Items are expected as "level | name", and only the first two pipe-separated parts are kept.
    ''' The item is rebuilt from the trimmed level and name, e.g. entering " Wholesale " on "3 |
    ''' Trade" gives "3 | Wholesale".
    ''' </summary>
    Private Sub lstPricingLevelNames_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstPricingLevelNames.MouseDoubleClick
        Dim DefaultVal As String = ""
        With lstPricingLevelNames
            If .SelectedIndex >= 0 Then
                Dim st() As String = .Items(.SelectedIndex).ToString.Split(CChar("|"))
                DefaultVal = st(1).Trim
                Dim valNames As String = InputBox("Pricing Level Name", "Pricing Level Name", DefaultVal)
                ' InputBox returns "" on Cancel as well as on a blank entry. Either way the
                ' existing name is kept, e.g. "3 | Wholesale" stays "3 | Wholesale".
                If valNames = "" Then
                    .Items(.SelectedIndex) = st(0).Trim & " | " & DefaultVal
                Else
                    .Items(.SelectedIndex) = st(0).Trim & " | " & valNames.Trim
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Uses late-bound CallByName on the control three levels up: AccountProduct becomes 1 for
    ''' "netsuite" (any case, trimmed) and 0 for any other product, then SetAccountingProduct runs.
    ''' If that ancestor lacks either member, or no item is selected, the message box is shown.
    ''' </summary>
    Private Sub accounting_product_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles accounting_product.SelectedIndexChanged
        Try
            If accounting_product.SelectedItem.ToLower.Trim = "netsuite" Then
                CallByName(accounting_product.Parent.Parent.Parent, "AccountProduct", CallType.Set, 1)
            Else
                CallByName(accounting_product.Parent.Parent.Parent, "AccountProduct", CallType.Set, 0)
            End If

            CallByName(accounting_product.Parent.Parent.Parent, "SetAccountingProduct", CallType.Method)
        Catch ex As Exception
            MsgBox("Error setting AccountingProduct")
        End Try

    End Sub

    Private Sub mage_surcharge_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles mage_surcharge.CheckedChanged
        mg_surcharge_field.Visible = mage_surcharge.Checked
        labSurchargeField.Visible = mage_surcharge.Checked

    End Sub

    Private Sub resize_images_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles resize_images.CheckedChanged
        image_height.Visible = resize_images.Checked
        image_width.Visible = resize_images.Checked
        image_full_height.Visible = resize_images.Checked
        image_full_width.Visible = resize_images.Checked
    End Sub

    ''' <summary>
    ''' A version text starting with "2" switches to token login. The token box is laid over the
    ''' username box and widened to the URL box, the username, password and password-label controls
    ''' are hidden, and the username label is relabelled. Any other text, including empty, uses
    ''' username and password.
    ''' </summary>
    Private Sub magento_version_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles magento_version.SelectedIndexChanged
        Dim bV2 As Boolean = False
        If Microsoft.VisualBasic.Left(magento_version.Text, 1) = "2" Then
            bV2 = True
            lblMGApiUsername.Text = "API Token"

        Else
            lblMGApiUsername.Text = "API Username"
        End If
        mg_api_token.Left = mg_api_username.Left
        mg_api_token.Top = mg_api_username.Top
        mg_api_token.Width = mg_api_url.Width

        mg_api_password.Visible = Not bV2
        mg_api_username.Visible = Not bV2
        lblMGApiPassword.Visible = Not bV2
        mg_api_token.Visible = bV2

    End Sub

End Class
