' Shared layout sizes and helpers for option forms that keep control values in the registry and
' show a stack of collapsible group boxes. Save and load walk the GroupBoxes placed directly on
' the form, build a registry path from PROFILE, "Accounting", the form's Tag and the group box's
' Tag, and then read or write each child control under its own name according to its type name.
' Combo and checked-list items come from ComboItemList, which AddToComboList must fill with
' "id|name|value" entries before loading. Set _PROFILE_PATH and _CURRENT_SCREEN_SCALING before
' SetupPanels, which calls GetScreenScaling; SlidePanels then opens one panel at a time.
Imports PrisaVel.Crypting
Imports System.Reflection
Imports PrisaVel
Public Module modOptionFormMethods

    ''' <summary>
    ''' Unscaled default sizes in pixels; GetScreenScaling multiplies them by
    ''' _CURRENT_SCREEN_SCALING.
    ''' </summary>
    Public Const OPTIONS_DEFAULT_PANEL_EXPANDED_HEIGHT = 350
    Public Const OPTIONS_PANEL_COLLAPSED_HEIGHT = 25
    Public Const OPTIONS_DEFAULT_FORM_HEIGHT = 670
    Public Const OPTIONS_DEFAULT_FORM_WIDTH = 888
    Public Const OPTIONS_DEFAULT_BUTTON_CANCEL_RIGHT_MARGIN = 135
    Public Const OPTIONS_DEFAULT_OK_RIGHT_MARGIN = 270
    Public Const OPTIONS_BUTTON_TOP_MARGIN = 50


    ''' <summary>
    ''' These start as the defaults clamped to the primary screen and are recomputed by
    ''' GetScreenScaling; on a 1366x768 screen the form is 888 wide and 670 high.
    ''' </summary>
    Public OPTIONS_PANEL_EXPANDED_HEIGHT = Math.Min(Screen.PrimaryScreen.Bounds.Height, OPTIONS_DEFAULT_PANEL_EXPANDED_HEIGHT)
    Public OPTIONS_FORM_WIDTH = Math.Min(Screen.PrimaryScreen.Bounds.Width, OPTIONS_DEFAULT_FORM_WIDTH)
    Public OPTIONS_FORM_HEIGHT = Math.Min(Screen.PrimaryScreen.Bounds.Height, OPTIONS_DEFAULT_FORM_HEIGHT)
    Public OPTIONS_BUTTON_CANCEL_RIGHT_MARGIN = Math.Min(Screen.PrimaryScreen.Bounds.Width, OPTIONS_DEFAULT_BUTTON_CANCEL_RIGHT_MARGIN)
    Public OPTIONS_BUTTON_OK_RIGHT_MARGIN = Math.Min(Screen.PrimaryScreen.Bounds.Height, OPTIONS_DEFAULT_OK_RIGHT_MARGIN)

    ''' <summary>
    ''' Constructing this only shows a message box with the given location text.
    ''' </summary>
    Public Class runtest
        Sub New(slocation As String)
            MsgBox("Got Here = " & slocation)

        End Sub

    End Class

    ''' <summary>
    ''' Bundles the form, the first panel and the two buttons that SetupPanels sizes and positions.
    ''' </summary>
    Public Class OptionsFormObjects
        Public FullForm As Form
        Public FirstPanel As GroupBox
        Public CancelButton As Button
        Public OKButton As Button
    End Class
    Public Enum AccountingProductOptions
        MYOB
        Netsuite
        Xero
    End Enum

    ''' <summary>
    ''' Key settings passed to encrypt_string and decrypt_string for password text boxes; RegKey is
    ''' built from PROFILE once, when the module initialises. The same statement also declares
    ''' sCustomLists and sCustomFields.
    ''' </summary>
    Public _REGKEY_OPTIONS As New EncryptionProperties With {.RegKey = PROFILE & "General", .RegSubKey = "enc"} _
        , sCustomLists As String, sCustomFields As String


    Public clEncryption As New Crypting
    ''' <summary>
    ''' Keyed by control name; each value is an array of "id|name|value" strings that SetupComboBox
    ''' and SetupCheckedList turn into ComboItems.
    ''' </summary>
    Public ComboItemList As New Dictionary(Of String, String()) 'Had to use generic Dictionary for items with no key

    ''' <summary>
    ''' The option forms set the profile path and screen scaling here before they load. The path is
    ''' the PROFILE that saving and loading read.
    ''' </summary>
    Public Property _PROFILE_PATH As String
        Get
            Return PROFILE
        End Get
        Set(value As String)
            PROFILE = value
        End Set
    End Property
    ''' <summary>
    ''' A factor of 1 keeps the default sizes; 1.5 makes GetScreenScaling use one and a half times
    ''' each default, still capped by the screen size.
    ''' </summary>
    Public _CURRENT_SCREEN_SCALING As Double = 1

    ''' <summary>
    ''' Panel numbers; SetupPanels and SlidePanels find each panel by appending such a number to
    ''' "grpPanel".
    ''' </summary>
    Public Const OPTIONS_PANEL_CONNECTION = 1
    Public Const OPTIONS_PANEL_GENERAL = 2
    Public Const OPTIONS_PANEL_DEPARTMENTS = 3
    Public Const OPTIONS_PANEL_ITEMS = 4
    Public Const OPTIONS_PANEL_CUSTOMERS = 5
    Public Const OPTIONS_PANEL_SALES = 6

    ''' <summary>
    ''' Splits strValues on commas, so "1|Yes|Y,2|No|N" stores two entries under strName. Adding a
    ''' name that already exists throws inside the inner Try, and the first list is kept. A Nothing
    ''' strValues also ends in that inner Catch, so the function still returns True.
    ''' </summary>
    Public Function AddToComboList(strName As String, strValues As String) As Boolean
        Try
            Try

                ComboItemList.Add(strName, strValues.Split(","))

            Catch ex As Exception
                'Dont care if value already exists
            End Try
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    Public Function SaveFormControlValues(ByRef frmOptionsForm As Form) As Boolean
        Try
            ' Both helpers are pointed at the current-user hive before any value is written.
            clCommon.RegistryKey = "HKEY_CURRENT_USER"
            clEncryption.RegistryKey = "HKEY_CURRENT_USER"
            Dim sCheckedItems As String = ""
            With frmOptionsForm
                ' Only GroupBoxes that sit directly on the form are visited, and they are matched
                ' by type name. Controls outside a group box, or nested deeper inside one, are not
                ' saved.
                For Each frmControl In .Controls
                    If frmControl.GetType().Name.ToString().ToUpper = "GROUPBOX" Then
                        ' If the form Tag is "Xero" and the group Tag is "Connection", values go
                        ' under {PROFILE, "Accounting", "Xero", "Connection"}. A missing Tag
                        ' throws on ToString, so the outer Catch returns False and the save stops
                        ' partway through.
                        Dim regPath As String() = {PROFILE, "Accounting", .Tag.ToString(), DirectCast(frmControl, GroupBox).Tag.ToString()}
                        For Each optionControl As Control In DirectCast(frmControl, GroupBox).Controls

                            Select Case optionControl.GetType.Name.ToUpper.Trim
                                Case "TEXTBOX"
                                    ' Any name containing "password" in any case, such as
                                    ' txtPassword, is stored encrypted; LoadFormControlValues
                                    ' applies the same test to decrypt it.
                                    If InStr(UCase(optionControl.Name), "PASSWORD") > 0 Then
                                        clCommon.SetRegValue(regPath, optionControl.Name, clEncryption.encrypt_string(DirectCast(optionControl, TextBox).Text, _REGKEY_OPTIONS))
                                    Else

                                        clCommon.SetRegValue(regPath, optionControl.Name, DirectCast(optionControl, TextBox).Text)
                                    End If
                                Case "CHECKBOX"
                                    ' Stored as "True" or "False", which the CheckBox case in
                                    ' LoadFormControlValues converts back.
                                    clCommon.SetRegValue(regPath, optionControl.Name, CType(optionControl, CheckBox).Checked.ToString())
                                Case "DATETIMEPICKER"
                                    Try

                                        ' If the date cannot be converted or written, this control
                                        ' is skipped without notice.
                                        clCommon.SetRegValue(regPath, optionControl.Name, clCommon.MYSQLDateTime(CDate(DirectCast(optionControl, DateTimePicker).Value.ToString())))
                                    Catch ex As Exception
                                        'do nothing
                                    End Try
                                Case "COMBOBOX"
                                    Try
                                        ' An empty combo writes nothing, so any value saved
                                        ' earlier stays in place.
                                        If DirectCast(optionControl, ComboBox).Items.Count > 0 Then
                                            If DirectCast(optionControl, ComboBox).GetType().GetProperty("SelectedItem") IsNot Nothing Then
                                                ' GetField finds only a field named exactly "value".
                                                ' When it is missing, the displayed text is saved
                                                ' instead. When nothing is selected, SelectedItem is
                                                ' Nothing, the call throws, and the Catch below
                                                ' saves the text.
                                                If DirectCast(optionControl, ComboBox).SelectedItem.GetType().GetField("value") IsNot Nothing Then
                                                    clCommon.SetRegValue(regPath, optionControl.Name, DirectCast(optionControl, ComboBox).SelectedItem.value)
                                                Else
                                                    clCommon.SetRegValue(regPath, optionControl.Name, DirectCast(optionControl, ComboBox).Text)
                                                End If
                                            Else
                                                clCommon.SetRegValue(regPath, optionControl.Name, DirectCast(optionControl, ComboBox).Text)
                                            End If
                                        End If
                                    Catch ex As Exception
                                        clCommon.SetRegValue(regPath, optionControl.Name, DirectCast(optionControl, ComboBox).Text)
                                    End Try
                                Case "LISTBOX"
                                    ' Reset for each list so that values from one control never
                                    ' carry into the next.
                                    sCheckedItems = ""
                                    Try
                                        If DirectCast(optionControl, ListBox).Items.Count > 0 Then

                                            ' Selected items with values A and B give "A,B,"
                                            ' before Chop is applied. An item without a value
                                            ' member throws, and the Catch then saves the list's
                                            ' text.
                                            For Each itm In DirectCast(optionControl, ListBox).SelectedItems
                                                sCheckedItems &= itm.value & ","
                                            Next
                                            clCommon.SetRegValue(regPath, optionControl.Name, clCommon.Chop(sCheckedItems))
                                        End If
                                    Catch ex As Exception
                                        clCommon.SetRegValue(regPath, optionControl.Name, DirectCast(optionControl, ListBox).Text)
                                    End Try
                                Case "CHECKEDLISTBOX"
                                    sCheckedItems = ""
                                    Try
                                        If DirectCast(optionControl, CheckedListBox).Items.Count > 0 Then

                                            ' Checked items are used here, not selected ones, in
                                            ' the same comma-joined form as the ListBox case.
                                            For Each itm In DirectCast(optionControl, CheckedListBox).CheckedItems
                                                sCheckedItems &= itm.value & ","
                                            Next
                                            clCommon.SetRegValue(regPath, optionControl.Name, clCommon.Chop(sCheckedItems))
                                        End If
                                    Catch ex As Exception
                                        clCommon.SetRegValue(regPath, optionControl.Name, DirectCast(optionControl, ListBox).Text)
                                    End Try
                            End Select
                        Next
                    End If
                Next

            End With
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Uses the same walk and registry path as SaveFormControlValues, so both Tags must match those
    ''' used when saving. Errors inside a single control's case are mostly swallowed, so True means
    ''' only that the walk finished.
    ''' </summary>
    Public Function LoadFormControlValues(ByRef frmOptionsForm As Form) As Boolean
        Try
            clCommon.RegistryKey = "HKEY_CURRENT_USER"
            clEncryption.RegistryKey = "HKEY_CURRENT_USER"
            With frmOptionsForm
                For Each frmControl In .Controls
                    If frmControl.GetType().Name.ToString().ToUpper = "GROUPBOX" Then
                        Dim regPath As String() = {PROFILE, "Accounting", .Tag.ToString(), DirectCast(frmControl, GroupBox).Tag.ToString()}
                        For Each optionControl As Control In DirectCast(frmControl, GroupBox).Controls
                            Select Case optionControl.GetType.Name.ToUpper.Trim
                                Case "TEXTBOX"
                                    If InStr(UCase(optionControl.Name), "PASSWORD") > 0 Then
                                        ' A missing value passes an empty string to
                                        ' decrypt_string.
                                        optionControl.Text = clEncryption.decrypt_string(clCommon.GetRegValue(regPath, optionControl.Name, ""), _REGKEY_OPTIONS)
                                    Else
                                        optionControl.Text = clCommon.GetRegValue(regPath, optionControl.Name, "")
                                    End If
                                Case "COMBOBOX"
                                    ' The items are filled from ComboItemList before the search,
                                    ' so FindComboItem has entries to match. 0 is the default when
                                    ' nothing is stored.
                                    SetupComboBox(DirectCast(optionControl, ComboBox))
                                    clCommon.FindComboItem(DirectCast(optionControl, ComboBox), clCommon.GetRegValue(regPath, optionControl.Name, 0), False)
                                Case "LISTBOX"
                                    Try
                                        Dim theList = DirectCast(optionControl, ListBox)
                                        ' Clears the old selection so that only the stored values
                                        ' end up selected.
                                        theList.SelectedItems.Clear()
                                        ' The stored text is wrapped in commas so each value
                                        ' matches only as a whole: "A,B" becomes ",A,B,", which
                                        ' contains ",A," but not ",AB,". CompareMethod.Text
                                        ' ignores case.
                                        Dim sCheckedValues = "," & clCommon.GetRegValue(regPath, optionControl.Name, "") & ","
                                        Dim SearchItem
                                        For i As Integer = 0 To theList.Items.Count - 1
                                            SearchItem = theList.Items(i)
                                            If InStr(sCheckedValues, "," & SearchItem.value & ",", CompareMethod.Text) > 0 Then
                                                theList.SelectedItems.Add(SearchItem)
                                            End If
                                        Next

                                    Catch ex As Exception

                                    End Try

                                Case "CHECKEDLISTBOX"
                                    Try

                                        Dim theList = DirectCast(optionControl, CheckedListBox)
                                        ' Adds the configured items to the list before their check
                                        ' states are restored.
                                        SetupCheckedList(theList)
                                        Dim sCheckedValues = "," & clCommon.GetRegValue(regPath, optionControl.Name, "") & ","
                                        Dim SearchItem
                                        For i As Integer = 0 To theList.Items.Count - 1

                                            ' A separate Try for each item, so an item without a
                                            ' value member is skipped and the rest are still set.
                                            Try
                                                SearchItem = theList.Items(i)
                                                If InStr(sCheckedValues, "," & SearchItem.value & ",", CompareMethod.Text) > 0 Then
                                                    ' Every item gets an explicit state, so items stored
                                                    ' before but no longer present are unchecked.
                                                    theList.SetItemCheckState(i, CheckState.Checked)
                                                Else
                                                    theList.SetItemCheckState(i, CheckState.Unchecked)

                                                End If
                                            Catch ex As Exception
                                            End Try
                                        Next

                                    Catch ex As Exception
                                        MsgBox(ex.Message)
                                    End Try
                                Case "DATETIMEPICKER"
                                    Try
                                        ' Defaults to the current time when nothing is stored. A
                                        ' value that cannot be parsed shows a warning and leaves
                                        ' the picker unchanged.
                                        DirectCast(optionControl, DateTimePicker).Value = DateTime.Parse(clCommon.GetRegValue(regPath, optionControl.Name, DateAndTime.Now))
                                    Catch ex As Exception
                                        MsgBox("Unable to load Date/Time" & vbCrLf & ex.Message, MsgBoxStyle.Exclamation)
                                    End Try
                                Case "CHECKBOX"
                                    ' The stored "True"/"False" text is converted to Boolean
                                    ' implicitly; the default is "False".
                                    DirectCast(optionControl, CheckBox).Checked = clCommon.GetRegValue(regPath, optionControl.Name, False.ToString())
                            End Select
                        Next
                    End If
                Next
            End With
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds the items only when ComboItemList has an entry for this control's name. Each entry
    ''' needs at least two "|" separators; otherwise indexing throws, the function returns False,
    ''' and the items added so far remain.
    ''' </summary>
    Function SetupComboBox(ByRef CurrentComboBox As ComboBox) As Boolean

        Try
            Dim cmbCurrentComboBox As ComboBox = CurrentComboBox
            If ComboItemList.ContainsKey(cmbCurrentComboBox.Name) Then
                Dim newItem As ComboItem
                Dim strItemValues As String()
                cmbCurrentComboBox.Items.Clear()

                Dim ComboItemArray = ComboItemList(cmbCurrentComboBox.Name)
                For n = 0 To ComboItemArray.Length - 1
                    strItemValues = Split((ComboItemArray(n)), "|")
                    newItem = New ComboItem
                    newItem.id = strItemValues(0)
                    newItem.name = strItemValues(1)
                    newItem.value = strItemValues(2)
                    cmbCurrentComboBox.Items.Add(newItem)
                Next

            End If
            ' Runs whether or not the items were rebuilt, so any non-empty combo starts on its
            ' first item.
            If cmbCurrentComboBox.Items.Count > 0 Then cmbCurrentComboBox.SelectedIndex = 0

            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function


    ''' <summary>
    ''' Unlike SetupComboBox, this does not clear the items first, so the configured items are
    ''' appended after any that are already in the list.
    ''' </summary>
    Function SetupCheckedList(ByRef CurrentCheckBox As CheckedListBox) As Boolean

        Try
            Dim cmbCurrentComboBox As CheckedListBox = CurrentCheckBox
            If ComboItemList.ContainsKey(cmbCurrentComboBox.Name) Then
                Dim newItem As ComboItem
                Dim strItemValues As String()


                Dim ComboItemArray = ComboItemList(cmbCurrentComboBox.Name)
                For n = 0 To ComboItemArray.Length - 1
                    strItemValues = Split((ComboItemArray(n)), "|")
                    newItem = New ComboItem
                    newItem.id = strItemValues(0)
                    newItem.name = strItemValues(1)
                    newItem.value = strItemValues(2)
                    cmbCurrentComboBox.Items.Add(newItem)
                Next

            End If
            ' Only selects the first item; its check state is left unchanged.
            If cmbCurrentComboBox.Items.Count > 0 Then cmbCurrentComboBox.SelectedIndex = 0

            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function


    ''' <summary>
    ''' Calls GetScreenScaling first so that every size reflects the current scaling. With a form of
    ''' 888 by 670, Cancel sits at left 888-135=753, OK at 888-270=618, and both at top 670-50=620.
    ''' </summary>
    Public Function SetupPanels(ByRef OptionsForm As OptionsFormObjects, iTotalPanelCount As Integer) As Boolean
        Try
            GetScreenScaling()
            OptionsForm.FullForm.Height = OPTIONS_FORM_HEIGHT
            OptionsForm.FullForm.Width = OPTIONS_FORM_WIDTH
            OptionsForm.CancelButton.Left = OPTIONS_FORM_WIDTH - OPTIONS_BUTTON_CANCEL_RIGHT_MARGIN
            OptionsForm.OKButton.Left = OPTIONS_FORM_WIDTH - OPTIONS_BUTTON_OK_RIGHT_MARGIN
            OptionsForm.CancelButton.Top = OPTIONS_FORM_HEIGHT - OPTIONS_BUTTON_TOP_MARGIN
            OptionsForm.OKButton.Top = OPTIONS_FORM_HEIGHT - OPTIONS_BUTTON_TOP_MARGIN
            OptionsForm.FirstPanel.Height = OPTIONS_PANEL_EXPANDED_HEIGHT
            ' Expects group boxes named grpPanel2 to grpPanelN somewhere on the form. A missing
            ' name makes Find return an empty array, indexing throws, and the function returns
            ' False.
            For x = 2 To iTotalPanelCount
                With DirectCast(OptionsForm.FullForm.Controls.Find("grpPanel" & x, True)(0), GroupBox)

                    .Left = OptionsForm.FirstPanel.Left

                    ' The first panel is expanded and the rest are stacked collapsed beneath it:
                    ' with a first top of 10 and height 350, panel 2 goes to 360 and panel 3 to
                    ' 385.
                    .Top = OptionsForm.FirstPanel.Top + OPTIONS_PANEL_EXPANDED_HEIGHT + Math.Max(0, (x - 2) * OPTIONS_PANEL_COLLAPSED_HEIGHT)
                    .Width = OptionsForm.FirstPanel.Width
                    .Height = OPTIONS_PANEL_COLLAPSED_HEIGHT
                End With
            Next
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' At scaling 1.5 on a 1920x1080 screen, the width becomes min(1920, 1332)=1332, the height
    ''' min(1080, 1005)=1005 and the expanded panel 525. Sizes are recomputed only when this runs,
    ''' so a change to _CURRENT_SCREEN_SCALING takes effect at the next call.
    ''' </summary>
    Public Function GetScreenScaling() As Boolean
        Try
            OPTIONS_FORM_WIDTH = Math.Min(Screen.PrimaryScreen.Bounds.Width, OPTIONS_DEFAULT_FORM_WIDTH * _CURRENT_SCREEN_SCALING)
            OPTIONS_FORM_HEIGHT = Math.Min(Screen.PrimaryScreen.Bounds.Height, OPTIONS_DEFAULT_FORM_HEIGHT * _CURRENT_SCREEN_SCALING)
            OPTIONS_PANEL_EXPANDED_HEIGHT = Math.Min(Screen.PrimaryScreen.Bounds.Height, OPTIONS_DEFAULT_PANEL_EXPANDED_HEIGHT * _CURRENT_SCREEN_SCALING)
            OPTIONS_BUTTON_CANCEL_RIGHT_MARGIN = Math.Min(Screen.PrimaryScreen.Bounds.Width, OPTIONS_DEFAULT_BUTTON_CANCEL_RIGHT_MARGIN * _CURRENT_SCREEN_SCALING)
            OPTIONS_BUTTON_OK_RIGHT_MARGIN = Math.Min(Screen.PrimaryScreen.Bounds.Height, OPTIONS_DEFAULT_OK_RIGHT_MARGIN * _CURRENT_SCREEN_SCALING)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' First collapses every panel except the target and restacks panels 2 onward under
    ''' grpFirstPanel's bottom. Then it grows the target step by step, pushing the later panels
    ''' down. Panels must be named grpPanel1 to grpPanelN.
    ''' </summary>
    Public Function SlidePanels(iPanelNumber As Integer, ByRef OptionsForm As Form, ByRef grpFirstPanel As GroupBox, TotalPanelCount As Integer) As Boolean
        Try
            Dim grpOpeningPanel As GroupBox
            For i = 1 To TotalPanelCount
                grpOpeningPanel = DirectCast(OptionsForm.Controls.Find("grpPanel" & i, True)(0), GroupBox)
                If i <> iPanelNumber Then
                    grpOpeningPanel.Height = OPTIONS_PANEL_COLLAPSED_HEIGHT
                End If
                If i > 1 Then
                    grpOpeningPanel.Top = grpFirstPanel.Bottom + (Math.Max(0, i - 2) * OPTIONS_PANEL_COLLAPSED_HEIGHT)
                End If
            Next
            ' The loop adds 20 until the height reaches the expanded size, so the final height can
            ' pass it: 25 grows to 365 when the target is 350. A panel that is already expanded
            ' does not grow.
            grpOpeningPanel = DirectCast(OptionsForm.Controls.Find("grpPanel" & iPanelNumber, True)(0), GroupBox)
            Do While grpOpeningPanel.Height < OPTIONS_PANEL_EXPANDED_HEIGHT

                grpOpeningPanel.Height += 20
                For i = iPanelNumber + 1 To TotalPanelCount
                    ' Each later panel goes below the opening panel, one collapsed height further
                    ' per position. With top 35, height 145 and the next panel, that is 35 + 145 =
                    ' 180.
                    DirectCast(OptionsForm.Controls.Find("grpPanel" & i, True)(0), GroupBox).Top = grpOpeningPanel.Top + grpOpeningPanel.Height + ((i - iPanelNumber - 1) * OPTIONS_PANEL_COLLAPSED_HEIGHT)
                Next
                ' Lets the form repaint between steps so the growth shows as an animation; other
                ' pending window messages are also processed during the loop.
                Application.DoEvents()
            Loop
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

End Module
