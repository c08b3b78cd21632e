' Part of the NetSuite options form: it holds encryption, screen-scaling and application option
' settings and switches which sign-in fields are shown. Changing the authentication type re-runs
' the visibility toggle, and loading form fields empties the combo item list before loading
' NetSuite details.
Imports System.Windows.Forms
Imports PrisaVel.Crypting
Imports RalleBex.Tables.CoreEntities
Imports RalleBex.RegOptions

Namespace Tables.GenericEntites.Netsuite
Partial Public Class NetsuiteOptions
    Inherits System.Windows.Forms.Form

#Region "Class Globals"
    ''' <summary>
    ''' Each of these three properties reads and writes its backing field directly, with no checks.
    ''' </summary>
    Public Property REGKEY_OPTIONS As EncryptionProperties
        Get
            Return _REGKEY_OPTIONS
        End Get
        Set(ByVal value As EncryptionProperties)
            _REGKEY_OPTIONS = value
        End Set
    End Property
    Public Property CURRENT_SCREEN_SCALING As Double
        Get
            Return _CURRENT_SCREEN_SCALING
        End Get
        Set(ByVal value As Double)
            _CURRENT_SCREEN_SCALING = value
        End Set
    End Property
    Public Property APPLICATION_OPTIONS As clsApplicationOptions
        Get
            Return _APPLICATION_OPTIONS
        End Get
        Set(ByVal value As clsApplicationOptions)
            _APPLICATION_OPTIONS = value
        End Set
    End Property

#End Region

    Private Sub auth_type_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles auth_type.SelectedIndexChanged
        ToggleAuthentication()
    End Sub

    Protected Sub ToggleAuthentication()
        Try
            ' hide or show passwords

            Dim toggleResult As Boolean = auth_type.SelectedIndex > 0
            ' Index 0 shows email and password; any later index shows the consumer key, consumer
            ' secret, token ID and token secret instead. With no selection the index is -1, so
            ' email and password stay visible.
            lblEmail.Visible = Not toggleResult
            email.Visible = Not toggleResult
            lblPassword.Visible = Not toggleResult
            password.Visible = Not toggleResult
            lblConsumerKey.Visible = toggleResult
            auth_consumer_key.Visible = toggleResult
            lblConsumerSecret.Visible = toggleResult
            auth_consumer_secret.Visible = toggleResult
            lblTokenSecret.Visible = toggleResult
            auth_token_secret.Visible = toggleResult
            lblTokenID.Visible = toggleResult
            auth_token_id.Visible = toggleResult

        Catch ex As Exception

        End Try
    End Sub


    Protected Sub LoadFormFields()
        ' The form's Tag and grpPanel1's Tag must be set before this runs, because ToString is
        ' called on both.
        Dim Params() As String = {PROFILE,
                              "Accounting",
                              Me.Tag.ToString,
                              Me.grpPanel1.Tag.ToString}

        ' Clearing comes first so LoadNetsuiteDetails starts from an empty ComboItemList.
        ComboItemList.Clear()
        LoadNetsuiteDetails()
    End Sub

End Class
End Namespace
