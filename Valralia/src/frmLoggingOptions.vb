' Shows the logging options dialog: five stacked panels that slide open one at a time, toggles
' that save themselves as soon as they change, and fields for a MySQL connection. Load builds the
' panel layout object, sets up the panels, fills the driver list and loads saved control values,
' and only then sets bolAlreadyLoadedOnce, so toggle handlers start writing only after loading.
' Each header label rebuilds the layout object and slides open the panel whose number ends its
' parent's name. OK saves all control values before closing, while Test connects with the typed
' settings and fills any combo or list boxes named in SQLCombos.
Imports RalleBex.Tables
Imports System.Management
Imports System.IO
Imports RalleBex

Imports System.Web
Imports BetterListViewExpress
Imports PrisaVel
Imports IxraVel
Imports CookComputing

Public Class frmLoggingOptions



    ''' <summary>
    ''' Stays False through the LoadFormControlValues call in Load, so CheckedChanged events raised
    ''' while saved values are restored do not write those values straight back.
    ''' </summary>
    Protected bolAlreadyLoadedOnce As Boolean = False
    ''' <summary>
    ''' Key path for toggle saves: the profile name followed by "Logging".
    ''' use_mysql_db_CheckedChanged extends it for one save and then puts it back.
    ''' </summary>
    Protected sRegKey() As String = {sProfile, "Logging"}

    Protected clMySQLDB As New clsMYSQL_NET()

    ''' <summary>
    ''' ConnectMYSQL reads field 2 as the text of an extra first entry, and optional fields 3 and 4
    ''' as the id and name column names, which default to "id" and "name". When the array is
    ''' Nothing, no controls are filled.
    ''' </summary>
    Protected Friend SQLCombos() As String 'Array of controls will be stored automatically here when file added to control during set SQLCombos. 
    'Must be in format   "<control>|<sql>|<schema>"  ie "COMBO_ID_NUMBER|SELECT ID, NAME FROM TABLE|dbo"


    Public TOTAL_PANELS As Integer = 5


    ''' <summary>
    ''' Panel heights in unscaled pixels. Every use multiplies them by CURRENT_SCREEN_SCALING, so at
    ''' a scaling of 1.5 an open panel is 562.5 and a closed one 37.5.
    ''' </summary>
    Public Const OPTIONS_PANEL_EXPANDED_HEIGHT = 375
    Public Const OPTIONS_PANEL_COLLAPSED_HEIGHT = 25


    ''' <summary>
    ''' Form size and button margins are scaled where they are passed to the layout object, but Load
    ''' sets Me.Width and Me.Height from the unscaled values.
    ''' </summary>
    Public Const OPTIONS_FORM_HEIGHT = 670
    Public Const OPTIONS_FORM_WIDTH = 888
    Public Const OPTIONS_BUTTON_CANCEL_RIGHT_MARGIN = 135
    Public Const OPTIONS_BUTTON_OK_RIGHT_MARGIN = 270
    Public Const OPTIONS_BUTTON_TOP_MARGIN = 50


    'Add constants for each panel defined on form (grpPanelXXXXXX).
    'These must be in the same order as the IDs on the form

    Public Const OPTIONS_PANEL_LOGGING = 1
    Public Const OPTIONS_PANEL_FILE = 2
    Public Const OPTIONS_PANEL_SLACK = 3
    Public Const OPTIONS_PANEL_TEAMS = 4
    Public Const OPTIONS_PANEL_MYSQL = 5

    ''' <summary>
    ''' Load and LoadPanelValues both rebuild this object, and each SetupPanels or SlidePanels call
    ''' in this form follows one of those rebuilds.
    ''' </summary>
    Protected OptionFormObject As Object = New OptionsFormObjects With {.FullForm = Me, .FirstPanel = grpPanel1,
                                                        .CancelButton = btnCancel, .OKButton = btnOK,
                                                        .FormHeight = OPTIONS_FORM_HEIGHT * CURRENT_SCREEN_SCALING,
                                                        .FormWidth = OPTIONS_FORM_WIDTH * CURRENT_SCREEN_SCALING,
                                                        .PanelExpandedHeight = OPTIONS_PANEL_EXPANDED_HEIGHT * CURRENT_SCREEN_SCALING,
                                                        .PanelCollapsedHeight = OPTIONS_PANEL_COLLAPSED_HEIGHT * CURRENT_SCREEN_SCALING,
                                                        .ButtonTopMargin = OPTIONS_BUTTON_TOP_MARGIN * CURRENT_SCREEN_SCALING,
                                                        .ButtonCancelRightMargin = OPTIONS_BUTTON_CANCEL_RIGHT_MARGIN * CURRENT_SCREEN_SCALING,
                                                        .ButtonOKRightMargin = OPTIONS_BUTTON_OK_RIGHT_MARGIN * CURRENT_SCREEN_SCALING,
                                                        .TotalPanelCount = TOTAL_PANELS}


    ''' <summary>
    ''' Writes a toggle's Checked state under sRegKey, using the control's Name as the value name,
    ''' so each toggle must be named after the setting it holds. Before Load finishes it writes
    ''' nothing and returns True. A failed write shows a message and returns False.
    ''' </summary>
    Protected Function SaveToggleOption(sender As JCS.ToggleSwitch, e As EventArgs) As Boolean
        Try
            If bolAlreadyLoadedOnce Then
                clCommon.SetRegValue(sRegKey, sender.Name, sender.Checked)
            End If
            Return True
        Catch Ex As Exception
            ' Errors are reported here. No handler in this form reads the result.
            MsgBox("Unable to save setting " & sender.Name & ", " & Ex.Message, vbExclamation)
            Return False
        End Try

    End Function

    'SAVE ANY NEW OBJECTS, BY REFERENCING 1 IN THIS EVENT


    Private Sub enable_custom_CheckedChanged(sender As Object, e As EventArgs) Handles log_to_db.CheckedChanged
        ' Each toggle handler passes its own control, so the saved value name comes from whichever
        ' toggle raised the event.
        SaveToggleOption(sender, e)
    End Sub

    Private Sub frmSyncOptions_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Width = OPTIONS_FORM_WIDTH
        Me.Height = OPTIONS_FORM_HEIGHT
        ' Rebuilt from the current controls and scaling before SetupPanels uses it.
        OptionFormObject = New OptionsFormObjects With {.FullForm = Me, .FirstPanel = grpPanel1,
                                                        .CancelButton = btnCancel, .OKButton = btnOK,
                                                        .FormHeight = OPTIONS_FORM_HEIGHT * CURRENT_SCREEN_SCALING,
                                                        .FormWidth = OPTIONS_FORM_WIDTH * CURRENT_SCREEN_SCALING,
                                                        .PanelExpandedHeight = OPTIONS_PANEL_EXPANDED_HEIGHT * CURRENT_SCREEN_SCALING,
                                                        .PanelCollapsedHeight = OPTIONS_PANEL_COLLAPSED_HEIGHT * CURRENT_SCREEN_SCALING,
                                                        .ButtonTopMargin = OPTIONS_BUTTON_TOP_MARGIN * CURRENT_SCREEN_SCALING,
                                                        .ButtonCancelRightMargin = OPTIONS_BUTTON_CANCEL_RIGHT_MARGIN * CURRENT_SCREEN_SCALING,
                                                        .ButtonOKRightMargin = OPTIONS_BUTTON_OK_RIGHT_MARGIN * CURRENT_SCREEN_SCALING,
                                                        .TotalPanelCount = TOTAL_PANELS}
        SetupPanels(OptionFormObject)
        clCommon.LoadSQLDrivers(driver)
        LoadFormControlValues(Me, "{skip}")
        ' Set last. From here on, toggle changes are saved at once.
        bolAlreadyLoadedOnce = True
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' Uses the same "{skip}" argument as the load in frmSyncOptions_Load. If saving fails, the
        ' form stays open with its values.
        If Not SaveFormControlValues(Me, "{skip}") Then
            MsgBox("Unable to save logging options", MsgBoxStyle.Exclamation)
            Return
        End If
        Me.Close()
    End Sub

    Private Sub btnBrowsePath_Click(sender As Object, e As EventArgs) Handles btnBrowsePath.Click
        With FolderBrowserDialog1
            .SelectedPath = log_path.Text
            .ShowNewFolderButton = True
            ' The dialog result is not checked. SelectedPath was seeded from log_path, so the text
            ' box is overwritten only by a non-empty path.
            .ShowDialog()
            If Not .SelectedPath = "" Then log_path.Text = .SelectedPath
        End With

    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub



    Private Sub GroupLabelClick(sender As Object, e As EventArgs) Handles lblLogging.Click
        LoadPanelValues()
        ' The panel number is parsed from the parent's name: a label inside grpPanel5 gives "5",
        ' then 5, which matches OPTIONS_PANEL_MYSQL. A label must sit directly in a panel named
        ' this way, or CInt throws.
        SlidePanels(CInt(sender.parent.name.Replace("grpPanel", "")), OptionFormObject)
    End Sub

    ''' <summary>
    ''' As in the Load handler, these sizes are multiplied by CURRENT_SCREEN_SCALING.
    ''' </summary>
    Protected Sub LoadPanelValues()
        ' Called before every SlidePanels call, so the layout object carries the current
        ' CURRENT_SCREEN_SCALING.
        OptionFormObject = New OptionsFormObjects With {.FullForm = Me, .FirstPanel = grpPanel1,
                                                        .CancelButton = btnCancel, .OKButton = btnOK,
                                                       .FormHeight = OPTIONS_FORM_HEIGHT * CURRENT_SCREEN_SCALING,
                                                       .FormWidth = OPTIONS_FORM_WIDTH * CURRENT_SCREEN_SCALING,
                                                       .PanelExpandedHeight = OPTIONS_PANEL_EXPANDED_HEIGHT * CURRENT_SCREEN_SCALING,
                                                       .PanelCollapsedHeight = OPTIONS_PANEL_COLLAPSED_HEIGHT * CURRENT_SCREEN_SCALING,
                                                       .ButtonTopMargin = OPTIONS_BUTTON_TOP_MARGIN * CURRENT_SCREEN_SCALING,
                                                       .ButtonCancelRightMargin = OPTIONS_BUTTON_CANCEL_RIGHT_MARGIN * CURRENT_SCREEN_SCALING,
                                                       .ButtonOKRightMargin = OPTIONS_BUTTON_OK_RIGHT_MARGIN * CURRENT_SCREEN_SCALING,
                                                       .TotalPanelCount = TOTAL_PANELS}
    End Sub
    ''' <summary>
    ''' Same steps as GroupLabelClick, because each header label has its own handler.
    ''' </summary>
    Private Sub lblFile_Click(sender As Object, e As EventArgs) Handles lblFile.Click
        LoadPanelValues()
        SlidePanels(CInt(sender.parent.name.Replace("grpPanel", "")), OptionFormObject)
    End Sub
    Private Sub lblSlack_Click(sender As Object, e As EventArgs) Handles lblSlack.Click
        LoadPanelValues()
        SlidePanels(CInt(sender.parent.name.Replace("grpPanel", "")), OptionFormObject)
    End Sub

    Private Sub log_to_slack_CheckedChanged(sender As Object, e As EventArgs) Handles log_to_slack.CheckedChanged
        SaveToggleOption(sender, e)
    End Sub

    Private Sub log_to_file_CheckedChanged(sender As Object, e As EventArgs) Handles log_to_file.CheckedChanged
        SaveToggleOption(sender, e)
    End Sub

    Private Sub append_timestamp_CheckedChanged(sender As Object, e As EventArgs) Handles append_timestamp.CheckedChanged
        SaveToggleOption(sender, e)
    End Sub

    Private Sub replace_log_CheckedChanged(sender As Object, e As EventArgs) Handles replace_log.CheckedChanged
        SaveToggleOption(sender, e)
    End Sub

    Private Sub lblTeams_Click(sender As Object, e As EventArgs) Handles lblTeams.Click
        LoadPanelValues()
        SlidePanels(CInt(sender.parent.name.Replace("grpPanel", "")), OptionFormObject)
    End Sub

    Private Sub log_to_teams_CheckedChanged(sender As Object, e As EventArgs) Handles log_to_teams.CheckedChanged
        SaveToggleOption(sender, e)
    End Sub


    Private Sub cmdTest_Click(sender As Object, e As EventArgs) Handles cmdTest.Click
        Try
            ' Saves the form values under "ShoppingCart" before connecting, although the
            ' connection itself reads the text boxes directly.
            SaveFormControlValues(Me, "ShoppingCart")
            ' If NewConnect returns False, no message is shown here or in ConnectMYSQL.
            If ConnectMYSQL() Then
                MsgBox("Connected Successfully")
            End If

        Catch ex As Exception
            MsgBox("Unhandled error connecting to database", vbExclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Connects with the values typed in the connection fields. Then, for each SQLCombos entry
    ''' whose control is found on the form, it runs the entry's query and fills the control. A
    ''' failure on one entry shows a message naming the control and moves on to the next. The
    ''' function returns True whenever the connection opens, even if entries failed.
    ''' </summary>
    Protected Function ConnectMYSQL() As Boolean
        Try
            Dim PreloadSQLArray() As String = {sProfile, "ShoppingCart", Me.Tag.ToString(), grpPanel1.Tag.ToString()}

            Dim sCombo As String
            Dim sSplit() As String
            Dim sTable As String = "", sSchema As String = ""
            Dim sControl As String = ""
            Dim sDefault As String
            Dim rs As ADODB.Recordset
            Dim cntr As Object
            Dim sF As New ComboItem
            Dim po As New GEMysqlParams With {.Database = database.Text, .Driver = driver.Text}
            po.Password = password.Text
            po.Port = port.Text
            po.Server = server.Text
            po.Username = username.Text

            If clMySQLDB.NewConnect(po) Then
                If Not SQLCombos Is Nothing Then
                    For Each sCombo In SQLCombos
                        Try
                            sSplit = Split(sCombo, "|")
                            Dim sTableID As String = "id"
                            Dim sTableName As String = "name"

                            ' Example: "cboType|SELECT code, label FROM t|(none)|code|label" gives
                            ' id column "code", name column "label" and a first entry "(none)".
                            ' With only three fields, the columns stay "id" and "name".
                            If sSplit.Count > 3 Then sTableID = sSplit(3)
                            If sSplit.Count > 4 Then sTableName = sSplit(4)

                            sControl = sSplit(0)
                            cntr = clCommon.getControlFromName(Me, sControl)
                            If Not cntr Is Nothing Then
                                sTable = sSplit(1)
                                Try
                                    ' With just two fields, sSplit(2) throws and is caught here,
                                    ' leaving no default entry.
                                    sDefault = sSplit(2)
                                Catch ex2 As Exception
                                    sDefault = ""
                                End Try
                                rs = clMySQLDB.GetRecordset(sTable, "")
                                ' Matched on the type name in upper case, so only ComboBox and
                                ' ListBox controls get rows. Other controls that are found are
                                ' left unfilled.
                                Select Case cntr.GetType.Name.ToUpper.Trim
                                    Case "COMBOBOX"
                                        clCommon.LoadComboItems(cntr, rs, sTableID, sTableName, "", "")
                                    Case "LISTBOX"
                                        clCommon.LoadListItems(cntr, rs, sTableID, sTableName)
                                End Select
                                ' The default entry goes to index 0, with id "0" and an empty
                                ' value, ahead of the loaded rows.
                                If Not sDefault = "" Then
                                    sF.value = ""
                                    sF.id = "0"
                                    sF.name = sDefault
                                    cntr.Items.Insert(0, sF)
                                End If
                            End If
                        Catch ex As Exception
                            MsgBox("Unable to load details for " & sControl & ".", vbExclamation)
                        End Try
                    Next
                End If
                Return True
            End If
            Return False

        Catch ex As Exception
            MsgBox("Unable to connect to MYSQL, " & ex.Message, vbExclamation)
            Return False
        End Try
    End Function

    Private Sub use_mysql_db_CheckedChanged(sender As Object, e As EventArgs) Handles use_mysql_db.CheckedChanged
        Try
            ' Holds the current key path so it can be restored after the "MySQL" level is added
            ' for this one save.
            Dim sTempArray() As String = sRegKey

            clCommon.AddToArray(Of String)(sRegKey, "MySQL")
            SaveToggleOption(sender, e)
            ' Put back so the other toggles keep saving under the Logging key path.
            sRegKey = sTempArray

            ' The connection fields follow the toggle's Checked state.
            server.Enabled = use_mysql_db.Checked
            database.Enabled = use_mysql_db.Checked
            username.Enabled = use_mysql_db.Checked
            password.Enabled = use_mysql_db.Checked
            port.Enabled = use_mysql_db.Checked
            driver.Enabled = use_mysql_db.Checked
            cmdTest.Enabled = use_mysql_db.Checked

        Catch ex As Exception
        End Try
    End Sub

    Private Sub lblMySSQL_Click(sender As Object, e As EventArgs) Handles lblMySQL.Click
        LoadPanelValues()
        ' Same slide steps as the other header labels, for the panel holding lblMySQL.
        SlidePanels(CInt(sender.parent.name.Replace("grpPanel", "")), OptionFormObject)
    End Sub
End Class
