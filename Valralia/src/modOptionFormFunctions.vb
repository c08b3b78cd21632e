' Reads and writes the values of an options form's controls, and lays out and animates that form's
' stacked group-box panels. LoadFormControlValues and SaveFormControlValues walk only the
' GroupBoxes placed directly on the form and the controls directly inside them. They store each
' control under its Name, in a key path built from sProfile, an optional page, the form's Tag and
' the group's Tag. ComboBox and CheckedListBox items are rebuilt from ComboItemList during
' loading, so that dictionary must be filled before LoadFormControlValues runs. SetupPanels gives
' the initial layout, and SlidePanels later expands one panel while collapsing the others.
Imports PrisaVel

Module modOptionFormFunctions

    ''' <summary>
    ''' Keyed by control Name; each string is split on "|" into id, name and value, so an entry with
    ''' fewer than two "|" makes the setup function fail partway.
    ''' </summary>
    Public ComboItemList As New Dictionary(Of String, String())

    ''' <summary>
    ''' Layout figures for one options form; SlidePanels finds panels by the names
    ''' "grpPanel1".."grpPanelN" but measures from FirstPanel, so the stacking only lines up when
    ''' FirstPanel is grpPanel1.
    ''' </summary>
    Public Class OptionsFormObjects
        Public FullForm As Form
        Public FirstPanel As GroupBox
        Public CancelButton As Button
        Public OKButton As Button
        Public FormHeight As Integer
        Public FormWidth As Integer
        Public PanelCollapsedHeight As Integer
        Public PanelExpandedHeight As Integer
        ''' <summary>
        ''' Distance from the form's bottom edge to the buttons' top edge.
        ''' </summary>
        Public ButtonTopMargin As Integer
        ''' <summary>
        ''' Distance from the form's right edge to the button's left edge, e.g. FormWidth 500 and
        ''' margin 100 gives Left 400.
        ''' </summary>
        Public ButtonCancelRightMargin As Integer
        Public ButtonOKRightMargin As Integer
        Public TotalPanelCount As Integer
    End Class

#Region "Mouse Over"

    ''' <summary>
    ''' Hand cursor on hover; picButtonMouseLeave puts back the default.
    ''' </summary>
    Public Sub picButtonMouseOver(ByRef PictureBoxObject As PictureBox)
        PictureBoxObject.Cursor = Cursors.Hand
    End Sub

    Public Sub picButtonMouseLeave(ByRef PictureBoxObject As PictureBox)
        PictureBoxObject.Cursor = Cursors.Default
    End Sub

#End Region

    ''' <summary>
    ''' Returns False when something outside the inner Try blocks throws, such as a GroupBox with no
    ''' Tag, and the remaining controls are then left unloaded.
    ''' </summary>
    Public Function LoadFormControlValues(ByRef frmOptionsForm As Form, Optional ByVal sRegPage As String = "ShoppingCart") As Boolean

        Try

            Dim sRegValue() As String

            Dim objValue As Object
            ' Only direct children are visited, so controls inside a nested panel within a group
            ' are never loaded.
            For Each frmControl As Control In frmOptionsForm.Controls
                ' Matching is on the exact runtime type name, so a subclass of a listed control
                ' type falls through and is ignored.
                Select Case frmControl.GetType.Name.ToString.ToUpper
                    Case "GROUPBOX" 'load every control within group

                        ' Picks the key path: "" gives {profile, group}, "{skip}" (matched
                        ' exactly) gives {profile, form, group}, and any other page gives
                        ' {profile, page, form, group}.
                        Select Case sRegPage
                            Case ""
                                sRegValue = {sProfile, CType(frmControl, GroupBox).Tag.ToString}
                            Case "{skip}"
                                sRegValue = {sProfile, frmOptionsForm.Tag.ToString, CType(frmControl, GroupBox).Tag.ToString}
                            Case Else
                                sRegValue = {sProfile, sRegPage, frmOptionsForm.Tag.ToString, CType(frmControl, GroupBox).Tag.ToString}
                        End Select

                        For Each grpControl As Control In CType(frmControl, GroupBox).Controls
                            Select Case grpControl.GetType.Name.ToUpper.Trim 'load each control based on control type
                                Case "TEXTBOX"

                                    ' The name test is case-insensitive and must stay in step with
                                    ' the encrypting branch in SaveFormControlValues.
                                    If InStr(UCase(grpControl.Name), "PASSWORD") > 0 Then 'decrypt password value
                                        grpControl.Text = clEncryption.decrypt_string(clCommon.GetRegValue(sRegValue, grpControl.Name, ""), REGKEY_OPTIONS)
                                    Else
                                        grpControl.Text = clCommon.GetRegValue(sRegValue, grpControl.Name, "")
                                    End If

                                Case "COMBOBOX"

                                    Dim cb As ComboBox = CType(grpControl, ComboBox)

                                    ' Items are rebuilt and the first one selected before the
                                    ' stored value is looked up, so the lookup runs against the
                                    ' ComboItemList entries.
                                    SetupComboBox(cb)

                                    'find the selected item by "value" and set the selecteditem to it
                                    clCommon.FindComboItem(cb, clCommon.GetRegValue(sRegValue, grpControl.Name, 0), False)


                                Case "LISTBOX"

                                    Try


                                        Dim cb As ListBox = CType(grpControl, ListBox)

                                        ' Clears the old selection so that only the stored values
                                        ' end up selected.
                                        cb.SelectedItems.Clear()

                                        ' Commas are added on both sides so that only whole values
                                        ' match, e.g. stored "3,12" becomes ",3,12,", which
                                        ' contains ",12," but not ",1,".
                                        Dim sText As String = "," & clCommon.GetRegValue(sRegValue, grpControl.Name, "") & ","

                                        For i As Integer = 0 To cb.Items.Count - 1
                                            objValue = cb.Items(i)

                                            ' Late-bound access to a value member with
                                            ' case-insensitive comparison; an item without it
                                            ' throws, and the catch leaves the list partly
                                            ' selected.
                                            If InStr(sText, "," & objValue.value & ",", CompareMethod.Text) > 0 Then
                                                cb.SelectedItems.Add(objValue)
                                            End If

                                        Next

                                    Catch ex As Exception

                                    End Try


                                Case "CHECKEDLISTBOX"
                                    Try

                                        Dim cb As CheckedListBox = CType(grpControl, CheckedListBox)

                                        ' The list is filled from ComboItemList before the check
                                        ' states are applied.
                                        SetupCheckedList(cb)

                                        Dim sText As String = "," & clCommon.GetRegValue(sRegValue, grpControl.Name, "") & ","

                                        For i As Integer = 0 To cb.Items.Count - 1
                                            ' A per-item Try means an item lacking a value member
                                            ' is skipped while the rest still get their state.
                                            Try
                                                objValue = cb.Items(i)

                                                If InStr(sText, "," & objValue.value & ",", CompareMethod.Text) > 0 Then
                                                    cb.SetItemCheckState(i, CheckState.Checked)
                                                Else
                                                    cb.SetItemCheckState(i, CheckState.Unchecked)
                                                End If
                                            Catch exc As Exception

                                            End Try
                                        Next

                                    Catch ex As Exception
                                        MsgBox(ex.Message)
                                    End Try


                                Case "DATETIMEPICKER"

                                    Try
                                        ' Current time is the default; a stored string that won't
                                        ' parse leaves the picker unchanged and shows a message.
                                        CType(grpControl, DateTimePicker).Value = DateTime.Parse(clCommon.GetRegValue(sRegValue, grpControl.Name, Now))

                                    Catch ex As Exception
                                        MsgBox("Unable to load Date/Time" & vbNewLine & ex.Message, MsgBoxStyle.Exclamation)
                                    End Try

                                Case "CHECKBOX"

                                    ' A stored value that can't convert to Boolean throws here and
                                    ' ends the whole load with False.
                                    CType(grpControl, CheckBox).Checked = CType(clCommon.GetRegValue(sRegValue, grpControl.Name, False), Boolean)

                                Case "TOGGLESWITCH"
                                    ' Unlike CheckBox, any value other than "true" in any case
                                    ' just gives unchecked, without throwing.
                                    Dim sValue As String = CType(clCommon.GetRegValue(sRegValue, grpControl.Name, False), String)

                                    CType(grpControl, JCS.ToggleSwitch).Checked = (sValue.ToUpper = "TRUE")

                            End Select
                        Next
                End Select

            Next

            Return True

        Catch ex As Exception

            Return False

        End Try

    End Function

    ''' <summary>
    ''' Mirrors LoadFormControlValues: the same key paths and control types, so values saved here
    ''' read back there.
    ''' </summary>
    Public Function SaveFormControlValues(ByRef frmOptionsForm As Form, Optional ByVal sRegPage As String = "ShoppingCart") As Boolean

        Try

            Dim sRegValue() As String, sStoreProductTypes As String = ""

            For Each frmControl As Control In frmOptionsForm.Controls
                Select Case frmControl.GetType.Name.ToString.ToUpper
                    Case "GROUPBOX" 'load every control within group

                        ' The page is upper-cased first, so "{skip}" matches in any letter case.
                        Select Case sRegPage.ToUpper
                            Case ""
                                sRegValue = {sProfile, CType(frmControl, GroupBox).Tag.ToString}
                            Case "{SKIP}"
                                sRegValue = {sProfile, frmOptionsForm.Tag.ToString, CType(frmControl, GroupBox).Tag.ToString}
                            Case Else
                                sRegValue = {sProfile, sRegPage, frmOptionsForm.Tag.ToString, CType(frmControl, GroupBox).Tag.ToString}
                        End Select

                        For Each grpControl As Control In CType(frmControl, GroupBox).Controls
                            Select Case grpControl.GetType.Name.ToUpper.Trim 'load each control based on control type
                                Case "TEXTBOX"
                                    If InStr(UCase(grpControl.Name), "PASSWORD") > 0 Then 'encrypt password value
                                        clCommon.SetRegValue(sRegValue, grpControl.Name, clEncryption.encrypt_string(CType(grpControl, TextBox).Text, REGKEY_OPTIONS))
                                    Else
                                        clCommon.SetRegValue(sRegValue, grpControl.Name, CType(grpControl, TextBox).Text)
                                    End If

                                Case "CHECKBOX"
                                    clCommon.SetRegValue(sRegValue, grpControl.Name, CType(grpControl, CheckBox).Checked)

                                Case "TOGGLESWITCH"
                                    clCommon.SetRegValue(sRegValue, grpControl.Name, CType(grpControl, JCS.ToggleSwitch).Checked)

                                Case "DATETIMEPICKER"
                                    Try
                                        ' The date is written in the form produced by
                                        ' clCommon.MYSQLDateTime; a failure silently skips this
                                        ' control.
                                        clCommon.SetRegValue(sRegValue, grpControl.Name, clCommon.MYSQLDateTime(CType(grpControl, DateTimePicker).Value.ToString))
                                    Catch ex As Exception
                                    End Try

                                Case "COMBOBOX"

                                    Try 'retrieve combobox value

                                        ' An empty combo writes nothing, so the previously stored
                                        ' value stays.
                                        If CType(grpControl, ComboBox).Items.Count > 0 Then

                                            If CType(grpControl, ComboBox).GetType.GetProperty("SelectedItem") IsNot Nothing Then

                                                'if the object has the value property, use it for saving the setting
                                                If CType(grpControl, ComboBox).SelectedItem.GetType.GetField("value") IsNot Nothing Then
                                                    ' GetField only finds fields, so items exposing
                                                    ' value as a property save the display Text instead;
                                                    ' a Nothing SelectedItem throws and the catch saves
                                                    ' Text.
                                                    clCommon.SetRegValue(sRegValue, grpControl.Name, CType(grpControl, ComboBox).SelectedItem.value)
                                                Else
                                                    clCommon.SetRegValue(sRegValue, grpControl.Name, CType(grpControl, ComboBox).Text)
                                                End If

                                            Else
                                                clCommon.SetRegValue(sRegValue, grpControl.Name, CType(grpControl, ComboBox).Text)
                                            End If

                                        End If

                                    Catch ex As Exception
                                        clCommon.SetRegValue(sRegValue, grpControl.Name, CType(grpControl, ComboBox).Text)
                                    End Try

                                Case "LISTBOX"
                                    ' Reset for each list, since the accumulator is shared by all
                                    ' list controls in the loop.
                                    sStoreProductTypes = ""

                                    Try 'build delimited list of selected items and save as text

                                        If CType(grpControl, ListBox).Items.Count > 0 Then
                                            For Each itmSelected As Object In CType(grpControl, ListBox).SelectedItems
                                                ' Builds "a,b," with a trailing comma before
                                                ' clCommon.Chop; LoadFormControlValues reads this
                                                ' back as comma-separated values.
                                                sStoreProductTypes &= itmSelected.value & ","
                                            Next
                                            clCommon.SetRegValue(sRegValue, grpControl.Name, clCommon.Chop(sStoreProductTypes))
                                        End If

                                    Catch ex As Exception
                                        clCommon.SetRegValue(sRegValue, grpControl.Name, CType(grpControl, ListBox).Text)
                                    End Try

                                Case "CHECKEDLISTBOX"
                                    sStoreProductTypes = ""

                                    Try 'build delimited list of selected items and save as text

                                        If CType(grpControl, CheckedListBox).Items.Count > 0 Then
                                            ' Uses checked items, not highlighted ones, matching
                                            ' the check states set on load.
                                            For Each itmSelected As Object In CType(grpControl, CheckedListBox).CheckedItems
                                                sStoreProductTypes &= itmSelected.value & ","
                                            Next

                                            clCommon.SetRegValue(sRegValue, grpControl.Name, clCommon.Chop(sStoreProductTypes))
                                        End If

                                    Catch ex As Exception
                                        clCommon.SetRegValue(sRegValue, grpControl.Name, CType(grpControl, CheckedListBox).Text)
                                    End Try


                            End Select
                        Next
                End Select

            Next

            Return True

        Catch ex As Exception

            Return False

        End Try

    End Function

    ''' <summary>
    ''' Replaces the items only when ComboItemList has an entry for the control; otherwise the
    ''' existing items are kept, and either way the first item is selected when there is one.
    ''' </summary>
    Public Function SetupComboBox(ByRef CurrentComboBox As ComboBox) As Boolean

        Try

            Dim cb As ComboBox = CurrentComboBox

            If ComboItemList.ContainsKey(cb.Name) Then

                cb.Items.Clear()

                Dim sItems As String() = ComboItemList(cb.Name)

                For Each item As String In sItems
                    Dim Parts() As String = Split(item, "|")
                    ' Parts beyond the third are ignored.
                    Dim NewItem As New ComboItem With {.id = Parts(0), .name = Parts(1), .value = Parts(2)}
                    cb.Items.Add(NewItem)
                Next

            End If

            If cb.Items.Count > 0 Then
                cb.SelectedIndex = 0
            End If

            cb = Nothing

            Return True

        Catch ex As Exception

            Return False

        End Try

    End Function

    ''' <summary>
    ''' Unlike SetupComboBox, existing items are kept and the new ones appended, so each call adds
    ''' the entries again.
    ''' </summary>
    Public Function SetupCheckedList(ByRef CurrentCheckBox As CheckedListBox) As Boolean

        Try

            Dim cb As CheckedListBox = CurrentCheckBox

            If ComboItemList.ContainsKey(cb.Name) Then

                Dim sItems As String() = ComboItemList(cb.Name)

                For Each item As String In sItems
                    Dim Parts() As String = Split(item, "|")
                    Dim NewItem As New ComboItem

                    NewItem.id = Parts(0)
                    NewItem.name = Parts(1)
                    NewItem.value = Parts(2)

                    cb.Items.Add(NewItem)
                Next

            End If

            If cb.Items.Count > 0 Then
                ' Highlights the first row only; it does not check it.
                cb.SelectedIndex = 0
            End If

            cb = Nothing

            Return True

        Catch ex As Exception

            Return False

        End Try

    End Function

    Public CURRENT_SCREEN_SCALING As Double

    ''' <summary>
    ''' Sizes the form, pins the buttons from its right and bottom edges, expands the first panel
    ''' and stacks the rest under it as 25-pixel strips.
    ''' </summary>
    Public Function SetupPanels(ByRef OptionsForm As OptionsFormObjects) As Boolean

        Try
            Dim tmpPanel As GroupBox
            OptionsForm.FullForm.Height = OptionsForm.FormHeight
            OptionsForm.FullForm.Width = OptionsForm.FormWidth
            OptionsForm.CancelButton.Left = OptionsForm.FormWidth - OptionsForm.ButtonCancelRightMargin
            OptionsForm.OKButton.Left = OptionsForm.FormWidth - OptionsForm.ButtonOKRightMargin
            OptionsForm.CancelButton.Top = OptionsForm.FormHeight - OptionsForm.ButtonTopMargin
            OptionsForm.OKButton.Top = OptionsForm.FormHeight - OptionsForm.ButtonTopMargin
            ' Keeps the buttons drawn above any panel that overlaps them.
            OptionsForm.CancelButton.BringToFront()
            OptionsForm.OKButton.BringToFront()
            OptionsForm.FirstPanel.Height = OptionsForm.PanelExpandedHeight

            For i As Integer = 2 To OptionsForm.TotalPanelCount


                ' Search includes nested containers; a missing panel makes the (0) index throw,
                ' returning False with earlier panels already moved.
                tmpPanel = CType(OptionsForm.FullForm.Controls.Find("grpPanel" & i, True)(0), GroupBox)

                'left and width are always static

                tmpPanel.Left = OptionsForm.FirstPanel.Left
                ' Uses a fixed 25-pixel step rather than PanelCollapsedHeight, e.g. FirstPanel.Top
                ' 10 and expanded height 300 put panel 2 at 310 and panel 3 at 335.
                tmpPanel.Top = OptionsForm.FirstPanel.Top + OptionsForm.PanelExpandedHeight + Math.Max(0, (i - 2) * 25)
                tmpPanel.Width = OptionsForm.FirstPanel.Width
                tmpPanel.Height = 25

            Next


            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Collapses every other panel, restacks them, then grows the chosen panel in 20-pixel steps
    ''' while pushing the later panels down after each step.
    ''' </summary>
    Public Function SlidePanels(ByVal iPanelNumber As Integer, ByRef oOptionsFormObjects As OptionsFormObjects) As Boolean

        Try

            Dim tmpPanel As GroupBox

            For i As Integer = 1 To oOptionsFormObjects.TotalPanelCount
                tmpPanel = CType(oOptionsFormObjects.FullForm.Controls.Find("grpPanel" & i, True)(0), GroupBox)

                ' The chosen panel keeps its current height, so one that is already expanded skips
                ' the growth loop.
                If i <> iPanelNumber Then tmpPanel.Height = oOptionsFormObjects.PanelCollapsedHeight

                If i > 1 Then

                    ' Panel 1 is never moved; panel i sits at FirstPanel.Bottom plus (i - 2)
                    ' collapsed heights.
                    tmpPanel.Top = oOptionsFormObjects.FirstPanel.Bottom + (Math.Max(0, i - 2) * oOptionsFormObjects.PanelCollapsedHeight)

                End If

            Next

            tmpPanel = CType(oOptionsFormObjects.FullForm.Controls.Find("grpPanel" & iPanelNumber, True)(0), GroupBox)

            ' Stops at the first height not below the target, so it can overshoot, e.g. from 25
            ' toward 300 it ends at 305.
            Do Until tmpPanel.Height >= oOptionsFormObjects.PanelExpandedHeight

                tmpPanel.Height += 20

                For j As Integer = (iPanelNumber + 1) To oOptionsFormObjects.TotalPanelCount
                    ' Each later panel goes just below the growing panel's bottom, offset by one
                    ' collapsed height per panel in between.
                    CType(oOptionsFormObjects.FullForm.Controls.Find("grpPanel" & j, True)(0), GroupBox).Top = tmpPanel.Top + tmpPanel.Height + ((j - iPanelNumber - 1) * oOptionsFormObjects.PanelCollapsedHeight)
                Next

                ' Lets the form repaint between steps so the growth shows as animation; pending
                ' input is also processed while the loop runs.
                Application.DoEvents()

            Loop

            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function

End Module
