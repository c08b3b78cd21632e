Option Explicit On
Imports System.Text
Imports System
Imports System.Security.Cryptography
''' <summary>
''' Class Crypting
''' uses the PrisaVel.clsPrisaVel class object to
''' encrypt or decrypt the NT_ system user's password
'''
''' it uses the true RSA algoritm to do it's work
''' and the salt is used to append some extra data
''' to enhance the encryption/de-cryption process
'''
''' We trim the salt from the string before we put it back in, after de-encryption
''' </summary>
Public Class Crypting

#Region "Constructor, Destructor, Initialize And Terminate"
    Dim _RegistryKey As String = "HKEY_LOCAL_MACHINE"
    Dim tday As String
    Dim encrypted As String
    Dim decrypted As String
    Dim encoder As UTF8Encoding = New System.Text.UTF8Encoding()


    Dim salt As String = "Un1f13d"
    Dim rsa As New RSACryptoServiceProvider()
    Private clCommon As PrisaVel.clsPrisaVel

    Sub New()
        clCommon = New PrisaVel.clsPrisaVel(True)
    End Sub
#End Region

#Region "Properties"
    Property RegistryKey() As String
        Get
            Return _RegistryKey
        End Get
        Set(ByVal value As String)
            _RegistryKey = value
            clCommon.RegistryKey = _RegistryKey
        End Set
    End Property
#End Region

#Region "Methods"
    Function encrypt_string(InputString As String) As String
        Try
            Dim ProfilePath As String = ""
            Dim ProfileNumber As Integer = CInt(System.Math.Abs(Val(clCommon.GetReg("Profiles", "CurrentProfile", "0").ToString.Replace("Profile", ""))))
            If ProfileNumber > 0 Then
                ProfilePath = "Profiles\Profile" & ProfileNumber & "\"
            End If
            Return encrypt_string(InputString, New EncryptionProperties With {.RegKey = ProfilePath & "GENERAL", .RegSubKey = "enc", .RegistryKey = _RegistryKey})
        Catch ex As Exception
            Return InputString
        End Try
    End Function
    Function encrypt_string(InputString As String, Properties As EncryptionProperties) As String
        Try
            clCommon.RegistryKey = If(Properties.RegistryKey, _RegistryKey)
            If Trim(InputString) = "" Then Return InputString

            'Keep the key already stored there, so that the values encrypted with it stay readable
            Dim StoredKey As String = CStr(clCommon.GetReg(Properties.RegKey, Properties.RegSubKey, ""))
            If StoredKey <> "" Then rsa.FromXmlString(StoredKey)
            clCommon.SaveReg(Properties.RegKey, Properties.RegSubKey, rsa.ToXmlString(True))

            Dim dataToEncrypt As Byte() = encoder.GetBytes(InputString & salt)
            Dim encryptedData As Byte() = rsa.Encrypt(dataToEncrypt, True)
            encrypted = Convert.ToBase64String(encryptedData)
            Return encrypted
        Catch ex As Exception
            Return InputString
        End Try
    End Function
    Function decrypt_string(InputString As String) As String
        Try
            Dim ProfilePath As String = ""
            Dim ProfileNumber As Integer = CInt(System.Math.Abs(Val(clCommon.GetReg("Profiles", "CurrentProfile", "0").ToString.Replace("Profile", ""))))
            If ProfileNumber > 0 Then
                ProfilePath = "Profiles\Profile" & ProfileNumber & "\"
            End If
            Return decrypt_string(InputString, New EncryptionProperties With {.RegKey = ProfilePath & "GENERAL", .RegSubKey = "enc", .RegistryKey = _RegistryKey})
        Catch ex As Exception
            Return InputString
        End Try
    End Function
    Function decrypt_string(InputString As String, Properties As EncryptionProperties) As String
        Try
            clCommon.RegistryKey = If(Properties.RegistryKey, _RegistryKey)
            If Trim(InputString) = "" Then Return InputString

            Dim encryptedData As Byte() = Convert.FromBase64String(InputString)
            rsa.FromXmlString(CStr(clCommon.GetReg(Properties.RegKey, Properties.RegSubKey, "")))
            Dim decryptedData As Byte() = rsa.Decrypt(encryptedData, True)
            Dim decryptedText As String = encoder.GetString(decryptedData)
            Return Left(decryptedText, Len(decryptedText) - salt.Length)
        Catch ex As Exception
            Return InputString
        End Try
    End Function

    'Where the key lives: the registry hive (RegistryKey, else this object's), the key under the program's path and the value name
    Public Class EncryptionProperties
        Public Property RegKey As String
        Public Property RegSubKey As String
        Public Property RegistryKey As String
    End Class
#End Region

End Class
