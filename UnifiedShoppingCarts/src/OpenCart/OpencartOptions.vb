' Runs an options dialog for an OpenCart MySQL connection, whose settings are read from and saved
' to a registry section built from PROFILE_PATH, the literal "ShoppingCart", the form's Tag and
' the first panel's Tag. On load, LoadFormFields fills the yes/no lists and builds SQLCombos, the
' specs for database-filled lists, whose SQL uses the saved table prefix. ConnectMYSQL then opens
' MySQL with the saved settings and runs each spec to fill its named control. Its result is passed
' to showDetailPanels, which hides the three detail panels when the connection fails. The Test
' button saves the typed values first, so the same path runs on what the user entered.
Imports PrisaVel
Namespace OpenCart
Partial Public Class OpencartOptions
    Public Property PROFILE_PATH() As String
        Get
            Return _PROFILE_PATH
        End Get
        Set(ByVal value As String)
            _PROFILE_PATH = value
        End Set
    End Property
    ''' <summary>
    ''' Key material passed to clEncryption.decrypt_string when ConnectMYSQL reads the stored
    ''' password.
    ''' </summary>
    Public Property REGKEY_OPTIONS() As PrisaVel.Crypting.EncryptionProperties
        Get
            Return _REGKEY_OPTIONS
        End Get
        Set(ByVal value As PrisaVel.Crypting.EncryptionProperties)
            _REGKEY_OPTIONS = value
        End Set
    End Property
    Public Property CURRENT_SCREEN_SCALING() As Double
        Get
            Return _CURRENT_SCREEN_SCALING
        End Get
        Set(ByVal value As Double)
            _CURRENT_SCREEN_SCALING = value
        End Set
    End Property

    ''' <summary>
    ''' frmOptions_Load assigns the two buttons and the first panel again before SetupPanels reads
    ''' this object.
    ''' </summary>
    Private FormObjects As OptionsFormObjects = New OptionsFormObjects With _
        {.CancelButton = Me.btnCancel, .OKButton = Me.btnOK, .FullForm = Me, .FirstPanel = grpPanel1}
    ''' <summary>
    ''' One connection object for the form's lifetime; each ConnectMYSQL call runs NewConnect on it
    ''' again.
    ''' </summary>
    Protected clMySQLDB As New RalleBex.Tables.clsMYSQL_NET
    ''' <summary>
    ''' Set by LoadFormFields and read by ConnectMYSQL. Each entry has the form
    ''' controlName|SQL|allItemText|id|name. Only the first three fields are read by ConnectMYSQL.
    ''' </summary>
    Protected Friend SQLCombos() As String
    Private Sub btnBrowsePFX_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowsePFX.Click
        With OpenFileDialog1
            .FileName = pfx_cert.Text
            .Filter = "Certificate Files (*.PFX)|*.PFX|All Files (*.*)|*.*"
            .DefaultExt = "pfx"
            .ShowDialog()
            ' If the dialog is cancelled, FileName keeps the value preset from pfx_cert, so the
            ' text box is left as it was.
            If .FileName <> "" Then pfx_cert.Text = .FileName
        End With
    End Sub

    ''' <summary>
    ''' Panel numbers passed to SlidePanels, from 1 to OPTIONS_TOTAL_PANELS.
    ''' </summary>
    Public Const OPTIONS_PANEL_CONNECTION As Integer = 1
    Public Const OPTIONS_PANEL_FTP As Integer = 2
    Public Const OPTIONS_PANEL_DEPARTMENTS As Integer = 3
    Public Const OPTIONS_PANEL_ITEMS As Integer = 4
    Public Const OPTIONS_PANEL_SALES As Integer = 5
    Public Const OPTIONS_TOTAL_PANELS As Integer = 5

    Private Sub lblSales_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblSales.Click
        SlidePanels(OPTIONS_PANEL_SALES, Me, grpPanel1, OPTIONS_TOTAL_PANELS)
    End Sub

    Private Sub lblItems_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblItems.Click
        SlidePanels(OPTIONS_PANEL_ITEMS, Me, grpPanel1, OPTIONS_TOTAL_PANELS)
    End Sub

    Private Sub lblDepartments_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblDepartments.Click
        SlidePanels(OPTIONS_PANEL_DEPARTMENTS, Me, grpPanel1, OPTIONS_TOTAL_PANELS)
    End Sub
   
    Private Sub lblConnection_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblConnection.Click
        SlidePanels(OPTIONS_PANEL_CONNECTION, Me, grpPanel1, OPTIONS_TOTAL_PANELS)
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' OK persists every control value before closing, whereas Cancel closes without saving.
        SaveFormControlValues(Me)
        Me.Close()
    End Sub

    Private Sub frmOptions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            FormObjects.CancelButton = btnCancel
            FormObjects.OKButton = btnOK
            FormObjects.FirstPanel = grpPanel1
            ' The order matters: drivers and lists are filled and the connection is tried before
            ' LoadFormControlValues runs last, once the lists have their items.
            SetupPanels(FormObjects, OPTIONS_TOTAL_PANELS)
            Me.CenterToParent()
            clCommon.LoadSQLDrivers(driver)
            LoadFormFields()
            Call showDetailPanels((Me.ConnectMYSQL))
            If Not LoadFormControlValues(Me) Then MsgBox("Unable to load form values", MsgBoxStyle.Exclamation)
        Catch ex As Exception
            MsgBox("Unable to load form values", MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Protected Sub LoadFormFields()
        ' Me.Tag or grpPanel1.Tag being Nothing throws here, outside the Try, so the exception
        ' reaches the caller's handler.
        Dim sSection() As String = {_PROFILE_PATH, "ShoppingCart", Me.Tag.ToString, grpPanel1.Tag.ToString}
        Dim clCombo As New PrisaVel.ComboBoxLists
        Try
            ' Each entry reads 0|No|False or 1|Yes|True. The change handlers parse the selected
            ' item's value with Boolean.Parse, so that value must be True or False.
            AddToComboList("use_ssl", _
                           "0" & "|" & "No" & "|" & "False" & "," & _
                           "1" & "|" & "Yes" & "|" & "True")
            AddToComboList("use_passive", _
                          "0" & "|" & "No" & "|" & "False" & "," & _
                          "1" & "|" & "Yes" & "|" & "True")
            AddToComboList("reorder_categories", _
                          "0" & "|" & "No" & "|" & "False" & "," & _
                          "1" & "|" & "Yes" & "|" & "True")
            AddToComboList("transfer_images", _
                          "0" & "|" & "No" & "|" & "False" & "," & _
                          "1" & "|" & "Yes" & "|" & "True")
            Dim sSQL As String = ""
            Try
                Dim sPrefix As String = ""
                ' The prefix comes from the saved settings, at load and again when Test has
                ' saved the table_prefix textbox.
                sPrefix = "|" & "SELECT order_status_id AS id, name FROM " & clCommon.GetRegValue(sSection, _
                                            "table_prefix", _
                                             "") & "order_status"
                ' For that prefix, the first spec is "order_status|SELECT ...
                ' oc_order_status||id|name". The empty third field means no "all" item is added.
                ' The trailing "}" leaves an empty final entry after the split.
                sSQL = "order_status" & sPrefix & "||id|name}" & _
                        "transferred_status" & sPrefix & "||id|name}"
            Catch ex As Exception
                ' If reading the prefix fails, SQLCombos becomes a single empty entry and no list
                ' is filled from SQL.
                sSQL = ""
            End Try
            SQLCombos = Split(sSQL, "}")
        Catch ex As Exception
            MsgBox("Unhandled Error loading myob options, " & ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Protected Sub HideShowImageDimensions()
        ' resize_images must have a selection whose value parses as "True" or "False", otherwise
        ' this throws.
        Dim bShow As Boolean = Boolean.Parse(CStr(resize_images.SelectedItem.value))
        lblThumbnail.Visible = bShow
        thumbnail_width.Visible = bShow
        lblThumbnailX.Visible = bShow
        thumbnail_height.Visible = bShow
        lblImage.Visible = bShow
        image_width.Visible = bShow
        lblImageX.Visible = bShow
        image_height.Visible = bShow
    End Sub
    Protected Function ConnectMYSQL() As Boolean
        Try
            Dim sSection() As String = {_PROFILE_PATH, "ShoppingCart", Me.Tag.ToString, grpPanel1.Tag.ToString}
            Dim sTarget() As String
            Dim sSQLAll As String
            Dim sControlName As String = ""
            Dim rsList As ADODB.Recordset
            Dim Ctrl As Object
            Dim clItem As New ComboItem

            ' All fields come from the same registry section as the form values. Only the password
            ' is stored encrypted and is decrypted with REGKEY_OPTIONS.
            Dim clP As RalleBex.GEMysqlParams = New RalleBex.GEMysqlParams With { _
                                                .Database = clCommon.GetRegValue(sSection, "database", ""), _
                                                .Driver = clCommon.GetRegValue(sSection, "driver", ""), _
                                                .Password = clEncryption.decrypt_string(clCommon.GetRegValue( _
                                                           sSection, "password", ""), REGKEY_OPTIONS), _
                                                .PFXCertificate = clCommon.GetRegValue(sSection, "pfx_cert", ""), _
                                                .Port = clCommon.GetRegValue(sSection, "port", ""), _
                                                .Server = clCommon.GetRegValue(sSection, "server", ""), _
                                                .SSLConnect = clCommon.GetRegValue(sSection, "use_ssl", ""), _
                                                .Username = clCommon.GetRegValue(sSection, "username", "")}
            Dim sPrequalifier As String

            ' A failed connection returns False without a message, and the caller then hides the
            ' detail panels.
            If Not clMySQLDB.NewConnect(clP) Then Return False

            ' Each spec is handled in its own Try, so one bad spec shows a message naming its
            ' control and the rest still load.
            If SQLCombos IsNot Nothing Then
                For Each sSQL As String In SQLCombos
                    Try
                        sTarget = Split(sSQL, "|")
                        sControlName = sTarget(0)
                        ' Specs whose control name is not found on the form are skipped.
                        Ctrl = clCommon.getControlFromName(Me, sControlName)
                        If Ctrl IsNot Nothing Then
                            sSQLAll = sTarget(1)

                            Try
                                ' Specs with fewer than three fields throw on this index, and the
                                ' catch treats that as no "all" item.
                                sPrequalifier = sTarget(2) ' An "all" item to be added as the first entry
                            Catch ex As Exception
                                sPrequalifier = "" ' Not defined
                            End Try
                            rsList = clMySQLDB.GetRecordset(sSQLAll, "")
                            ' Load up the combo boxes
                            Select Case Ctrl.GetType.Name.ToUpper.Trim
                                Case "COMBOBOX"
                                    clCommon.LoadComboItems(CType(Ctrl, ComboBox), rsList, "id", "name", "", "")
                                Case "LISTBOX"
                                    clCommon.LoadListItems(CType(Ctrl, ListBox), rsList, "id", "name")
                            End Select
                            ' Load the first item if defined
                            If sPrequalifier <> "" Then ' Add the default item
                                ' The "all" entry has id "0" and an empty value, and it is
                                ' inserted at the top after the list is loaded.
                                clItem.value = ""
                                clItem.id = "0"
                                clItem.name = sPrequalifier
                                ' Items is reached late-bound through Object, which works for both
                                ' ComboBox and ListBox.
                                Ctrl.Items.Insert(0, clItem)
                            End If
                        End If
                    Catch ex As Exception
                        MsgBox("Unable to load details for " & sControlName & ".", MsgBoxStyle.Exclamation)
                    End Try
                Next
            End If
            ' True means the connection succeeded, even if some individual lists failed to load.
            Return True
        Catch ex As Exception
            MsgBox("Unable to connect to MYSQL, " & ex.Message, MsgBoxStyle.Exclamation)
            Return False
        End Try

    End Function
    Private Sub cmdTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTest.Click
        Try
            ' Save first so that ConnectMYSQL and the lists' SQL read what is currently typed.
            SaveFormControlValues(Me)
            ' The SQL specs are rebuilt so that a table_prefix just typed and saved takes effect.
            LoadFormFields()
            Dim bShowpanels As Boolean = Me.ConnectMYSQL
            Call Me.showDetailPanels(bShowpanels)
            If bShowpanels Then
                ' The values are reloaded after the lists are refilled, so saved selections can
                ' match the new items.
                LoadFormControlValues(Me)
                MsgBox("Connected Successfully", MsgBoxStyle.OkOnly)
            End If
        Catch ex As Exception
            MsgBox("Unhandled error connecting to database", MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Protected Function showDetailPanels(ByVal bShowPanels As Boolean) As Boolean
        Try
            ' Only panels 3 to 5 depend on the connection. The first two stay as they are so
            ' connection and FTP settings can still be edited.
            grpPanel3.Visible = bShowPanels
            grpPanel4.Visible = bShowPanels
            grpPanel5.Visible = bShowPanels
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Sub use_ssl_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles use_ssl.SelectedIndexChanged
        Try
            ' A missing selection or a non-Boolean value throws here. The empty catch then leaves
            ' the certificate controls' visibility unchanged.
            Dim bSSL As Boolean = Boolean.Parse(CStr(use_ssl.SelectedItem.value))
            btnBrowsePFX.Visible = bSSL
            pfx_cert.Visible = bSSL
            labPFX.Visible = bSSL
        Catch ex As Exception

        End Try
    End Sub

    Private Sub lblFTP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblFTP.Click
        SlidePanels(OPTIONS_PANEL_FTP, Me, grpPanel1, OPTIONS_TOTAL_PANELS)
    End Sub

    Private Sub transfer_images_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles transfer_images.SelectedIndexChanged
        ' There is no Try here, so a missing selection or a non-Boolean value raises an exception
        ' out of the event. Hiding transfer_images also hides the resize choice, but not the
        ' dimension fields.
        lblresize_images.Visible = Boolean.Parse(CStr(transfer_images.SelectedItem.value))
        resize_images.Visible = lblresize_images.Visible
    End Sub

    Private Sub resize_images_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles resize_images.SelectedIndexChanged
        Call HideShowImageDimensions()
    End Sub
End Class
End Namespace
