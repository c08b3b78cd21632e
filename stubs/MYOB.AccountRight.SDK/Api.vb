' Stand-in for the MYOB AccountRight SDK, written from the calls that RalleBex and IxraVel make.
' Configuration, company file credentials, OAuth key holders and the API errors.
Imports Newtonsoft.Json

''' <summary>What the sign-in pages need to know about the registered API application.</summary>
Public Interface IApiConfiguration
    ReadOnly Property ClientId As String
    ReadOnly Property RedirectUrl As String
End Interface

''' <summary>
''' Where the AccountRight API answers and which application calls it. The one-argument form is
''' the local AccountRight server, which needs no sign-in.
''' </summary>
Public Class ApiConfiguration
    Implements IApiConfiguration

    Private ReadOnly _clientId As String
    Private ReadOnly _redirectUrl As String
    Friend ReadOnly ClientSecret As String
    Friend ReadOnly ApiBaseUrl As String
    Friend ReadOnly Proxy As IWebProxy

    Public Sub New(apiBaseUrl As String)
        Me.New(Nothing, Nothing, Nothing, apiBaseUrl, False, Nothing)
    End Sub

    Public Sub New(clientId As String, clientSecret As String, redirectUrl As String, apiBaseUrl As String, requiresOAuth As Boolean, proxy As IWebProxy)
        _clientId = clientId
        Me.ClientSecret = clientSecret
        _redirectUrl = redirectUrl
        Me.ApiBaseUrl = apiBaseUrl
        Me.Proxy = proxy
    End Sub

    Public ReadOnly Property ClientId As String Implements IApiConfiguration.ClientId
        Get
            Return _clientId
        End Get
    End Property

    Public ReadOnly Property RedirectUrl As String Implements IApiConfiguration.RedirectUrl
        Get
            Return _redirectUrl
        End Get
    End Property
End Class

''' <summary>The user name and password of one company file, sent with every request to it.</summary>
Public Class CompanyFileCredentials
    Friend ReadOnly Username As String
    Friend ReadOnly Password As String

    Public Sub New(username As String, password As String)
        Me.Username = username
        Me.Password = password
    End Sub
End Class

''' <summary>Holds the tokens of the signed-in user; the services send its access token.</summary>
Public Interface IOAuthKeyService
    Property OAuthResponse As Contracts.OAuthTokens
End Interface

Public Class SimpleOAuthKeyService
    Implements IOAuthKeyService

    Public Property OAuthResponse As Contracts.OAuthTokens Implements IOAuthKeyService.OAuthResponse
End Class

''' <summary>Hook for callers that build their own web requests; the services here make their own.</summary>
Public Interface IWebRequestFactory
End Interface

''' <summary>One error reported by the API.</summary>
Public Class [Error]
    Public Property Message As String
    Public Property AdditionalDetails As String
    Public Property ErrorCode As Integer
End Class

''' <summary>The API answered with an error status; the web exception is the inner exception.</summary>
Public Class ApiCommunicationException
    Inherits Exception

    Public ReadOnly Property Errors As IList(Of [Error])

    Friend Sub New(message As String, errors As IList(Of [Error]), inner As Exception)
        MyBase.New(message, inner)
        Me.Errors = If(errors, New List(Of [Error]))
    End Sub
End Class

''' <summary>The API refused the data sent (400 Bad Request) and said why.</summary>
Public Class ApiValidationException
    Inherits Exception

    Public ReadOnly Property Errors As IList(Of [Error])

    Friend Sub New(message As String, errors As IList(Of [Error]), inner As Exception)
        MyBase.New(message, inner)
        Me.Errors = If(errors, New List(Of [Error]))
    End Sub
End Class

''' <summary>The request went through but its answer could not be used.</summary>
Public Class ApiOperationException
    Inherits Exception

    Friend Sub New(message As String, Optional inner As Exception = Nothing)
        MyBase.New(message, inner)
    End Sub
End Class
