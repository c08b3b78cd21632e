Imports System.Net
Imports System.Reflection
Imports CookComputing.XmlRpc
Imports RalleBex

Namespace Magento.V1

''' <summary>
''' Base of the Magento 1 API classes. The calls go to MGConnection's ApiURL with its SessionID,
''' carrying the HTTP credentials that the last Login set.
''' </summary>
Public Class mg_object
    ''' <summary>
    ''' Not part of the data: no struct read carries it.
    ''' </summary>
    <XmlRpcMissingMapping(MappingAction.Ignore)>
    Public MGConnection As mg_connection

    Friend Shared LoginCredentials As ICredentials

    ''' <summary>
    ''' A proxy of interface T aimed at apiUrl, one request a connection.
    ''' </summary>
    Friend Shared Function Proxy(Of T As IXmlRpcProxy)(apiUrl As String) As T
        Dim oProxy As T = CType(XmlRpcProxyGen.Create(GetType(T)), T)
        oProxy.Url = apiUrl
        oProxy.Credentials = LoginCredentials
        oProxy.KeepAlive = False
        Return oProxy
    End Function

    ''' <summary>
    ''' Builds the gallery entries (type, name and base64 content) of the images, the same way the
    ''' Magento 2 classes do.
    ''' </summary>
    Public Function AddMediaGalleryEntry(ByVal oImages As Object(), ByVal sLabel As String, ByRef media_gallery_entries() As Magento.V2.MediaGalleryEntry) As Object
        Return New Magento.V2.MGWebsite().AddMediaGalleryEntry(oImages, sLabel, media_gallery_entries)
    End Function
End Class

''' <summary>
''' One Magento 1 API session: Login gives the session ID that every "call" carries.
''' </summary>
Public Class mg_connection
    Public Interface IConnection
        Inherits IXmlRpcProxy

        <XmlRpcMethod("login")>
        Function Login(ByVal username As String, ByVal apiKey As String) As String

        <XmlRpcMethod("endSession")>
        Function EndSession(ByVal sessionId As String) As Boolean
    End Interface

    Public ReadOnly Property ApiURL As String
    Public ReadOnly Property SessionID As String
    Public ReadOnly Property LogErrors As New clsErrorLogging

    ''' <summary>
    ''' Logs in with the parameters' URL, API user and key, and HTTP user and password. A refusal
    ''' or an error is logged to LogErrors and gives False.
    ''' </summary>
    Public Function Connect(oParams As GEMagento1Params) As Boolean
        Try
            _ApiURL = oParams.URL
            _SessionID = Login(oParams.URL, oParams.Username, oParams.Password, oParams.http_username, oParams.http_password)
            If IsNothing(_SessionID) OrElse _SessionID.ToUpper = "FALSE" Then
                _LogErrors.AddGenericError(Nothing, Me.GetType.Name, MethodBase.GetCurrentMethod.Name, ErrorSeverity.Err, "Unable to connect to Magento", oParams.URL)
                Return False
            End If
            Return True
        Catch ex As Exception
            _LogErrors.AddGenericError(ex, Me.GetType.Name, MethodBase.GetCurrentMethod.Name, ErrorSeverity.Err, ex.Message, oParams.URL)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns the session ID. The HTTP user and password, when given, are kept for every later
    ''' call.
    ''' </summary>
    Public Shared Function Login(apiUrl As String, apiUser As String, apiKey As String, httpUser As String, httpPass As String) As String
        If String.IsNullOrEmpty(httpUser) Then
            mg_object.LoginCredentials = Nothing
        Else
            mg_object.LoginCredentials = New NetworkCredential(httpUser, httpPass)
        End If
        Return mg_object.Proxy(Of IConnection)(apiUrl).Login(apiUser, apiKey)
    End Function

    Public Shared Function EndSession(apiUrl As String, sessionId As String) As Boolean
        Return mg_object.Proxy(Of IConnection)(apiUrl).EndSession(sessionId)
    End Function
End Class

End Namespace
