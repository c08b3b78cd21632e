' This WinForms dialog hosts a WebView2 browser that runs an OAuth authorization-code sign-in and
' stores the returned code in MYOBOAuthLogin.MYOB_CODE. On Load, tmrStart fires once and calls
' GetAuthorizationCode, which makes sure the browser core exists and then navigates to the
' authorize URL. Each finished navigation either takes the code from the URL via
' getCodeFromString, or reads the page HTML into _html and hands it to DocumentLoaded, which fills
' in the saved username and password. tmrLateClose polls for the code in the URL or HTML as a
' fallback, and tmrAutoClose closes the dialog after autofill. Once a code is found, the browser
' is disposed, both timers are stopped and the form closes.
Imports System.ComponentModel
Imports System.Text.RegularExpressions
Imports System.Web
Imports MYOB.AccountRight.SDK
Imports MYOB.AccountRight.SDK.Communication

Namespace Helpers.MYOB_Brivodex
Public Class frmSPLynxConnect
    ''' <summary>
    ''' The top margin is the height of the title strip above the browser panel, and the bottom
    ''' margin is kept free below the panel for btnOK; both are 60 pixels.
    ''' </summary>
    Private ReadOnly BOTTOM_MARGIN As Integer = 60
    Private ReadOnly TOP_MARGIN As Integer = 60
    ''' <summary>
    ''' While True, both timer ticks skip their close checks.
    ''' </summary>
    Protected _IsBusy As Boolean = False
    ''' <summary>
    ''' Holds the last page's outer HTML, already JSON-decoded, set in NavigationCompleted and read
    ''' by DocumentLoaded and tmrLateClose.
    ''' </summary>
    Protected _html As String = ""

    Public ReadOnly Property IsBusy() As Boolean
        Get
            Return _IsBusy
        End Get
    End Property
    Public ReadOnly Property HTML() As String
        Get
            Return _html
        End Get
    End Property
    ''' <summary>
    ''' If either credential is empty, autofill is skipped, because DocumentLoaded multiplies their
    ''' lengths and returns on zero.
    ''' </summary>
    Private _MYOB_Username As String
    Public Property MYOB_Username() As String
        Get
            Return _MYOB_Username
        End Get
        Set(ByVal Value As String)
            _MYOB_Username = Value
        End Set
    End Property

    Private _MYOB_Password As String
    Public Property MYOB_Password() As String
        Get
            Return _MYOB_Password
        End Get
        Set(ByVal Value As String)
            _MYOB_Password = Value
        End Set
    End Property

    Private _csOAuthServer As String
    Public Property csOAuthServer() As String
        Get
            Return _csOAuthServer
        End Get
        Set(ByVal Value As String)
            _csOAuthServer = Value
        End Set
    End Property

    Private _csOAuthScope As String
    Public Property csOAuthScope() As String
        Get
            Return _csOAuthScope
        End Get
        Set(ByVal Value As String)
            _csOAuthScope = Value
        End Set
    End Property

    ''' <summary>
    ''' Must be set before the form is shown, since tmrStart passes it to GetAuthorizationCode,
    ''' which reads ClientId and RedirectUrl from it.
    ''' </summary>
    Private _config As IApiConfiguration
    Public Property config() As IApiConfiguration
        Get
            Return _config
        End Get
        Set(ByVal Value As IApiConfiguration)
            _config = Value
        End Set
    End Property

    Private _URL As String
    Public Property URL() As String
        Get
            Return _URL
        End Get
        Set(ByVal Value As String)
            _URL = Value
        End Set
    End Property

    ''' <summary>
    ''' Enabling tmrStart here defers the sign-in until a timer tick after Load, so navigation
    ''' starts once the form is up.
    ''' </summary>
    Private Sub frmMYOBConnect_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Size = New Size(800, 600)
        Me.StartPosition = FormStartPosition.CenterParent
        Me.BackColor = Color.FromArgb(250, 250, 250)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.ControlBox = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        tmrStart.Enabled = True
    End Sub

    Private Sub frmMYOBConnect_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Resize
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
                ' With a client height of 561, the panel starts at 60 and is 561 - 60 - 60 = 441
                ' pixels tall.
                .Width = Me.Width
                ' Client height minus both margins, which leaves the bottom margin free for the
                ' button.
                .Height = Me.ClientSize.Height - BOTTOM_MARGIN - TOP_MARGIN
            End With

            With MYOBWebBrowser
                .Left = 0
                .Top = 0
                .Width = pnlBrowser.Width
                .Height = pnlBrowser.Height
            End With

            With btnOK
                ' This centres the button in the bottom margin of the client area, whose height
                ' excludes the title bar and borders.
                .Top = CInt(Me.ClientSize.Height - BOTTOM_MARGIN / 2 - btnOK.Height / 2)
                .Left = CInt(Me.Width / 2 - btnOK.Width / 2)
            End With
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Runs after every navigation that is neither the placeholder page nor a code redirect, and
    ''' works only from markers found in _html.
    ''' </summary>
    Private Sub DocumentLoaded()
        Try
            getCodeFromString()

            Application.DoEvents()

            ' The product is zero when either credential is empty; for username "a" and password
            ' "" it is 1 * 0 = 0, so no field is filled.
            Dim iCheck As Integer = _MYOB_Username.Length * _MYOB_Password.Length
            If (iCheck = 0) Then
                Return
            End If

            tmrAutoClose.Stop()

            ' This throwaway browser is used only to check that the HTML yields a Document.
            Using oHTML As New WebBrowser
            oHTML.DocumentText = _html

            If (MYOBWebBrowser.Source.AbsoluteUri.ToString.Contains("code=")) Then
                getCodeFromString()
            End If

            If (IsNothing(oHTML.Document) = False) Then
                If (_html.Contains("data-form-primary")) Then
                    If Not (_html.Contains("alert-danger.svg")) Then
                        If (_html.Contains("Username")) Then
                            ' SerializeObject turns the username into a quoted, escaped JavaScript
                            ' string literal, so quotes in it cannot end the script early.
                            MYOBWebBrowser.ExecuteScriptAsync("document.getElementById('UserName').value = " & Newtonsoft.Json.JsonConvert.SerializeObject(_MYOB_Username) & ";")
                        End If

                        If (_html.Contains("username")) Then
                            MYOBWebBrowser.ExecuteScriptAsync("document.getElementById('username').value = " & Newtonsoft.Json.JsonConvert.SerializeObject(_MYOB_Username) & ";")
                        End If

                        ' On a page asking for an authentication code, the auto-close stays off so
                        ' the user has time to type the code.
                        If (_html.ToUpper.Contains("AUTHENTICATION CODE")) Then
                            tmrAutoClose.Enabled = False
                        Else
                            If (_html.Contains("password")) Then
                                MYOBWebBrowser.ExecuteScriptAsync("document.getElementById('password').value = " & Newtonsoft.Json.JsonConvert.SerializeObject(_MYOB_Password) & ";")
                            ElseIf (_html.Contains("Password")) Then
                                MYOBWebBrowser.ExecuteScriptAsync("document.getElementById('Password').value = " & Newtonsoft.Json.JsonConvert.SerializeObject(_MYOB_Password) & ";")
                            End If
                            ' Blocks the UI thread for one second before the auto-close countdown
                            ' starts.
                            System.Threading.Thread.Sleep(1000)

                            ' Disabling before Start makes the timer count its full interval from
                            ' now.
                            tmrAutoClose.Enabled = False
                            tmrAutoClose.Start()
                        End If

                    Else

                        tmrAutoClose.Enabled = False
                        Me.Close()

                    End If
                End If
            End If
            End Using

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Nothing credentials become "". It returns True once navigation has started, and returns
    ''' False without navigating if the browser core never appears. Any exception is shown in a
    ''' message box and then rethrown, wrapped.
    ''' </summary>
    Public Function GetAuthorizationCode(ByVal config As IApiConfiguration, ByVal sUsername As String, ByVal sPassword As String) As Boolean
        Try

            If Not IsNothing(sUsername) Then
                _MYOB_Username = sUsername
            Else
                _MYOB_Username = ""
            End If

            If Not IsNothing(sPassword) Then
                _MYOB_Password = sPassword
            Else
                _MYOB_Password = ""
            End If

            ' Only the redirect URL is encoded; for a redirect of "a b/c" it becomes "a+b%2fc",
            ' while the server and scope are inserted as they are.
            Dim csURL As String = String.Format("{0}?client_id={1}&redirect_uri={2}&scope={3}&response_type=code", _csOAuthServer, config.ClientId, HttpUtility.UrlEncode(config.RedirectUrl), _csOAuthScope)

            tmrAutoClose.Enabled = False
            ' The late-close poll runs from here on, whether or not autofill happens.
            tmrLateClose.Enabled = True

            If IsNothing(MYOBWebBrowser.CoreWebView2) Then
                ' AbsoluteUri adds a trailing slash to this placeholder address, and that exact
                ' string is what NavigationCompleted compares against to ignore the page.
                MYOBWebBrowser.Source = New Uri("https://www.softwarehouse.example")
                Dim x As Integer = 0
                ' Each round calls LoadBrowser and wait(1). The core is checked before every
                ' round, so the loop gives up after 16 rounds without one.
                Do Until Not IsNothing(MYOBWebBrowser.CoreWebView2)
                    LoadBrowser()
                    wait(1)

                    x += 1
                    If (x > 15) Then Exit Do
                Loop

                If IsNothing(MYOBWebBrowser.CoreWebView2) Then
                    MsgBox("Browser not loaded")
                    Exit Function
                End If
            End If

            MYOBWebBrowser.CoreWebView2.Navigate(csURL)

            ' The timer is left disabled in both cases; DocumentLoaded starts it after filling in
            ' the password, and with credentials it then fires after 10 seconds.
            If (_MYOB_Username.Length * _MYOB_Password.Length) > 0 Then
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

    Private Function ExtractSubstring(ByVal input As String, ByVal startsWith As String, ByVal endsWith As String) As String
        ' "(.*?)" is lazy and does not cross a newline. For "code=ab<i>c<" with "code=" and "<"
        ' it returns "ab".
        Return Regex.Match(input, startsWith & "(.*?)" & endsWith).Groups(1).Value
    End Function

    ''' <summary>
    ''' Fallback poll. It first looks for the code in the URL, then, if there is still none, takes
    ''' the text after "code=" in the HTML up to the next "&lt;".
    ''' </summary>
    Private Sub tmrLateClose_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrLateClose.Tick
        Try

            If (_IsBusy = False) Then

                getCodeFromString()

                If MYOBOAuthLogin.MYOB_CODE.Trim.Length = 0 AndAlso (_html.Contains("code=")) Then
                    MYOBOAuthLogin.MYOB_CODE = ExtractSubstring(_html, "code=", "<")

                    tmrAutoClose.Enabled = False

                    Me.Close()
                    Return
                End If
            End If

            Application.DoEvents()
        Catch ex As Exception
            ' After getCodeFromString disposes the browser, using it throws an exception whose
            ' message mentions disposal; this branch stops both timers and closes the form.
            If (ex.Message.ToLower.Contains("disposed")) Then
                tmrAutoClose.Enabled = False
                tmrLateClose.Enabled = False
                Me.Close()
                Exit Sub
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Closes the form on the first tick with a nonblank username; the interval set in
    ''' GetAuthorizationCode makes that 10 seconds after the countdown is restarted.
    ''' </summary>
    Private Sub tmrAutoClose_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrAutoClose.Tick
        Try
            If _IsBusy = False Then
                If (_MYOB_Username.Trim.Length > 0) Then
                    tmrAutoClose.Enabled = False
                    tmrLateClose.Enabled = False

                    Me.Close()
                End If
            End If

            Application.DoEvents()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub tmrStart_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrStart.Tick
        ' Disabling itself first makes the sign-in start only once.
        tmrStart.Enabled = False
        GetAuthorizationCode(_config, MYOB_Username, MYOB_Password)
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Gives a last chance to take the code from the current URL before the browser is disposed; if
    ''' a code is already stored, the browser is left as is.
    ''' </summary>
    Private Sub frmMYOBConnect_Closing(ByVal sender As Object, ByVal e As CancelEventArgs) Handles Me.Closing
        Try
            If (MYOBOAuthLogin.MYOB_CODE.Trim.Length > 0) Then Exit Sub

            If (MYOBWebBrowser.Source.AbsoluteUri.ToString.Contains("code=")) Then
                getCodeFromString()
            End If

            MYOBWebBrowser.Dispose()
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Does nothing once a code is stored, so repeated calls from the timers, navigation and
    ''' closing cannot overwrite it.
    ''' </summary>
    Protected Sub getCodeFromString()
        Try
            If (MYOBOAuthLogin.MYOB_CODE.Trim.Length > 0) Then Exit Sub

            Dim sSource As String = MYOBWebBrowser.Source.AbsoluteUri.ToString
            Dim arr As String() = New String() {"code="}

            If (sSource.Contains("code=")) Then
                ' Element 1 is everything after the first "code=", cut at the next "&" or "#" so
                ' later parameters are dropped, and URL-decoded. For "...?code=abc&state=x" it
                ' gives "abc".
                MYOBOAuthLogin.MYOB_CODE = HttpUtility.UrlDecode(sSource.Split(arr, StringSplitOptions.None)(1).Split(New Char() {"&"c, "#"c})(0))

                ' Disposing the browser here stops further navigation events before the form
                ' closes.
                MYOBWebBrowser.Dispose()

                tmrAutoClose.Enabled = False
                tmrLateClose.Enabled = False

                Me.Close()
                Exit Sub
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' As an Async Sub it returns before initialization finishes, which is why GetAuthorizationCode
    ''' keeps polling CoreWebView2 afterwards.
    ''' </summary>
    Protected Async Sub LoadBrowser()
        Await MYOBWebBrowser.EnsureCoreWebView2Async(Nothing)
    End Sub

#Region "Browser Events"
    Private Async Sub MYOBWebBrowser_NavigationCompleted(sender As Object, e As Microsoft.Web.WebView2.Core.CoreWebView2NavigationCompletedEventArgs) Handles MYOBWebBrowser.NavigationCompleted
        Dim sSource As String = MYOBWebBrowser.Source.AbsoluteUri.ToString

        If sSource = "https://www.softwarehouse.example/" Then
            Exit Sub
        ElseIf sSource.Contains("code=") Then
            If MYOBOAuthLogin.MYOB_CODE = "" Then
                getCodeFromString()
            End If
            Exit Sub
        End If
        ' ExecuteScriptAsync returns its result as JSON, so the HTML arrives as a quoted string
        ' literal that the next line decodes.
        _html = Await (MYOBWebBrowser.CoreWebView2.ExecuteScriptAsync("document.documentElement.outerHTML"))
        _html = Newtonsoft.Json.JsonConvert.DeserializeObject(Of String)(_html)
        DocumentLoaded()
    End Sub

#End Region

End Class
End Namespace
