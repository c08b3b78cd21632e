Imports RalleBex
Imports RalleBex.RegOptions

Public Class OptionsTests
    ''' <summary>
    ''' The option form saves its group box's controls under the profile; the option section reads
    ''' them back, the password decrypted.
    ''' </summary>
    <Fact>
    Public Sub SectionSavedByTheOptionFormIsReadBack()
        ' A new profile path for each test keeps saved values apart from other runs, and
        ' REGKEY_OPTIONS is set to the key the form methods write under, so the reader looks in
        ' the same place.
        modOptionFormMethods._PROFILE_PATH = "Profiles\ProfileTest" & Guid.NewGuid.ToString("N") & "\"
        ModTransfer.REGKEY_OPTIONS = modOptionFormMethods._REGKEY_OPTIONS
        ' The form's Tag and the group box's Tag give the MYOB19 and Connection parts of the path
        ' the reader is built with below, and each TextBox's Name is the property it fills.
        Dim frmOptions As New Form With {.Tag = "MYOB19"}
        Dim grpConnection As New GroupBox With {.Tag = "Connection"}
        grpConnection.Controls.Add(New TextBox With {.Name = "username", .Text = "admin"})
        grpConnection.Controls.Add(New TextBox With {.Name = "password", .Text = "s3cret"})
        grpConnection.Controls.Add(New TextBox With {.Name = "driver", .Text = "MariaDB Unicode"})
        frmOptions.Controls.Add(grpConnection)

        Assert.True(modOptionFormMethods.SaveFormControlValues(frmOptions))
        Dim clConnection As New clsApplicationOptions.AccountingOptions.AccountingOptionsClassicConnection(
            New String() {ModTransfer.PROFILE, "Accounting", "MYOB19", "Connection"}, ModTransfer.REGKEY_OPTIONS)

        Assert.Equal("admin", clConnection.username)
        Assert.Equal("s3cret", clConnection.password)
        Assert.Equal("MariaDB Unicode", clConnection.driver)
    End Sub

    <Fact>
    Public Sub SandboxChosenOnTheNetsuiteFormIsReadBackAsSandboxMode()
        ' The form is saved unloaded, without its sign-in method, so the profile is set back afterwards
        ' for the NetSuite tests that read it.
        Dim sProfile As String = modOptionFormMethods._PROFILE_PATH
        modOptionFormMethods._PROFILE_PATH = "Profiles\ProfileTest" & Guid.NewGuid.ToString("N") & "\"
        ModTransfer.REGKEY_OPTIONS = modOptionFormMethods._REGKEY_OPTIONS
        Try
            Using frmNetsuite As New Tables.GenericEntites.Netsuite.NetsuiteOptions
                ' With searchAllChildren set to True, Find locates the combo box at any depth of
                ' nesting; Single fails if the name is missing or repeated.
                Dim cboSandbox = DirectCast(frmNetsuite.Controls.Find("sandbox_mode", True).Single(), ComboBox)
                ' The item is chosen by its display text, so the test does not depend on the order
                ' of the list.
                cboSandbox.SelectedItem = cboSandbox.Items.Cast(Of Object).Single(Function(o) o.ToString = "Sandbox")
                Dim frmOptions As Form = frmNetsuite

                Assert.True(modOptionFormMethods.SaveFormControlValues(frmOptions))
            End Using
            Dim clConnection As New clsApplicationOptions.AccountingOptions.AccountingOptionsNetsuiteConnection(
                New String() {ModTransfer.PROFILE, "Accounting", "Netsuite", "Connection"}, ModTransfer.REGKEY_OPTIONS)

            ' sandbox_mode is read back as a Boolean, so the saved "Sandbox" choice must come out
            ' as True.
            Assert.True(clConnection.sandbox_mode)
        Finally
            ' The restore runs in Finally, so the shared path is reset even when an assertion
            ' fails.
            modOptionFormMethods._PROFILE_PATH = sProfile
        End Try
    End Sub

    <Fact>
    Public Sub ItemAttributesChosenOnTheMYOBBrivodexFormAreReadBack()
        Dim sProfile As String = modOptionFormMethods._PROFILE_PATH
        modOptionFormMethods._PROFILE_PATH = "Profiles\ProfileTest" & Guid.NewGuid.ToString("N") & "\"
        ModTransfer.REGKEY_OPTIONS = modOptionFormMethods._REGKEY_OPTIONS
        Try
            Using frmBrivodex As New Tables.GenericEntites.MYOBBrivodex.MYOBBrivodexOptions
                Dim frmOptions As Form = frmBrivodex
                ' The fixed lists, as the form's Load registers them.
                GetType(Tables.GenericEntites.MYOBBrivodex.MYOBBrivodexOptions).GetMethod("LoadFormFields", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frmBrivodex, Nothing)
                ' Values are loaded after the lists are filled, then choices are made, saved and
                ' loaded again, which checks a full round trip through the profile.
                Assert.True(modOptionFormMethods.LoadFormControlValues(frmOptions))
                Dim cboList1 = DirectCast(frmBrivodex.Controls.Find("custom_list_1", True).Single(), ComboBox)
                Dim cboList2 = DirectCast(frmBrivodex.Controls.Find("custom_list_2", True).Single(), ComboBox)
                cboList1.SelectedItem = cboList1.Items.Cast(Of Object).Single(Function(o) o.ToString = "Item Attribute 1")
                cboList2.SelectedItem = cboList2.Items.Cast(Of Object).Single(Function(o) o.ToString = "Item Attribute 2")

                Assert.True(modOptionFormMethods.SaveFormControlValues(frmOptions))
                Assert.True(modOptionFormMethods.LoadFormControlValues(frmOptions))

                ' After the second load, Text must show the saved choices rather than whatever the
                ' first load put there.
                Assert.Equal("Item Attribute 1", cboList1.Text)
                Assert.Equal("Item Attribute 2", cboList2.Text)
            End Using
        Finally
            modOptionFormMethods._PROFILE_PATH = sProfile
        End Try
    End Sub

    <Fact>
    Public Sub ValueThatDoesNotFitThePropertyKeepsItsDefault()
        Dim sProfile As String = "Profiles\ProfileTest" & Guid.NewGuid.ToString("N") & "\"
        ' "soon" cannot be read as the numeric continuous_delay, while "True" reads as a Boolean;
        ' the first must keep its default of 0 and the second must still load.
        ModTransfer.clCommon.SetRegValue(New String() {sProfile, "Transfers"}, "continuous_delay", "soon")
        ModTransfer.clCommon.SetRegValue(New String() {sProfile, "Transfers"}, "enable_items", "True")

        Dim clTransfers As New clsApplicationOptions.OptionsTransfers(sProfile)

        Assert.Equal(0, clTransfers.continuous_delay)
        Assert.True(clTransfers.enable_items)
    End Sub
End Class

Public Class RegistryUpgradeTests
    <Fact>
    Public Sub OldKeyMovesIntoTheNewSectionAndItsSubsection()
        ' In each mapping key, the part before the last backslash is a subfolder and the rest is
        ' the property. So LOG\slack_webhook_url becomes base+LOG\ with slack_webhook_url, and
        ' Slack\webhook_url becomes base+Logging\Slack with webhook_url. A key with no backslash,
        ' such as enabled, stays at the base path and maps into base+Logging. The new paths have
        ' no trailing backslash, and the mappings keep the dictionary's order.
        Dim clUpgrades As New RegistryUpgrades.GenericUpgrades With {.OldPath = "Profiles\Profile1\"}
        Dim colMappings = clUpgrades.getMapping(New Dictionary(Of String, String) From {
            {"LOG\slack_webhook_url", "Slack\webhook_url"}, {"enabled", "enable_items"}}, "Logging", "Profiles\Profile1\")

        Assert.Equal("Profiles\Profile1\LOG\", colMappings(0).OldPath)
        Assert.Equal("slack_webhook_url", colMappings(0).OldProperty)
        Assert.Equal("Profiles\Profile1\Logging\Slack", colMappings(0).NewPath)
        Assert.Equal("webhook_url", colMappings(0).NewProperty)
        Assert.Equal("Profiles\Profile1\", colMappings(1).OldPath)
        Assert.Equal("Profiles\Profile1\Logging", colMappings(1).NewPath)
    End Sub
End Class
