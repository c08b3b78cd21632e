' Stand-in for Windows' Registry Editor (regedit.exe), which the profile backup runs as
' regedit /e "<file>" "<key>": writes that key, its values and all its subkeys to the file as a registration
' file ("Windows Registry Editor Version 5.00", UTF-16 with its byte order mark, CRLF lines). Nothing else.
Public Module Program

    Public Function Main(args As String()) As Integer
        If args.Length <> 3 OrElse Not args(0).Equals("/e", StringComparison.OrdinalIgnoreCase) Then
            Console.Error.WriteLine("Usage: regedit /e <file> <key>")
            Return 1
        End If
        Dim sKey As String = args(2).TrimEnd("\"c)
        Dim oKey As RegistryKey = OpenKey(sKey)
        If oKey Is Nothing Then
            Console.Error.WriteLine("Cannot export " & args(1) & ": the specified key " & sKey & " could not be opened.")
            Return 1
        End If
        Dim sbFile As New StringBuilder("Windows Registry Editor Version 5.00" & vbCrLf & vbCrLf)
        WriteKey(sbFile, oKey, sKey)
        IO.File.WriteAllText(args(1), sbFile.ToString, New UnicodeEncoding(False, True))
        Return 0
    End Function

    ''' <summary>The key from its full path (HKEY_CURRENT_USER\...), or Nothing when it does not exist.</summary>
    Private Function OpenKey(sPath As String) As RegistryKey
        Dim aParts() As String = sPath.Split({"\"c}, 2)
        Dim oRoot As RegistryKey
        Select Case aParts(0).ToUpperInvariant
            Case "HKEY_CURRENT_USER" : oRoot = Registry.CurrentUser
            Case "HKEY_LOCAL_MACHINE" : oRoot = Registry.LocalMachine
            Case "HKEY_CLASSES_ROOT" : oRoot = Registry.ClassesRoot
            Case "HKEY_USERS" : oRoot = Registry.Users
            Case "HKEY_CURRENT_CONFIG" : oRoot = Registry.CurrentConfig
            Case Else : Return Nothing
        End Select
        Return If(aParts.Length = 1, oRoot, oRoot.OpenSubKey(aParts(1)))
    End Function

    ''' <summary>[path], one line a value, a blank line, then each subkey the same way, in name order.</summary>
    Private Sub WriteKey(sbFile As StringBuilder, oKey As RegistryKey, sPath As String)
        sbFile.Append("[" & sPath & "]" & vbCrLf)
        For Each sName As String In oKey.GetValueNames
            Dim sLine As String = If(sName = "", "@", Quoted(sName)) & "="
            Dim oValue As Object = oKey.GetValue(sName, Nothing, RegistryValueOptions.DoNotExpandEnvironmentNames)
            Select Case oKey.GetValueKind(sName)
                Case RegistryValueKind.String
                    sLine &= Quoted(CStr(oValue))
                Case RegistryValueKind.DWord
                    sLine &= "dword:" & CUInt(CInt(oValue) And &HFFFFFFFFL).ToString("x8")
                Case RegistryValueKind.QWord
                    sLine = HexLine(sLine & "hex(b):", BitConverter.GetBytes(CLng(oValue)))
                Case RegistryValueKind.ExpandString
                    sLine = HexLine(sLine & "hex(2):", Encoding.Unicode.GetBytes(CStr(oValue) & vbNullChar))
                Case RegistryValueKind.MultiString
                    sLine = HexLine(sLine & "hex(7):", Encoding.Unicode.GetBytes(String.Concat(CType(oValue, String()).Select(Function(s) s & vbNullChar)) & vbNullChar))
                Case Else
                    sLine = HexLine(sLine & "hex:", If(TryCast(oValue, Byte()), {}))
            End Select
            sbFile.Append(sLine & vbCrLf)
        Next
        sbFile.Append(vbCrLf)
        Dim aSubKeys() As String = oKey.GetSubKeyNames
        Array.Sort(aSubKeys, StringComparer.OrdinalIgnoreCase)
        For Each sSubKey As String In aSubKeys
            Using oSubKey As RegistryKey = oKey.OpenSubKey(sSubKey)
                WriteKey(sbFile, oSubKey, sPath & "\" & sSubKey)
            End Using
        Next
    End Sub

    ''' <summary>A name or string in quotes, its backslashes and quotes escaped.</summary>
    Private Function Quoted(sText As String) As String
        Return """" & sText.Replace("\", "\\").Replace("""", "\""") & """"
    End Function

    ''' <summary>The bytes as two-digit hex after the start, comma-separated, lines broken with "\" before 80 characters.</summary>
    Private Function HexLine(sStart As String, aBytes As Byte()) As String
        Dim sbLine As New StringBuilder(sStart)
        Dim iColumn As Integer = sStart.Length
        For i = 0 To aBytes.Length - 1
            If iColumn > 76 Then
                sbLine.Append("\" & vbCrLf & "  ")
                iColumn = 2
            End If
            sbLine.Append(aBytes(i).ToString("x2") & If(i < aBytes.Length - 1, ",", ""))
            iColumn += 3
        Next
        Return sbLine.ToString
    End Function

End Module
