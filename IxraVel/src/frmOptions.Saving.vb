' Saves the options form's tab settings to the registry under the current profile and runs the
' browse buttons and enable toggles on those tabs. SaveAllSettings walks every tab page and turns
' the tab's name into a section name. It then either writes that tab's known controls one by one
' or passes the tab to SaveControlValue, which stores each control under a value named after the
' control. Passwords are encrypted with REGKEY_OPTIONS before they are written. LoadCustomDLLs
' fills the custom-DLL list from disk, and SaveCustomDLLs writes it back; both use the same "ext_"
' value-name prefix.
Partial Public Class frmOptions
    Inherits Form

    ''' <summary>
    ''' Sets OptionsChanged before anything is written, so it stays True even if some or all of the
    ''' tab saves below fail.
    ''' </summary>
    Protected Sub SaveAllSettings()
        OptionsChanged = True
        For Each oTabPage As TabPage In tabOptions.TabPages
            Dim sSubPage As String
            ' Drops the first three characters of the tab name and uppercases the rest, so a tab
            ' named "tabMySQL" (length 8) keeps Right(…, 5) = "MySQL" and becomes "MYSQL", which
            ' selects the matching Case below.
            sSubPage = UCase(clCommon.Right(oTabPage.Name, Len(oTabPage.Name) - 3))
            ' Each tab has its own Try. A failure on one tab shows a message and the loop moves on
            ' to the next tab, and any values that tab wrote before the failure stay in the
            ' registry.
            Try
                Select Case sSubPage
                    Case "FTP"
                        clCommon.SaveReg(PROFILE & "\FTP", "Host", txtFTPhost.Text)
                        clCommon.SaveReg(PROFILE & "\FTP", "Username", txtFTPusername.Text)
                        clCommon.SaveReg(PROFILE & "\FTP", "Password", clEncryption.encrypt_string(txtFTPpassword.Text, REGKEY_OPTIONS))
                        clCommon.SaveReg(PROFILE & "\FTP", "Port", txtFTPPort.Text)
                        clCommon.SaveReg(PROFILE & "\FTP", "Remote", txtFTPRemote.Text)
                        ' Passive is stored as the integer 1 or 0, while the other check boxes in
                        ' this method are stored as their Boolean Checked value; readers of this
                        ' key must expect that form.
                        If chkPassive.Checked Then
                            clCommon.SaveReg(PROFILE & "\FTP", "Passive", 1)
                        Else
                            clCommon.SaveReg(PROFILE & "\FTP", "Passive", 0)
                        End If
                    Case "MYSQL"
                        clCommon.SaveReg(PROFILE & "\MYSQL", "MYSQLServer", txtMYSQLServer.Text)
                        clCommon.SaveReg(PROFILE & "\MYSQL", "MYSQLDatabase", txtMySQLDatabase.Text)
                        clCommon.SaveReg(PROFILE & "\MYSQL", "MYSQLUsername", txtMySQLUsername.Text)
                        clCommon.SaveReg(PROFILE & "\MYSQL", "MYSQLPassword", clEncryption.encrypt_string(txtMySQLPassword.Text, REGKEY_OPTIONS))
                        clCommon.SaveReg(PROFILE & "\MYSQL", "MYSQLPort", txtMySQLPort.Text)
                        ' The driver is written only when an item is selected. With no selection
                        ' the value already in the registry is left as it was.
                        If cmbMySQLDriver.SelectedIndex >= 0 Then
                            clCommon.SaveReg(PROFILE & "\MYSQL", "MYSQLDriver", cmbMySQLDriver.SelectedItem.ToString)
                        End If
                        clCommon.SaveReg(PROFILE & "\MYSQL", "SSLConnection", chkUseSSL.Checked)
                        clCommon.SaveReg(PROFILE & "\MYSQL", "SSLCA", txtSSLCa.Text)
                        clCommon.SaveReg(PROFILE & "\MYSQL", "SSLCert", txtSSLCert.Text)
                        clCommon.SaveReg(PROFILE & "\MYSQL", "SSLKey", txtSSLKey.Text)
                        clCommon.SaveReg(PROFILE & "\MYSQL", "PFXCert", PFXCert.Text)
                    Case "MSSQL"
                        clCommon.SaveReg(PROFILE & "\MSSQL", "Server", txtSQLServer.Text)
                        clCommon.SaveReg(PROFILE & "\MSSQL", "Database", txtSQLDB.Text)
                        clCommon.SaveReg(PROFILE & "\MSSQL", "Username", txtSQLUN.Text)
                        clCommon.SaveReg(PROFILE & "\MSSQL", "Password", clEncryption.encrypt_string(txtSQLPwd.Text, REGKEY_OPTIONS))
                        clCommon.SaveReg(PROFILE & "\MSSQL", "Trusted", chkTrusted.Checked)
                        clCommon.SaveReg(PROFILE & "\MSSQL", "Integrated", chkIntegrated.Checked)
                        If cmbSQLSvr.SelectedIndex >= 0 Then
                            clCommon.SaveReg(PROFILE & "\MSSQL", "Driver", cmbSQLSvr.SelectedItem.ToString)
                        End If
                        clCommon.SaveReg(PROFILE & "\MSSQL", "sql_svr_port", sql_svr_port.Text)
                    Case "CSV"
                        clCommon.SaveReg(PROFILE & "\CSV", "EntireFolder", optMultiple.Checked)
                        clCommon.SaveReg(PROFILE & "\CSV", "SingleFilePath", txtCSVFile.Text)
                        clCommon.SaveReg(PROFILE & "\CSV", "EntireFolderPath", txtCSVEntireFolder.Text)
                        clCommon.SaveReg(PROFILE & "\CSV", "Extension", txtCSVExtension.Text)
                        clCommon.SaveReg(PROFILE & "\CSV", "MoveComplete", chkMoveDoneCSV.Checked)
                        clCommon.SaveReg(PROFILE & "\CSV", "OutputFolder", txtCSVOutput.Text)
                        clCommon.SaveReg(PROFILE & "\CSV", "FirstRow", chkCSVFirstRow.Checked)
                    Case "MDB"
                        clCommon.SaveReg(PROFILE & "\MDB", "DataFile", txtMDBFile.Text)
                        clCommon.SaveReg(PROFILE & "\MDB", "Username", txtMDBUsername.Text)
                        clCommon.SaveReg(PROFILE & "\MDB", "Password", clEncryption.encrypt_string(txtMDBPassword.Text, REGKEY_OPTIONS))
                    Case "CUSTOM"
                        SaveCustomDLLs()
                    ' Passing an empty profile makes the key path "" & "\" & "PROFILES" =
                    ' "\PROFILES", so these values are not stored beneath the current profile's
                    ' key.
                    Case "PROFILES"
                        SaveControlValue(oTabPage, sSubPage, "")
                    Case "CUSTOMLISTS"
                        SaveCustomList(oTabPage, sSubPage)
                    ' Every tab without its own Case goes through the generic walker with the
                    ' "{PROFILE}" default, which that method replaces with PROFILE.
                    Case Else
                        SaveControlValue(oTabPage, sSubPage)
                End Select

            Catch ex As Exception
                MsgBox("Error saving " & sSubPage & " Settings")
            End Try
        Next
    End Sub
    ''' <summary>
    ''' Looks only at the tab's direct child controls for the list box named lstPricingLevelNames,
    ''' so a list placed inside a panel or group box is not found. Any error is shown as a message
    ''' box, not raised.
    ''' </summary>
    Protected Sub SaveCustomList(ByVal MyTabPage As TabPage, ByVal sPage As String)
        Try
            Dim myCust As New clsMYOBPricingLevel
            For i As Integer = 0 To MyTabPage.Controls.Count - 1
                Dim ctrl As Control = MyTabPage.Controls(i)
                If ctrl.Name = "lstPricingLevelNames" Then
                    myCust.setPricingLevels(CType(ctrl, ListBox))
                End If
            Next
        Catch ex As Exception
            MsgBox("Unhandled error, " & ex.Message)
        End Try
    End Sub
    Private Sub LoadCustomDLLs()
        Dim extension_ As String
        Dim shortName As String
        Try
            ' When nothing is stored yet, the path defaults to a "custom" folder beside the
            ' application's own folder.
            Dim sPath As String = clCommon.GetReg(PROFILE & "\CUSTOM", "custom_path", My.Application.Info.DirectoryPath & "\custom")
            ' A blank stored path ends the method before the check box, path box or list are
            ' touched, so they keep whatever they held before.
            If sPath.Trim = "" Then ' Just use the current path
                Exit Sub
            End If

            enable_custom.Checked = clCommon.GetReg(PROFILE & "\CUSTOM", "enable_custom", False)
            custom_path.Text = sPath

            With enabled_extensions.Items
                ' The list is cleared and rebuilt from the folder's contents on each load. A DLL
                ' that has been removed from disk therefore disappears from the list even if its
                ' "ext_" value is still in the registry.
                .Clear()
                Try
                    If System.IO.Directory.Exists(sPath) Then
                        For Each extension_ In System.IO.Directory.GetFiles(sPath, "*.dll")
                            ' The name is uppercased, then cut before its last dot. For an
                            ' extracted name "Exporter.dll", LastIndexOf(".") is 8, so
                            ' Substring(0, 8) of "EXPORTER.DLL" gives "EXPORTER". The index comes
                            ' from the name before uppercasing, which has the same length.
                            shortName = clCommon.ExtractName(extension_).ToUpper.Substring(0, clCommon.ExtractName(extension_).LastIndexOf("."))
                            ' Each DLL's checked state comes from the value "ext_<NAME>", and a
                            ' DLL with no stored value starts unchecked.
                            If CType(clCommon.GetReg(PROFILE & "\CUSTOM", "ext_" & shortName, False), Boolean) Then
                                .Add(shortName, CheckState.Checked)
                            Else
                                .Add(shortName, CheckState.Unchecked)
                            End If
                        Next
                    End If
                Catch ex As Exception
                    MsgBox("Error loading custom dll" & ex.Message, vbExclamation)
                End Try
            End With
        Catch ex As Exception
            MsgBox("Error loading custom dll" & ex.Message, vbExclamation)
        End Try
    End Sub
    ''' <summary>
    ''' Any exception here is swallowed without a message, so a failed save is silent and
    ''' SaveAllSettings does not report it either.
    ''' </summary>
    Private Sub SaveCustomDLLs()
        Try
            Dim enab As Object
            clCommon.SaveReg(PROFILE & "\CUSTOM", "enable_custom", enable_custom.Checked)
            clCommon.SaveReg(PROFILE & "\CUSTOM", "custom_path", custom_path.Text)
            ' Every listed DLL is first set to False and then the checked ones are set to True, so
            ' each listed entry ends up matching the list. Values for DLLs no longer in the list
            ' are left untouched.
            For Each enab In enabled_extensions.Items
                clCommon.SaveReg(PROFILE & "\CUSTOM", "ext_" & enab, False)
            Next
            For Each enab In enabled_extensions.CheckedItems
                clCommon.SaveReg(PROFILE & "\CUSTOM", "ext_" & enab, True)
            Next
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Recursive walker that writes every named control under "&lt;profile&gt;\&lt;page&gt;", using
    ''' the control's name as the value name. Controls are matched by their exact runtime type name,
    ''' so a subclass of TextBox or CheckBox is not saved. Each control has its own Try, so one
    ''' failure skips only that control.
    ''' </summary>
    Private Sub SaveControlValue(ByRef MyTabPage As Object, ByVal strCurrentPage As String, Optional ByVal sMyProfile As String = "{PROFILE}")
        ' "{PROFILE}" marks "use the current profile". Callers pass "" to write at the root path,
        ' and recursive calls pass the profile already chosen.
        If sMyProfile = "{PROFILE}" Then sMyProfile = PROFILE
        Dim ctrl As Control
        Dim MyMulti As ComboBox
        Dim MyList As ListBox
        Dim MyCheckList As CheckedListBox
        Dim Value As Object
        Dim sMyvalue As String = ""

        Dim ctrlType As String
        For Each ctrl In MyTabPage.Controls()
            Try
                ' A leading underscore excludes a control and, for panels and group boxes,
                ' everything inside it. A control with an empty name makes Substring throw, and
                ' the per-control Catch skips it.
                If ctrl.Name.Substring(0, 1) <> "_" Then
                    ctrlType = ctrl.GetType.Name
                    Select Case ctrlType
                        Case "CheckBox"
                            Dim MyChkBox As CheckBox = DirectCast(ctrl, CheckBox)
                            clCommon.SaveReg(sMyProfile & "\" & strCurrentPage, ctrl.Name, MyChkBox.Checked)
                        Case "TextBox"
                            ' Any text box whose name contains "password" in any case, for example
                            ' "txtFtpPassword", is encrypted with REGKEY_OPTIONS before it is
                            ' written.
                            If InStr(UCase(ctrl.Name), "PASSWORD") > 0 Then
                                clCommon.SaveReg(sMyProfile & "\" & strCurrentPage, ctrl.Name, clEncryption.encrypt_string(ctrl.Text, REGKEY_OPTIONS))
                            Else
                                clCommon.SaveReg(sMyProfile & "\" & strCurrentPage, ctrl.Name, ctrl.Text)
                            End If
                        Case "DateTimePicker"
                            Try
                                Dim MyDateTime As DateTimePicker = DirectCast(ctrl, DateTimePicker)
                                ' The picker's value is turned into a string, parsed back with
                                ' CDate, and then formatted by MYSQLDateTime. If any step fails,
                                ' nothing is written for this control.
                                clCommon.SaveReg(sMyProfile & "\" & strCurrentPage, ctrl.Name, clCommon.MYSQLDateTime(CDate(MyDateTime.Value.ToString)))
                            Catch ex As Exception
                            End Try
                        Case "ComboBox"
                            MyMulti = DirectCast(ctrl, ComboBox)
                            Try
                                ' An empty combo writes nothing, so the earlier registry value
                                ' stays.
                                If MyMulti.Items.Count > 0 Then
                                    If Not MyMulti.GetType.GetProperty("SelectedItem") Is Nothing Then
                                        ' A selected item that exposes a "value" field has that
                                        ' field saved through late binding; otherwise the
                                        ' displayed text is saved. With no selection, SelectedItem
                                        ' is Nothing, the GetType call throws, and the Catch saves
                                        ' the text instead.
                                        If Not MyMulti.SelectedItem.GetType.GetField("value") Is Nothing Then
                                            clCommon.SaveReg(sMyProfile & "\" & strCurrentPage, ctrl.Name, MyMulti.SelectedItem.value)
                                        Else
                                            clCommon.SaveReg(sMyProfile & "\" & strCurrentPage, ctrl.Name, MyMulti.Text)
                                        End If
                                    Else
                                        clCommon.SaveReg(sMyProfile & "\" & strCurrentPage, ctrl.Name, MyMulti.Text)
                                    End If
                                End If
                            Catch ex As Exception
                                clCommon.SaveReg(sMyProfile & "\" & strCurrentPage, ctrl.Name, MyMulti.Text)
                            End Try
                        Case "ListBox"
                            sMyvalue = ""
                            MyList = DirectCast(ctrl, ListBox)
                            Try
                                If MyList.Items.Count > 0 Then
                                    ' Collects each selected item's value member into a string
                                    ' such as "a,b," and passes it to clCommon.Chop. If an item
                                    ' has no such member, the Catch writes the list's Text
                                    ' instead.
                                    For Each Value In MyList.SelectedItems
                                        sMyvalue &= Value.value & ","
                                    Next
                                    clCommon.SaveReg(sMyProfile & "\" & strCurrentPage, ctrl.Name, clCommon.Chop(sMyvalue))
                                End If
                            Catch ex As Exception
                                clCommon.SaveReg(sMyProfile & "\" & strCurrentPage, ctrl.Name, MyList.Text)
                            End Try
                        Case "CheckedListBox"
                            sMyvalue = ""
                            MyCheckList = DirectCast(ctrl, CheckedListBox)
                            Try
                                If MyCheckList.Items.Count > 0 Then
                                    ' Same as the list box case but uses checked items. If items
                                    ' exist but none are checked, an empty string goes to Chop.
                                    For Each Value In MyCheckList.CheckedItems
                                        sMyvalue &= Value.value & ","
                                    Next
                                    clCommon.SaveReg(sMyProfile & "\" & strCurrentPage, ctrl.Name, clCommon.Chop(sMyvalue))
                                End If
                            Catch ex As Exception
                                clCommon.SaveReg(sMyProfile & "\" & strCurrentPage, ctrl.Name, MyCheckList.Text)
                            End Try
                        Case "Panel", "GroupBox"
                            ' Recursion keeps the same page and profile, so controls inside panels
                            ' and group boxes land in the same registry key as the tab's own
                            ' controls. Control names must therefore be unique across the whole
                            ' tab.
                            SaveControlValue(ctrl, strCurrentPage, sMyProfile)
                    End Select
                End If
            Catch ex As Exception
            End Try
        Next
    End Sub
    Private Sub btnMYOBFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMYOBFile.Click
        ' The box's current path is preloaded into the dialog and the ShowDialog result is not
        ' checked. On Cancel the preloaded name is still there, so the text box gets its own value
        ' back.
        With OpenFileDialog1
            .FileName = MYOFile.Text
            .Filter = "MYOB Files (*.MYO)|*.MYO|All Files (*.*)|*.*"
            .DefaultExt = "myo"
            .ShowDialog()
            If .FileName <> "" Then
                MYOFile.Text = .FileName
            End If
        End With
    End Sub
    Private Sub btnMYOBExe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMYOBExe.Click
        With OpenFileDialog1
            ' Same pattern as the file browse above: on Cancel the preloaded path is written back
            ' unchanged.
            .FileName = EXEName.Text
            .Filter = "Program Files (*.EXE)|*.EXE|All Files (*.*)|*.*"
            .DefaultExt = "exe"
            .ShowDialog()
            If .FileName <> "" Then
                EXEName.Text = .FileName
            End If
        End With

    End Sub
    Private Sub chkIntegrated_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkIntegrated.CheckedChanged
        ' Integrated login needs no explicit credentials, so the username and password boxes are
        ' enabled only when it is off.
        txtSQLUN.Enabled = (chkIntegrated.Checked = False)
        txtSQLPwd.Enabled = (chkIntegrated.Checked = False)
    End Sub
    Private Sub optMultiple_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optMultiple.CheckedChanged
        ' The two radio buttons act as a pair: choosing the multiple-file option enables the
        ' folder group and disables the single-file group, and optCSV does the reverse.
        grpSingleFile.Enabled = False
        grpFolder.Enabled = True
    End Sub
    Private Sub optCSV_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optCSV.CheckedChanged
        grpSingleFile.Enabled = True
        grpFolder.Enabled = False
    End Sub
    Private Sub chkMoveDoneCSV_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkMoveDoneCSV.CheckedChanged
        ' The output-folder box and its browse button are usable only while completed files are
        ' set to be moved.
        txtCSVOutput.Enabled = chkMoveDoneCSV.Checked
        btnCSVOutFolder.Enabled = chkMoveDoneCSV.Checked
    End Sub
    Private Sub btnCSVFile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCSVFile.Click
        With OpenFileDialog1
            .FileName = txtCSVFile.Text
            .Filter = "CSV Files (*.CSV)|*.CSV|All Files (*.*)|*.*"
            .DefaultExt = "csv"
            .ShowDialog()
            If .FileName <> "" Then
                txtCSVFile.Text = .FileName
            End If
        End With
    End Sub
    Private Sub btnCSVFolder_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCSVFolder.Click
        ' The current folder text is preloaded into the dialog, so Cancel leaves it as it was, and
        ' New Folder is allowed so a missing target can be created.
        With FolderBrowserDialog1
            .SelectedPath = txtCSVEntireFolder.Text
            .ShowNewFolderButton = True
            .ShowDialog()
            If .SelectedPath <> "" Then
                txtCSVEntireFolder.Text = .SelectedPath
            End If
        End With
    End Sub
    Private Sub btnCSVOutFolder_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCSVOutFolder.Click
        With FolderBrowserDialog1
            .SelectedPath = txtCSVOutput.Text
            .ShowNewFolderButton = True
            .ShowDialog()
            If .SelectedPath <> "" Then
                txtCSVOutput.Text = .SelectedPath
            End If
        End With
    End Sub
    Private Sub btnBrowseMDB_Click(sender As Object, e As EventArgs) Handles btnBrowseMDB.Click
        With OpenFileDialog1
            .FileName = txtMDBFile.Text
            ' The first filter entry covers all three Access file types at once, and the later
            ' entries narrow to a single type.
            .Filter = "Microsoft Office Access(*.MDB;*.MDE;*.accdb)|*.MDB;*.MDE;*.ACCDB|MDB Files (*.MDB)|*.MDB|MDE Files (*.MDE)|*.MDE|All Files (*.*)|*.*"
            .DefaultExt = "MDE"
            .ShowDialog()
            If .FileName <> "" Then
                txtMDBFile.Text = .FileName
            End If
        End With
    End Sub
End Class
