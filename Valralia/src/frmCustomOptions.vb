''' <summary>
''' Lets the user pick a folder of extension DLLs, switch extensions on, and choose which ones are
''' active, storing these choices under the profile's "Custom" registry key. On load it fills the
''' extension checklist from the folder and the registry. It then loads each enabled DLL, creates
''' its type named FRMOPTIONS, and moves that form's first GroupBox onto this form as an extra
''' panel. Label clicks on those panels slide between them, using OptionFormObject, which
''' LoadPanelValues must rebuild whenever TOTAL_PANELS changes. The enable switch saves as soon as
''' it changes after load, while the extension checklist is saved only by OK.
''' </summary>
Public Class frmCustomOptions
    ''' <summary>
    ''' Stays False until Load has finished, so CheckedChanged events raised while stored values are
    ''' being loaded are not written back to the registry.
    ''' </summary>
    Protected bolAlreadyLoadedOnce As Boolean = False
    ''' <summary>
    ''' Registry path for every Get/SetRegValue call here: the current profile, then the "Custom"
    ''' subkey.
    ''' </summary>
    Protected sRegKey() As String = {modTransfer.sProfile, "Custom"}

    ''' <summary>
    ''' Starts at 1 for the built-in grpPanel1. It goes up by one for each GroupBox taken from an
    ''' extension, and the new value becomes that panel's name suffix.
    ''' </summary>
    Public TOTAL_PANELS As Integer = 1

    ' General Options Form Constants
    Public Const OPTIONS_PANEL_EXPANDED_HEIGHT As Integer = 500
    Public Const OPTIONS_PANEL_COLLAPSED_HEIGHT As Integer = 25
    Public Const OPTIONS_FORM_HEIGHT As Integer = 670
    Public Const OPTIONS_FORM_WIDTH As Integer = 888
    Public Const OPTIONS_BUTTON_CANCEL_RIGHT_MARGIN As Integer = 135
    Public Const OPTIONS_BUTTON_OK_RIGHT_MARGIN As Integer = 270
    Public Const OPTIONS_BUTTON_TOP_MARGIN As Integer = 50

    Public Const OPTIONS_PANEL_CONNECTION As Integer = 1
    Public Const OPTIONS_PANEL_GENERAL As Integer = 2
    Public Const OPTIONS_PANEL_DEPARTMENTS As Integer = 3
    Public Const OPTIONS_PANEL_ITEMS As Integer = 4
    Public Const OPTIONS_PANEL_CUSTOMERS As Integer = 5
    Public Const OPTIONS_PANEL_SALES As Integer = 6


    ''' <summary>
    ''' Sizes are the constants times CURRENT_SCREEN_SCALING, so at a scaling of 1.5 the width is
    ''' 888 * 1.5 = 1332. TotalPanelCount is copied from TOTAL_PANELS when the object is built, so
    ''' it goes stale once panels are added.
    ''' </summary>
    Protected OptionFormObject As Object = New OptionsFormObjects With {
        .FullForm = Me,
        .FirstPanel = grpPanel1,
        .CancelButton = btnCancel,
        .OKButton = btnOK,
        .FormHeight = OPTIONS_FORM_HEIGHT * CURRENT_SCREEN_SCALING,
        .FormWidth = OPTIONS_FORM_WIDTH * CURRENT_SCREEN_SCALING,
        .PanelExpandedHeight = OPTIONS_PANEL_EXPANDED_HEIGHT * CURRENT_SCREEN_SCALING,
        .PanelCollapsedHeight = OPTIONS_PANEL_COLLAPSED_HEIGHT * CURRENT_SCREEN_SCALING,
        .ButtonTopMargin = OPTIONS_BUTTON_TOP_MARGIN * CURRENT_SCREEN_SCALING,
        .ButtonCancelRightMargin = OPTIONS_BUTTON_CANCEL_RIGHT_MARGIN * CURRENT_SCREEN_SCALING,
        .ButtonOKRightMargin = OPTIONS_BUTTON_OK_RIGHT_MARGIN * CURRENT_SCREEN_SCALING,
        .TotalPanelCount = TOTAL_PANELS
        }


    ''' <summary>
    ''' Stores the switch's Checked state under a value named after the control. It returns True
    ''' without writing anything while the form is still loading, and returns False after showing a
    ''' message if the write throws.
    ''' </summary>
    Protected Function SaveToggleOption(ByVal sender As JCS.ToggleSwitch, ByVal e As EventArgs) As Boolean

        'Toggle Switch 
        Try
            If bolAlreadyLoadedOnce Then
                clCommon.SetRegValue(sRegKey, sender.Name, sender.Checked)
            End If

            Return True
        Catch ex As Exception
            ' The event handler ignores the return value, so the failure is reported here.
            MsgBox("Unable to save setting " & sender.Name & ", " & ex.Message, MsgBoxStyle.Exclamation)
            Return False
        End Try
    End Function

    Private Sub LoadCustomDLLs()
        Try

            ' If no path is stored, it defaults to a "custom" folder beside the executable.
            Dim strPath As String = clCommon.GetRegValue(sRegKey, "custom_path", My.Application.Info.DirectoryPath & "\custom")

            ' With a blank or whitespace-only path, the checkbox, path box and list are left as
            ' they are.
            If Not strPath.Trim = "" Then
                enable_custom.Checked = clCommon.GetRegValue(sRegKey, "enable_custom", False)
                custom_path.Text = strPath
                enabled_extensions.Visible = enable_custom.Checked
                lblExtensions.Visible = enable_custom.Checked

                Dim extShortName As String
                With enabled_extensions.Items

                    ' The list is cleared first so that calling this again does not add each DLL
                    ' twice.
                    .Clear()
                    'List custom dlls 
                    Try

                        If System.IO.Directory.Exists(strPath) Then
                            For Each dllPath As String In System.IO.Directory.GetFiles(strPath, "*.dll")
                                ' The upper-cased file name is cut before its last dot, so
                                ' "Reports.dll" becomes "REPORTS", and its flag is read from the
                                ' value "ext_REPORTS". A flag that is missing counts as unchecked.
                                extShortName = clCommon.ExtractName(dllPath).ToUpper.Substring(0, clCommon.ExtractName(dllPath).LastIndexOf("."))
                                If clCommon.GetRegValue(sRegKey, "ext_" & extShortName, False) Then
                                    .Add(extShortName, CheckState.Checked)
                                Else
                                    .Add(extShortName, CheckState.Unchecked)
                                End If
                            Next
                        End If

                    Catch ex As Exception
                        MsgBox("Error loading custom dll" & ex.Message, MsgBoxStyle.Exclamation)
                    End Try

                End With
            End If
        Catch ex As Exception
            MsgBox("Error loading custom dll" & ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Private Sub SaveCustomDLLs()

        Try
            ' A False result from SaveFormControlValues only shows a message; the extension flags
            ' below are still written.
            If Not SaveFormControlValues(Me, "{skip}") Then MsgBox("Unable to save custom options", MsgBoxStyle.Exclamation)
            ' Every listed extension is first reset to False, and then the checked ones are set to
            ' True. This order clears the flag of any extension the user unchecked.
            For Each ext As Object In enabled_extensions.Items
                clCommon.SetRegValue(sRegKey, "ext_" & ext, False)
            Next
            For Each ext As Object In enabled_extensions.CheckedItems
                clCommon.SetRegValue(sRegKey, "ext_" & ext, True)
            Next
        Catch ex As Exception
            MsgBox("Unable to save custom options, " & ex.Message, MsgBoxStyle.Exclamation)
        End Try

    End Sub

    ''' <summary>
    ''' The folder comes from VALRALIA_OPTIONS.Customs.custom_path, not from the custom_path text
    ''' box, and whether an extension is enabled comes from Customs.is_enabled, not from the
    ''' checklist.
    ''' </summary>
    Protected Overridable Sub LoadCustomDetails()
        Dim strError As String = ""
        Dim strDLLFile As String
        Dim eTypeList2() As Type

        Dim strPath As String
        Dim extensionName As String = ""

        strPath = VALRALIA_OPTIONS.Customs.custom_path
        Try
            If System.IO.Directory.Exists(strPath) Then

                For Each dllPath As String In System.IO.Directory.GetFiles(strPath, "*.dll")
                    strDLLFile = dllPath
                    Try
                        ' Uses the same upper-cased name as LoadCustomDLLs, so it matches the
                        ' "ext_" flags.
                        extensionName = clCommon.ExtractName(strDLLFile).ToUpper.Substring(0, clCommon.ExtractName(strDLLFile).LastIndexOf("."))
                        If VALRALIA_OPTIONS.Customs.is_enabled(extensionName) Then
                            ' If loading the assembly or listing its types throws, the Catch below
                            ' adds the message to strError and moves on to the next DLL.
                            eTypeList2 = System.Reflection.Assembly.LoadFrom(strDLLFile).GetTypes
                            For i As Integer = 0 To eTypeList2.Length - 1
                                If eTypeList2(i).Name.ToUpper = "FRMOPTIONS" Then
                                    Dim custOptions As Form = Activator.CreateInstance(eTypeList2(i))

                                    Try
                                        ' Members of the extension form are reached late-bound. A
                                        ' member that is missing throws and is ignored, so each of
                                        ' these calls is optional for an extension.
                                        CallByName(custOptions, "CustomerName", CallType.Set, UNIFIED_LICENCING.SubscribedName)
                                    Catch ex As Exception
                                    End Try

                                    Try
                                        CallByName(custOptions, "LoadLicenceDetails", CallType.Method)
                                    Catch ex As Exception
                                    End Try

                                    ' Sets the ComboBox Item Lists for Extension Option Forms to populate
                                    Try
                                        ' Each entry has the form "key;a,b,c", which adds key
                                        ' "key" with items {"a","b","c"}. When a key repeats, the
                                        ' first one kept wins. An entry without ";" throws, and
                                        ' the remaining entries of that extension are skipped.
                                        Dim itemLists As String() = CallByName(custOptions, "ComboItemList", CallType.Get)
                                        For Each itemList As String In itemLists
                                            Dim key As String = Split(itemList, ";")(0) ' Label to be used as identifier for the ComboBox
                                            Dim elements As String = Split(itemList, ";")(1) ' List of items to appear in the ComboBox

                                            If Not ComboItemList.ContainsKey(key) Then
                                                ComboItemList.Add(key, elements.Split(","))
                                            End If
                                        Next
                                    Catch ex As Exception
                                    End Try

                                    ' Move the first Groupbox of the extension form onto this form as a new panel
                                    For Each cntrl As Control In custOptions.Controls
                                        ' Only the first GroupBox is moved. Adding it to
                                        ' Me.Controls takes it out of custOptions.Controls, and
                                        ' Exit For stops the loop over that changed collection.
                                        ' The "grpPanelN" name is what GroupLabelClick later turns
                                        ' back into a panel number.
                                        If cntrl.GetType.Name.ToUpper = "GROUPBOX" Then
                                            TOTAL_PANELS += 1
                                            cntrl.Name = "grpPanel" & TOTAL_PANELS
                                            cntrl.Visible = True
                                            cntrl.Left = 0
                                            cntrl.Top = 0
                                            Me.Controls.Add(cntrl)
                                            Exit For
                                        End If
                                    Next

                                    ' add label click events to each Form
                                    For Each cntrl As Object In Me.Controls
                                        ' All group boxes are scanned again for each extension.
                                        ' Removing the handler before adding it keeps labels that
                                        ' were already wired from firing twice. Only labels with a
                                        ' non-blank Tag are wired.
                                        If cntrl.GetType.Name.ToUpper = "GROUPBOX" Then
                                            For Each ctl As Object In cntrl.controls
                                                If ctl.GetType.Name.ToUpper = "LABEL" AndAlso Not IsNothing(CType(ctl, Label).Tag) AndAlso CType(ctl, Label).Tag.ToString.Trim.Length > 0 Then
                                                    RemoveHandler CType(ctl, Label).Click, AddressOf GroupLabelClick
                                                    AddHandler CType(ctl, Label).Click, AddressOf GroupLabelClick
                                                End If
                                            Next
                                        End If
                                    Next

                                    Try
                                        ' Called after the panel has been moved onto this form.
                                        CallByName(custOptions, "LoadOptionToggles", CallType.Method)
                                    Catch ex As Exception
                                    End Try

                                End If
                                Application.DoEvents()
                            Next
                        End If
                    Catch ex As Exception
                        strError = strError & "Error loading extension " & extensionName & vbNewLine & ex.Message & vbNewLine
                    End Try
                    Application.DoEvents()
                Next
                ' TOTAL_PANELS may have grown, so the layout object is rebuilt before the panels
                ' are arranged. Both steps run only when the folder exists.
                LoadPanelValues()
                SetupPanels(OptionFormObject)
            End If

            ' Errors from single DLLs are collected so they appear in one message rather than
            ' stopping the load.
            If Not strError = "" Then
                MsgBox(strError, MsgBoxStyle.Exclamation)
            End If

        Catch ex As Exception
            MsgBox("Unhandled Error loading extension " & ex.Message, MsgBoxStyle.OkOnly)
        End Try


    End Sub


    Private Sub enable_custom_CheckedChanged(sender As Object, e As EventArgs) Handles enable_custom.CheckedChanged
        ' The registry write happens only after load, but the list's visibility always follows the
        ' checkbox.
        SaveToggleOption(sender, e)
        lblExtensions.Visible = enable_custom.Checked
        enabled_extensions.Visible = enable_custom.Checked
    End Sub

    Private Sub frmSyncOptions_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.Width = OPTIONS_FORM_WIDTH * CURRENT_SCREEN_SCALING
        Me.Height = OPTIONS_FORM_HEIGHT * CURRENT_SCREEN_SCALING

        ' Order matters: the checklist is filled first, then the extension panels are added so
        ' that LoadFormControlValues also covers their controls, and only then are toggle saves
        ' allowed.
        LoadCustomDLLs()
        LoadCustomDetails()
        LoadFormControlValues(Me, "{skip}")

        bolAlreadyLoadedOnce = True

    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' Cancel closes without this step, but the enable switch has already been saved when it
        ' changed.
        SaveCustomDLLs()

        Me.Close()
    End Sub

    Private Sub btnBrowseCustomPath_Click(sender As Object, e As EventArgs) Handles btnBrowseCustomPath.Click
        With FolderBrowserDialog1
            .SelectedPath = custom_path.Text
            .ShowNewFolderButton = True
            .ShowDialog()
            ' If the dialog is cancelled, SelectedPath keeps the starting text, so the box stays
            ' unchanged.
            If Not .SelectedPath = "" Then custom_path.Text = .SelectedPath
        End With

    End Sub
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Besides lblConnection, this also handles the tagged labels on extension panels. The parent's
    ''' name "grpPanel3" gives "3" as the panel to slide to.
    ''' </summary>
    Private Sub GroupLabelClick(sender As Object, e As EventArgs) Handles lblConnection.Click
        LoadPanelValues()
        SlidePanels(sender.parent.Name.Replace("grpPanel", ""), OptionFormObject)
    End Sub

    ''' <summary>
    ''' Rebuilt so that TotalPanelCount reflects the current TOTAL_PANELS before the panels are laid
    ''' out or slid.
    ''' </summary>
    Protected Sub LoadPanelValues()
        OptionFormObject = New OptionsFormObjects With {
        .FullForm = Me,
        .FirstPanel = grpPanel1,
        .CancelButton = btnCancel,
        .OKButton = btnOK,
        .FormHeight = OPTIONS_FORM_HEIGHT * CURRENT_SCREEN_SCALING,
        .FormWidth = OPTIONS_FORM_WIDTH * CURRENT_SCREEN_SCALING,
        .PanelExpandedHeight = OPTIONS_PANEL_EXPANDED_HEIGHT * CURRENT_SCREEN_SCALING,
        .PanelCollapsedHeight = OPTIONS_PANEL_COLLAPSED_HEIGHT * CURRENT_SCREEN_SCALING,
        .ButtonTopMargin = OPTIONS_BUTTON_TOP_MARGIN * CURRENT_SCREEN_SCALING,
        .ButtonCancelRightMargin = OPTIONS_BUTTON_CANCEL_RIGHT_MARGIN * CURRENT_SCREEN_SCALING,
        .ButtonOKRightMargin = OPTIONS_BUTTON_OK_RIGHT_MARGIN * CURRENT_SCREEN_SCALING,
        .TotalPanelCount = TOTAL_PANELS
        }
    End Sub


End Class
