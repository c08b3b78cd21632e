' Fills the options form from settings stored in the registry, and prunes and reorders its tab
' pages. LoadOptionsForm keeps only the pages whose captions appear in strEnabledPages.
' ReorderTabs then puts those pages in the listed order and disposes individual fields named in
' strDisabledPages, after which the Netsuite panels are laid out and the AdditionalTasks hook
' runs. LoadValues points clCommon and clEncryption at RegistryKey and runs the per-area loaders
' in a fixed order. LoadGeneralDetails sends each tab either to a dedicated loader or to the
' recursive SetControlValue, which reads each control's value under PROFILE plus the tab's name
' suffix. bolOptionsLoaded is False throughout LoadValues and becomes True only when every loader
' finishes without an exception.
Imports PrisaVel
Imports RalleBex

Partial Public Class frmOptions
    Inherits System.Windows.Forms.Form

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Both helper classes get RegistryKey before any loader runs, because every loader reads
    ''' through them. An exception in any loader skips all the loaders after it, leaves
    ''' bolOptionsLoaded False and shows one message box. The repeated hiding of tabOptions and the
    ''' DoEvents calls keep the tabs out of sight while the form still repaints between stages.
    ''' </summary>
    Public Sub LoadValues()
        Try
            bolOptionsLoaded = False
            tabOptions.Visible = False
            clCommon.RegistryKey = RegistryKey
            clEncryption.RegistryKey = RegistryKey
            LoadMYOBDetails()
            Application.DoEvents()
            tabOptions.Visible = False
            Application.DoEvents()
            LoadNetsuiteDetails()
            tabOptions.Visible = False
            Application.DoEvents()
            LoadCustomDLLs()
            tabOptions.Visible = False
            Application.DoEvents()
            LoadCustomDetails()
            Application.DoEvents()
            LoadGeneralDetails()
            tabOptions.Visible = False
            Application.DoEvents()
            LoadLogDetails()
            bolOptionsLoaded = True
            Application.DoEvents()
        Catch ex As Exception
            MsgBox("Error Loading Values" & vbCrLf & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Empty overridable hook. LoadOptionsForm calls it after the Netsuite panels are laid out and
    ''' before SetAccountingProduct runs.
    ''' </summary>
    Protected Friend Overridable Sub AdditionalTasks()

    End Sub

    ''' <summary>
    ''' Load does no loading itself; it only enables trmStart and pumps pending messages.
    ''' </summary>
    Protected Friend Overridable Sub frmOptions_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        trmStart.Enabled = True
        Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Errors anywhere in this setup are swallowed, and the tab control is left hidden either way.
    ''' </summary>
    Protected Friend Overridable Sub LoadOptionsForm()
        tabOptions.Visible = False
        Try
            hiddenPages = New List(Of TabPage)

            ' The company-file combo is placed exactly over EXEName. UpdateMYOBVersion shows only
            ' one of the two, so they share the same spot.
            brivodex_data_file.Left = EXEName.Left
            brivodex_data_file.Top = EXEName.Top
            clCommon.RegistryKey = RegistryKey
            clEncryption.RegistryKey = RegistryKey
            'Remove All the Dodgy Tabs

Reset:      For Each MyTabPage As TabPage In tabOptions.Controls
                ' Removing a page changes the collection being enumerated, so the loop restarts
                ' from the first page after each removal. The test is a case-insensitive substring
                ' match on the caption: a page stays whenever its Text occurs anywhere in
                ' strEnabledPages.
                If InStr(strEnabledPages, MyTabPage.Text, CompareMethod.Text) = 0 Then
                    tabOptions.Controls.Remove(MyTabPage)
                    GoTo Reset
                Else
                    MyTabPage.Visible = True
                    Application.DoEvents()
                End If
            Next
            Application.DoEvents()
            ReorderTabs()
            Application.DoEvents()
            SetupNetsuiteTab()
            Application.DoEvents()
            AdditionalTasks()
            Application.DoEvents()
            ' bolAlreadyLoaded is False only while SetAccountingProduct runs, and it is set True
            ' once that call returns.
            bolAlreadyLoaded = False
            SetAccountingProduct()
            Application.DoEvents()
            bolAlreadyLoaded = True
            Application.DoEvents()

        Catch ex As Exception
        End Try
        tabOptions.Visible = False
    End Sub

    ''' <summary>
    ''' strEnabledPages is a semicolon list of page-name suffixes. For example, "General;MYOB" is
    ''' rebuilt as tabGeneral followed by tabMYOB. Pages not named in the list are appended
    ''' afterwards in their previous order.
    ''' </summary>
    Public Sub ReorderTabs()
        Try
            'This reorders the tabpages setting up a list 
            'and decreasing the size by how many things are dodgy
            Dim strTabs() As String = Split(strEnabledPages, ";")
            Dim mySourceControl As TabPage
            ' This temporary TabControl is only a holding area, so the pages can be re-added to
            ' tabOptions in list order.
            Dim MySourceTabControl As New TabControl
            Dim MyTab As String
            ' Adding a page to another tab control takes it out of this collection, so the loop
            ' runs over a copy.
            For Each mySourceControl In tabOptions.TabPages.Cast(Of TabPage).ToArray
                MySourceTabControl.TabPages.Add(mySourceControl)
            Next

            tabOptions.SuspendLayout()
            'remove the tabs
            tabOptions.TabPages.Clear()
            For Each MyTab In strTabs
                MyTab = "tab" & MyTab
                Try
                    ' A suffix with no matching page throws, and the catch skips it. RemoveByKey
                    ' runs only after a successful add, so every page left in the holding control
                    ' is one still to be appended.
                    tabOptions.TabPages.Add(MySourceTabControl.TabPages(MyTab))
                    MySourceTabControl.TabPages.RemoveByKey(MyTab)
                Catch ex As Exception

                End Try
            Next
            'Add any from the source pages that are missing so that you don't lose any
            For Each mySourceControl In MySourceTabControl.TabPages.Cast(Of TabPage).ToArray
                tabOptions.TabPages.Add(mySourceControl)
            Next

            Try
                'Now remove all the disabled pages
                'Fields can reside in pages that are enabled but the fields might be disabled
                Dim strBits() As String = Nothing
                ' Each entry has the form "Page,Control". Only entries that split into exactly two
                ' parts are acted on, so "General,enable_x" disposes enable_x on tabGeneral.
                For Each MyOffPage In strDisabledPages.Split(";")
                    strBits = MyOffPage.Split(",")
                    If strBits.GetUpperBound(0) = 1 Then
                        Try 'Try and delete the control as an item in a page
                            ' This first attempt finds only controls placed directly on the page.
                            ' If it throws, the catch searches the page's group boxes instead.
                            tabOptions.TabPages("tab" & strBits(0)).Controls(strBits(1)).Dispose()
                        Catch ex1 As Exception
                            'Try a grouped control (in a group that might be on a tab)
                            Try 'Look through all the controls in all the pages to find a groupbox 
                                For Each fieldControl As Control In tabOptions.TabPages("tab" & strBits(0)).Controls
                                    If fieldControl.GetType().Name = "GroupBox" Then
                                        Try
                                            Dim fieldGroupControl As GroupBox = fieldControl
                                            ' The search stops at the first group box holding the
                                            ' named control. A group box without it throws here,
                                            ' and the loop moves on to the next one.
                                            fieldGroupControl.Controls(strBits(1)).Dispose()
                                            Try 'In case there is a label associated with it
                                                fieldGroupControl.Controls("lab" & strBits(1)).Dispose()
                                            Catch ex45 As Exception
                                            End Try
                                            Exit For
                                        Catch ex2 As Exception
                                        End Try
                                    End If
                                Next
                            Catch ex3 As Exception
                            End Try
                        End Try
                    End If
                Next

            Catch DisaError As Exception

            End Try
            'Remove Stuff to finish
            tabOptions.ResumeLayout()
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Each page name loses its three-letter prefix and is upper-cased before dispatch, so tabMySQL
    ''' becomes MYSQL. An error on one tab shows a message and moves on to the next tab.
    ''' </summary>
    Private Sub LoadGeneralDetails()
        CheckIfItemDimensionsSetup()

        For Each MyTabPage In tabOptions.TabPages
            Dim tabLongName As String = UCase(clCommon.Right(MyTabPage.Name, Len(MyTabPage.Name) - 3))
            Try
                Select Case tabLongName
                    Case "FTP"
                        LoadFTPDetails()
                    Case "MYSQL"
                        LoadMYSQLDetails()
                        ' The product of the three lengths is above zero only when none of the
                        ' fields is empty. For example, 5 * 0 * 4 = 0, so no connection is
                        ' attempted.
                        If txtMySQLDatabase.Text.Length * txtMYSQLServer.Text.Length * txtMySQLUsername.Text.Length > 0 Then
                            ConnectMYSQL()
                        End If
                    Case "MSSQL"
                        LoadMSSQLDetails()
                    Case "CSV"
                        LoadCSVDetails()
                    Case "MDB"
                        LoadMDBDetails()
                    Case "PROFILES"
                        LoadProfileDetails()
                    Case Else
                        ' Tabs without a dedicated loader have their controls filled generically,
                        ' using the upper-cased suffix as the registry subkey.
                        SetControlValue(MyTabPage, tabLongName)
                End Select
            Catch ex As Exception
                MsgBox("Error loading " & tabLongName & " Settings" & vbCrLf & ex.Message, MsgBoxStyle.Exclamation)
            End Try
        Next
    End Sub

    Protected Sub LoadLogDetails()
        'Error list
        Try
            ' The combo gets seven entries. The first two are -2 for "Allways" and -1 for "Never",
            ' followed by 0 to 4 for the severities in order. Each entry's id and value are the
            ' same number.
            Dim strItems = {"Critical", "Major", "Minor", "Warning", "Notice"}
            'set up the combo box - each time you set a number in a control to true it will turn on errors at that level
            For i As Integer = -2 To strItems.Count - 1
                Dim AnItem As New ComboItem
                AnItem.id = i
                AnItem.value = i
                If i = -2 Then
                    AnItem.name = "Allways"
                ElseIf i = -1 Then
                    AnItem.name = "Never"
                Else
                    AnItem.name = strItems(i)
                End If
                abort_sync_status.Items.Add(AnItem)
            Next
            ' Index 0 is the -2 entry, so "Allways" is selected by default.
            abort_sync_status.SelectedIndex = 0
        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' grpPanel1 keeps the expanded height, and panels 2 to TOTAL_PANELS are stacked below it as
    ''' 25-pixel strips. For example, panel 2 sits at grpPanel1.Top + PANEL_EXPANDED_HEIGHT and
    ''' panel 3 sits 25 pixels lower. A missing panel throws on the (0) index and ends the layout
    ''' silently.
    ''' </summary>
    Protected Sub SetupNetsuiteTab()
        Try
            'Resets the panels at the base of netsuite - hides them (to mimic a purchase down the bottom)
            Me.grpPanel1.Height = PANEL_EXPANDED_HEIGHT
            For i As Integer = 2 To TOTAL_PANELS
                Dim pnlControl As GroupBox = Me.Controls.Find("grpPanel" & i, True)(0)
                pnlControl.Left = grpPanel1.Left
                pnlControl.Top = grpPanel1.Top + PANEL_EXPANDED_HEIGHT + Math.Max(0, (i - 2) * 25)
                pnlControl.Width = grpPanel1.Width
                pnlControl.Height = 25
            Next
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The two selector combos are disabled while the work runs and re-enabled at the end, even
    ''' after an error.
    ''' </summary>
    Private Sub UpdateMYOBVersion()
        myob_version.Enabled = False
        myob_data_location.Enabled = False

        Try
            MYOFile.Visible = False
            Dim blnVisible As Boolean = True
            Dim strLabelName As String = "Data File:"
            ' Only a selected version value of 2014 switches to the library and company-file
            ' layout. Any other value keeps the file, EXE and driver controls visible.
            If myob_version.SelectedItem.value = 2014 Then
                blnVisible = False
                MYOFile.Visible = False
                myob_data_location.Visible = True

                btnMYOBFile.Visible = False

                Dim ParamsAPI As New GEMYOBBrivodexParams

                Dim clsMyobDB As New Tables.clsMYOBBrivodex

                'Actually Authorize the connection
                Try 'Catch it because you won't always get a file at initialiasation
                    Dim strMyobDataLocation = myob_data_location.SelectedItem.value
                    ' "M" and "L" use localhost. "O" first loads the remote configuration and
                    ' obtains an OAuth authorization code before using the desktop server.
                    If strMyobDataLocation = "M" OrElse strMyobDataLocation = "L" Then
                        ParamsAPI.Server = "localhost"
                    ElseIf strMyobDataLocation = "O" Then 'Online
                        'Connect and get information to load the files
                        'Database parameter just doesn't load any connection files
                        clsMyobDB.LoadRemoteConfig()
                        ParamsAPI.AuthorizationCode = RalleBex.Helpers.MYOB_Brivodex.MYOBOAuthLogin.GetAuthorizationCode(clsMyobDB._configuration, ParamsAPI.mymyob_username, ParamsAPI.mymyob_password)
                        ParamsAPI.Server = "desktop"
                    End If
                    clsMyobDB.LoadCompanyFiles(brivodex_data_file, ParamsAPI)
                Catch ex As Exception
                    ' If anything above fails, company files are still loaded with whatever
                    ' parameters were set before the failure.
                    clsMyobDB.LoadCompanyFiles(brivodex_data_file, ParamsAPI)
                End Try
                ' The company file saved under PROFILE\MYOB is reselected after the list has been
                ' filled.
                clCommon.FindComboItem(brivodex_data_file, clCommon.GetReg(PROFILE & "\MYOB", "brivodex_data_file", ""), False)
                brivodex_data_file.Visible = True
                ' In this layout the enable_manufacturers checkbox on tabGeneral is forced off and
                ' locked.
                For Each MyTabPage As TabPage In tabOptions.TabPages
                    If MyTabPage.Name = "tabGeneral" Then
                        For Each MyControl As Control In MyTabPage.Controls
                            Select Case MyControl.Name
                                Case "enable_manufacturers"
                                    Dim ctl As CheckBox = MyControl
                                    ctl.Enabled = False
                                    ctl.Checked = False
                            End Select
                        Next
                        Exit For
                    End If
                Next
            Else
                btnMYOBFile.Visible = True
                blnVisible = True
            End If

            labMYOBFile.Text = strLabelName
            ' The location combo is shown exactly when the file and EXE controls are hidden.
            myob_data_location.Visible = Not blnVisible
            MYOFile.Visible = blnVisible
            btnMYOBFile.Visible = blnVisible

            EXEName.Visible = blnVisible
            btnMYOBExe.Visible = blnVisible

            If blnVisible Then
                labMYOBFile.Text = "Data File:"
                labmyob_exe.Text = "EXE File:"
            Else
                labMYOBFile.Text = "Library:"
                labmyob_exe.Text = "Data File:"

            End If
            myob_drv_lbl.Visible = blnVisible
            MYODriver.Visible = blnVisible
        Catch ex As Exception
            Dim strMsg As String = ""
            strMsg = ex.Message
            If Not IsNothing(ex.InnerException) Then
                strMsg = strMsg & ", " & ex.InnerException.Message
            End If
            MsgBox("Unhandled error updating MYOB version " & vbCrLf & strMsg)
        End Try
        myob_version.Enabled = True
        myob_data_location.Enabled = True
    End Sub


    ''' <summary>
    ''' Values are read from the registry under PROFILE plus strCurrentPage, keyed by each control's
    ''' Name. Panels and group boxes are handled recursively with the same subkey, so nested fields
    ''' share their tab's settings.
    ''' </summary>
    Private Sub SetControlValue(ByRef MyTabPage As Object, ByVal strCurrentPage As String)

        'Cycle through the controls in the options page and return the current value
        For Each MyControl As Control In MyTabPage.Controls
            Dim cField As String
            cField = MyControl.GetType.Name.ToUpper.Trim
            Select Case cField
                Case "TEXTBOX"
                    ' Any TextBox whose name contains "PASSWORD" has its stored value decrypted
                    ' with REGKEY_OPTIONS before display.
                    If InStr(UCase(MyControl.Name), "PASSWORD") > 0 Then
                        MyControl.Text = clEncryption.decrypt_string(clCommon.GetReg(PROFILE & strCurrentPage, MyControl.Name, ""), REGKEY_OPTIONS)
                    Else
                        MyControl.Text = clCommon.GetReg(PROFILE & strCurrentPage, MyControl.Name, "")
                    End If
                Case "COMBOBOX"
                    Dim MyCombo As ComboBox = MyControl
                    ' The combo is filled from ComboItemList first, so that the stored value
                    ' (defaulting to 0) has an item to match.
                    SetupComboBox(MyCombo)
                    clCommon.FindComboItem(MyCombo, clCommon.GetReg(PROFILE & strCurrentPage, MyControl.Name, 0), False)
                Case "LISTBOX"
                    Try
                        Dim MyCombo As ListBox = MyControl
                        MyCombo.SelectedItems.Clear()
                        Dim MyValue As Object
                        ' Selections are stored as a comma-separated list, and wrapping both sides
                        ' in commas forces whole-value matches. For example, a stored "1,12"
                        ' becomes ",1,12,", which matches ",12," but not ",2,".
                        Dim MySelValue As String = "," & clCommon.GetReg(PROFILE & strCurrentPage, MyControl.Name, "") & ","
                        For i As Integer = 0 To MyCombo.Items.Count - 1
                            MyValue = MyCombo.Items.Item(i)
                            If InStr(MySelValue, "," & MyValue.value & ",", CompareMethod.Text) > 0 Then
                                MyCombo.SelectedItems.Add(MyValue)
                            End If
                        Next
                    Catch ex As Exception

                    End Try
                Case "CHECKEDLISTBOX"
                    Try
                        Dim CheckListBox As CheckedListBox = MyControl
                        SetupCheckedList(CheckListBox)

                        ' This uses the same comma-wrapped matching as the ListBox case. Every
                        ' item is set explicitly to Checked or Unchecked, so earlier states do not
                        ' survive.
                        Dim MySelValue As String = "," & clCommon.GetReg(PROFILE & strCurrentPage, MyControl.Name, "") & ","
                        For i As Integer = 0 To CheckListBox.Items.Count - 1
                            Try
                                Dim MyValue As Object = CheckListBox.Items.Item(i)
                                If InStr(MySelValue, "," & MyValue.value & ",", CompareMethod.Text) > 0 Then
                                    CheckListBox.SetItemCheckState(i, CheckState.Checked)
                                Else
                                    CheckListBox.SetItemCheckState(i, CheckState.Unchecked)
                                End If
                            Catch ex As Exception
                            End Try
                        Next
                    Catch ex As Exception
                        MsgBox(ex.Message)
                    End Try
                    Exit Select

                Case "DATETIMEPICKER"
                    Try
                        Dim MyCombo As DateTimePicker = MyControl
                        ' With no stored value the default is the current time. An unparseable
                        ' value shows a warning and leaves the picker unchanged.
                        MyCombo.Value = Date.Parse(clCommon.GetReg(PROFILE & strCurrentPage, MyControl.Name, Now))
                    Catch ex As Exception
                        MsgBox("Unable to load Date/Time" & vbCrLf & ex.Message, MsgBoxStyle.Exclamation)
                    End Try
                    Exit Select
                Case "CHECKBOX"
                    Dim MyCombo As CheckBox = MyControl
                    MyCombo.Checked = clCommon.GetReg(PROFILE & strCurrentPage, MyControl.Name, False)
                Case "PANEL", "GROUPBOX"
                    SetControlValue(MyControl, strCurrentPage)
            End Select
        Next
    End Sub
    ''' <summary>
    ''' ComboItemList entries are matched to the combo by its Name, and only the first match is
    ''' used. Each item string is split as id|name|value, so "3|Sales|S" gives id 3, name Sales and
    ''' value S. With no matching list the existing items stay, and the first item is selected
    ''' whenever any exist.
    ''' </summary>
    Protected Sub SetupComboBox(ByRef CurrentComboBox As ComboBox)

        Try
            Dim strBits() As String
            With CurrentComboBox
                For Each ItemList In ComboItemList
                    If Not ItemList Is Nothing Then
                        If ItemList.name = CurrentComboBox.Name Then
                            .Items.Clear()
                            For Each Item In ItemList.Items
                                strBits = Split(Item, "|")
                                Dim MYNewitem As New ComboItem
                                MYNewitem.id = strBits(0)
                                MYNewitem.name = strBits(1)
                                MYNewitem.value = strBits(2)
                                .Items.Add(MYNewitem)
                            Next
                            Exit For
                        End If
                    End If
                Next
                If .Items.Count > 0 Then
                    .SelectedIndex = 0
                End If
            End With
        Catch ex As Exception

        End Try
    End Sub
End Class 'frmOptions
