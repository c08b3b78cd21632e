' Gets an OAuth authorization code by opening a modal connect form that is handed the credentials,
' the scope, the authorize URL and the API configuration. Once the dialog closes, it returns
' whatever MYOB_CODE then holds, so the form and this module pass the code through that shared
' public field.
Imports MYOB.AccountRight.SDK

Namespace Helpers.MYOB_Brivodex
    Public Module MYOBOAuthLogin

        ''' <summary>
        ''' The server base comes from the MYOBSecureUrl app setting when that is not Nothing,
        ''' otherwise from the built-in default, and the authorize path is appended to either one.
        ''' </summary>
        Private ReadOnly csOAuthServer As String = If(ModTransfer.AppSetting("MYOBSecureUrl"), "https://secure.myob.com/") & "oauth2/account/authorize/"
        Private Const csOAuthScope As String = "CompanyFile"
        Public MYOB_CODE As String = ""
        Private _MYOB_USERNAME As String = ""
        Private _MYOB_PASSWORD As String = ""
        Dim frm As New frmMYOBConnect
        Dim tmrAutoClose As New System.Windows.Forms.Timer
        Dim tmrLateClose As New System.Windows.Forms.Timer With {.Enabled = False, .Interval = 3000}
        Private _check_count As Integer = 0

        Public Function GetAuthorizationCode(config As IApiConfiguration, sUsername As String, sPassword As String) As String

            ' Cleared before the dialog opens, so a dialog that closes without setting a code
            ' makes the call return an empty string rather than an earlier code.
            MYOB_CODE = ""

            Dim frm As New frmMYOBConnect With {.MYOB_Username = sUsername, .MYOB_Password = sPassword, .csOAuthScope = csOAuthScope, .csOAuthServer = csOAuthServer, .config = config}
            frm.ShowDialog()
            frm.Dispose()

            Return MYOB_CODE

        End Function



    End Module

End Namespace
