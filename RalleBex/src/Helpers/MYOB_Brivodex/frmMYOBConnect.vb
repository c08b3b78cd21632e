' Runs an OAuth authorization-code login inside a WebView2 dialog and stores the returned code in
' MYOBOAuthLogin.MYOB_CODE. Load starts creating the WebView2 environment, and tmrStart waits
' until that is done before calling GetAuthorizationCode, which navigates to the authorize URL.
' Each completed navigation either takes the code from the URL through getCodeFromString or
' captures the page HTML into _html. DocumentLoaded then uses that HTML to fill in the stored
' username or password and submit the form. tmrLateClose polls for a code in the URL or the HTML.
' The form closes once a code is found, on an error page, or when btnOK is clicked.
Imports System.ComponentModel
Imports System.Net.WebRequestMethods
Imports System.Text.RegularExpressions
Imports System.Web
Imports Microsoft.Web.WebView2.Core
Imports Newtonsoft.Json
Imports RalleBex.Helpers.MYOB_Brivodex

Namespace Helpers.MYOB_Brivodex
Partial Public Class frmMYOBConnect

    ''' <summary>
    ''' The title label fills the top band of this height, and btnOK is centred vertically in the
    ''' bottom band.
    ''' </summary>
    Private ReadOnly BOTTOM_MARGIN As Integer = 60
    Private ReadOnly TOP_MARGIN As Integer = 60
    ''' <summary>
    ''' Both timer ticks skip their work while this is True.
    ''' </summary>
    Protected _IsBusy As Boolean = False
    ''' <summary>
    ''' Holds the decoded outer HTML of the last navigated page that had no code in its URL;
    ''' DocumentLoaded and tmrLateClose both read it.
    ''' </summary>
    Protected _html As String = ""
    ''' <summary>
    ''' Set in a Finally block, so it becomes True even if environment creation throws; tmrStart
    ''' polls it.
    ''' </summary>
    Private _envInitDone As Boolean = False
    ''' <summary>
    ''' Placeholder page shown while the WebView2 core is still starting; NavigationCompleted
    ''' ignores navigations to it.
    ''' </summary>
    Private ReadOnly DEFAULT_URL As String = "https://www.vendor.example/connectingtomyob.html"

    Public ReadOnly Property IsBusy As Boolean
        Get
            Return _IsBusy
        End Get
    End Property
    Public ReadOnly Property HTML As String
        Get
            Return _html
        End Get
    End Property

    ''' <summary>
    ''' tmrStart passes these to GetAuthorizationCode, which copies them into the backing fields and
    ''' turns Nothing into "", so later .Length checks do not fail on Nothing.
    ''' </summary>
    Public Property MYOB_Username As String
    Public Property MYOB_Password As String

    Public Property csOAuthServer As String
    Public Property csOAuthScope As String
    ''' <summary>
    ''' tmrStart reads the backing field _config, so this must be set before that timer first fires.
    ''' </summary>
    Public Property config As MYOB.AccountRight.SDK.IApiConfiguration
    Public Property URL As String

    Private Sub frmMYOBConnect_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        ' This is an Async Sub that is not awaited, so CoreWebView2 may still be Nothing when Load
        ' ends; tmrStart waits for it to finish before GetAuthorizationCode runs.
        SetWebviewEnvironment()
        Me.Size = New System.Drawing.Size(800, 600)
        Me.StartPosition = FormStartPosition.CenterParent
        Me.BackColor = Color.FromArgb(250, 250, 250)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.ControlBox = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        tmrStart.Enabled = True
    End Sub

    Private Sub frmMYOBConnect_Resize(sender As Object, e As System.EventArgs) Handles Me.Resize
        Try
            With lblTitle
                .Top = 0
                .Left = 0
                .Width = Me.Width
                .Height = TOP_MARGIN
            End With
            With pnlBrowser
                .Top = TOP_MARGIN
                .Left = 0
                .Width = Me.Width
                ' Height leaves both margins of the client area, whose height excludes the title
                ' bar and borders.
                .Height = Me.ClientSize.Height - BOTTOM_MARGIN - TOP_MARGIN
            End With
            With MYOBWebBrowser
                .Left = 0
                .Top = 0
                .Width = pnlBrowser.Width
                .Height = pnlBrowser.Height
            End With
            With btnOK
                ' "/" gives a Double, and assigning it to the Integer Top rounds to even. With
                ' client height 561 and a 23-pixel button: 561 - 30 - 11.5 = 519.5, which becomes
                ' 520.
                .Top = Me.ClientSize.Height - BOTTOM_MARGIN / 2 - btnOK.Height / 2
                .Left = Me.Width / 2 - btnOK.Width / 2
            End With
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Runs after each navigation that has no code in its URL. It first checks the URL for a code.
    ''' It stops if either credential is empty, so the user types them in. Otherwise it parses _html
    ''' in an offscreen WinForms WebBrowser so elements can be looked up by id. It then fills one
    ''' field in the live WebView2 page and submits.
    ''' </summary>
    Private Sub DocumentLoaded()
        Dim hdpage As HtmlDocument
        Dim browser As WebBrowser = Nothing
        Try
            getCodeFromString()
            Application.DoEvents()
            ' The product is zero when either string is empty. For example, username "a" and
            ' password "" give 1 * 0 = 0.
            If (_MYOB_Username.Length * _MYOB_Password.Length) = 0 Then
                Exit Sub
            End If

            tmrAutoClose.Stop()

            ' This browser only parses the captured HTML for GetElementById; the Finally block
            ' disposes it.
            browser = New WebBrowser
            browser.ScriptErrorsSuppressed = True
            browser.DocumentText = "<html></html>"
            hdpage = browser.Document.OpenNew(True)
            hdpage.Write(_html)

            If MYOBWebBrowser.Source.AbsoluteUri.ToString.Contains("code=") Then
                getCodeFromString()
            End If


            Dim logincontinue As Boolean = True
            ' Only pages that contain this marker are auto-filled. Any other page is left for the
            ' user.
            If IsNothing(hdpage) = False AndAlso _html.Contains("data-form-primary") Then
                ' A page that shows this error image closes the dialog without a code, so a
                ' rejected login is not resubmitted.
                If Not _html.Contains("alert-danger.svg") Then
                    ' Select Case True takes the first case that matches. An authentication-code
                    ' page stops auto-submit. A password field wins over a username field. Only
                    ' one field is filled per page, so a username page followed by a password page
                    ' takes two rounds.
                    Select Case True
                        Case _html.ToUpper.Contains("AUTHENTICATION CODE")
                            logincontinue = False
                            tmrAutoClose.Enabled = False
                        Case Not IsNothing(hdpage.GetElementById("password"))
                            ' SerializeObject produces a quoted and escaped JavaScript string
                            ' literal. For example, a"b becomes "a\"b", so quotes in the value
                            ' cannot break the script.
                            RunScriptOnPage("document.getElementById('password').value = " & JsonConvert.SerializeObject(_MYOB_Password) & ";")
                        Case Not IsNothing(hdpage.GetElementById("Password"))
                            RunScriptOnPage("document.getElementById('Password').value = " & JsonConvert.SerializeObject(_MYOB_Password) & ";")
                        Case Not IsNothing(hdpage.GetElementById("username"))
                            RunScriptOnPage("document.getElementById('username').value = " & JsonConvert.SerializeObject(_MYOB_Username) & ";")
                        Case Not IsNothing(hdpage.GetElementById("Username"))
                            RunScriptOnPage("document.getElementById('Username').value = " & JsonConvert.SerializeObject(_MYOB_Username) & ";")
                        Case Else
                            logincontinue = False

                    End Select
                    If logincontinue Then
                        RunScriptOnPage("document.forms[0].submit();")
                        Threading.Thread.Sleep(1000)
                    End If
                Else
                    tmrAutoClose.Enabled = False
                    Close()
                End If
            End If
        Catch ex As Exception

        Finally
            If browser IsNot Nothing Then browser.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Returns False only when CoreWebView2 is still Nothing after 16 rounds of LoadBrowser and
    ''' wait(1). Otherwise it returns True once navigation has started. Exceptions are shown in a
    ''' message box and rethrown, wrapped.
    ''' </summary>
    Public Function GetAuthorizationCode(ByVal config As MYOB.AccountRight.SDK.IApiConfiguration, ByVal sUsername As String, ByVal sPassword As String) As Boolean
        Try


            If IsNothing(sUsername) = False Then
                _MYOB_Username = sUsername
            Else
                _MYOB_Username = ""
            End If
            If IsNothing(sPassword) = False Then
                _MYOB_Password = sPassword
            Else
                _MYOB_Password = ""
            End If

            ' Only redirect_uri is URL-encoded. The server, client id and scope are inserted as
            ' they stand.
            Dim authUri As String = String.Format("{0}?client_id={1}&redirect_uri={2}&scope={3}&response_type=code", _csOAuthServer, config.ClientId, System.Web.HttpUtility.UrlEncode(config.RedirectUrl), _csOAuthScope)
            tmrAutoClose.Enabled = False
            ' From here tmrLateClose polls for the code in case the navigation events miss it.
            tmrLateClose.Enabled = True
            If IsNothing(MYOBWebBrowser.CoreWebView2) Then
                MYOBWebBrowser.Source = New Uri(DEFAULT_URL)
                Dim iCount As Integer = 0
                Do While IsNothing(MYOBWebBrowser.CoreWebView2)
                    LoadBrowser()
                    wait(1)
                    iCount += 1
                    If iCount > 15 Then
                        Exit Do
                    End If
                Loop
                If IsNothing(MYOBWebBrowser.CoreWebView2) = True Then
                    MsgBox("Browser not loaded")
                    Return False
                End If
            End If
            MYOBWebBrowser.CoreWebView2.Navigate(authUri)

            If _MYOB_Username.Length * _MYOB_Password.Length > 0 Then
                tmrAutoClose.Interval = 10000
                tmrAutoClose.Enabled = False
            Else
                tmrAutoClose.Enabled = False
            End If
            Return True
        Catch ex As Exception
            MsgBox("Error, " & ex.Message)
            Throw New Exception("Unable to connect to MYOB", ex)
        End Try
    End Function

    ''' <summary>
    ''' startsWith and endsWith are inserted into the pattern as regex text, so characters with
    ''' regex meaning act as pattern syntax.
    ''' </summary>
    Private Function ExtractSubstring(input As String, startsWith As String, endsWith As String) As String
        Dim pattern As String = $"{startsWith}(.*?){endsWith}"
        ' The lazy group stops at the first endsWith on the same line, because "." does not match
        ' a newline. "code=ab</p><br>" yields "ab". No match gives "".
        Return Regex.Match(input, pattern).Groups(1).Value
    End Function

    ''' <summary>
    ''' Fallback for a code that appears in the page HTML rather than in the URL. It takes the text
    ''' from "code=" up to the next "&lt;" and closes the form.
    ''' </summary>
    Private Sub tmrLateClose_Tick(sender As System.Object, e As System.EventArgs) Handles tmrLateClose.Tick
        Try
            If Not _IsBusy Then
                getCodeFromString()
                If MYOBOAuthLogin.MYOB_CODE.Trim.Length = 0 AndAlso _html.Contains("code=") Then
                    MYOBOAuthLogin.MYOB_CODE = ExtractSubstring(_html, "code=", "<")
                    tmrAutoClose.Enabled = False
                    Me.Close()
                    Exit Sub
                End If
            End If
            Application.DoEvents()
        Catch ex As System.Exception
            ' Once the form or browser has been disposed, each tick would fail again, so both
            ' timers are stopped and the form is closed.
            If ex.Message.ToLower.Contains("disposed") Then
                tmrAutoClose.Enabled = False
                tmrLateClose.Enabled = False
                Me.Close()
            End If
        End Try

    End Sub

    Private Sub tmrAutoClose_Tick(sender As System.Object, e As System.EventArgs) Handles tmrAutoClose.Tick
        Try
            ' Closes only when a username was supplied, so a manual login is not cut short by this
            ' timer.
            If Not _IsBusy AndAlso _MYOB_Username.Trim.Length > 0 Then
                tmrAutoClose.Enabled = False
                tmrLateClose.Enabled = False
                Me.Close()
            End If

            Application.DoEvents()
        Catch ex As System.Exception

        End Try
    End Sub

    Private Sub tmrStart_Tick(sender As Object, e As System.EventArgs) Handles tmrStart.Tick
        If Not _envInitDone Then Exit Sub
        ' Disabling the timer first makes GetAuthorizationCode run once, not on every tick.
        tmrStart.Enabled = False
        GetAuthorizationCode(_config, MYOB_Username, MYOB_Password)
    End Sub

    Private Sub btnOK_Click(sender As System.Object, e As System.EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub

    Private Sub frmMYOBConnect_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        Try
            ' Returns at once when a code is already stored. Otherwise it tries the URL one last
            ' time before the browser is disposed.
            If MYOBOAuthLogin.MYOB_CODE.Trim.Length > 0 Then
                Exit Sub
            End If
            If MYOBWebBrowser.Source.AbsoluteUri.ToString.Contains("code=") Then
                getCodeFromString()
            End If
            MYOBWebBrowser.Dispose()
        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    '''     This function gets an auth code from the current URL, sets the Myob code, then disposes the browser and closes the form if successful
    ''' </summary>
    ''' <remarks></remarks>
    Protected Sub getCodeFromString()
        ' Does nothing once MYOB_CODE is set, so only the first code found is kept when several
        ' handlers call this.
        Dim URL As String
        Dim UrlList As String()

        Try
            If MYOBOAuthLogin.MYOB_CODE.Trim.Length > 0 Then
                Exit Sub
            End If

            URL = MYOBWebBrowser.Source.AbsoluteUri.ToString
            ' Element 1 is everything after the first "code="; the code runs to the next "&" or "#"
            ' and is URL-decoded, so "cb?code=ab12&x=1" yields "ab12".
            UrlList = URL.Split(New String() {"code="}, StringSplitOptions.None)
            If URL.Contains("code=") Then
                MYOBOAuthLogin.MYOB_CODE = HttpUtility.UrlDecode(UrlList(1).Split(New Char() {"&"c, "#"c})(0))
                MYOBWebBrowser.Dispose()
                tmrAutoClose.Enabled = False
                tmrLateClose.Enabled = False
                Me.Close()
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Async Sub SetWebviewEnvironment()

        ' The WebView2 user data folder, which holds its profile data such as cookies, is a fixed
        ' subfolder of the temp path, so each run reuses it.
        Dim dir As String = System.IO.Path.GetTempPath & "Valralia\"
        Dim options = New CoreWebView2EnvironmentOptions()
        Try
            Dim environment As CoreWebView2Environment = Await CoreWebView2Environment.CreateAsync(Nothing, dir, options)
            Await MYOBWebBrowser.EnsureCoreWebView2Async(environment)
        Finally
            _envInitDone = True
        End Try

    End Sub

    ''' <summary>
    ''' As an Async Sub, callers cannot await it, and script failures are swallowed.
    ''' </summary>
    Protected Async Sub RunScriptOnPage(sScript As String)
        Try
            Await MYOBWebBrowser.ExecuteScriptAsync(sScript)
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Without an environment argument this starts the default environment; the wait loop in
    ''' GetAuthorizationCode calls it on every round.
    ''' </summary>
    Protected Async Sub LoadBrowser()
        Await MYOBWebBrowser.EnsureCoreWebView2Async
    End Sub

    Private Async Sub MYOBWebBrowser_NavigationCompleted(sender As Object, e As CoreWebView2NavigationCompletedEventArgs) Handles MYOBWebBrowser.NavigationCompleted

        Dim sURL As String = MYOBWebBrowser.Source.AbsoluteUri.ToString

        If sURL = DEFAULT_URL Then Exit Sub

        ' This test matches the "code=" test in getCodeFromString.
        If sURL.Contains("code=") Then
            If MYOBOAuthLogin.MYOB_CODE = "" Then
                getCodeFromString()
            End If
            Exit Sub
        End If

        ' ExecuteScriptAsync returns the result as JSON, so the HTML arrives as a quoted JSON
        ' string.
        Me._html = Await MYOBWebBrowser.CoreWebView2.ExecuteScriptAsync("document.documentElement.outerHTML")

        ' Decodes the JSON string back to raw HTML. For example, the text "<p>\"x\"</p>" becomes
        ' <p>"x"</p>.
        Me._html = JsonConvert.DeserializeObject(Of String)(_html)
        DocumentLoaded()

    End Sub

End Class
End Namespace
