' Connects to a WooCommerce store's REST API through the WooCommerceNET library, and optionally to
' the WordPress API with OAuth tokens. NewConnect builds the RestAPI objects from the parameters.
' It then proves the connection by fetching the system status through a WCObject that matches the
' API version. Reconnect repeats only that probe on the existing RestAPI. Both make up to three
' attempts, log the final error instead of throwing, and return False on any failure.
Namespace Tables

    Public Class clsWooCommerceConnection

        Inherits clsDatabase

        Public Overrides Function NewConnect(ByVal ConnectionParams As GEParams) As Boolean

            Dim CompanyParams As GEWoocommerceParams = ConnectionParams
            Dim cnt As Integer = 0

            While (True)
                Try
                    cnt = cnt + 1
                    Dim isSecure As Boolean

                    isSecure = (Left(CompanyParams.API_URL.ToUpper.Trim, 5) <> "HTTPS")

                    Dim OAuth As Boolean
                    With CompanyParams
                        ' The product of the four lengths is above zero only when all four
                        ' WordPress values are non-empty. Lengths 10, 20, 0 and 5 give 0, so no
                        ' WordPress connection is made. A value of Nothing throws here and goes
                        ' through the retry path.
                        OAuth = (.wp_client_key.Length * .wp_client_secret.Length * .wp_oauth_secret.Length * .wp_oauth_token.Length) > 0
                    End With

                    ' Handle connection
                    _WooCommerceConnection = New WooCommerceNET.RestAPI(CompanyParams.API_URL.ToString,
                                                                        CompanyParams.API_KEY,
                                                                        CompanyParams.API_Secret,
                                                                        isSecure)

                    ' Handle wordpress api connection if used
                    If OAuth = True Then
                        _WordpressConnection = New WooCommerceNET.RestAPI(CompanyParams.wp_api_url,
                                                                          CompanyParams.wp_client_key,
                                                                          CompanyParams.wp_client_secret,
                                                                          False)

                        ' Set the token and token_secret, this will handle the rest by itself.
                        _WordpressConnection.oauth_token = CompanyParams.wp_oauth_token
                        _WordpressConnection.oauth_token_secret = CompanyParams.wp_oauth_secret
                    End If

                    Dim wc As Object
                    If Not IsNothing(_WooCommerceConnection) Then
                        ' The WCObject generation must match the version the RestAPI reports. An
                        ' unknown version returns False at once, without a retry.
                        Select Case _WooCommerceConnection.Version
                            Case WooCommerceNET.APIVersion.Version3
                                wc = New WooCommerceNET.WooCommerce.v3.WCObject(_WooCommerceConnection)
                            Case WooCommerceNET.APIVersion.Version2
                                wc = New WooCommerceNET.WooCommerce.v2.WCObject(_WooCommerceConnection)
                            Case WooCommerceNET.APIVersion.Version1
                                wc = New WooCommerceNET.WooCommerce.v1.WCObject(_WooCommerceConnection)
                            Case Else
                                Return False
                        End Select
                    Else
                        Return False
                    End If

                    ' The system status request is the real connectivity test. Result blocks until
                    ' the request completes, and a Nothing result counts as a failed connect.
                    If IsNothing(wc.SystemStatus.GetAll.Result) Then Return False
                    Return True

                Catch ex As Exception
                    ' IndexOf below 1 means "password" does not appear after the first character
                    ' of the message. A message "timeout" (-1) is retried until the third attempt,
                    ' while "Invalid password" (8) stops at once.
                    If cnt < 3 And ex.Message.IndexOf("password") < 1 Then
                        Continue While
                    Else
                        ' The error is logged as critical and not thrown, so callers learn only
                        ' that the result is False.
                        _LogErrors.AddGenericError(ex, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.Critical, "", "")
                        Return False
                    End If
                End Try
                Exit While
            End While
        End Function

        Public Overrides Function Reconnect() As Boolean
            Dim cnt As Integer = 0
            While (True)
                Try
                    ' Reconnect needs the RestAPI left by NewConnect and returns False without a
                    ' retry when it is missing. It rebuilds neither that object nor the WordPress
                    ' connection.
                    If IsNothing(_WooCommerceConnection) Then Return False
                    cnt = cnt + 1
                    Dim wc As Object
                    If Not IsNothing(_WooCommerceConnection) Then
                        Select Case _WooCommerceConnection.Version
                            Case WooCommerceNET.APIVersion.Version3
                                wc = New WooCommerceNET.WooCommerce.v3.WCObject(_WooCommerceConnection)
                            Case WooCommerceNET.APIVersion.Version2
                                wc = New WooCommerceNET.WooCommerce.v2.WCObject(_WooCommerceConnection)
                            Case WooCommerceNET.APIVersion.Version1
                                wc = New WooCommerceNET.WooCommerce.v1.WCObject(_WooCommerceConnection)
                            Case Else
                                Return False
                        End Select
                    Else
                        Return False
                    End If

                    ' Same probe and retry rule as NewConnect, so a reconnect makes a live request
                    ' and up to three attempts.
                    If IsNothing(wc.SystemStatus.GetAll.Result) Then Return False

                    Return True

                Catch ex As Exception
                    If cnt < 3 And ex.Message.IndexOf("password") < 1 Then
                        Continue While
                    Else
                        _LogErrors.AddGenericError(ex, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.Critical, "", "")
                        Return False
                    End If
                End Try
                Exit While
            End While
        End Function

        ''' <summary>
        ''' Only the WooCommerce connection is dropped, and _WordpressConnection is kept. The result
        ''' is True.
        ''' </summary>
        Public Overrides Function Disconnect() As Boolean
            _WooCommerceConnection = Nothing
            Return True
        End Function

        Public Overrides Function GetFieldValue(sTable As String, sSearchField As String, sReturnField As String, sSearchValue As String) As String
            Throw New NotImplementedException()
        End Function

    End Class

End Namespace
