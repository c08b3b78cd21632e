''' <summary>
''' Saves and restores options-form control values in registry-style storage through clCommon, and
''' lays out and animates a stack of collapsible group-box panels named grpPanel1 to grpPanelN. Each
''' value sits under the path {profile path, "ShoppingCart", form Tag, group box Tag}, with the
''' control's name as the value name. Combo and checked-list items come from ComboItemList, which
''' AddToComboList fills, so lists must be registered before LoadFormControlValues runs. SetupPanels
''' sizes the form through GetScreenScaling and stacks the panels, and SlidePanels then expands one
''' panel and collapses the rest. Failures come back as a False result rather than as exceptions.
''' </summary>
Module modOptionFormMethods

    Public clEncryption As New PrisaVel.Crypting      'pointer to old library for encryption
    ''' <summary>
    ''' Passed to both encrypt_string and decrypt_string, so password values are read back with the
    ''' same properties they were written with.
    ''' </summary>
    Public _REGKEY_OPTIONS As New PrisaVel.Crypting.EncryptionProperties With {.RegKey = _PROFILE_PATH & "General", .RegSubKey = "enc"}
    Public _PROFILE_PATH As String

    'Dictionary containing all of the drop-down combo boxes on every options form
    Public ComboItemList As New Dictionary(Of String, String())

    'Global collections of lists and lookups
    Public sCustomLists As String
    Public sCustomFields As String

    ''' <summary>
    ''' Bundle handed to SetupPanels: the form to size, the first panel that the other panels are
    ''' placed beneath, and the two buttons placed relative to the form's size.
    ''' </summary>
    Public Class OptionsFormObjects
        Public FullForm As Form
        Public FirstPanel As GroupBox
        Public CancelButton As Button
        Public OKButton As Button
    End Class

    ''' <summary>
    ''' Multiplier that GetScreenScaling applies to the default form width and height; 1 keeps the
    ''' default size.
    ''' </summary>
    Public _CURRENT_SCREEN_SCALING As Double = 1

    'Options form constants
    Public Const OPTIONS_PANEL_EXPANDED_HEIGHT As Integer = 350
    ''' <summary>
    ''' Height of a collapsed panel, which is also the vertical step between stacked collapsed
    ''' panels.
    ''' </summary>
    Public Const OPTIONS_PANEL_COLLAPSED_HEIGHT As Integer = 25
    Public Const OPTIONS_DEFAULT_FORM_HEIGHT As Integer = 670
    ''' <summary>
    ''' Declared without a type so GetScreenScaling can assign a Double product later; capped at the
    ''' primary screen's height, so a 600-pixel-high screen gives 600 instead of 670.
    ''' </summary>
    Public OPTIONS_FORM_HEIGHT = Math.Min(Screen.PrimaryScreen.Bounds.Height, OPTIONS_DEFAULT_FORM_HEIGHT)
    Public Const OPTIONS_DEFAULT_FORM_WIDTH As Integer = 888
    Public OPTIONS_FORM_WIDTH = Math.Min(Screen.PrimaryScreen.Bounds.Width, OPTIONS_DEFAULT_FORM_WIDTH)
    ''' <summary>
    ''' With the 888 default width, Cancel's left edge lands at 753 and OK's at 618.
    ''' </summary>
    Public Const OPTIONS_BUTTON_CANCEL_RIGHT_MARGIN As Integer = 135
    Public Const OPTIONS_BUTTON_OK_RIGHT_MARGIN As Integer = 270
    Public Const OPTIONS_BUTTON_TOP_MARGIN As Integer = 50

    ''' <summary>
    ''' Entries are split on commas only, so "1|Yes|Y,0|No|N" registers two entries, each later
    ''' split on "|" into id, name and value. Adding a name that is already present throws inside
    ''' the inner Try and is ignored, so the first registration stays and the call still returns
    ''' True.
    ''' </summary>
    Public Function AddToComboList(ByVal strName As String, strValues As String) As Boolean
        Try

            Try
                ComboItemList.Add(strName, strValues.Split(","))
            Catch ex As Exception

            End Try

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Only visible group boxes and their visible controls are written, so values on hidden
    ''' controls keep what was stored before. Group boxes are found by comparing the type name, so
    ''' only controls whose type is exactly GroupBox are scanned.
    ''' </summary>
    Public Function SaveFormControlValues(ByRef frmOptionsForm As Form) As Boolean
        Try

            Dim sCheckedList As String = ""
            For Each ControlItem In frmOptionsForm.Controls
                If ControlItem.GetType().Name.ToString().ToUpper() = "GROUPBOX" Then
                    If CType(ControlItem, GroupBox).Visible Then
                        ' Both Tags must be set; a Nothing Tag throws here, and the outer Catch
                        ' returns False after any earlier groups have already been saved.
                        Dim sGroupPath As String() = {_PROFILE_PATH, "ShoppingCart", frmOptionsForm.Tag.ToString(), CType(ControlItem, GroupBox).Tag.ToString()}  'gather variables
                        For Each ControlInGroup As System.Windows.Forms.Control In CType(ControlItem, GroupBox).Controls
                            If ControlInGroup.Visible Then

                                Select Case ControlInGroup.GetType().Name.ToUpper().Trim()
                                    Case "TEXTBOX"
                                        ' The name check ignores case, so "txtPassword" and
                                        ' "PASSWORD2" both store encrypted text.
                                        If InStr(UCase(ControlInGroup.Name), "PASSWORD") > 0 Then
                                            clCommon.SetRegValue(sGroupPath, ControlInGroup.Name, clEncryption.encrypt_string(CType(ControlInGroup, TextBox).Text, _REGKEY_OPTIONS))
                                        Else
                                            clCommon.SetRegValue(sGroupPath, ControlInGroup.Name, CType(ControlInGroup, TextBox).Text)
                                        End If
                                    Case "CHECKBOX"
                                        clCommon.SetRegValue(sGroupPath, ControlInGroup.Name, CType(ControlInGroup, CheckBox).Checked)
                                    Case "DATETIMEPICKER"
                                        Try
                                            ' The picked value is turned into a string and back
                                            ' before clCommon.MYSQLDateTime formats it; if that
                                            ' fails, this value is not written and the other
                                            ' controls still are.
                                            clCommon.SetRegValue(sGroupPath, ControlInGroup.Name, clCommon.MYSQLDateTime(CDate(CType(ControlInGroup, DateTimePicker).Value.ToString)))
                                        Catch ex As Exception

                                        End Try
                                    Case "COMBOBOX"
                                        Try
                                            If (CType(ControlInGroup, ComboBox).Items.Count > 0) Then
                                                If CType(ControlInGroup, ComboBox).GetType().GetProperty("SelectedItem") IsNot Nothing Then
                                                    ' Looks up a field named "value" on the selected
                                                    ' item, for example a PrisaVel.ComboItem, and stores
                                                    ' that field through late binding; other item types
                                                    ' store the displayed text instead.
                                                    If CType(ControlInGroup, ComboBox).SelectedItem.GetType().GetField("value") IsNot Nothing Then
                                                        clCommon.SetRegValue(sGroupPath, ControlInGroup.Name, CType(ControlInGroup, ComboBox).SelectedItem.value)
                                                    Else
                                                        clCommon.SetRegValue(sGroupPath, ControlInGroup.Name, CType(ControlInGroup, ComboBox).Text)
                                                    End If
                                                Else
                                                    clCommon.SetRegValue(sGroupPath, ControlInGroup.Name, CType(ControlInGroup, ComboBox).Text)
                                                End If
                                            End If
                                        Catch ex As Exception
                                            ' A ComboBox with items but no selection has a Nothing
                                            ' SelectedItem, so the GetType call throws and the
                                            ' visible text is stored instead.
                                            clCommon.SetRegValue(sGroupPath, ControlInGroup.Name, CType(ControlInGroup, ComboBox).Text)
                                        End Try
                                    Case "LISTBOX"
                                        Try
                                            If (CType(ControlInGroup, ListBox).Items.Count > 0) Then
                                                ' The value of each selected item gets a trailing
                                                ' comma, so selecting items with values A and B
                                                ' builds "A,B," before clCommon.Chop receives it. A
                                                ' list with no items writes nothing.
                                                sCheckedList = ""
                                                For Each ListItem In CType(ControlInGroup, ListBox).SelectedItems
                                                    sCheckedList &= ListItem.value & ","
                                                Next
                                                clCommon.SetRegValue(sGroupPath, ControlInGroup.Name, clCommon.Chop(sCheckedList))
                                            End If
                                        Catch ex As Exception
                                            clCommon.SetRegValue(sGroupPath, ControlInGroup.Name, CType(ControlInGroup, ListBox).Text)
                                        End Try

                                    Case "CHECKEDLISTBOX"
                                        sCheckedList = ""
                                        Try
                                            If (CType(ControlInGroup, CheckedListBox).Items.Count > 0) Then
                                                For Each ListItem In CType(ControlInGroup, CheckedListBox).CheckedItems
                                                    sCheckedList &= ListItem.value & ","
                                                Next
                                                clCommon.SetRegValue(sGroupPath, ControlInGroup.Name, clCommon.Chop(sCheckedList))
                                            End If
                                        Catch ex As Exception
                                            clCommon.SetRegValue(sGroupPath, ControlInGroup.Name, CType(ControlInGroup, ListBox).Text)
                                        End Try

                                End Select
                            End If
                        Next
                    End If
                End If
            Next
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Unlike saving, this reads every group box and control, visible or not, and fills in a
    ''' default when no value is stored.
    ''' </summary>
    Public Function LoadFormControlValues(ByRef frmOptionsForm As Form) As Boolean
        Try

            For Each ControlItem In frmOptionsForm.Controls
                If ControlItem.GetType().Name.ToString().ToUpper() = "GROUPBOX" Then
                    Dim sGroupPath As String() = {_PROFILE_PATH, "ShoppingCart", frmOptionsForm.Tag.ToString(), CType(ControlItem, GroupBox).Tag.ToString()}  'gather variables
                    For Each ControlInGroup As Control In CType(ControlItem, GroupBox).Controls
                        Select Case ControlInGroup.GetType().Name.ToUpper().Trim()
                            Case "TEXTBOX"
                                If InStr(UCase(ControlInGroup.Name), "PASSWORD") > 0 Then
                                    ' A missing value reaches decrypt_string as an empty string.
                                    ControlInGroup.Text = clEncryption.decrypt_string(clCommon.GetRegValue(sGroupPath, ControlInGroup.Name, ""), _REGKEY_OPTIONS)
                                Else
                                    ControlInGroup.Text = clCommon.GetRegValue(sGroupPath, ControlInGroup.Name, "")
                                End If
                            Case "COMBOBOX"
                                Dim ComboControl As ComboBox = CType(ControlInGroup, ComboBox)
                                ' The items are rebuilt from ComboItemList before the stored value
                                ' is looked up, and "0" is searched for when nothing was saved.
                                SetupComboBox(ComboControl)
                                clCommon.FindComboItem(ComboControl, clCommon.GetRegValue(sGroupPath, ControlInGroup.Name, "0"), False)
                            Case "LISTBOX"
                                Try
                                    Dim ListControl As ListBox = CType(ControlInGroup, ListBox)
                                    ListControl.SelectedItems.Clear()
                                    ' Commas are added at both ends so each search matches whole
                                    ' entries only: for the stored "1,12" the string becomes
                                    ' ",1,12,", and an item with value 2 searches for ",2," and is
                                    ' not selected. The match ignores case.
                                    Dim sCheckedList As String = "," & clCommon.GetRegValue(sGroupPath, ControlInGroup.Name, "") & ","
                                    For i As Integer = 0 To ListControl.Items.Count - 1
                                        Dim ListItem As Object = ListControl.Items(i)
                                        If InStr(sCheckedList, "," & ListItem.value & ",", CompareMethod.Text) > 0 Then
                                            ListControl.SelectedItems.Add(ListItem)
                                        End If
                                    Next
                                Catch ex As Exception

                                End Try

                            Case "CHECKEDLISTBOX"
                                Try
                                    Dim CheckedListControl As CheckedListBox = CType(ControlInGroup, CheckedListBox)
                                    ' Items are added from ComboItemList before matching, and
                                    ' every item is then set checked or unchecked explicitly, so
                                    ' earlier checks do not carry over.
                                    SetupCheckedList(CheckedListControl)
                                    Dim sCheckedList As String = "," & clCommon.GetRegValue(sGroupPath, ControlInGroup.Name, "") & ","
                                    For i As Integer = 0 To CheckedListControl.Items.Count - 1
                                        Try
                                            Dim ListItem As Object = CheckedListControl.Items(i)
                                            If InStr(sCheckedList, "," & ListItem.value & ",", CompareMethod.Text) > 0 Then
                                                CheckedListControl.SetItemCheckState(i, CheckState.Checked)
                                            Else
                                                CheckedListControl.SetItemCheckState(i, CheckState.Unchecked)
                                            End If
                                        Catch ex As Exception

                                        End Try
                                    Next
                                Catch ex As Exception
                                    ' An error here is shown to the user, and loading then moves
                                    ' on to the next control.
                                    MsgBox(ex.Message)
                                End Try
                            Case "DATETIMEPICKER"
                                Try
                                    ' With no stored value the picker is set to the current date
                                    ' and time.
                                    CType(ControlInGroup, DateTimePicker).Value = Date.Parse(clCommon.GetRegValue(sGroupPath, ControlInGroup.Name, Now))
                                Catch ex As Exception
                                    MsgBox("Unable to load Date/Time" & vbNewLine & ex.Message, vbExclamation)
                                End Try
                            Case "CHECKBOX"
                                ' The stored value is converted to Boolean implicitly, and False
                                ' is used when nothing was saved.
                                CType(ControlInGroup, CheckBox).Checked = clCommon.GetRegValue(sGroupPath, ControlInGroup.Name, False)
                        End Select
                    Next
                End If
            Next
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Items are replaced only when the box's name is registered in ComboItemList. Each entry needs
    ''' at least three "|"-separated parts; a shorter entry throws, which leaves the box partly
    ''' filled and returns False. The first item is selected whenever the box has any items,
    ''' registered or not.
    ''' </summary>
    Public Function SetupComboBox(ByRef CurrentComboBox As ComboBox) As Boolean
        Try
            With CurrentComboBox
                If ComboItemList.ContainsKey(.Name) Then
                    .Items.Clear()
                    For Each sLineValue As String In ComboItemList(.Name)
                        Dim aItem As String() = Split(sLineValue, "|")
                        Dim aComboItem As New PrisaVel.ComboItem
                        aComboItem.id = aItem(0)
                        aComboItem.name = aItem(1)
                        aComboItem.value = aItem(2)
                        .Items.Add(aComboItem)
                    Next
                End If
                If .Items.Count > 0 Then .SelectedIndex = 0
            End With
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Uses the same "id|name|value" parsing as SetupComboBox, but appends to whatever items the
    ''' list already holds instead of clearing them first.
    ''' </summary>
    Public Function SetupCheckedList(ByRef CurrentCheckBox As CheckedListBox) As Boolean
        Try
            With CurrentCheckBox
                If ComboItemList.ContainsKey(.Name) Then
                    For Each sLineValue As String In ComboItemList(.Name)
                        Dim aItem As String() = Split(sLineValue, "|")
                        Dim aComboItem As New PrisaVel.ComboItem
                        aComboItem.id = aItem(0)
                        aComboItem.name = aItem(1)
                        aComboItem.value = aItem(2)
                        .Items.Add(aComboItem)
                    Next
                End If
                If .Items.Count > 0 Then .SelectedIndex = 0
            End With
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' With scaling 1 the form is 888 by 670, Cancel sits at left 753 and OK at 618, both with top
    ''' 620. Panel k, for k from 2, gets top = first panel top + 350 + (k - 2) * 25, so with a first
    ''' top of 10, panel 2 sits at 360 and panel 3 at 385. A missing grpPanelk makes the lookup
    ''' throw, and the call returns False.
    ''' </summary>
    Public Function SetupPanels(ByRef OptionsForm As OptionsFormObjects, ByVal iTotalPanels As Integer) As Boolean
        Try
            ' Must run before the size assignments so they use the scaled dimensions.
            GetScreenScaling()
            OptionsForm.FullForm.Height = OPTIONS_FORM_HEIGHT
            OptionsForm.FullForm.Width = OPTIONS_FORM_WIDTH
            OptionsForm.CancelButton.Left = OPTIONS_FORM_WIDTH - OPTIONS_BUTTON_CANCEL_RIGHT_MARGIN
            OptionsForm.OKButton.Left = OPTIONS_FORM_WIDTH - OPTIONS_BUTTON_OK_RIGHT_MARGIN
            OptionsForm.CancelButton.Top = OPTIONS_FORM_HEIGHT - OPTIONS_BUTTON_TOP_MARGIN
            OptionsForm.OKButton.Top = OPTIONS_FORM_HEIGHT - OPTIONS_BUTTON_TOP_MARGIN
            OptionsForm.FirstPanel.Height = OPTIONS_PANEL_EXPANDED_HEIGHT
            'create the height and Top Margin for all other panels
            For iPanel As Integer = 2 To iTotalPanels
                Dim currentPanel As GroupBox = CType(OptionsForm.FullForm.Controls.Find("grpPanel" & iPanel, True)(0), GroupBox)
                currentPanel.Left = OptionsForm.FirstPanel.Left
                currentPanel.Top = OptionsForm.FirstPanel.Top + OPTIONS_PANEL_EXPANDED_HEIGHT + Math.Max(0, (iPanel - 2) * OPTIONS_PANEL_COLLAPSED_HEIGHT)
                currentPanel.Width = OptionsForm.FirstPanel.Width
                currentPanel.Height = OPTIONS_PANEL_COLLAPSED_HEIGHT
            Next
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Multiplies each default dimension by the scaling factor and caps it at the screen: a factor
    ''' of 1.25 asks for 1110 pixels of width, which a 1024-wide screen reduces to 1024.
    ''' </summary>
    Public Function GetScreenScaling() As Boolean
        Try
            OPTIONS_FORM_WIDTH = Math.Min(Screen.PrimaryScreen.Bounds.Width, OPTIONS_DEFAULT_FORM_WIDTH * _CURRENT_SCREEN_SCALING)
            OPTIONS_FORM_HEIGHT = Math.Min(Screen.PrimaryScreen.Bounds.Height, OPTIONS_DEFAULT_FORM_HEIGHT * _CURRENT_SCREEN_SCALING)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Collapses every panel except the selected one and restacks panels 2 to N beneath panel 1. It
    ''' then grows the selected panel step by step and moves the panels below it along with it.
    ''' </summary>
    Public Function SlidePanels(ByVal iPanelNumber As Integer, ByRef OptionsForm As Form, ByRef grpFirstPanel As GroupBox, ByVal iTotalPanels As Integer) As Boolean
        Try
            Dim CurrentPanel As GroupBox
            'Move all of the other panels out of the way
            For iPanel As Integer = 1 To iTotalPanels
                CurrentPanel = CType(OptionsForm.Controls.Find("grpPanel" & iPanel, True)(0), GroupBox)
                If iPanel <> iPanelNumber Then
                    CurrentPanel.Height = OPTIONS_PANEL_COLLAPSED_HEIGHT
                End If
                If iPanel > 1 Then
                    ' Uses panel 1's current Bottom, so when panel 1 is collapsed the others pack
                    ' up directly beneath it; panel 1 itself never moves.
                    CurrentPanel.Top = grpFirstPanel.Bottom + Math.Max(0, iPanel - 2) * OPTIONS_PANEL_COLLAPSED_HEIGHT
                End If
            Next

            'Reveal the selected panel
            CurrentPanel = CType(OptionsForm.Controls.Find("grpPanel" & iPanelNumber, True)(0), GroupBox)
            ' Growth goes in 30-pixel steps from the current height, so a panel starting at 25
            ' passes 55, 85 and so on, up to 355, which is 5 past the 350 target. A panel already
            ' at 350 or more does not grow.
            Do While CurrentPanel.Height < OPTIONS_PANEL_EXPANDED_HEIGHT
                CurrentPanel.Height += 30
                For iPanel As Integer = iPanelNumber + 1 To iTotalPanels
                    ' The panel after the selected one is placed directly below the selected
                    ' panel's bottom. Each later panel is 25 pixels further down.
                    CType(OptionsForm.Controls.Find("grpPanel" & iPanel, True)(0), GroupBox).Top = CurrentPanel.Top + CurrentPanel.Height + (iPanel - iPanelNumber - 1) * OPTIONS_PANEL_COLLAPSED_HEIGHT
                Next
                ' Lets the form repaint between steps, so the panel visibly slides open instead of
                ' jumping to its final size.
                System.Windows.Forms.Application.DoEvents()
            Loop
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

End Module
