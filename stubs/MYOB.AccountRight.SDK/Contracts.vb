' Stand-in for the MYOB AccountRight SDK, written from the calls that RalleBex and IxraVel make.
' The company file list entry and the tokens of an OAuth sign-in.
Imports Newtonsoft.Json

Namespace Contracts

    Public Class CompanyFile
        Public Property Id As Guid
        Public Property Name As String
        Public Property LibraryPath As String
        Public Property ProductVersion As String
        Public Property Uri As Uri
    End Class

    ''' <summary>The answer of the sign-in server's token endpoint.</summary>
    Public Class OAuthTokens
        <JsonProperty("access_token")>
        Friend Property AccessToken As String
        <JsonProperty("refresh_token")>
        Friend Property RefreshToken As String
        <JsonProperty("token_type")>
        Friend Property TokenType As String
        <JsonProperty("expires_in")>
        Friend Property ExpiresIn As Integer
    End Class

End Namespace
