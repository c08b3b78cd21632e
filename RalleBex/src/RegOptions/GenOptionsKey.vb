Imports PrisaVel.Crypting

Namespace RegOptions
''' <summary>
''' Base of every option section. A section is one registry key under the application's key (path
''' joined by PrisaVel), and each public settable property of the derived class is one value of
''' that key, of the same name. The values are read when the section is built; a missing value, or
''' one that does not convert to the property's type, leaves the property as it was. Properties
''' whose name holds "password" are stored encrypted with the section's encryption settings, as
''' the option forms save them. Visual Basic runs a derived class's field initializers after this
''' constructor, over the loaded values, so a class whose option fields have initializers calls
''' LoadValues again in its own constructor.
''' </summary>
Public Class GenOptionsKey
    Protected _path As String()
    Protected _encryption As EncryptionProperties
    ''' <summary>
    ''' The name an add-on's section is looked up by.
    ''' </summary>
    Public Property OptionName As String = ""

    Public Sub New(ByVal path As String(), ByVal clEncryptionProperties As EncryptionProperties)
        _path = path
        _encryption = clEncryptionProperties
        LoadValues()
    End Sub

    Protected Sub LoadValues()
        'the option forms keep their encrypted values and key under the current user
        Dim clCrypting As New PrisaVel.Crypting With {.RegistryKey = "HKEY_CURRENT_USER"}
        For Each pProperty In Me.GetType().GetProperties(Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance)
            If Not pProperty.CanWrite OrElse pProperty.GetIndexParameters.Length > 0 OrElse pProperty.DeclaringType Is GetType(GenOptionsKey) Then Continue For
            Dim tValue As Type = If(Nullable.GetUnderlyingType(pProperty.PropertyType), pProperty.PropertyType)
            If Not (tValue.IsPrimitive OrElse tValue.IsEnum OrElse tValue Is GetType(String) OrElse tValue Is GetType(Decimal) OrElse tValue Is GetType(Date)) Then Continue For
            Try
                Dim oValue As Object = clCommon.GetRegValue(_path, pProperty.Name, Nothing)
                If IsNothing(oValue) Then Continue For
                If InStr(pProperty.Name, "password", CompareMethod.Text) > 0 AndAlso Not IsNothing(_encryption) Then
                    oValue = clCrypting.decrypt_string(CStr(oValue), _encryption)
                End If
                If tValue.IsEnum Then
                    oValue = [Enum].ToObject(tValue, CLng(oValue))
                ElseIf tValue Is GetType(Boolean) Then
                    oValue = CBool(oValue)
                ElseIf tValue Is GetType(Date) Then
                    oValue = CDate(oValue)
                ElseIf tValue IsNot GetType(String) AndAlso {"True", "False"}.Contains(CStr(oValue), StringComparer.OrdinalIgnoreCase) Then
                    'a yes/no list saves True or False; a whole-number option takes it as VB does (True is -1)
                    oValue = Convert.ChangeType(CInt(CBool(oValue)), tValue, Globalization.CultureInfo.InvariantCulture)
                Else
                    oValue = Convert.ChangeType(oValue, tValue, Globalization.CultureInfo.InvariantCulture)
                End If
                pProperty.SetValue(Me, oValue, Nothing)
            Catch ex As Exception
                'a value that does not fit keeps the property's default
            End Try
        Next
    End Sub
End Class
End Namespace
