' Runs the form's login, subscription and update-check screens, and also handles dragging the
' borderless window and resizing it for the screen's DPI. Login starts from lblUser or picLogin
' through ProcessLoginRequest, which either shows the login panel or logs the user out.
' AutoLoginUser reads stored credentials and hands over to LoadSubscription. LoadSubscription sets
' FunctionalitiesEnabled and the subscription label, and LoadSubscriptionStatus then turns that
' flag into enabled or greyed sync buttons, so it has to run after LoadSubscription.
' CheckForUpdate reads the colour that LoadSubscriptionStatus gave lblHomeSubscriptionStatus to
' choose its support message. GetScreenScaling computes CURRENT_SCREEN_SCALING and the form sizes,
' which ResizeFormElements then applies.
Imports MYOB.AccountRight.SDK.Services.Sale
Imports MYOB.AccountRight.SDK.Services.Contact
Imports MYOB.AccountRight.SDK.Services.Item
Imports MYOB.AccountRight.SDK.Services.GeneralLedger
Imports MYOB.AccountRight.SDK.Services.Banking
Imports Valralia.Unified
Imports ShopifySharp
Imports WooCommerceNET
Imports RalleBex.Version
Imports ToggleSwitch

Partial Public Class frmValralia
    Inherits System.Windows.Forms.Form

#Region " Global Variables "

    ''' <summary>
    ''' Pixel width subtracted from the form width to size lblUpdateVersion in ResizeFormElements.
    ''' Later in the same call, that label's width is assigned again from
    ''' _VERSION_UPDATE_DEFAULT_LABEL_WIDTH.
    ''' </summary>
    Protected Const _CONST_UPDATE_LINK_SIZE As Integer = 497

    ''' <summary>
    ''' Text lblUser shows when nobody is logged in. ProcessLoginRequest compares lblUser.Text
    ''' against this exact string to choose between showing the login panel and logging out, so
    ''' changing it changes both the display and that decision.
    ''' </summary>
    Protected Const _CONST_USER_MESSAGE_LOGIN As String = "Login to your Account"


#End Region

#Region " Global Variables "

#End Region

#Region " Form Events "

    ''' <summary>
    ''' A drag starts only for a left-button press inside the top 35 pixels of the form. The press
    ''' point is kept so MouseMove can shift the form by how far the pointer has moved from it.
    ''' </summary>
    Private Sub frmValralia_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left And e.Y < 35 Then
            MoveForm = True
            Me.Cursor = Cursors.NoMove2D
            MoveForm_MousePosition = e.Location
        End If
    End Sub

    ''' <summary>
    ''' In automatic mode the first paint runs one sync. Loaded is set before the sync so a repaint
    ''' during the run does not start a second one. End then terminates the process, so the form
    ''' never stays open in this mode.
    ''' </summary>
    Private Sub frmValralia_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint

        If bolAutomatic And Not Loaded Then
            Loaded = True
            RunTransferSync(bolQuick, False)
            End
        End If

    End Sub

    Private Sub lblHomeProfile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles labHomeProfile.Click

    End Sub

    ''' <summary>
    ''' Clicking the renew link, subscription label or status label goes to UpdateSupport.
    ''' </summary>
    Private Sub lblHomeRenewLink_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblHomeRenewLink.Click
        UpdateSupport()
    End Sub

    Private Sub lblSubscription_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblSubscription.Click
        UpdateSupport()
    End Sub

    ''' <summary>
    ''' Only acts while the alert is red. CheckForUpdate paints it red when there is no valid
    ''' subscription, so the green message does nothing when clicked.
    ''' </summary>
    Private Sub lblSupportAlert_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblSupportAlert.Click
        If lblSupportAlert.ForeColor = _UNIFIED_RED_COLOUR Then
            Call UpdateSupport()
        End If
    End Sub

    ''' <summary>
    ''' lblUser and picLogin both lead to ProcessLoginRequest, which decides between login and
    ''' logout from lblUser's text.
    ''' </summary>
    Private Sub lblUser_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblUser.Click

        ProcessLoginRequest()

    End Sub

    Private Sub lblHomeSubscriptionStatus_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblHomeSubscriptionStatus.Click

        UpdateSupport()

    End Sub

    ''' <summary>
    ''' Both credential boxes call LoginDetailsChanged so the login button always matches their
    ''' current contents.
    ''' </summary>
    Private Sub login_username_TextChanged(sender As Object, e As EventArgs) Handles login_username.TextChanged

        LoginDetailsChanged()

    End Sub

    Private Sub login_password_TextChanged(sender As Object, e As EventArgs) Handles login_password.TextChanged

        LoginDetailsChanged()

    End Sub

    ''' <summary>
    ''' Subtracting two Points gives a Size offset. For example, a press at (100,20) with the
    ''' pointer now at (110,25) moves the form by (10,5).
    ''' </summary>
    Private Sub MoveForm_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        If MoveForm Then
            Me.Location = Me.Location + (e.Location - MoveForm_MousePosition)
        End If
    End Sub

    ''' <summary>
    ''' Releasing the left button ends any drag and restores the cursor, even if no drag was
    ''' started.
    ''' </summary>
    Private Sub MoveForm_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Left Then
            MoveForm = False
            Me.Cursor = Cursors.Default
        End If
    End Sub

    Private Sub picLogin_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picLogin.Click

        ProcessLoginRequest()

    End Sub

    ''' <summary>
    ''' Disables itself first so this start-up work runs once. Any setting other than "Never"
    ''' triggers the online version check.
    ''' </summary>
    Private Sub TimerStart_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TimerStart.Tick

        TimerStart.Enabled = False

        If VALRALIA_OPTIONS.Transfers.check_version <> "Never" Then
            CheckForUpdate()
        Else
            lblUpdateVersion.Text = "Automatic checking for updates disabled, please check manually under updates"
        End If

    End Sub

    ''' <summary>
    ''' Each tick adds one to iMinutes, and the label reports the count as minutes. When the count
    ''' reaches continuous_delay, the timer stops and the count resets. With a delay of 5, the fifth
    ''' tick resets iMinutes to 0, so that tick's label reads 5 minutes. Exceptions are swallowed so
    ''' a failed tick cannot interrupt the UI.
    ''' </summary>
    Private Sub tmrDelay_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrDelay.Tick

        Try

            iMinutes = iMinutes + 1


            If iMinutes >= VALRALIA_OPTIONS.Transfers.continuous_delay Then
                tmrDelay.Enabled = False
                iMinutes = 0
            End If

            lblStatusProcessName.Text = "Delay for continous sync...starting again in " & (VALRALIA_OPTIONS.Transfers.continuous_delay - iMinutes) & " minutes."

            Application.DoEvents()

        Catch ex As Exception

        End Try

    End Sub

#End Region

#Region " Private Functions "
    ''' <summary>
    ''' Reads the stored username and the encrypted password under Registration, then decrypts the
    ''' password with REGKEY_LOGIN. VB's Or evaluates both sides, so LoginUser is always attempted
    ''' and offline mode alone still leads to LoadSubscription. Any exception, such as a decryption
    ''' failure, returns False.
    ''' </summary>
    Protected Function AutoLoginUser() As Boolean

        Try

            Dim authLogin, authPass As String

            authLogin = clCommon.GetRegValue({"Registration"}, "username", "")
            authPass = clEncryption.decrypt_string(clCommon.GetRegValue({"Registration"}, "password", ""), REGKEY_LOGIN)

            If UNIFIED_LICENCING.LoginUser(authLogin, authPass) Or UNIFIED_LICENCING.IsOffline Then
                Return LoadSubscription()
            Else
                Return False
            End If


        Catch ex As Exception

            Return False

        End Try

    End Function

    ''' <summary>
    ''' Updates the update panel with the latest published version. It then sets the support alert
    ''' from the subscription colour already shown on the home panel.
    ''' </summary>
    Private Sub CheckForUpdate()
        Try

            Application.DoEvents()
            labUpdateCaption.Text = "Checking for update"
            labStatus.Text = "Checking server for latest version....please wait"
            lab_version.Visible = False
            labInstructions.Visible = False
            btnUpdate.Visible = False
            Application.DoEvents()

            Dim objVersion As New RalleBex.Version
            ' Looks up the latest version for this application's title from the version service. A
            ' failure here drops to the catch block.
            Dim objVersionDef As RalleBex.Version.VersionDef = objVersion.GetLatestVersion(My.Application.Info.Title, "")

            Application.DoEvents()
            Dim CurrentVersion As System.Version = My.Application.Info.Version

            With objVersionDef
                If .Major > CurrentVersion.Major Then
                    IsCurrent = False
                ElseIf .Minor > CurrentVersion.Minor And .Major >= CurrentVersion.Major Then
                    IsCurrent = False
                ElseIf .Build > CurrentVersion.Build And .Minor >= CurrentVersion.Minor And .Major >= CurrentVersion.Major Then
                    IsCurrent = False
                ElseIf .Revision > CurrentVersion.Revision And .Minor >= CurrentVersion.Minor And .Major >= CurrentVersion.Major And .Build >= CurrentVersion.Build Then
                    IsCurrent = False
                End If

                lab_version.Text = .Major & "." & .Minor & "." & .Build & "." & .Revision

                If IsCurrent Then
                    lblUpdateVersion.Text = "You are running the latest version"
                Else
                    lblUpdateVersion.Text = "There is a new version available: " & lab_version.Text & ".  Click to update"
                End If

            End With

            With objVersion
                If IsCurrent Then
                    labUpdateCaption.Text = "No Update Available"
                    labStatus.Text = "Your application is up to date"
                    labInstructions.Visible = False
                    btnUpdate.Visible = False
                Else
                    labUpdateCaption.Text = "Update Available"
                    labStatus.Text = "There is a new version avalable, please update."
                    btnUpdate.Visible = True
                    ' Marks the Updates navigation button red with a count of one, so the update
                    ' is visible from other panels.
                    btnUpdates.ForeColor = _UNIFIED_RED_COLOUR
                    btnUpdates.Text = "Update (1)"
                    labInstructions.Visible = True
                End If
            End With

            objVersion.getLatestSupportedVersion(UNIFIED_LICENCING.SubscriptionExpiry)

            ' Black means LoadSubscriptionStatus found more than 30 days left, and blue means 0 to
            ' 30 days left. Red, for expired or no subscription, takes the else branch and shows
            ' the upgrade warning.
            If lblHomeSubscriptionStatus.ForeColor = Color.Black Or lblHomeSubscriptionStatus.ForeColor = _UNIFIED_BLUE_COLOUR Then
                lblSupportAlert.Text = "Because you have a valid subscription you are able to run Valralia"
                lblSupportAlert.ForeColor = Color.DarkGreen
                labUpgradeWarning.Visible = False
            Else
                lblSupportAlert.Text = "Because you do not have a valid subscription you are unable to run of Valralia"
                lblSupportAlert.ForeColor = _UNIFIED_RED_COLOUR
                labUpgradeWarning.Visible = True
            End If

        Catch ex As Exception

            ' Any failure in the check ends up here, leaving the panel's earlier labels as they
            ' were.
            labUpdateCaption.Text = "Update check failed"
            labStatus.Text = "Unable to check for the latest version, " & ex.Message

        End Try

        ' Runs after the Try block, so the version label is shown again whether the check
        ' succeeded or failed.
        lab_version.Visible = True
        Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Replaces the shared licensing object with a fresh one and connects it. ProcessLoginRequest
    ''' repeats these same two steps on logout.
    ''' </summary>
    Protected Function ConnectToUnifiedSystems() As Boolean

        UNIFIED_LICENCING = New clsLicencing
        UNIFIED_LICENCING.ConnectToUnified()

    End Function

    ''' <summary>
    ''' Clears and hides the login panel, then takes one of three branches: a logged-in user,
    ''' offline licensing, or not logged in. It returns True except on an exception or when the
    ''' expiry date falls before 1970-01-01.
    ''' </summary>
    Protected Function LoadSubscription() As Boolean

        Try

            Dim tVal As Long

            login_username.Text = ""
            login_password.Text = ""

            pnlLogin.Visible = False

            If Not IsNothing(UNIFIED_USER.name) Then


                lblUser.Text = UNIFIED_USER.getName
                picLogin.Image = My.Resources.signout32white


                ' Stores the username and encrypted password under Registration so AutoLoginUser
                ' can log in automatically next time.
                clCommon.SaveReg("Registration", "username", UNIFIED_USER.username)

                'Encrypt Password
                clCommon.SaveReg("Registration", "password", clEncryption.encrypt_string(UNIFIED_USER.Cleartext_Password, REGKEY_LOGIN))

                ' A positive result means the expiry is earlier than 1970-01-01, which is treated
                ' as no subscription. This returns before FunctionalitiesEnabled is set, so the
                ' flag keeps whatever value it had.
                If DateDiff(DateInterval.Day, UNIFIED_LICENCING.SubscriptionExpiry, Date.Parse("1970-01-01")) > 0 Then
                    lblSubscription.Text = "No valid Subscription"
                    lblSubscription.LinkColor = Color.Red
                    Return False
                End If
                FunctionalitiesEnabled = True
                ' Days from now until expiry, which drives the label. Below 0 means expired and
                ' disables functions; below 10 is orange, below 30 is blue, and otherwise green.
                ' An expiry 12 days away gives 12, which is blue.
                tVal = DateDiff(DateInterval.Day, Now, UNIFIED_LICENCING.SubscriptionExpiry)
                If tVal < 0 Then
                    FunctionalitiesEnabled = False
                    lblSubscription.Text = "Subscription expired on " & clCommon.AccessDate(UNIFIED_LICENCING.SubscriptionExpiry.ToString)
                    lblSubscription.LinkColor = Color.White
                    lblSubscription.BackColor = _UNIFIED_RED_COLOUR
                    Application.DoEvents()
                ElseIf tVal < 10 Then
                    lblSubscription.Text = "Subscription expires on " & clCommon.AccessDate(UNIFIED_LICENCING.SubscriptionExpiry.ToString)
                    lblSubscription.LinkColor = Color.Orange
                ElseIf tVal < 30 Then
                    lblSubscription.Text = "Subscription expires on " & clCommon.AccessDate(UNIFIED_LICENCING.SubscriptionExpiry.ToString)
                    lblSubscription.LinkColor = _UNIFIED_BLUE_COLOUR
                Else

                    lblSubscription.Text = "Subscription expires on " & clCommon.AccessDate(UNIFIED_LICENCING.SubscriptionExpiry.ToString)
                    lblSubscription.LinkColor = Color.Green
                End If
                Application.DoEvents()

            ElseIf UNIFIED_LICENCING.IsOffline Then

                lblSubscription.Text = "Subscription could not be retrieved. Valralia will be not run afer " & clCommon.AccessDate(UNIFIED_LICENCING.SubscriptionExpiry.ToString)
                lblSubscription.LinkColor = Color.Green

                lblUser.Text = _CONST_USER_MESSAGE_LOGIN
                lblSubscription.Text = "Not Logged In - Connection Issue"
                lblSubscription.LinkColor = Color.Red
                ' When offline, features stay available as long as the licensing object does not
                ' report the subscription as expired.
                FunctionalitiesEnabled = Not UNIFIED_LICENCING.IsExpired

            Else
                lblUser.Text = _CONST_USER_MESSAGE_LOGIN
                lblSubscription.Text = "Not Logged In"
                lblSubscription.LinkColor = Color.Red
                FunctionalitiesEnabled = False

            End If

            ' The warning label takes whichever link colour the branches above chose.
            lblSubscriptionWarning.ForeColor = lblSubscription.LinkColor

            Return True


        Catch ex As Exception

            MsgBox("Error loading subscription, " & ex.Message)

            Return False


        End Try

    End Function

    ''' <summary>
    ''' Reads FunctionalitiesEnabled, so it must follow LoadSubscription. It enables or greys all
    ''' five sync buttons together, then fills the profile labels and the home status.
    ''' </summary>
    Protected Function LoadSubscriptionStatus() As Boolean

        Try

            If Not FunctionalitiesEnabled Then
                btnFullSync.Enabled = False
                btnFullSync.BackColor = Color.LightGray
                btnSyncNow.Enabled = False
                btnSyncNow.BackColor = Color.LightGray
                btnQuickSync.Enabled = False
                btnQuickSync.BackColor = Color.LightGray
                btnQuickSyncNow.Enabled = False
                btnQuickSyncNow.BackColor = Color.LightGray
                btnContinuous.Enabled = False
                btnContinuous.BackColor = Color.LightGray
            Else
                btnFullSync.Enabled = True
                btnFullSync.BackColor = Color.LightSkyBlue
                btnSyncNow.Enabled = True
                btnSyncNow.BackColor = Color.LightSkyBlue
                btnQuickSync.Enabled = True
                btnQuickSync.BackColor = Color.LightSkyBlue
                btnQuickSyncNow.Enabled = True
                btnQuickSyncNow.BackColor = Color.LightSkyBlue
                btnContinuous.Enabled = True
                btnContinuous.BackColor = Color.ForestGreen
            End If

            ' Falls back to "Profile " plus PROFILE_ID when the profile key has no Profile_Name.
            lblProfile.Text = "Profile: " & clCommon.GetRegValue({sProfile}, "Profile_Name", "Profile " & PROFILE_ID)
            labHomeProfile.Text = "Profile: " & clCommon.GetRegValue({sProfile}, "Profile_Name", "Profile " & PROFILE_ID)

            Dim _sProcessName As String = "Subscription"
            If UNIFIED_LICENCING.IsOffline Then _sProcessName = "Temporary Offline Subscription"

            ' Resets the status to black. The branches below turn it blue or red, and
            ' CheckForUpdate reads this colour later.
            lblHomeSubscriptionStatus.ForeColor = Color.Black
            If Not IsNothing(UNIFIED_LICENCING.SubscribedName) Then

                lblHomeRenewLink.Text = "Registered to: " & UNIFIED_LICENCING.SubscribedName

                ' Days left decide the status. More than 30 keeps it black; 0 to 30 turns it blue
                ' with a hand cursor, so exactly 30 counts as expiring soon; a negative value
                ' turns it red and shows the expiry date.
                Dim iDays As Integer = UNIFIED_LICENCING.GetExpirationDaysLeftCount

                If iDays > 30 Then
                    lblHomeSubscriptionStatus.Text = "Valid Subscription: " & UNIFIED_LICENCING.GetExpirationDaysLeftCount & " days remaining."
                ElseIf iDays >= 0 Then
                    lblHomeSubscriptionStatus.Text = _sProcessName & " is expiring soon, " & UNIFIED_LICENCING.GetExpirationDaysLeftCount & " days remaining." & vbNewLine & vbNewLine & "Click here to renew."
                    lblHomeSubscriptionStatus.ForeColor = _UNIFIED_BLUE_COLOUR
                    lblHomeSubscriptionStatus.Cursor = Cursors.Hand
                Else
                    lblHomeSubscriptionStatus.Text = _sProcessName & " expired on " & clCommon.AccessDate(UNIFIED_LICENCING.SubscriptionExpiry)
                    lblHomeSubscriptionStatus.ForeColor = _UNIFIED_RED_COLOUR
                    lblHomeSubscriptionStatus.Cursor = Cursors.Hand
                End If

            Else
                lblHomeSubscriptionStatus.ForeColor = _UNIFIED_RED_COLOUR
                lblHomeRenewLink.Text = "Unregistered Version"
                lblHomeRenewLink.Cursor = Cursors.Hand
                lblHomeSubscriptionStatus.Text = "No " & _sProcessName
                lblHomeSubscriptionStatus.Cursor = Cursors.Hand
            End If

            Return True

        Catch ex As Exception

            Return False

        End Try

    End Function

#End Region

#Region " Sub/Function Events "

    ''' <summary>
    ''' The product of the two trimmed lengths is above zero only when both boxes are non-blank. For
    ''' example, "abc" with an empty password gives 3×0=0, which disables the button. The function
    ''' always returns True.
    ''' </summary>
    Protected Function LoginDetailsChanged()

        If (Me.login_username.Text.Trim().Length * Me.login_password.Text.Trim().Length) > 0 Then
            btnLoginLogin.Enabled = True
            btnLoginLogin.BackColor = Color.LightSkyBlue
        Else
            btnLoginLogin.Enabled = False
            btnLoginLogin.BackColor = Color.Gray
        End If

        Return True

    End Function

    Protected Sub MoreOptions(ByVal sender As Object, ByVal e As EventArgs)


    End Sub

    ''' <summary>
    ''' The branch depends on lblUser's text. Logging out replaces the user and licensing objects
    ''' and clears the stored credentials so AutoLoginUser cannot log back in. It then reruns
    ''' LoadSubscription, which now takes the offline or not-logged-in branch, and
    ''' LoadSubscriptionStatus, which updates the buttons to match.
    ''' </summary>
    Protected Sub ProcessLoginRequest()


        Select Case lblUser.Text
            Case _CONST_USER_MESSAGE_LOGIN
                pnlLogin.Show()
            Case Else
                If MsgBox("Logout, are you sure?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    Try

                        UNIFIED_USER = New users

                        UNIFIED_LICENCING = New clsLicencing()
                        UNIFIED_LICENCING.ConnectToUnified()

                        lblUser.Text = _CONST_USER_MESSAGE_LOGIN
                        picLogin.Image = My.Resources.signin32white

                        clCommon.SaveReg("Registration", "username", "")
                        clCommon.SaveReg("Registration", "password", "")

                        Call LoadSubscription()

                        Call LoadSubscriptionStatus()

                    Catch ex As Exception
                        MsgBox("Error logging out, " & ex.Message)
                    End Try

                End If

        End Select

    End Sub
#End Region

#Region " Update options panel theme"

    ''' <summary>
    ''' Scaling is 1 + (DPI − 96)/100, using only the horizontal DPI. For example, 144 DPI gives
    ''' 1.48 and 96 DPI gives 1. The stored form and panel sizes are multiplied in place by this
    ''' factor and capped at the primary screen's dimensions.
    ''' </summary>
    Protected Function GetScreenScaling() As Boolean
        Try
            Dim g As System.Drawing.Graphics = Me.CreateGraphics
            Dim dpiX As Single = g.DpiX
            Dim dpiY As Single = g.DpiY
            g.Dispose()
            CURRENT_SCREEN_SCALING = 1 + ((dpiX - 96) / 100)


            _FORM_WIDTH = Math.Min(Screen.PrimaryScreen.Bounds.Width, _FORM_WIDTH * CURRENT_SCREEN_SCALING)
            _FORM_HEIGHT = Math.Min(Screen.PrimaryScreen.Bounds.Height, _FORM_HEIGHT * CURRENT_SCREEN_SCALING)
            _RIGHT_PANEL_WIDTH = Math.Min(Screen.PrimaryScreen.Bounds.Width, _RIGHT_PANEL_WIDTH * CURRENT_SCREEN_SCALING)

            Return True

        Catch ex As Exception

            Return False

        End Try

    End Function

    ''' <summary>
    ''' Applies the sizes from GetScreenScaling, so that method has to run first. Sync buttons are
    ''' placed a scaled margin in from the panel's right edge.
    ''' </summary>
    Protected Function ResizeFormElements() As Boolean

        Try

            Me.Width = _FORM_WIDTH
            Me.Height = _FORM_HEIGHT

            lblUpdateVersion.Width = _FORM_WIDTH - _CONST_UPDATE_LINK_SIZE

            With pnlHome
                .Width = _RIGHT_PANEL_WIDTH

                clCommon.Center(picHomeLogo, pnlHome, PrisaVel.clsPrisaVel.AlignmentType.Horizontal)
                labHomeVersion.Width = .Width
                lblHomeSubscriptionStatus.Width = .Width
                lblHomeRenewLink.Width = .Width

                clCommon.Center(pnlHomeButtons, pnlHome, PrisaVel.clsPrisaVel.AlignmentType.Horizontal)

            End With

            With pnlSync
                .Width = _RIGHT_PANEL_WIDTH

                ' With a scaling of 1.48, each margin constant grows by 48 percent before it is
                ' subtracted from the panel width.
                prgTaskProgress.Width = (.Width - (_CONST_PROGRESS_MARGIN * CURRENT_SCREEN_SCALING))

                btnContinuous.Left = (.Width - (_CONST_BTNCONTINOUS_MARGIN * CURRENT_SCREEN_SCALING))
                btnQuickSync.Left = (.Width - (_CONST_BTNQUICK_MARGIN * CURRENT_SCREEN_SCALING))
                btnFullSync.Left = (.Width - (_CONST_BTNFULLSYNC_MARGIN * CURRENT_SCREEN_SCALING))

                btnCancel.Left = (.Width - (_CONST_BTNCANCEL_MARGIN * CURRENT_SCREEN_SCALING))

            End With

            pnlUpdates.Width = _RIGHT_PANEL_WIDTH

            pnlOptions.Width = _RIGHT_PANEL_WIDTH

            ' The option buttons sit 100 unscaled pixels in from the options panel's right edge.
            picButtonOptionsGeneral.Left = pnlOptions.Width - 100
            picButtonOptionsCart.Left = pnlOptions.Width - 100
            picButtonOptionsAccounting.Left = pnlOptions.Width - 100
            picButtonOptionsCustom.Left = pnlOptions.Width - 100
            picButtonOptionsLog.Left = pnlOptions.Width - 100

            ' These label widths come from fixed defaults times the scaling, independent of the
            ' form width used earlier.
            lblVersion.Width = _VERSION_DEFAULT_LABEL_WIDTH * CURRENT_SCREEN_SCALING
            lblUpdateVersion.Width = _VERSION_UPDATE_DEFAULT_LABEL_WIDTH * CURRENT_SCREEN_SCALING
            lblSubscription.Width = _SUBSCRIPTION_DEFAULT_UPDATE_LABEL_WIDTH * CURRENT_SCREEN_SCALING


            Return True

        Catch ex As Exception

            Return False

        End Try

    End Function

#End Region

End Class
