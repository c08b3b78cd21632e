' Stand-in for WMI's registry provider (winmgmts:...:StdRegProv), which Mono lacks. It answers the
' key that LoadSQLDrivers reads, HKLM\SOFTWARE\ODBC\ODBCINST.INI\ODBC Drivers, from the drivers that
' unixODBC knows: the sections of odbcinst.ini (in $ODBCSYSINI, else /etc).
Public Class StdRegProv
    Const DriversKey As String = "SOFTWARE\ODBC\ODBCINST.INI\ODBC Drivers"
    Const REG_SZ As Integer = 1
    Const NOT_FOUND As Integer = 2

    Private Function InstalledDrivers() As List(Of String)
        Dim sDir As String = Environment.GetEnvironmentVariable("ODBCSYSINI")
        Dim sFile As String = System.IO.Path.Combine(If(String.IsNullOrEmpty(sDir), "/etc", sDir), "odbcinst.ini")
        Dim drivers As New List(Of String)
        If Not System.IO.File.Exists(sFile) Then Return drivers
        For Each sLine As String In System.IO.File.ReadAllLines(sFile)
            sLine = sLine.Trim
            If sLine.StartsWith("[") AndAlso sLine.EndsWith("]") AndAlso sLine <> "[ODBC]" Then drivers.Add(sLine.Substring(1, sLine.Length - 2))
        Next
        Return drivers
    End Function

    ''' <summary>
    ''' hDefKey is ignored, so the drivers key answers under any hive. WMI's StdRegProv reads only
    ''' the hive named.
    ''' </summary>
    Public Function EnumValues(hDefKey As Object, sSubKeyName As String, ByRef sNames As Object(), ByRef Types As Object()) As Integer
        If Not String.Equals(sSubKeyName, DriversKey, StringComparison.OrdinalIgnoreCase) Then Return NOT_FOUND
        Dim drivers As List(Of String) = InstalledDrivers()
        sNames = drivers.Cast(Of Object).ToArray
        Types = drivers.Select(Function(d) CObj(REG_SZ)).ToArray
        Return 0
    End Function

    Public Function GetStringValue(hDefKey As Object, sSubKeyName As String, sValueName As String, ByRef sValue As String) As Integer
        If Not String.Equals(sSubKeyName, DriversKey, StringComparison.OrdinalIgnoreCase) OrElse Not InstalledDrivers.Contains(sValueName) Then Return NOT_FOUND
        sValue = "Installed"
        Return 0
    End Function
End Class
