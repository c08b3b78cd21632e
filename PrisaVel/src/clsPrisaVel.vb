Imports System.Text
Imports System.Xml.Serialization
Imports Microsoft
Imports ADODB
Imports System.Reflection
Imports System.IO
Imports System.Environment
Imports System.Data
Imports Microsoft.Win32


Public Class clsPrisaVel

    Public Property RegistryKey As String = "HKEY_CURRENT_USER"

    Sub New(Optional bSetVersion As Boolean = True)
        If bSetVersion Then
            SetVersion()
        End If
    End Sub

    Const HKEY_LOCAL_MACHINE As Int32 = &H80000002
    Protected bolUpdatingCombo As Boolean = False

    Public Enum AlignmentType
        Both
        Horizontal
        Vertical
    End Enum

#Region "System functions"

    Public Sub LoadSQLDrivers(ByRef cmbComboBox As ComboBox)

        Try
            Dim strValueNames() As Object = {}   'Initialize Values Array
            Dim strValues() As Object = {}       'Initialize Types Array
            Dim strDrvString As String = ""
            Dim iCount As Integer
            Dim iMax As Integer
            Dim wmi As Object

            'Initialize WMI Object
            wmi = New StdRegProv

            Dim strKeyPath As String = "SOFTWARE\ODBC\ODBCINST.INI\ODBC Drivers"
            wmi.EnumValues(HKEY_LOCAL_MACHINE, strKeyPath, strValueNames, strValues)

            iMax = UBound(strValueNames)
            For iCount = 0 To iMax
                wmi.GetStringValue(HKEY_LOCAL_MACHINE, strKeyPath, strValueNames(iCount), strDrvString)
                cmbComboBox.Items.Add(strValueNames(iCount))
            Next
        Catch ex As Exception
            MsgBox("Unable to read ODBC driver list, " & ex.Message, MsgBoxStyle.Exclamation)
        End Try

    End Sub

    Public Sub LoadODBCDSNs(ByRef cmbComboBox As ComboBox)

        ' read the registry settings for Data Source Names for current and local machine

        Try
            cmbComboBox.Items.Clear()
            Dim regDSN As Microsoft.Win32.RegistryKey
            regDSN = My.Computer.Registry.LocalMachine.OpenSubKey("SOFTWARE\ODBC\ODBC.INI\ODBC Data Sources", False)
            If regDSN Is Nothing = False Then
                For Each item As String In regDSN.GetValueNames
                    cmbComboBox.Items.Add(item)
                Next item
            End If
            regDSN = My.Computer.Registry.CurrentUser.OpenSubKey("SOFTWARE\ODBC\ODBC.INI\ODBC Data Sources", False)
            If regDSN Is Nothing = False Then
                For Each item As String In regDSN.GetValueNames
                    cmbComboBox.Items.Add(item)
                Next item
            End If
        Catch ex As Exception
            MsgBox("Unable to read ODBC DSN list, " & ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Function Chop(InputString As String) As String
        If Len(InputString) > 0 Then
            Return Microsoft.VisualBasic.Left(InputString, Len(InputString) - 1)
        Else
            Return ""
        End If
    End Function


    Function MYSQLDate(InputDate As Date) As String
        Return InputDate.ToString("yyyy-MM-dd")
    End Function

    Function MYSQLDateTime(InputDate As Date) As String
        Return InputDate.ToString("yyyy-MM-dd HH:mm:ss")
    End Function

    Function AccessDate(InputDate As Date) As String
        Return InputDate.ToString("dd-MM-yyyy")
    End Function

    Function AccessDateTime(InputDate As Date) As String
        Return InputDate.ToString("dd/MM/yyyy HH:mm:ss")
    End Function

    Function MYSQLText(strInputString As String) As String
        Return Replace(Replace(Replace(Replace(Replace(Replace(strInputString, "\'", Chr(1)), "\\", Chr(2)), "\", Chr(2)), "'", Chr(1)), Chr(2), "\\"), Chr(1), "\'")
    End Function

    Function AccessText(strInputString As String) As String
        Return Replace(Replace(Replace(strInputString, "'", "''"), vbCrLf, ""), Chr(9), "  ")
    End Function

    Function PropertyExists(ByRef ParentObject As Object, PropertyName As String) As Boolean
        Return ParentObject.GetType.GetProperty(PropertyName, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.IgnoreCase Or BindingFlags.Instance) IsNot Nothing
    End Function

    Sub SaveReg(sKey As String, sProperty As String, sValue As String)
        Dim MyTitle As String = My.Application.Info.Title
        Dim MyCompany As String = My.Application.Info.CompanyName
        My.Computer.Registry.SetValue(_RegistryKey & "\Software\" & MyCompany & "\" & MyTitle & "\" & sKey, sProperty, sValue)
    End Sub

    'The path parts are joined into one key; their own leading and trailing backslashes and empty parts are dropped
    Function GetRegValue(sPath As String(), sProperty As String, Optional sDefaultValue As Object = "") As Object
        Return GetReg(JoinRegPath(sPath), sProperty, sDefaultValue)
    End Function

    Sub SetRegValue(sPath As String(), sProperty As String, sValue As Object)
        SaveReg(JoinRegPath(sPath), sProperty, sValue)
    End Sub

    Private Function JoinRegPath(sPath As String()) As String
        Return String.Join("\", sPath.Select(Function(s) If(s, "").Trim("\"c)).Where(Function(s) s <> ""))
    End Function

    Function GetReg(strKey As String, strProperty As String, Optional strDefaultValue As String = "") As Object
        Dim MyTitle As String = My.Application.Info.Title
        Dim MyCompany As String = My.Application.Info.CompanyName

        Try
            Return (My.Computer.Registry.GetValue(_RegistryKey & "\Software\" & MyCompany & "\" & MyTitle & "\" & strKey, strProperty, strDefaultValue)).ToString
        Catch ex As Exception
            Return strDefaultValue
        End Try
    End Function

    Function DeleteReg(strKey As String, strProperty As String) As Boolean
        Dim MyTitle As String = My.Application.Info.Title
        Dim MyCompany As String = My.Application.Info.CompanyName
        Try
            Dim key As Microsoft.Win32.RegistryKey

            key = My.Computer.Registry.CurrentUser.OpenSubKey("Software\" & MyCompany & "\" & MyTitle & "\" & strKey, True)

            'with the key opened, delete the value
            If Not key Is Nothing Then
                key.DeleteValue(strProperty)
                Return True
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Function getRegKeyList(vRegKey As RegistryKey, sSubKey As String) As String()
        Try
            Dim MyTitle As String = My.Application.Info.Title
            Dim MyCompany As String = My.Application.Info.CompanyName
            Dim objRegKey As RegistryKey
            objRegKey = vRegKey.OpenSubKey("Software\" & MyCompany & "\" & MyTitle & "\" & sSubKey, RegistryKeyPermissionCheck.Default, System.Security.AccessControl.RegistryRights.ExecuteKey)
            Using objRegKey
                Return objRegKey.GetSubKeyNames
            End Using
        Catch ex As Exception
            Return Nothing
        End Try

    End Function

    Function getRegValueList(vRegKey As RegistryKey, sSubKey As String) As String()
        Try
            Dim MyTitle As String = My.Application.Info.Title
            Dim MyCompany As String = My.Application.Info.CompanyName
            Dim objRegKey As RegistryKey
            objRegKey = vRegKey.OpenSubKey("Software\" & MyCompany & "\" & MyTitle & "\" & sSubKey, RegistryKeyPermissionCheck.Default, System.Security.AccessControl.RegistryRights.ExecuteKey)
            Using objRegKey
                Return objRegKey.GetValueNames
            End Using
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Function deleteRegKey(vRegKey As RegistryKey, sSubKey As String) As Boolean
        Try
            Dim MyTitle As String = My.Application.Info.Title
            Dim MyCompany As String = My.Application.Info.CompanyName
            Dim objRegKey As RegistryKey
            objRegKey = vRegKey.OpenSubKey("Software\" & MyCompany & "\" & MyTitle, True)
            objRegKey.DeleteSubKeyTree(sSubKey)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Function copyRegValue(vRegKey As RegistryKey, sSourceSubKey As String, sSourceSubValue As String, sDestSubKey As String, Optional sDestSubValue As String = "") As Boolean
        Try
            If sDestSubValue = "" Then sDestSubValue = sSourceSubValue
            Dim MyTitle As String = My.Application.Info.Title
            Dim MyCompany As String = My.Application.Info.CompanyName
            Dim objValue As Object = vRegKey.OpenSubKey("Software\" & MyCompany & "\" & MyTitle & "\" & sSourceSubKey, True).GetValue(sSourceSubValue)
            Try
                vRegKey.CreateSubKey("Software\" & MyCompany & "\" & MyTitle & "\" & sDestSubKey)
            Catch ex As Exception
            End Try
            vRegKey.OpenSubKey("Software\" & MyCompany & "\" & MyTitle & "\" & sDestSubKey, True).SetValue(sDestSubValue, objValue)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Function moveRegValue(vRegKey As RegistryKey, sSourceSubKey As String, sSourceSubValue As String, sDestSubKey As String, Optional sDestSubValue As String = "") As Boolean
        Try
            If sDestSubValue = "" Then sDestSubValue = sSourceSubValue
            Dim MyTitle As String = My.Application.Info.Title
            Dim MyCompany As String = My.Application.Info.CompanyName
            Dim srKey As Microsoft.Win32.RegistryKey = vRegKey.OpenSubKey("Software\" & MyCompany & "\" & MyTitle & "\" & sSourceSubKey, True)
            Dim objValue As Object = srKey.GetValue(sSourceSubValue)
            vRegKey.OpenSubKey("Software\" & MyCompany & "\" & MyTitle & "\" & sDestSubKey, True).SetValue(sDestSubValue, objValue, srKey.GetValueKind(sSourceSubValue))
            srKey.DeleteValue(sSourceSubValue)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Function RegKeyExists(vRegKey As RegistryKey, sSourceSubKey As String) As Boolean
        Try
            Dim MyTitle As String = My.Application.Info.Title
            Dim MyCompany As String = My.Application.Info.CompanyName
            Dim objRegKey As RegistryKey = vRegKey.OpenSubKey("Software\" & MyCompany & "\" & MyTitle & "\" & sSourceSubKey, RegistryKeyPermissionCheck.Default, System.Security.AccessControl.RegistryRights.ExecuteKey)
            If objRegKey Is Nothing Then Return False
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Function RegValueExists(vRegKey As RegistryKey, sSourceSubKey As String, sSourceSubValue As String) As Boolean
        Try
            Dim MyTitle As String = My.Application.Info.Title
            Dim MyCompany As String = My.Application.Info.CompanyName
            Dim objRegKey As Microsoft.Win32.RegistryKey = vRegKey.OpenSubKey("Software\" & MyCompany & "\" & MyTitle & "\" & sSourceSubKey, RegistryKeyPermissionCheck.Default, System.Security.AccessControl.RegistryRights.ExecuteKey)
            If objRegKey Is Nothing Then Return False
            Dim obj As Object = objRegKey.GetValue(sSourceSubValue)
            If obj Is Nothing Then Return False
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Function CreateKey(vRegKey As RegistryKey, sSubKey As String, sNewKeyName As String) As Boolean
        Try
            Dim MyTitle As String = My.Application.Info.Title
            Dim MyCompany As String = My.Application.Info.CompanyName
            Dim objKey As Microsoft.Win32.RegistryKey = vRegKey.OpenSubKey("Software\" & MyCompany & "\" & MyTitle & "\" & sSubKey, True)
            If objKey Is Nothing Then Return False
            If objKey.CreateSubKey(sNewKeyName) Is Nothing Then Return False
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function


    Function SetVersion() As Boolean
        Dim _version As String = My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & "." & My.Application.Info.Version.Build & "." & My.Application.Info.Version.Revision
        SaveReg("General", "version", _version)
    End Function

    Function CurrencyToDecimal(strString As String) As String
        strString = Replace(strString, "$", "")
        strString = Replace(strString, ",", "")
        Return strString
    End Function

    Function RandomString(iLen As Integer, Optional bNumbers As Boolean = True, Optional bLetters As Boolean = True, Optional bUpperCase As Boolean = True, Optional bSymbols As Boolean = True) As String
        Try

            Dim sChars As String = ""
            If bNumbers Then sChars += "0123456789"
            If bLetters Then sChars += "abcdefghijklmnopqrstuvwxyz"
            If bUpperCase Then sChars += "ABCDEFGHIJKLMNOPQRSTUVWXYZ"
            If bSymbols Then sChars += "`~!@#$%^&*()_+-={}[]\|;:,<.>/?"
            'Create a Local Random Instance for efficiency
            Static rand As New Random
            'Create a String Builder for fast string access
            Dim builder As New StringBuilder

            For i As Integer = 1 To iLen
                Dim index As Integer = rand.Next(0, sChars.Length)
                builder.Append(sChars.Substring(index, 1))
            Next
            Return builder.ToString
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Sub AddElementToStringArray(ByRef StringArray As String(), stringToAdd As String)

        ReDim Preserve StringArray(StringArray.GetLength(0))
        StringArray(StringArray.GetUpperBound(0)) = stringToAdd

    End Sub

    Function Azalea_UPC_A_checkDigit(UPCnumber As String) As String

        'does a combined UPC-A/GTIN-14 checkdigit calculation
        Select Case Len(UPCnumber)
            Case 12 'UPC-A
                UPCnumber = Microsoft.VisualBasic.Left(UPCnumber, 11)
            Case 14 'GTIN-14
                UPCnumber = Mid(UPCnumber, 3, 11)
            Case 11
        End Select
        Dim CheckS As Integer = Val(Microsoft.VisualBasic.Left(UPCnumber, 1)) + Val(Mid(UPCnumber, 3, 1)) + Val(Mid(UPCnumber, 5, 1)) + Val(Mid(UPCnumber, 7, 1)) + Val(Mid(UPCnumber, 9, 1)) + Val(Right(UPCnumber, 1))
        CheckS = 3 * CheckS + Val(Mid(UPCnumber, 2, 1)) + Val(Mid(UPCnumber, 4, 1)) + Val(Mid(UPCnumber, 6, 1)) + Val(Mid(UPCnumber, 8, 1)) + Val(Mid(UPCnumber, 10, 1))

        Return Right(Str(300 - CheckS), 1)

    End Function

    Sub LoadComboItems(ByRef MyComboBox As ComboBox, ByVal rstRecordset As ADODB.Recordset, Optional IndexField As String = "id", Optional NameField As String = "name", Optional DefaultSelection As String = "", Optional UnselectedValue As String = "")
        Dim newItem As ComboItem
        Try
            rstRecordset.MoveFirst()
        Catch ex As Exception

        End Try
        With MyComboBox
            .Items.Clear()

            If UnselectedValue <> "" Then
                'Create a null element
                newItem = New ComboItem
                newItem.id = 0
                newItem.name = UnselectedValue
                newItem.value = 0
                .Items.Add(newItem)
            End If

            If Not rstRecordset.EOF Then
                Do Until rstRecordset.EOF
                    newItem = New ComboItem
                    newItem.id = rstRecordset.Fields(IndexField).Value
                    newItem.name = rstRecordset.Fields(NameField).Value
                    newItem.value = rstRecordset.Fields(IndexField).Value
                    .Items.Add(newItem)
                    If newItem.value = DefaultSelection Then .SelectedIndex = .Items.Count - 1
                    rstRecordset.MoveNext()
                Loop
                rstRecordset.MoveFirst()
                If DefaultSelection = "" Then .SelectedIndex = 0
            End If
        End With
    End Sub

    ''' <summary>
    ''' Populate a combo box from a data table
    ''' </summary>
    ''' <param name="MyComboBox">The combobox object</param>
    ''' <param name="dtaTable">The table object</param>
    ''' <param name="IndexField">The name of the field to use as the unique index</param>
    ''' <param name="NameField">The name of the field to use as the value</param>
    ''' <param name="DefaultSelection">The name of the item to select as default</param>
    ''' <param name="UnselectedValue">Optional "unselected" element</param>
    Sub LoadComboItemsFromDataTable(ByRef MyComboBox As ComboBox, dtaTable As DataTable, Optional IndexField As String = "id", Optional NameField As String = "name", Optional DefaultSelection As String = "", Optional UnselectedValue As String = "")
        Dim newItem As ComboItem

        With MyComboBox
            .Items.Clear()

            If UnselectedValue <> "" Then
                'Create a null element
                newItem = New ComboItem
                newItem.id = 0
                newItem.name = UnselectedValue
                newItem.value = 0
                .Items.Add(newItem)
            End If

            For Each row As DataRow In dtaTable.Rows
                newItem = New ComboItem
                newItem.id = row.Item(IndexField).ToString
                newItem.name = row.Item(NameField).ToString
                newItem.value = row.Item(IndexField).ToString
                .Items.Add(newItem)
                If newItem.value = DefaultSelection Then .SelectedIndex = .Items.Count - 1
            Next
            If DefaultSelection = "" AndAlso .Items.Count > 0 Then .SelectedIndex = 0
        End With
    End Sub

    ''' <summary>
    ''' Populate a combo box using a simple array
    ''' </summary>
    ''' <param name="MyComboBox">The combobox object</param>
    ''' <param name="sComboItems">The String Array to fill the box from</param>
    ''' <param name="DefaultSelection">The name of the item to select as default</param>
    ''' <param name="UnselectedValue">Optional "unselected" element</param>
    Sub LoadComboItemsFromArray(ByRef MyComboBox As ComboBox, sComboItems As String(), Optional DefaultSelection As String = "", Optional UnselectedValue As String = "")
        Dim newItem As ComboItem

        With MyComboBox
            .Items.Clear()

            If UnselectedValue <> "" Then
                'Create a null element
                newItem = New ComboItem
                newItem.id = 0
                newItem.name = UnselectedValue
                newItem.value = 0
                .Items.Add(newItem)
            End If

            For Each sItem As String In sComboItems
                Dim aItem() As String = sItem.Split(",")
                newItem = New ComboItem
                newItem.id = aItem(1)
                newItem.name = aItem(0)
                newItem.value = aItem(1)
                .Items.Add(newItem)
                If newItem.value = DefaultSelection Then .SelectedIndex = .Items.Count - 1
            Next
            If DefaultSelection = "" Then .SelectedIndex = 0
        End With
    End Sub

    Sub LoadListItems(ByRef MyListBox As ListBox, ByVal rstRecordset As ADODB.Recordset, Optional IndexField As String = "id", Optional NameField As String = "name")
        Dim newItem As ComboItem
        Try
            rstRecordset.MoveFirst()
        Catch ex As Exception

        End Try
        With MyListBox
            .Items.Clear()
            If Not rstRecordset.EOF Then
                Do Until rstRecordset.EOF
                    newItem = New ComboItem
                    newItem.id = rstRecordset.Fields(IndexField).Value
                    newItem.name = rstRecordset.Fields(NameField).Value
                    newItem.value = rstRecordset.Fields(IndexField).Value
                    .Items.Add(newItem)
                    rstRecordset.MoveNext()
                Loop
                rstRecordset.MoveFirst()
            End If
        End With
    End Sub


    ''' <summary>
    ''' Populate a list box from a data table
    ''' </summary>
    ''' <param name="MyListBox">The listbox object</param>
    ''' <param name="dtaTable">The table object</param>
    ''' <param name="IndexField">The name of the field to use as the unique index</param>
    ''' <param name="NameField">The name of the field to use as the value</param>
    ''' <param name="DefaultSelection">The name of the item to select as default</param>
    ''' <param name="UnselectedValue">Optional "unselected" element</param>
    Sub LoadListItemsFromDataTable(ByRef MyListBox As ListBox, dtaTable As DataTable, Optional IndexField As String = "id", Optional NameField As String = "name", Optional DefaultSelection As String = "", Optional UnselectedValue As String = "")
        Dim newItem As ComboItem

        With MyListBox
            .Items.Clear()

            If UnselectedValue <> "" Then
                'Create a null element
                newItem = New ComboItem
                newItem.id = 0
                newItem.name = UnselectedValue
                newItem.value = 0
                .Items.Add(newItem)
            End If

            For Each row As DataRow In dtaTable.Rows
                newItem = New ComboItem
                newItem.id = row.Item(IndexField).ToString
                newItem.name = row.Item(NameField).ToString
                newItem.value = row.Item(IndexField).ToString
                .Items.Add(newItem)
                If newItem.value = DefaultSelection Then .SelectedIndex = .Items.Count - 1
            Next
            If DefaultSelection = "" AndAlso .Items.Count > 0 Then .SelectedIndex = 0
        End With
    End Sub

    Sub LoadListViewItems(ByRef MyComboBox As ListView, ByVal rstRecordset As ADODB.Recordset, Optional IndexField As String = "id", Optional NameField As String = "name", Optional StateField As String = "", Optional StateCheck As String = "")
        Try
            Dim i As Integer
            With MyComboBox
                .Items.Clear()
                If Not rstRecordset.EOF Then
                    Do Until rstRecordset.EOF
                        .Items.Add(rstRecordset.Fields(IndexField).Value)
                        For i = 1 To rstRecordset.Fields.Count - 1
                            .Items(.Items.Count - 1).SubItems.Add(rstRecordset.Fields(i).Value)
                        Next
                        If StateField <> "" Then
                            If StateCheck <> "" Then
                                If rstRecordset.Fields(StateField).Value = StateCheck Then .Items(.Items.Count - 1).StateImageIndex = 1
                            Else
                                Select Case rstRecordset.Fields(StateField).Value.GetType.name
                                    Case "Integer", "Int32"
                                        .Items(.Items.Count - 1).StateImageIndex = System.Math.Abs(CInt(rstRecordset.Fields(StateField).Value <> 0))
                                    Case Else
                                        .Items(.Items.Count - 1).StateImageIndex = System.Math.Abs(CInt(rstRecordset.Fields(StateField).Value <> ""))
                                End Select
                            End If

                        End If
                        rstRecordset.MoveNext()
                    Loop
                    rstRecordset.MoveFirst()
                End If
            End With
        Catch ex As Exception
        End Try
    End Sub

    Sub FindComboItem(ByRef MyComboBox As ComboBox, Value As String, Optional bolAnyPart As Boolean = False)
        Try
            Dim oItem As ComboItem
            For Each oItem In MyComboBox.Items
                If bolAnyPart Then
                    If InStr(oItem.value.ToString, Value) > 0 Then
                        MyComboBox.SelectedItem = oItem
                        Exit For
                    End If
                Else
                    If oItem.value = Value Then
                        MyComboBox.SelectedItem = oItem
                    End If
                End If
            Next
        Catch ex As Exception
            Try
                If bolAnyPart Then
                    Try
                        Dim oItem As String
                        For Each oItem In MyComboBox.Items
                            If InStr(oItem, Value) > 0 Then
                                MyComboBox.Text = oItem
                                Exit For
                            End If
                        Next
                    Catch ex2 As Exception
                    End Try
                Else
                    MyComboBox.Text = Value
                End If
            Catch ex2 As Exception
            End Try
        End Try
    End Sub

    Function SearchCombo(ByRef cmbComboBox As ComboBox) As Boolean
        'Enables automatic updating to simulate autocomplete functionality

        Dim sSearchVal As String, iFoundval As Integer

        If bolUpdatingCombo = False Then
            bolUpdatingCombo = True
            Try
                If cmbComboBox.Text.Trim = "" Then
                    cmbComboBox.SelectedIndex = 0
                    cmbComboBox.SelectionStart = 0
                    cmbComboBox.SelectionLength = Len(cmbComboBox.Text)
                    bolUpdatingCombo = False
                    Exit Function
                End If

                'We are updating Text, so no infite recursion occurs, we just have to be careful of the re-entrancy
                'here and we are going to search for what is typed in exactly as valid of value on the end of the line
                sSearchVal = cmbComboBox.Text
                iFoundval = cmbComboBox.FindString(sSearchVal)

                If iFoundval < 0 Then
                    'We didn't find it, so lets just remove the last character on the end. Note that
                    'the cursor will go to the start of the TextBox when we do this, it will also
                    'redo the FindString Search to select one closer to the value we are actually
                    'looking for, if one is available.
                    '
                    'At this point, lets just chop off the last Character.
                    cmbComboBox.Text = Chop(cmbComboBox.Text)
                    iFoundval = cmbComboBox.FindString(cmbComboBox.Text)
                End If

                'IFoundval should now be the index that we need to set as Selected Index in the box
                cmbComboBox.SelectedIndex = iFoundval

                'Fix the SelectionStart & SelectionEnd Properties since changing the Text
                'Automatically changes them.
                'We want to position the cursos at the offset we were at when we thing we got
                'the "AutoComplete" correct (or on the character following our search value)
                cmbComboBox.SelectionStart = sSearchVal.Length

                'Normally SelectionLength is automatically
                'set based on the values of SelectionStart & Selected Item, but
                'not for a ComboBox... so here I set the SelectionLength to
                'the length of the item selected in the combobox MINUS the
                'SelectionStart.
                cmbComboBox.SelectionLength = Len(cmbComboBox.Text) - cmbComboBox.SelectionStart
            Catch ex As Exception
            End Try
            bolUpdatingCombo = False
        End If
    End Function

    Function getControlFromName(ByRef containerObj As Object, name As String) As Control
        'search through all items in the container
        Try
            For Each obj As Control In containerObj.Controls
                'if the object is of the correct type and name
                If obj.Name.ToUpper.Trim = name.ToUpper.Trim Then
                    Return obj
                End If
                Dim objFound As Control
                'if the object is a container, search through it
                Select Case obj.GetType.Name
                    Case "GroupBox", "Panel", "TabControl", "TabPage"

                        objFound = getControlFromName(obj, name)
                        If objFound IsNot Nothing Then
                            Return objFound
                        End If
                End Select
            Next
            Return Nothing
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Function ExtractPath(strInputPath As String) As String
        Dim oDir As Array = Split(strInputPath, "\")
        Return Left(strInputPath, Len(strInputPath) - Len(oDir(oDir.GetUpperBound(0))))
    End Function

    Function ExtractName(strInputPath As String) As String
        Return Microsoft.VisualBasic.Right(strInputPath, Len(strInputPath) - Len(ExtractPath(strInputPath)))
    End Function

    Function FileIsWriteable(sFilename As String) As Boolean
        Try
            Using fs As New FileStream(sFilename, FileMode.Open, FileAccess.Write)
            End Using
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Function ComputerID() As String
        Return MachineName
    End Function

    Function FileExists(sFilename As String) As Boolean
        Dim fs As New Scripting.FileSystemObject
        If fs.FileExists(sFilename) Then
            FileExists = True
        Else
            FileExists = False
        End If
    End Function

#End Region

#Region "Time Functions"

    Function ToUnixTime(STime As Date) As Long
        Return Microsoft.VisualBasic.DateDiff("s", Date.Parse("1970-01-01"), STime)
    End Function

    Function FromUnixTime(STime As Long) As Date
        Try

            If STime > Integer.MaxValue Then
                Try
                    Dim Ndays As Double = STime / 100000000
                    STime = STime - (100000000 * Math.Truncate(Ndays))
                Catch ex As Exception

                End Try
            End If
            While STime > Integer.MaxValue
                STime = STime - 100000000
            End While

            Return Microsoft.VisualBasic.DateAdd(DateInterval.Second, STime, Date.Parse("1970-01-01 00:00:00"))
        Catch ex As Exception
            Return Date.Parse("1970-01-01 00:00:00")
        End Try
    End Function

#End Region

#Region "GUI Functions"

    Sub TransparentControls(ByVal MyParent As Object)
        For Each cControl As Control In MyParent.Controls 'Make all controls transparent
            Select Case cControl.GetType.Name.ToUpper
                Case "LABEL", "PICTUREBOX"
                    cControl.BackColor = Color.Transparent
                Case "PANEL", "GROUPBOX", "SPLITTERPANEL", "SPLITCONTAINER"
                    cControl.BackColor = Color.Transparent
                    TransparentControls(cControl)
                Case Else

            End Select
        Next
    End Sub

    Function Right(ByVal str As String, ByVal Length As Integer) As String
        Right = Microsoft.VisualBasic.Right(str, Length)
    End Function

    Sub Center(ByVal objectToCenter As Object, ByVal objectParent As Object, Optional CenterType As AlignmentType = AlignmentType.Both)
        If (CenterType <> AlignmentType.Vertical) Then objectToCenter.left = ((objectParent.width - objectToCenter.width) / 2)
        If (CenterType <> AlignmentType.Horizontal) Then objectToCenter.top = ((objectParent.height - objectToCenter.height) / 2)
    End Sub

#End Region

#Region "Criteria Searching"

    Public Enum SearchFieldTypes
        Text
        Numeric
        DateOnly
        DateTime
    End Enum

    'Our criteria field structure
    Public Structure SearchParameters
        Public Name As String        'The name of the field
        Public Value As String        'The value to compare
        Public Type As SearchFieldTypes        'The type of the field
        Public QueryOperator As String        'The comparison operator
    End Structure

    Function CreateCriteriaItem(ByVal strName As String, ByVal strValue As String, Optional ByVal SearchType As SearchFieldTypes = SearchFieldTypes.Text, Optional ByVal QueryOperator As String = "=") As SearchParameters

        Dim objReturn As New SearchParameters

        objReturn.Name = strName
        objReturn.Value = strValue
        'Make sure we tell the program what kind of field it is so that it can
        'format it properly and if you expand this code, you can use other
        'criteria types.
        objReturn.Type = SearchType
        objReturn.QueryOperator = QueryOperator
        Return objReturn

    End Function

    Function BuildCriteria(ByVal CriteriaFields As ArrayList) As String

        Dim ret As String = "", eret As String = ""

        'We set up an object variable for our criteria so that our code
        'is a little easier to read and write.
        Dim CriteriaItem As SearchParameters
        'We need to loop through each item in our array.
        For Each CriteriaItem In CriteriaFields
            'Set the default operator so that the search is more solid.
            If CriteriaItem.QueryOperator = "" Then CriteriaItem.QueryOperator = "="

            'What type of field criteria is it? Here is where we take
            'care of formatting our data so that it searches properly.
            Select Case CriteriaItem.Type
                Case SearchFieldTypes.Text
                    'We need to make sure that all single quotes are properly
                    'preceded with a backslash for the SQL
                    eret = CriteriaItem.Name & " " & CriteriaItem.QueryOperator & " '" & MYSQLText(CriteriaItem.Value) & "' "
                Case SearchFieldTypes.Numeric
                    'Clean up the numeric field by removing any characters that
                    'shouldn't be there.
                    eret = CriteriaItem.Name & " " & CriteriaItem.QueryOperator & " " & Val(CriteriaItem.Value) & " "
                Case SearchFieldTypes.DateOnly
                    'Change the format to the proper equivalent for your type
                    'of database. This is MySQL.
                    eret = CriteriaItem.Name & " " & CriteriaItem.QueryOperator & " '" & MYSQLDate(CriteriaItem.Value) & "' "
                Case SearchFieldTypes.DateTime
                    'Change the format to the proper equivalent for your type
                    'of database. This is MySQL.
                    eret = CriteriaItem.Name & " " & CriteriaItem.QueryOperator & " '" & MYSQLDateTime(CriteriaItem.Value) & "' "
                Case Else
                    'Just have default options to go to what it is now. Could
                    'put the other types above to rework them.
                    eret = CriteriaItem.Name & " " & CriteriaItem.QueryOperator & " '" & MYSQLText(CriteriaItem.Value) & "' "
            End Select

            If ret = "" Then
                ret = " WHERE " & eret & " "
            Else
                ret = ret & " AND " & eret & " "
            End If
        Next
        Return ret

    End Function

#End Region

#Region "String or Memory Functions"

    Public Overridable Function MakeSKUSafe(ByVal ProductSku As String) As String

        'This function makes the SKU File system safe.
        Try


            Return Replace(Replace(Replace(Replace(Replace(Replace(Replace(Replace(Replace(Replace(Replace(ProductSku, "/", "-"), "\", "-"), " ", "_"), "'", ""), Chr(34), ""), "@", "-at-"), "%", "-pcent-"), "?", "-qmark-"), "*", "-asterix-"), "&", "-and-"), "+", "-plus-")
        Catch ex As Exception
            Return ProductSku
        End Try
    End Function

    Public Overridable Function AppendPath(InputString As String, Optional NextPiece As String = "") As String

        'append a close slash to the string if needed
        If Right(InputString, 1) <> "\" Then InputString += "\"

        'lose any lead slashes
        While Left(NextPiece, 1) = "\" And Len(NextPiece) > 0
            NextPiece = Right(NextPiece, Len(NextPiece) - 1)
        End While

        'append string
        InputString += NextPiece

        'append trailing slash
        If Right(InputString, 1) <> "\" Then InputString += "\"

        Return InputString
    End Function

    Public Overridable Function AppendURL(InputString As String, Optional NextPiece As String = "") As String

        'append a close slash to the string if needed
        If Right(InputString, 1) <> "/" Then InputString += "/"

        'lose any lead slashes
        While Left(NextPiece, 1) = "/" And Len(NextPiece) > 0
            NextPiece = Right(NextPiece, Len(NextPiece) - 1)
        End While

        'append string
        InputString += NextPiece

        'append trailing slash
        If Right(InputString, 1) <> "/" Then InputString += "/"

        Return InputString
    End Function

    Public Function ToBase64(data() As Byte) As String
        Try

            If data Is Nothing Then Throw New ArgumentNullException("data")
            Return Convert.ToBase64String(data)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Public Function FromBase64(ByVal base64 As String) As Byte()
        Try

            If base64 Is Nothing Then Throw New ArgumentNullException("base64")
            Return Convert.FromBase64String(base64)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Public Function AddToArray(Of T)(ByRef arr As T(), item As T) As Boolean
        Try
            If arr Is Nothing Then arr = New T() {}
            Array.Resize(arr, arr.Length + 1)
            arr(arr.Length - 1) = item
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

#End Region

End Class
