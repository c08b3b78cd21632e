' Loads the options form's per-profile settings from the registry into its controls and saves them
' when the user confirms. The form also builds the default-profile list and merges option tabs
' from enabled extension DLLs into tabOptions, tracking them in strEnabledPages and myForms.
' NetSuite lookups are fetched once per type and search type, cached in dicSearchTypes and passed
' to AddToComboList as encoded strings keyed by control name. Settings are read under the PROFILE
' key with a sub-key per database kind, and stored passwords are decrypted with REGKEY_OPTIONS.
Imports System.Data.Odbc
Imports Microsoft.Win32
Imports MYOB.AccountRight.SDK
Imports PrisaVel
Imports RalleBex
Imports RalleBex.Tables
Imports MYOB.AccountRight.SDK.Contracts
Imports MYOB.AccountRight.SDK.Contracts.Version2
Imports MYOB.AccountRight.SDK.Services
Imports MYOB.AccountRight.SDK.Services.Company
Imports MYOB.AccountRight.SDK.Services.GeneralLedger
Imports System.Data.SqlClient
Imports System.Net.WebRequestMethods
Imports System.Security.Cryptography
Imports System.IO

Partial Public Class frmOptions
    Inherits System.Windows.Forms.Form

#Region "Public Variables"


#End Region

#Region "Private Variables"

#End Region

#Region "Form Load Methods"

#Region "Individual Database Options"
    ''' <summary>
    ''' Load the relevant items for the Microsoft SQL database
    ''' </summary>
    Private Sub LoadMSSQLDetails()
        ' The driver list is filled before cmbSQLSvr.Text is set further down, so the stored
        ' driver name is applied to an already populated combo.
        clCommon.LoadSQLDrivers(cmbSQLSvr)

        txtSQLServer.Text = clCommon.GetReg(PROFILE & "\MSSQL", "Server", "")
        txtSQLDB.Text = clCommon.GetReg(PROFILE & "\MSSQL", "Database", "")
        txtSQLUN.Text = clCommon.GetReg(PROFILE & "\MSSQL", "Username", "")
        ' The password is stored encrypted, so the registry value goes through
        ' clEncryption.decrypt_string with REGKEY_OPTIONS before it is shown.
        txtSQLPwd.Text = clEncryption.decrypt_string(clCommon.GetReg(PROFILE & "\MSSQL", "Password", ""), REGKEY_OPTIONS)

        ' The stored value is converted implicitly to Boolean: the default 0 leaves the box
        ' unchecked and any nonzero value checks it.
        chkTrusted.Checked = clCommon.GetReg(PROFILE & "\MSSQL", "Trusted", 0)
        chkIntegrated.Checked = clCommon.GetReg(PROFILE & "\MSSQL", "Integrated", 0)

        cmbSQLSvr.Text = clCommon.GetReg(PROFILE & "\MSSQL", "Driver", "")
        ' The default of 1433 is the standard SQL Server port, used when no port has been saved.
        sql_svr_port.Text = clCommon.GetReg(PROFILE & "\MSSQL", "sql_svr_port", "1433")

    End Sub
    ''' <summary>
    ''' Load the relevant items for the CSV database
    ''' </summary>
    Private Sub LoadCSVDetails()
        ' EntireFolder picks folder mode over single-file mode, and both paths are loaded
        ' whichever mode is set.
        optMultiple.Checked = clCommon.GetReg(PROFILE & "\CSV", "EntireFolder", False)
        txtCSVFile.Text = clCommon.GetReg(PROFILE & "\CSV", "SingleFilePath", "")
        txtCSVEntireFolder.Text = clCommon.GetReg(PROFILE & "\CSV", "EntireFolderPath", "")
        txtCSVExtension.Text = clCommon.GetReg(PROFILE & "\CSV", "Extension", "CSV")
        chkMoveDoneCSV.Checked = clCommon.GetReg(PROFILE & "\CSV", "MoveComplete", False)
        txtCSVOutput.Text = clCommon.GetReg(PROFILE & "\CSV", "OutputFolder", "")
        ' FirstRow defaults to True when the value is absent, unlike the other CSV check boxes,
        ' which default to False.
        chkCSVFirstRow.Checked = clCommon.GetReg(PROFILE & "\CSV", "FirstRow", True)
    End Sub

    ''' <summary>
    ''' Load the relevant items for the MDB database
    ''' </summary>
    Private Sub LoadMDBDetails()

        txtMDBFile.Text = clCommon.GetReg(PROFILE & "\MDB", "DataFile", "")
        txtMDBUsername.Text = clCommon.GetReg(PROFILE & "\MDB", "Username", "")
        ' The MDB password is stored encrypted in the same way as the SQL Server password.
        txtMDBPassword.Text = clEncryption.decrypt_string(clCommon.GetReg(PROFILE & "\MDB", "Password", ""), REGKEY_OPTIONS)

    End Sub

#End Region

    ''' <summary>
    ''' Fills default_profile with "display name,key" pairs, with an " Always Ask,0" entry first.
    ''' Any exception is swallowed, leaving the combo as far as it got.
    ''' </summary>
    Private Sub LoadProfileDetails()

        Try
            ' Profiles are read from HKEY_CURRENT_USER; with no Profiles key the combo is left
            ' untouched.
            Dim sProfiles() As String = clCommon.getRegKeyList(Registry.CurrentUser, "Profiles")

            If sProfiles Is Nothing Then
                Exit Sub
            End If
            Dim StringList As String = ""

            For Each sProfile In sProfiles
                ' Mono's registry hands key names back in lower case; the rest of the program spells them "ProfileN".
                sProfile = Replace(sProfile, "Profile", "Profile", Compare:=CompareMethod.Text)
                ' Profile_Name falls back to the key name itself, so Profile1 named "Main" plus an
                ' unnamed Profile2 give "Main,Profile1;Profile2,Profile2;".
                StringList &= clCommon.GetReg("Profiles\" & sProfile, "Profile_Name", sProfile) & "," & sProfile & ";"

            Next
            ' Continuing that example, the list becomes " Always
            ' Ask,0;Main,Profile1;Profile2,Profile2;"; the leading space stays in the display
            ' text.
            StringList = " Always Ask,0;" & StringList

            ' The fallback selection is built from the current PROFILE: for "Profiles\Profile2"
            ' the replaces leave "2", giving "Profile2".
            clCommon.LoadComboItemsFromArray(default_profile, clCommon.Chop(StringList).Split(CChar(";")), clCommon.GetReg("Profiles", "default_profile", "Profile" & PROFILE.Replace("Profiles\Profile", "").Replace("\", "")), "")
            clCommon.FindComboItem(default_profile, clCommon.GetReg("Profiles", "default_profile", "Profile" & PROFILE.Replace("Profiles\Profile", "").Replace("\", "")), False)

            ' If neither the stored nor the fallback key matched, the first entry, Always Ask, is
            ' selected.
            If default_profile.SelectedIndex < 0 Then
                default_profile.SelectedIndex = 0
            End If

        Catch ex As Exception

        End Try


    End Sub

#Region "Additional Database Options"



    ''' <summary>
    ''' Empty here; derived forms override it to load their own settings.
    ''' </summary>
    Protected Overridable Sub LoadCartDetails()

    End Sub


#Region "Custom Database Options"
    ''' <summary>
    ''' Attempts to load the custom database profile options
    ''' </summary>
    Protected Overridable Sub LoadCustomDetails()
        ' Loads every enabled extension DLL from the custom folder and moves its options tab into
        ' this form. Errors for each file are collected and shown in one message at the end.
        Dim sErrTxt As String = ""
        Dim sError() As String = {}
        Dim sFileName As String
        Dim asm() As Type
        Dim myForm As Form

        ' Defaults to a "custom" folder beside the application when no custom_path is stored.
        Dim sCustomFolder As String = clCommon.GetReg(PROFILE & "\CUSTOM", "custom_path", My.Application.Info.DirectoryPath & "\custom")

        Dim sName As String = ""

        Try
            ' A missing folder loads no extensions and shows no message.
            If Not System.IO.Directory.Exists(sCustomFolder) Then

            Else
                For Each sFileName In System.IO.Directory.GetFiles(sCustomFolder, "*.dll")

                    Try

                        ' The name from clCommon.ExtractName is upper-cased and cut at its last
                        ' dot, so "MyExt.dll" becomes "MYEXT".
                        sName = clCommon.ExtractName(sFileName).ToUpper.Substring(0, clCommon.ExtractName(sFileName).LastIndexOf("."))

                        ' Only DLLs whose ext_<NAME> flag is True under the profile's CUSTOM key
                        ' are loaded.
                        If clCommon.GetReg(PROFILE & "\CUSTOM", "ext_" & sName, False) = True Then


                            ' Each type whose name is FRMOPTIONS, ignoring case, is created as a
                            ' Form.
                            asm = System.Reflection.Assembly.LoadFrom(sFileName).GetTypes()
                            For i = 0 To asm.Length - 1
                                If asm(i).Name.ToUpper = "FRMOPTIONS" Then

                                    myForm = DirectCast(Activator.CreateInstance(asm(i)), Form)
                                    Try
                                        ' Each late-bound call has its own Try, so an extension
                                        ' lacking that member just skips that step.
                                        CallByName(myForm, "MYOBConnection", CallType.Set, clMYOBDB)
                                    Catch ex As Exception

                                    End Try
                                    Try
                                        CallByName(myForm, "CustomerName", CallType.Set, sCustomerName)
                                    Catch ex As Exception

                                    End Try
                                    Try
                                        CallByName(myForm, "LoadLicenceDetails", CallType.Method)
                                    Catch ex As Exception

                                    End Try

                                    Try
                                        ' Each entry must be "symbol;name"; an entry without ";"
                                        ' throws, and the catch drops that entry and every one
                                        ' after it.
                                        For Each s As String In CType(CallByName(myForm, "ComboItemList", CallType.Get), String())
                                            Dim symbol As String = Split(s, ";")(0)
                                            Dim name As String = Split(s, ";")(1)
                                            AddToComboList(symbol, name)
                                        Next
                                    Catch ex As Exception

                                    End Try

                                    ' For each control whose name starts with "tab", only its
                                    ' first TabPage is taken (Exit For). Adding the page to
                                    ' tabOptions moves it out of the extension's TabControl.
                                    For Each ctl As Control In myForm.Controls
                                        If ctl.Name.StartsWith("tab", StringComparison.Ordinal) Then
                                            Dim myTabControl As TabControl = ctl
                                            For Each MyTabPage As TabPage In myTabControl.TabPages
                                                MyTabPage.Visible = True
                                                ' The first three characters of the page name are
                                                ' dropped, so "tabAcme" appends ";Acme".
                                                strEnabledPages &= ";" & clCommon.Right(MyTabPage.Name, MyTabPage.Name.Length - 3)
                                                tabOptions.Controls.Add(MyTabPage)
                                                Exit For
                                            Next
                                        End If
                                    Next


                                    ' The extension form is kept in myForms, so it stays
                                    ' referenced after this method returns.
                                    myForms.Add(myForm)
                                End If

                                Application.DoEvents()
                            Next
                        End If

                    Catch ex As Exception
                        ' One failing DLL is recorded here and the loop continues with the next
                        ' file.
                        sErrTxt &= "Error loading extension " & sName & vbCrLf & ex.Message & vbCrLf
                    End Try
                    Application.DoEvents()
                Next
            End If

            If sErrTxt <> "" Then
                MsgBox(sErrTxt, MsgBoxStyle.Exclamation)
            End If
        Catch ex As Exception
            MsgBox("Unhandled Error loading extension " & ex.Message)
        End Try

    End Sub

#End Region

#End Region

#End Region

#Region "Form Save Methods"



    ''' <summary>
    ''' Settings are saved before the form closes, so values are read while the controls still
    ''' exist.
    ''' </summary>
    Protected Overridable Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        SaveAllSettings()
        Me.Close()
    End Sub



#End Region

    ''' <summary>
    ''' Builds a combo list for entity type T through late binding. The connection comes from
    ''' NetsuiteDB._NetsuiteConnection, not from the NetSuite_Connection argument. Returns False
    ''' only when an exception occurs.
    ''' </summary>
    Protected Function LoadNetsuiteItemListItem(Of T)(ByRef cmbCombo As ComboBox, ByRef NetSuite_Connection As com.netsuite.webservices.NetSuiteService, Optional ByVal sNameField As String = "name", Optional ByVal sIDField As String = "InternalID", Optional ByVal sExtraItems() As String = Nothing, Optional tSearchType As Object = Nothing, Optional ItemList As Object = Nothing) As Boolean
        Try
            Dim obj As Object = Activator.CreateInstance(GetType(T))
            obj._NetSuiteConnection = NetsuiteDB._NetsuiteConnection

            ' The cache key is the type name, or "TypeName-SearchType" when a search type is
            ' given, so one type can cache several searches.
            Dim objType As String = ""
            If Not IsNothing(tSearchType) Then
                objType = obj.GetType.Name & "-" & tSearchType.ToString
            Else
                objType = obj.GetType.Name
            End If
            ' On a cache miss the items are fetched and cached; a caller-supplied ItemList is used
            ' but not cached. On a hit the cached list replaces any supplied list.
            If Not dicSearchTypes.ContainsKey(objType) Then
                If IsNothing(ItemList) Then
                    If IsNothing(tSearchType) Then
                        ItemList = obj.getItems(New String() {""})
                    Else
                        ItemList = obj.getItems(New String() {""}, tSearchType)
                    End If
                    dicSearchTypes.Add(objType, ItemList)
                End If
            Else
                ItemList = dicSearchTypes(objType)
            End If

            If Not IsNothing(ItemList) Then
                Dim ItemListString As String = ""
                ' Entries are "index|name|id" joined by commas, with commas and pipes stripped
                ' from values because they are the separators. Items A (10) and B (11) give "0|
                ' Select |0,1|A|10,2|B|11".
                ItemListString = "0| Select |0"
                Dim ii As Integer = 1
                For Each objItem In ItemList
                    If ii = 0 Then
                        ItemListString = CStr(ii) & "|" & CallByName(objItem, sNameField, CallType.Get).ToString.Replace(",", "").Replace("|", "") & "|" & CallByName(objItem, sIDField, CallType.Get).ToString.Replace(",", "").Replace("|", "")
                    Else
                        ItemListString &= "," & CStr(ii) & "|" & CallByName(objItem, sNameField, CallType.Get).ToString.Replace(",", "").Replace("|", "") & "|" & CallByName(objItem, sIDField, CallType.Get).ToString.Replace(",", "").Replace("|", "")
                    End If
                    ii += 1
                Next
                ' Extras carry no id and continue the numbering, so "None" after the example above
                ' becomes "3|None".
                If Not IsNothing(sExtraItems) Then
                    For Each item In sExtraItems
                        If ii = 0 Then
                            ItemListString = CStr(ii) & "|" & item.Replace(",", "").Replace("|", "")
                        Else
                            ItemListString &= "," & CStr(ii) & "|" & item.Replace(",", "").Replace("|", "")
                        End If
                        ii += 1
                    Next
                End If
                ' The list is registered under the combo's name.
                AddToComboList(cmbCombo.Name, ItemListString)
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns the custom record list from NetSuite, or an empty string when the call throws.
    ''' </summary>
    Protected Function GetNetsuiteCustomListItem() As String
        Try
            Dim obj As New Tables.NetsuiteTables.NetsuiteCustomRecord
            obj._NetSuiteConnection = NetsuiteDB._NetsuiteConnection
            Return obj.GetCustomRecordList
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Works like LoadNetsuiteItemListItem but adds no placeholder and numbers from 0, so items A
    ''' (10) and B (11) give "0|A|10,1|B|11".
    ''' </summary>
    Protected Function LoadNetsuiteCheckListItem(Of T)(ByRef chkListBox As CheckedListBox, ByRef NetSuite_Connection As com.netsuite.webservices.NetSuiteService, Optional ByVal sNameField As String = "name", Optional ByVal sIDField As String = "InternalID", Optional ByVal sExtraItems() As String = Nothing, Optional tSearchType As Object = Nothing, Optional ItemList As Object = Nothing) As Boolean
        Try
            Dim obj As Object = Activator.CreateInstance(GetType(T))
            obj._NetSuiteConnection = NetsuiteDB._NetsuiteConnection

            Dim objType As String = ""
            If Not IsNothing(tSearchType) Then
                objType = obj.GetType.Name & "-" & tSearchType.ToString
            Else
                objType = obj.GetType.Name
            End If
            If Not dicSearchTypes.ContainsKey(objType) Then

                If IsNothing(ItemList) Then
                    If IsNothing(tSearchType) Then
                        ItemList = obj.getItems(New String() {""})
                    Else
                        ItemList = obj.getItems(New String() {""}, tSearchType)
                    End If
                    dicSearchTypes.Add(objType, ItemList)
                End If


            Else
                ItemList = dicSearchTypes(objType)
            End If
            If Not IsNothing(ItemList) Then
                Dim ItemListString As String = ""
                ItemListString = ""
                Dim ii As Integer = 0
                For Each objItem In ItemList
                    If ii = 0 Then
                        ItemListString = CStr(ii) & "|" & CallByName(objItem, sNameField, CallType.Get).ToString.Replace(",", "").Replace("|", "") & "|" & CallByName(objItem, sIDField, CallType.Get).ToString.Replace(",", "").Replace("|", "")
                    Else
                        ItemListString &= "," & CStr(ii) & "|" & CallByName(objItem, sNameField, CallType.Get).ToString.Replace(",", "").Replace("|", "") & "|" & CallByName(objItem, sIDField, CallType.Get).ToString.Replace(",", "").Replace("|", "")
                    End If
                    ii += 1
                Next
                If Not IsNothing(sExtraItems) Then
                    For Each item In sExtraItems
                        ' With no fetched items, the first extra starts the string at index 0
                        ' without a leading comma.
                        If ii = 0 Then
                            ItemListString = CStr(ii) & "|" & item.Replace(",", "").Replace("|", "")
                        Else
                            ItemListString &= "," & CStr(ii) & "|" & item.Replace(",", "").Replace("|", "")
                        End If
                        ii += 1
                    Next
                End If
                ' The list is registered under the CheckedListBox's name through the same
                ' AddToComboList used for combos.
                AddToComboList(chkListBox.Name, ItemListString)
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function


End Class
