''' <summary>
''' Settings and helpers that IxraVel's forms share: the registry helper, the current profile,
''' the key that encrypts stored passwords, and the MYOB connection of the options form.
''' </summary>
Module modUSTransfer

    Public clCommon As New PrisaVel.clsPrisaVel(False)

    ''' <summary>
    ''' The current profile's registry path, e.g. "Profiles\Profile1" (no trailing "\"), read
    ''' afresh so a profile the program switches to is followed.
    ''' </summary>
    Public ReadOnly Property PROFILE As String
        Get
            Return String.Join("", "Profiles\", clCommon.GetReg("Profiles", "CurrentProfile", "{No Profile}")).Replace("Profiles\{No Profile}", "")
        End Get
    End Property

    ''' <summary>
    ''' Passwords of a profile are saved and read back with these settings.
    ''' </summary>
    Public ReadOnly Property REGKEY_OPTIONS As PrisaVel.Crypting.EncryptionProperties
        Get
            Return New PrisaVel.Crypting.EncryptionProperties With {.RegKey = PROFILE & "\General", .RegSubKey = "enc"}
        End Get
    End Property

    Public clMYOBDB As RalleBex.Tables.clsDatabase
    Public sMYOB_VERSION As String = ""

    Public Const MYOB_VERSION_19 = "19"
    Public Const MYOB_VERSION_2011 = "2011"
    Public Const MYOB_VERSION_2014 = "2014"

    Public sCustomLists As String = ""
    Public sCustomFields As String = ""

    ''' <summary>
    ''' Fills sCustomLists and sCustomFields; run before the custom combos are loaded.
    ''' </summary>
    Public Function SetupLists() As Boolean
        Try
            sCustomLists = "0|Not Available|0,1|Item Category|1,2|Item Manufacturer|2,3|Item Attribute 1|3,4|Item Attribute 2|4"
            sCustomFields = "0|Not Available|0,1|Extra Categories|1,2|Item Weight|2,3|Parent SKU|3,4|Default Quantity|4,5|Stock Level|5,6|Item Dimensions (L: D: H: W:)|6,7|Barcode|7,8|Custom Field ID|8,9|Website ID|9, 10|Minimum Price|10"
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Writes the program's registry settings (the tree PrisaVel saves to) to sFileName as a
    ''' .reg file. Returns False when nothing could be written.
    ''' </summary>
    Public Function BackupSettings(sFileName As String) As Boolean
        Try
            Dim sKeyPath As String = "Software\" & My.Application.Info.CompanyName & "\" & My.Application.Info.Title
            Dim rkRoot As Microsoft.Win32.RegistryKey = If(clCommon.RegistryKey = "HKEY_LOCAL_MACHINE", Microsoft.Win32.Registry.LocalMachine, Microsoft.Win32.Registry.CurrentUser)
            Dim sbOut As New System.Text.StringBuilder
            sbOut.AppendLine("Windows Registry Editor Version 5.00")
            Using rkSettings As Microsoft.Win32.RegistryKey = rkRoot.OpenSubKey(sKeyPath)
                If IsNothing(rkSettings) Then Return False
                WriteRegKey(sbOut, rkSettings, rkRoot.Name & "\" & sKeyPath)
            End Using
            System.IO.File.WriteAllText(sFileName, sbOut.ToString, System.Text.Encoding.Unicode)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Sub WriteRegKey(sbOut As System.Text.StringBuilder, rkKey As Microsoft.Win32.RegistryKey, sPath As String)
        sbOut.AppendLine()
        sbOut.AppendLine("[" & sPath & "]")
        For Each sName As String In rkKey.GetValueNames
            Dim oValue As Object = rkKey.GetValue(sName)
            Dim sQuotedName As String = If(sName = "", "@", """" & sName.Replace("\", "\\").Replace("""", "\""") & """")
            If TypeOf oValue Is Integer Then
                sbOut.AppendLine(sQuotedName & "=dword:" & CInt(oValue).ToString("x8"))
            Else
                sbOut.AppendLine(sQuotedName & "=""" & CStr(oValue).Replace("\", "\\").Replace("""", "\""") & """")
            End If
        Next
        For Each sSubKey As String In rkKey.GetSubKeyNames
            Using rkSub As Microsoft.Win32.RegistryKey = rkKey.OpenSubKey(sSubKey)
                WriteRegKey(sbOut, rkSub, sPath & "\" & sSubKey)
            End Using
        Next
    End Sub

End Module
