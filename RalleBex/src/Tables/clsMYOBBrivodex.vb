' Connects to MYOB AccountRight company files through the AccountRight SDK. When the server name
' is localhost it uses a local API server, and otherwise it uses the cloud API with OAuth tokens.
' LoadCompanyFiles fills a combo box with the non-sample files a server offers. NewConnect picks
' one company file by its path suffix and keeps the configuration, OAuth key service, company file
' and file credentials in fields for later calls. Disconnect only clears those fields, while
' ForceDisconnect asks the secure sign-in site to log the user off.
Imports MYOB.AccountRight.SDK
Imports MYOB.AccountRight.SDK.Contracts
Imports MYOB.AccountRight.SDK.Services
Imports System.Net
Imports PrisaVel
Imports RalleBex.Common
Imports RalleBex.Helpers

Namespace Tables

    Public Class clsMYOBBrivodex
        Inherits clsMYOBClassic

        ''' <summary>
        ''' Leaves every field unset; LoadRemoteConfig, LoadCompanyFiles or NewConnect assigns the
        ''' configuration.
        ''' </summary>
        Public Sub New()


        End Sub

        Public Overloads Function LoadRemoteConfig() As Boolean

            Try
                ' Only builds the cloud configuration, with no request sent. The API URL comes
                ' from the MYOBApiUrl setting, or from the built-in AccountRight address when that
                ' setting is Nothing.
                _configuration = New ApiConfiguration("YOUR_MYOB_API_KEY", _
                                                "YOUR_MYOB_API_SECRET", _
                                                "http://desktop", _
                                                If(ModTransfer.AppSetting("MYOBApiUrl"), "https://api.myob.com/accountright"), _
                                                True, _
                                                Nothing)
                Return True
            Catch Ex As Exception
                Throw New Exception("Unhandled error loading remote config", Ex)
            End Try
        End Function

        ''' <summary>
        ''' Returns True whenever the server lists at least one file, even when every file is a
        ''' sample and the combo stays empty. False means the server listed none.
        ''' </summary>
        Public Overloads Function LoadCompanyFiles(ByRef CompanyCombo As ComboBox, ByVal oParams As GEMYOBBrivodexParams) As Boolean
            Dim cfService As CompanyFileService
            Dim Files As CompanyFile()
            Dim fileCount As Integer
            Try
                'flush list 
                CompanyCombo.Items.Clear()
                fileCount = 0

                ' Only the name localhost, in any letter case, takes the local route: the local
                ' API on port 8080 with no OAuth. Any other name, even a local address, goes to
                ' the cloud API.
                If oParams.Server.ToLower = "localhost" Then
                    _configuration = New ApiConfiguration("http://" & oParams.Server & ":8080/accountright")
                    cfService = New CompanyFileService(_configuration)
                Else
                    _configuration = New ApiConfiguration("YOUR_MYOB_API_KEY", _
                                                          "YOUR_MYOB_API_SECRET", _
                                                          "http://desktop", _
                                                          If(ModTransfer.AppSetting("MYOBApiUrl"), "https://api.myob.com/accountright"), _
                                                          True, _
                                                          Nothing)

                    Dim oAuthService As New OAuthService(_configuration)
                    Dim myAuthService As New SimpleOAuthKeyService
                    ' The authorization code from the parameters is exchanged for OAuth tokens,
                    ' which the key service hands to the company file service.
                    Dim tokens As OAuthTokens = oAuthService.GetTokens(oParams.AuthorizationCode)

                    myAuthService.OAuthResponse = tokens


                    cfService = New CompanyFileService(_configuration, Nothing, myAuthService)
                End If


                CompanyCombo.Items.Clear()

                Files = cfService.GetRange
                If Files.GetLength(0) > 0 Then
                    For Each file As CompanyFile In Files
                        ' Files whose trimmed, upper-cased library path starts with SAMPLE are
                        ' skipped, so a path beginning "Samples" is hidden and one beginning
                        ' "Data" is shown.
                        If Left(file.LibraryPath.ToString.Trim.ToUpper, 6) <> "SAMPLE" Then
                            fileCount = fileCount + 1
                            Dim itm As New ComboItem
                            ' Both id and value hold the file's Id as text. The display name adds
                            ' the product version in brackets, so a file Shop with version V shows
                            ' as "Shop (V)".
                            itm.id = file.Id.ToString
                            itm.value = file.Id.ToString
                            itm.name = file.Name & " (" & file.ProductVersion & ")"
                            CompanyCombo.Items.Add(itm)
                        End If
                    Next

                    Try
                        ' Selecting the first item fails when every file was a sample, and that
                        ' error is ignored.
                        CompanyCombo.SelectedIndex = 0
                    Catch ex As Exception

                    End Try
                    Return True
                Else
                    CompanyCombo.Items.Clear()
                    Return False
                End If

            Catch Ex As Exception
                Throw New Exception("Unable to load list of Accountright files (" & Ex.Message & ")", Ex)
            End Try
        End Function

        ''' <summary>
        ''' Declared without a return type, so the True comes back as an Object. The response status
        ''' text is shown in a message box, and any failure, an HTTP error status included, is
        ''' wrapped and thrown.
        ''' </summary>
        Public Overridable Function ForceDisconnect()
            Try
                Dim myHttpWebRequest As System.Net.HttpWebRequest = System.Net.HttpWebRequest.Create(New Uri(If(ModTransfer.AppSetting("MYOBSecureUrl"), "https://secure.myob.com/") & "oauth2/Account/LogOff"))
                myHttpWebRequest.Method = "Get"
                Dim myHttpWebResponse As System.Net.HttpWebResponse = CType(myHttpWebRequest.GetResponse(), System.Net.HttpWebResponse)

                MsgBox(myHttpWebResponse.StatusDescription)
                myHttpWebResponse.Close()

                Return True
            Catch Ex As Exception
                Throw New Exception("Unhandled error on force disconnect", Ex)
            End Try

        End Function

        ''' <summary>
        ''' Stores the company file whose URI path ends with brivodex_data_file, plus the file
        ''' credentials. Returns False when no data file is named or none matches. The cloud route
        ''' signs in with the my.MYOB username and password.
        ''' </summary>
        Public Overrides Function NewConnect(ByVal ConnectionParams As GEParams) As Boolean
            ' Held as Object so both routes can assign their service, which makes GetRange and the
            ' loop below late-bound.
            Dim cfService As Object
            Dim companies As Object
            Dim CompanyParams As GEMYOBBrivodexParams = ConnectionParams

            Try
                If IsNothing(CompanyParams.brivodex_data_file) Then
                    Return False
                End If

                If CompanyParams.Server.ToLower = "localhost" Then
                    _configuration = New ApiConfiguration("http://" & CompanyParams.Server & ":8080/accountright")
                    cfService = New CompanyFileService(_configuration)
                    ' The localhost route gets an empty key service with no tokens.
                    _oAuthKeyService = New SimpleOAuthKeyService
                Else
                    _configuration = New ApiConfiguration("YOUR_MYOB_API_KEY", _
                                                          "YOUR_MYOB_API_SECRET", _
                                                          "http://desktop", _
                                                          If(ModTransfer.AppSetting("MYOBApiUrl"), "https://api.myob.com/accountright"), _
                                                          True, _
                                                          Nothing)

                    _oAuthKeyService = New SimpleOAuthKeyService
                    Dim oAuthService As New OAuthService(_configuration)
                    _oAuthKeyService.OAuthResponse = oAuthService.GetTokens(Helpers.MYOB_Brivodex.MYOBOAuthLogin.GetAuthorizationCode(_configuration, CompanyParams.mymyob_username, CompanyParams.mymyob_password))
                    cfService = New CompanyFileService(_configuration, Nothing, _oAuthKeyService)

                End If

                companies = cfService.GetRange()
                ' Cleared before the search so that, when no file matches, nothing is left over
                ' from an earlier connect.
                _company_file = Nothing

                For Each company As CompanyFile In companies
                    ' Only the end of the URI path is compared, and the first match wins. A data
                    ' file Shop.myox matches a path ending /Shop.myox, and also one ending
                    ' /MyShop.myox. AbsolutePath is escaped, so names with spaces must be given in
                    ' escaped form.
                    If Right(company.Uri.AbsolutePath, Len(CompanyParams.brivodex_data_file)) = CompanyParams.brivodex_data_file Then
                        _company_file = company
                        Exit For
                    End If
                Next

                If _company_file Is Nothing Then
                    Return False
                End If

                ' The file username and password are only stored here, and nothing in this method
                ' checks them against the company file.
                _credentials = New CompanyFileCredentials(CompanyParams.Username, CompanyParams.Password)

                Return True
            Catch Ex As Exception
                Throw New Exception("Unhandled error on connect", Ex)
            End Try

        End Function

        ''' <summary>
        ''' Only drops references and sends nothing to the server, then returns True.
        ''' </summary>
        Public Overrides Function Disconnect() As Boolean
            _configuration = Nothing
            _company_file = Nothing
            _cfService = Nothing
            _credentials = Nothing
            Return True
        End Function

        ''' <summary>Delegate for success. This allow you to display exception etc.</summary>
        Delegate Sub SetDataSourceCallback(ByVal companyFiles As CompanyFile())

        ''' <summary>Success method. Use when request success occur to pass the company file list into your display system.</summary>
        Private Sub OnComplete(ByVal statusCode As HttpStatusCode, ByVal companyFiles As CompanyFile())


        End Sub

        ''' <summary>Error method. Use when request error occur even occur to display error.</summary>
        Private Sub OnError(ByVal uri As Uri, ByVal ex As Exception)
            MessageBox.Show(ex.Message)

        End Sub
    End Class


End Namespace
