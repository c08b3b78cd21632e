' Runs the MYOB OAuth sign-in inside a fixed dialog with an embedded web browser and captures the
' returned authorization code into OAuthLogin.MYOB_CODE. A one-shot start timer calls
' GetAuthorizationCode, which builds the authorize URL and navigates. Each completed page goes
' through DocumentLoaded, which fills in the stored username and password and submits the form.
' Once the page text contains "code=", the code is read from it and the form closes. Two timers
' close the dialog if the page flow never reaches that point, and the Closing handler makes one
' last attempt to read the code.
Imports System.ComponentModel
Imports System.Net.Mail
Imports USMySQLWrite
Imports MYOB.AccountRight.SDK
Imports MYOB.AccountRight.SDK.Contracts
Imports MYOB.AccountRight.SDK.Contracts.Base
Imports MYOB.AccountRight.SDK.Services.Sale
Imports System.Text.Json
Imports System.Linq
Imports MYOB.AccountRight.SDK.Services.Contact
Imports WooCommerceNET
Imports MYOB.AccountRight.SDK.Contracts.Version2
Imports MYOB.AccountRight.SDK.Contracts.Sale
Imports PrisaVel.USGlobals
Imports Google.Protobuf.WellKnownTypes
Imports PrisaVel
Imports System.Web
Imports System.Runtime.InteropServices
Imports Google.Protobuf.Reflection
Imports System.Data.SqlClient

Public Class frmMYOBConnect
    ''' <summary>
    ''' Pixel heights reserved above the browser panel for the title and below it for the OK button.
    ''' Resize uses both.
    ''' </summary>
    Private ReadOnly BOTTOM_MARGIN As Integer = 60

    Private ReadOnly TOP_MARGIN As Integer = 60
    ''' <summary>
    ''' Both close timers act only while this is False. Nothing in this class sets it.
    ''' </summary>
    Protected _IsBusy As Boolean = False

    ''' <summary>
    ''' Copy of the browser's DocumentText, refreshed on every DocumentCompleted and polled by
    ''' tmrLateClose.
    ''' </summary>
    Protected _html As String = ""

    Dim _MYOB_Username As String

    Dim _MYOB_Password As String

    Dim _csOAuthServer As String

    Dim _csOAuthScope As String

    Dim _config As IApiConfiguration

    Dim _URL As String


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

    Public Property MYOB_Username As String

        Get
            Return _MYOB_Username

        End Get

        Set(ByVal value As String)

            _MYOB_Username = value

        End Set

    End Property

    Public Property MYOB_Password As String

        Get
            Return _MYOB_Password

        End Get

        Set(ByVal value As String)

            _MYOB_Password = value

        End Set

    End Property

    Public Property csOAuthServer As String

        Get
            Return _csOAuthServer

        End Get

        Set(ByVal value As String)

            _csOAuthServer = value

        End Set

    End Property

    Public Property csOAuthScope As String

        Get
            Return _csOAuthScope

        End Get

        Set(ByVal value As String)

            _csOAuthScope = value

        End Set

    End Property

    Public Property config As IApiConfiguration

        Get
            Return _config

        End Get

        Set(ByVal value As IApiConfiguration)

            _config = value

        End Set

    End Property

    Public Property URL As String

        Get
            Return _URL

        End Get

        Set(ByVal value As String)

            _URL = value

        End Set

    End Property

    Private Sub frmMYOBConnect_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        ' With no control box, the dialog closes only through the OK button or the code paths
        ' below.
        Me.Size = New Size(800, 600)

        Me.StartPosition = FormStartPosition.CenterParent

        Me.BackColor = Color.FromArgb(250, 250, 250)

        Me.FormBorderStyle = FormBorderStyle.FixedDialog

        Me.ControlBox = False

        Me.MaximizeBox = False

        Me.MinimizeBox = False

        ' Sign-in is started from tmrStart rather than here, so navigation begins after Load has
        ' returned.
        tmrStart.Enabled = True

    End Sub

    Private Sub frmMYOBConnect_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

        'If the form is resized, these controls will resize (or move) accordingly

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

                ' The panel fills the space between the two margins. For example, a client height
                ' of 561 gives 561 - 60 - 60 = 441.
                .Height = Me.ClientSize.Height - BOTTOM_MARGIN - TOP_MARGIN

            End With

            With btnOK

                ' This centres the button in the bottom margin of the client area, whose height
                ' excludes the title bar and borders.
                .Top = CInt(Me.ClientSize.Height - BOTTOM_MARGIN / 2 - btnOK.Height / 2)

                ' CInt rounds halves to even. A width of 800 and a button width of 75 give 362.5,
                ' which becomes 362.
                .Left = CInt(Me.Width / 2 - btnOK.Width / 2)

            End With

        Catch ex As Exception
        End Try

    End Sub

    Private Sub MYOBWebBrowser_DocumentCompleted(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles MYOBWebBrowser.DocumentCompleted

        ' This event fires for every page the browser finishes, so each page of the sign-in flow
        ' is checked again.
        _html = Me.MYOBWebBrowser.DocumentText

        DocumentLoaded()

    End Sub

    Private Sub DocumentLoaded()
        Try

            Application.DoEvents()

            ' If either credential is empty the product is zero, and the page is left for the user
            ' to fill in by hand.
            If (Me._MYOB_Username.Length * Me._MYOB_Password.Length) = 0 Then Exit Sub

            ' Stops the 10-second close timer while this page is examined. Only the submit branch
            ' restarts it.
            tmrAutoClose.Stop()

            If _html.Contains("code=") Then

                ' The match is lazy, so the code runs from "code=" to the first "<" on that line.
                ' For example, "code=abc</p>" gives "abc". No match gives an empty string.
                OAuthLogin.MYOB_CODE = ExtractSubstring(Me.MYOBWebBrowser.DocumentText, "code=", "<")

                tmrAutoClose.Enabled = False

                tmrLateClose.Enabled = False

                Me.Close()

                Exit Sub

            End If

            If Not IsNothing(Me.MYOBWebBrowser.Document) Then
                If Not IsNothing(Me.MYOBWebBrowser.Document.Forms(0)) Then
                    ' A page that shows the danger icon closes the dialog without a code.
                    If _html.Contains("alert-danger.svg") Then
                        tmrAutoClose.Enabled = False
                        Me.Close()
                        Exit Sub
                    End If
                    ' The sign-in form may name the field in either case, so both spellings are
                    ' tried.
                    If Not IsNothing(Me.MYOBWebBrowser.Document.Forms(0).DomElement("UserName")) Then Me.MYOBWebBrowser.Document.Forms(0).DomElement("UserName").value = _MYOB_Username
                    If Not IsNothing(Me.MYOBWebBrowser.Document.Forms(0).DomElement("username")) Then Me.MYOBWebBrowser.Document.Forms(0).DomElement("username").value = _MYOB_Username
                    ' A page asking for an authentication code keeps auto-close off, so the dialog
                    ' stays open while the user types the code.
                    If Me.MYOBWebBrowser.Document.Forms(0).InnerHtml.ToUpper.Contains("AUTHENTICATION CODE") Then
                        tmrAutoClose.Enabled = False
                    Else
                        If Not IsNothing(Me.MYOBWebBrowser.Document.Forms(0).DomElement("password")) Then
                            Me.MYOBWebBrowser.Document.Forms(0).DomElement("password").value = _MYOB_Password
                        ElseIf Not IsNothing(Me.MYOBWebBrowser.Document.Forms(0).DomElement("Password")) Then
                            Me.MYOBWebBrowser.Document.Forms(0).DomElement("Password").value = _MYOB_Password
                        End If
                        ' After submitting, the UI thread sleeps one second and the 10-second
                        ' timer is restarted. Reaching this branch means both credentials are
                        ' non-empty, so the interval set in GetAuthorizationCode applies.
                        Me.MYOBWebBrowser.Document.Forms(0).InvokeMember("submit")
                        Threading.Thread.Sleep(1000)
                        tmrAutoClose.Enabled = True
                        tmrAutoClose.Start()
                    End If
                End If

            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Returns True as soon as navigation starts. The code arrives later in OAuthLogin.MYOB_CODE
    ''' through the page and timer handlers. Null credentials are stored as empty strings. Of the
    ''' query values, only the redirect URL is URL-encoded. A failure shows a message box and is
    ''' then rethrown wrapped.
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

            'Create URL
            Dim csURL As String = String.Format("{0}?client_id={1}&redirect_uri={2}&scope={3}&response_type=code", _
                                                _csOAuthServer, _
                                                config.ClientId, _
                                                HttpUtility.UrlEncode(config.RedirectUrl), _
                                                _csOAuthScope)


            'Disable the Timer.
            tmrAutoClose.Enabled = False

            ' The polling timer runs in every case, so a code page is still picked up when no
            ' credentials were given.
            tmrLateClose.Enabled = True

            'Navigate.  The Timer will pick up the response here
            MYOBWebBrowser.Navigate(csURL)

            ' Auto-close is armed for 10 seconds only when both username and password are present.
            If (Me._MYOB_Username.Length * Me._MYOB_Password.Length) > 0 Then
                tmrAutoClose.Interval = 10000
                tmrAutoClose.Enabled = True
            Else
                tmrAutoClose.Enabled = False
            End If

            Return True

        Catch ex As Exception

            MsgBox("Error, " + ex.Message)

            Throw New Exception("Unable to connect to MYOB", ex)

        End Try

    End Function


    Private Function ExtractSubstring(ByVal input As String, ByVal startsWith As String, ByVal endsWith As String) As String

        ' The start and end strings are used as regex text. "." does not match a newline, so the
        ' end must be on the same line. With no match, Groups(1).Value is empty.
        Return System.Text.RegularExpressions.Regex.Match(input, startsWith + "(.*?)" + endsWith).Groups(1).Value

    End Function
    ''' <summary>
    ''' Polls the cached HTML as a fallback to DocumentLoaded. A "disposed" error means the browser
    ''' is gone, so both timers stop and the form closes.
    ''' </summary>
    Private Sub tmrLateClose_Tick(sender As Object, e As EventArgs) Handles tmrLateClose.Tick
        Try
            If Not _IsBusy Then

                If _html.Contains("code=") Then

                    OAuthLogin.MYOB_CODE = ExtractSubstring(Me.MYOBWebBrowser.DocumentText, "code=", "<")

                    tmrAutoClose.Enabled = False
                    Me.Close()
                    Exit Sub
                End If
            End If
            Application.DoEvents()
        Catch ex As Exception
            If ex.Message.ToLower.Contains("disposed") Then
                tmrAutoClose.Enabled = False
                tmrLateClose.Enabled = False
                Me.Close()
            End If

        End Try
    End Sub
    ''' <summary>
    ''' Closes whenever a username is set, whether or not a code was found. The Closing handler then
    ''' captures any code present on the page.
    ''' </summary>
    Private Sub tmrAutoClose_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrAutoClose.Tick
        Try

            If Not _IsBusy Then
                If _MYOB_Username.Trim.Length > 0 Then
                    tmrAutoClose.Enabled = False
                    tmrLateClose.Enabled = False
                    Me.Close()
                End If
            End If

            Application.DoEvents()

        Catch ex As Exception

        End Try
    End Sub

    Private Sub tmrStart_Tick(sender As Object, e As EventArgs) Handles tmrStart.Tick

        ' Disabled before the call so the sign-in starts only once, even if GetAuthorizationCode
        ' is slow or throws.
        tmrStart.Enabled = False  'Start only once
        GetAuthorizationCode(_config, MYOB_Username, MYOB_Password)

    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click

        Me.Close()

    End Sub

    ''' <summary>
    ''' Some close paths do not extract the code, so it is read here once more from the live page.
    ''' After that the browser is disposed.
    ''' </summary>
    Private Sub frmMYOBConnect_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing

        Try

            If Me.MYOBWebBrowser.DocumentText.Contains("code=") Then

                OAuthLogin.MYOB_CODE = ExtractSubstring(Me.MYOBWebBrowser.DocumentText, "code=", "<")

            End If

            Me.MYOBWebBrowser.Dispose()

        Catch ex As Exception
        End Try

    End Sub

End Class
