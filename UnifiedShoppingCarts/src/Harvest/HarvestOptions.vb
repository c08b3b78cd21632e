' A WinForms options dialog for a shopping-cart harvest profile that slides between four panels
' (connection, FTP, items, sales) and stores its control values through shared helpers. On load it
' wires the OK and Cancel buttons and the first panel into FormObjects, builds fixed Yes/No lists
' and SQL-driven combo specs, then connects to MySQL with settings read from a registry key made
' from PROFILE_PATH, the form's Tag and the first panel's Tag. The connection result decides
' whether panels 3 and 4 are shown, and saved control values are loaded only after the combos are
' filled. Values are saved on OK and on the test button.
Imports RalleBex.Tables
Imports System.Windows.Forms
Imports PrisaVel
Imports PrisaVel.Crypting
Imports System
Imports RalleBex
Imports ADODB

Namespace Harvest
Public Class HarvestOptions
    Inherits System.Windows.Forms.Form

    Dim FormObjects As New OptionsFormObjects With {.CancelButton = btnCancel,
                                                    .OKButton = btnOK,
                                                    .FullForm = Me,
                                                    .FirstPanel = grpPanel1}
    ''' <summary>
    ''' First element of the registry key path built by both LoadFormFields and ConnectMYSQL, so it
    ''' must be set before the form loads.
    ''' </summary>
    Public Property PROFILE_PATH As String
        Set(value As String)
            _PROFILE_PATH = value
        End Set
        Get
            Return _PROFILE_PATH
        End Get
    End Property
    ''' <summary>
    ''' Passed to decrypt_string to recover the stored MySQL password.
    ''' </summary>
    Public Property REGKEY_OPTIONS As EncryptionProperties
        Set(value As EncryptionProperties)
            _REGKEY_OPTIONS = value
        End Set
        Get
            Return _REGKEY_OPTIONS
        End Get
    End Property
    Public Property CURRENT_SCREEN_SCALING As Double
        Set(value As Double)
            _CURRENT_SCREEN_SCALING = value
        End Set
        Get
            Return _CURRENT_SCREEN_SCALING
        End Get
    End Property
    ''' <summary>
    ''' One spec per SQL-filled control, in the form name|select SQL|top value|id column|name
    ''' column, built by LoadFormFields and read by ConnectMYSQL.
    ''' </summary>
    Protected Friend SQLCombos() As String
    ''' <summary>
    ''' Panel numbers start at 1 and are passed to SlidePanels along with OPTIONS_TOTAL_PANELS.
    ''' </summary>
    Public Const OPTIONS_PANEL_CONNECTION As Integer = 1
    Public Const OPTIONS_PANEL_FTP As Integer = 2
    Public Const OPTIONS_PANEL_ITEMS As Integer = 3
    Public Const OPTIONS_PANEL_SALES As Integer = 4
    Public Const OPTIONS_TOTAL_PANELS As Integer = 4
    ''' <summary>
    ''' Connection object held for the form's lifetime; ConnectMYSQL opens it and reads combo
    ''' recordsets from it.
    ''' </summary>
    Dim clMySQLDB As New clsMYSQL_NET

    Private Sub lblSales_Click(sender As Object, e As EventArgs) _
                    Handles lblSales.Click
        SlidePanels(OPTIONS_PANEL_SALES, Me, grpPanel1, OPTIONS_TOTAL_PANELS)
    End Sub

    Private Sub lblItems_Click(sender As Object, e As EventArgs) _
                    Handles lblItems.Click
        SlidePanels(OPTIONS_PANEL_ITEMS, Me, grpPanel1, OPTIONS_TOTAL_PANELS)
    End Sub


    Private Sub lblConnection_Click(sender As Object, e As EventArgs) Handles lblConnection.Click
        SlidePanels(OPTIONS_PANEL_CONNECTION, Me, grpPanel1, OPTIONS_TOTAL_PANELS)
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) _
                Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) _
                Handles btnOK.Click
        ' Values are written before closing, so Cancel leaves the stored settings untouched.
        SaveFormControlValues(Me)
        Me.Close()
    End Sub

    Private Sub frmOptions_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            ' Reassigned here because the field initializer runs before the designer creates the
            ' controls, when these references are still Nothing.
            FormObjects.CancelButton = btnCancel
            FormObjects.OKButton = btnOK
            FormObjects.FirstPanel = grpPanel1

            SetupPanels(FormObjects, OPTIONS_TOTAL_PANELS)
            Me.CenterToParent()
            ' Must run before ConnectMYSQL, which iterates the SQLCombos array this call fills.
            LoadFormFields()
            Me.showDetailPanels(ConnectMYSQL)

            ' Both a False result and any exception above lead to the same message.
            If LoadFormControlValues(Me) = False Then
                MsgBox("Unable to load form values", MsgBoxStyle.Exclamation)
            End If
        Catch ex As Exception
            MsgBox("Unable to load form values", MsgBoxStyle.Exclamation)
        End Try
    End Sub



    Protected Sub LoadFormFields()
        Const THIS_PROPERTY As String = "ShoppingCart"
        ' Sits outside the Try, so a Nothing Tag on the form or panel throws up to
        ' frmOptions_Load's handler.
        Dim sKey() As String = {PROFILE_PATH, THIS_PROPERTY, Me.Tag.ToString, grpPanel1.Tag.ToString}

        Dim clCbLists As New ComboBoxLists
        Try

            ' Each entry holds a True/False value, which Boolean.Parse later reads from
            ' SelectedItem.value to drive visibility.
            AddToComboList("order_po_num", "0|No|False,1|Yes|True")
            AddToComboList("freight_includes_tax", "0|No|False,1|Yes|True")
            AddToComboList("transfer_images", "0|No|False,1|Yes|True")
            AddToComboList("resize_images", "0|No|False,1|Yes|True")
            AddToComboList("always_in_stock", "0|No|False,1|Yes|True")

            Dim sSQLCombos As String = ""
            Try
                Dim sSQL As String = ""
                ' The table name takes the stored prefix, so a table_prefix of "shop_" yields
                ' "shop_orders_status".
                sSQL = "|SELECT orders_status_id AS id, orders_status_name as name FROM " &
                    clCommon.GetRegValue(sKey, "table_prefix") & "orders_status"

                ' Both combos share one query, and each spec ends with "}" so the later Split
                ' separates them, leaving a trailing empty element.
                sSQLCombos = "order_status" & sSQL & "||id|name}" & _
                             "transferred_status" & sSQL & "||id|name}"

            Catch ex As Exception
                ' An empty string still splits into one empty element, so SQLCombos is never
                ' Nothing after this method completes.
                sSQLCombos = ""
            End Try

            SQLCombos = Split(sSQLCombos, "}")
        Catch ex As Exception
            MsgBox("Unhandled Error loading myob options, " & ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Protected Sub HideShowImageDimensions()
        ' Needs a selected item whose value is "True" or "False"; otherwise this call throws.
        Dim bVisible As Boolean = Boolean.Parse(resize_images.SelectedItem.value)
        lblThumbnail.Visible = bVisible
        thumbnail_width.Visible = bVisible
        lblThumbnailX.Visible = bVisible
        thumbnail_height.Visible = bVisible
        lblImage.Visible = bVisible
        image_width.Visible = bVisible
        lblImageX.Visible = bVisible
        image_height.Visible = bVisible
    End Sub

    Protected Function ConnectMYSQL() As Boolean
        Try
            Const THIS_PROPERTY As String = "ShoppingCart"

            Dim sKey() As String = {PROFILE_PATH, THIS_PROPERTY, Me.Tag.ToString, grpPanel1.Tag.ToString}

            Dim sPrefix As String = ""
            Dim sComboSQL() As String
            Dim sTableSQL As String
            Dim sTopValue As String
            Dim rs As Recordset
            Dim oCombo As Object
            Dim clc As New ComboItem
            ' Every connection setting comes from the same registry key, and only the password is
            ' decrypted.
            Dim GEPrms As New GEMysqlParams With _
                                {.Database = clCommon.GetRegValue(sKey, "database"),
                                .Driver = clCommon.GetRegValue(sKey, "driver"),
                                .Password = clEncryption.decrypt_string(clCommon.GetRegValue(sKey, "password"),
                                                                        REGKEY_OPTIONS),
                                .PFXCertificate = clCommon.GetRegValue(sKey, "pfx_cert"),
                                .Port = clCommon.GetRegValue(sKey, "port"),
                                .Server = clCommon.GetRegValue(sKey, "server"),
                                .SSLConnect = clCommon.GetRegValue(sKey, "use_ssl"),
                                .Username = clCommon.GetRegValue(sKey, "username")
                                }

            With clMySQLDB
                ' A failed connection skips all combo loading and returns False, which hides
                ' panels 3 and 4.
                If .NewConnect(GEPrms) Then
                    If SQLCombos IsNot Nothing Then
                        For Each cb As String In SQLCombos
                            ' Each spec has its own Try, so one bad query only reports that
                            ' control and the loop moves on.
                            Try
                                ' For "order_status|SELECT ...||id|name", index 0 is
                                ' "order_status", index 1 is the query and index 2 is empty, so no
                                ' top item is added.
                                sComboSQL = Split(cb, "|")
                                sPrefix = sComboSQL(0)

                                oCombo = clCommon.getControlFromName(Me, sPrefix)
                                If oCombo IsNot Nothing Then

                                    sTableSQL = sComboSQL(1) 'needs to be a select SQL
                                    Try
                                        sTopValue = sComboSQL(2)
                                    Catch ex As Exception
                                        sTopValue = ""
                                    End Try

                                    rs = .GetRecordset(sTableSQL) 'needs to be a select SQL

                                    ' Dispatches on the runtime type name; other control types get
                                    ' no recordset rows, though a top value would still be
                                    ' inserted.
                                    Select Case oCombo.GetType.Name.ToUpper.Trim
                                        Case "COMBOBOX"
                                            clCommon.LoadComboItems(oCombo, rs)
                                        Case "LISTBOX"
                                            clCommon.LoadListItems(oCombo, rs)
                                    End Select

                                    ' The top entry has id "0" and an empty value and goes to
                                    ' index 0, above the loaded rows.
                                    If sTopValue <> "" Then
                                        clc.value = ""
                                        clc.id = "0"
                                        clc.name = sTopValue

                                        oCombo.Items.Insert(0, clc)
                                    End If
                                End If
                            Catch ex As Exception
                                MsgBox("Unable to load details for " & sPrefix & ".", MsgBoxStyle.Exclamation)
                            End Try
                        Next
                    End If
                    ' Returns True once connected, even if some combos failed to load.
                    Return True
                End If
            End With
            Return False
        Catch ex As Exception
            MsgBox("Unable to connect to MYSQL, " & ex.Message, MsgBoxStyle.Exclamation)
            Return False
        End Try
    End Function

    Private Sub cmdTest_Click(sender As Object, e As EventArgs) Handles cmdTest.Click
        Try
            ' Only saves the current field values; the form stays open.
            SaveFormControlValues(Me)
        Catch ex As Exception
            MsgBox("Unhandled error connecting to database", MsgBoxStyle.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Panels 3 and 4 follow the connection result; False is returned only if setting visibility
    ''' throws.
    ''' </summary>
    Protected Function showDetailPanels(bShowPanels As Boolean) As Boolean
        Try
            grpPanel3.Visible = bShowPanels
            grpPanel3.Visible = bShowPanels
            grpPanel4.Visible = bShowPanels

            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

    Private Sub lblFTP_Click(sender As Object, e As EventArgs) Handles lblFTP.Click
        SlidePanels(OPTIONS_PANEL_FTP, Me, grpPanel1, OPTIONS_TOTAL_PANELS)
    End Sub

    Private Sub transfer_images_SelectedIndexChanged(sender As Object, e As EventArgs) Handles transfer_images.SelectedIndexChanged
        ' Showing the resize option depends on transfer_images, and resize_images in turn controls
        ' the dimension fields through HideShowImageDimensions.
        lblresize_images.Visible = Boolean.Parse(transfer_images.SelectedItem.value)
        resize_images.Visible = lblresize_images.Visible
    End Sub

    Private Sub resize_images_SelectedIndexChanged(sender As Object, e As EventArgs) Handles resize_images.SelectedIndexChanged
        Me.HideShowImageDimensions()
    End Sub
End Class
End Namespace
