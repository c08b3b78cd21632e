' Lets the user pick, rename, add, delete and back up settings profiles kept under registry keys
' named "Profiles\ProfileN". LoadOptions fills both combos, finds the highest profile number and
' selects the current and default entries. Each button that changes profiles calls LoadOptions
' again, so the combos reflect the registry. The OK button stores the chosen default and current
' profile and points the shared PROFILE_ID, sProfile and REGKEY_OPTIONS at the selected profile.
' The backup button exports the shown profile's key with regedit.
Imports Microsoft.Win32
Public Class frmProfile
    Dim bolLoaded As Boolean = False
    ''' <summary>
    ''' Highest N found among "ProfileN" combo values, so a new profile is saved as N+1.
    ''' </summary>
    Dim iMaxProfileID As Integer = 0
    Private Sub frmProfile_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadOptions()
    End Sub
    Private Sub LoadOptions()
        Try
            getProfiles(Me.cmbprofile)
            getProfiles(Me.cmbDefaultProfile)
            ' Example: values "Profile1" and "Profile3" give Val("1")=1 and Val("3")=3, so
            ' iMaxProfileID ends at 3.
            For i As Integer = 0 To Me.cmbprofile.Items.Count - 1
                If Val(Me.cmbprofile.Items(i).value.ToString.Replace("Profile", "")) > Me.iMaxProfileID Then
                    Me.iMaxProfileID = Val(Me.cmbprofile.Items(i).value.Replace("Profile", ""))
                End If
                If Val(Me.cmbDefaultProfile.Items(i).value.ToString.Replace("Profile", "")) > Me.iMaxProfileID Then
                    Me.iMaxProfileID = Val(Me.cmbDefaultProfile.Items(i).value.Replace("Profile", ""))
                End If
            Next
            ' Inserted after the scan, so its value 0 never affects iMaxProfileID; it gives the
            ' default combo an entry with id 0.
            Me.cmbDefaultProfile.Items.Insert(0, New PrisaVel.ComboItem With {.id = 0, .name = "** Always Ask **", .value = 0})
            If PROFILE_ID > 0 Then
                clCommon.FindComboItem(Me.cmbprofile, "Profile" & PROFILE_ID, False)
            End If
            ' When no default_profile value is stored, "0" is passed, the same as the id of the
            ' entry inserted above.
            clCommon.FindComboItem(Me.cmbDefaultProfile, clCommon.GetReg("PROFILES", "default_profile", "0"), False)
            ' Falls back to the first profile when PROFILE_ID matched nothing or was not above 0.
            If Me.cmbprofile.SelectedIndex < 0 Then Me.cmbprofile.SelectedIndex = 0
            Me.cur_profile_id.Text = Me.cmbprofile.SelectedItem.id.ToString.Replace("Profile", "")
            Me.profile_name.Text = Me.cmbprofile.SelectedItem.name
            bolLoaded = True
        Catch ex As Exception

        End Try
    End Sub

    Private Sub profile_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbprofile.SelectedIndexChanged
        ' Stays False until the first LoadOptions finishes, so selection changes raised while the
        ' combo is being filled do not update the text boxes.
        If bolLoaded Then
            Me.cur_profile_id.Text = Me.cmbprofile.SelectedItem.id.ToString.Replace("Profile", "")
            Me.profile_name.Text = Me.cmbprofile.SelectedItem.name
        End If
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        clCommon.SaveReg("Profiles", "default_profile", Me.cmbDefaultProfile.SelectedItem.id.ToString)
        ' Only an id above 0 is stored and applied; otherwise the form stays open and shows a
        ' message.
        PROFILE_ID = Me.cmbprofile.SelectedItem.id.ToString.Replace("Profile", "")
        If PROFILE_ID > 0 Then
            clCommon.SaveReg("Profiles", "CurrentProfile", "Profile" & PROFILE_ID)
            ' sProfile is the registry prefix for the selected profile, which REGKEY_OPTIONS then
            ' uses for its General subkey.
            sProfile = "Profiles\Profile" & PROFILE_ID & "\"
            REGKEY_OPTIONS.RegKey = sProfile & "General"
            Me.Close()
        Else
            MsgBox("Error, no profile id received")
        End If
    End Sub
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        ' An id of 0, set by btnAdd, makes this save a new profile key numbered one above the
        ' current maximum.
        If Val(Me.cur_profile_id.Text) > 0 Then
            clCommon.SaveReg("Profiles\Profile" & Me.cur_profile_id.Text, "Profile_Name", Me.profile_name.Text)
        Else
            clCommon.SaveReg("Profiles\Profile" & iMaxProfileID + 1, "Profile_Name", Me.profile_name.Text)
        End If
        LoadOptions()
    End Sub
    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        ' Clearing the id to 0 sends the next Save down the new-profile branch.
        Me.cur_profile_id.Text = 0
        Me.profile_name.Text = ""
        Me.profile_name.Focus()
    End Sub
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        ' Ids below 1 are never deleted. The lists are reloaded whether or not anything was
        ' removed.
        If Val(Me.cur_profile_id.Text) >= 1 Then
            If MsgBox("Delete entire profile, are you sure?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                clCommon.deleteRegKey(Registry.CurrentUser, "Profiles\Profile" & Me.cur_profile_id.Text)
            End If
        End If
        Call LoadOptions()
    End Sub
    Private Sub btnBackup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBackup.Click
        BackupProfile()
    End Sub
    Protected Function BackupProfile()
        Dim sProfile As String = "PROFILE" & Me.cur_profile_id.Text

        Dim fd As New SaveFileDialog
        fd.Filter = "Registry Files (*.reg)|*.reg|All files (*.*)|*.*"
        fd.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
        fd.FileName = clCommon.ExtractName("Valralia_Backup_Profile_" & Me.cur_profile_id.Text & ".reg")
        fd.Title = "Save Profile"

        If fd.ShowDialog() = DialogResult.OK AndAlso fd.FileName.Trim.Length > 0 Then
            Dim strFilename As String = fd.FileName
            ' Full quoted key path, built from the application's company name and title, passed to
            ' regedit as the key to export.
            Dim sfold As String = """HKEY_CURRENT_USER\Software\" & My.Application.Info.CompanyName & "\" & My.Application.Info.Title & "\Profiles\" & sProfile & """"
            Dim oProcess As New Process()
            Try
                oProcess.StartInfo.FileName = "regedit.exe"
                oProcess.StartInfo.UseShellExecute = False

                oProcess.Dispose()
                ' regedit /e writes the key and its subkeys to the chosen .reg file.
                oProcess = Process.Start("regedit.exe", "/e """ & strFilename & """ " & sfold)
                oProcess.WaitForExit()
                Dim iExitCode As Integer = oProcess.ExitCode
                oProcess.Dispose()
                ' A nonzero exit code is reported as a failed export.
                If iExitCode <> 0 Then
                    MsgBox("Failed to backup profile, regedit exit code " & iExitCode, MsgBoxStyle.Exclamation)
                    Return False
                End If

                MsgBox("Profile backed up to " & strFilename)
                Return True
            Catch x As Exception
                oProcess.Dispose()
                MsgBox("Failed to backup profile, " & x.Message, MsgBoxStyle.Exclamation)
                Return False
            End Try
        Else
            ' Cancelling the dialog is not treated as an error.
            Return True
        End If

    End Function
End Class
