' Fills the options form's MySQL and FTP controls from registry settings stored under the current
' PROFILE key, and fills a checked list box from the shared ComboItemList definitions. Each
' setting falls back to a default when it is absent. Stored passwords are decrypted with
' REGKEY_OPTIONS before display.
Imports PrisaVel
Imports MYOB.AccountRight.SDK
Imports MYOB.AccountRight.SDK.Contracts
Imports MYOB.AccountRight.SDK.Services
Imports MYOB.AccountRight.SDK.Services.Sale
Imports RalleBex
Imports System.Web.Mail

Partial Public Class frmOptions
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Uses the first ComboItemList entry whose name equals the control's Name. When no entry
    ''' matches, the existing items stay and the first one is still selected. Any exception is
    ''' swallowed, which leaves whatever items were added before it.
    ''' </summary>
    Protected Sub SetupCheckedList(ByRef CurrentCheckBox As CheckedListBox)
        Try
            With CurrentCheckBox
                For Each itm As ComboBoxLists In ComboItemList
                    If itm IsNot Nothing Then
                        If itm.name = CurrentCheckBox.Name Then
                            .Items.Clear()
                            Dim itms() As String
                            For Each str As String In itm.Items
                                ' Each entry has the form id|name|value, so "3|Weekly|W" gives id
                                ' 3, name Weekly and value W. An entry with fewer than two pipes
                                ' throws, and loading stops at that entry.
                                itms = Split(str, "|")
                                Dim itmx As New ComboItem
                                itmx.id = itms(0)
                                itmx.name = itms(1)
                                itmx.value = itms(2)
                                .Items.Add(itmx)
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

    Private Sub LoadMYSQLDetails()

        clCommon.LoadSQLDrivers(cmbMySQLDriver)

        txtMYSQLServer.Text = clCommon.GetReg(PROFILE & "\MYSQL", "MYSQLServer", "mysql.dbserver.example")
        txtMySQLDatabase.Text = clCommon.GetReg(PROFILE & "\MYSQL", "MYSQLDatabase", "")
        txtMySQLUsername.Text = clCommon.GetReg(PROFILE & "\MYSQL", "MYSQLUsername", "")
        txtMySQLPassword.Text = clEncryption.decrypt_string(clCommon.GetReg(PROFILE & "\MYSQL", "MYSQLPassword", ""), REGKEY_OPTIONS)
        txtMySQLPort.Text = clCommon.GetReg(PROFILE & "\MYSQL", "MYSQLPort", "3306")

        ' A stored empty value comes back as an empty string rather than the default, so it is
        ' reset here.
        If txtMySQLPort.Text = "" Then txtMySQLPort.Text = "3306"

        cmbMySQLDriver.Text = clCommon.GetReg(PROFILE & "\MYSQL", "MYSQLDriver", "MySQL ODBC 5.1 Driver")

        ' A stored value that is not boolean text makes CBool throw, and nothing catches it here.
        chkUseSSL.Checked = CBool(clCommon.GetReg(PROFILE & "\MYSQL", "SSLConnection", CStr(False)))
        txtSSLCa.Text = clCommon.GetReg(PROFILE & "\MYSQL", "SSLCA", "")
        txtSSLCert.Text = clCommon.GetReg(PROFILE & "\MYSQL", "SSLCert", "")
        txtSSLKey.Text = clCommon.GetReg(PROFILE & "\MYSQL", "SSLKey", "")

        PFXCert.Text = clCommon.GetReg(PROFILE & "\MYSQL", "PFXCert", "")

    End Sub

    Private Sub LoadFTPDetails()

        txtFTPhost.Text = clCommon.GetReg(PROFILE & "\FTP", "Host", "")
        txtFTPusername.Text = clCommon.GetReg(PROFILE & "\FTP", "Username", "")
        txtFTPpassword.Text = clEncryption.decrypt_string(clCommon.GetReg(PROFILE & "\FTP", "Password", ""), REGKEY_OPTIONS)
        txtFTPPort.Text = clCommon.GetReg(PROFILE & "\FTP", "Port", "")
        txtFTPRemote.Text = clCommon.GetReg(PROFILE & "\FTP", "Remote", "")
        ' Passive is stored as a number: 1 checks the box, any other number unchecks it, and
        ' non-numeric text throws.
        chkPassive.Checked = (CDbl(clCommon.GetReg(PROFILE & "\FTP", "Passive", "0")) = 1)

    End Sub
End Class
