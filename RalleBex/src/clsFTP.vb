Imports System.Net

''' <summary>
''' The FTP client the image uploads use, over the framework's FtpWebRequest. Each call is its own
''' request; Connect checks the server and credentials by listing the root. Remote paths that do
''' not start with "/" are taken relative to the folder set by ChangeRemoteDir.
''' </summary>
Public Class clsFTP
    Public Property hostname As String = ""
    Public Property username As String = ""
    Public Property password As String = ""
    Public Property port As Integer = 21
    Public Property Passive As Boolean = True
    ''' <summary>
    ''' The file name GetLastModifiedTime asks about, in the current remote folder.
    ''' </summary>
    Public Property ListPattern As String = ""

    Protected _connected As Boolean = False
    Protected _remoteDir As String = "/"
    Protected _lastError As String = ""

    Public Function LastErrorText() As String
        Return _lastError
    End Function

    Public Function IsConnected() As Boolean
        Return _connected
    End Function

    Public Function Connect() As Boolean
        _remoteDir = "/"
        _connected = Send(WebRequestMethods.Ftp.ListDirectory, "/") <> 0
        Return _connected
    End Function

    Public Sub Disconnect()
        _connected = False
    End Sub

    Public Function ChangeRemoteDir(sRemoteDir As String) As FtpStatusCode
        Dim sDir As String = RemotePath(sRemoteDir)
        If Not sDir.EndsWith("/") Then sDir &= "/"
        Dim oStatus As FtpStatusCode = Send(WebRequestMethods.Ftp.ListDirectory, sDir)
        If oStatus <> 0 Then _remoteDir = sDir
        Return oStatus
    End Function

    ''' <summary>
    ''' Throws when the server cannot give the file's time, for example when it does not exist.
    ''' </summary>
    Public Function GetLastModifiedTime() As Date
        Dim oRequest As FtpWebRequest = NewRequest(WebRequestMethods.Ftp.GetDateTimestamp, RemotePath(ListPattern))
        Using oResponse As FtpWebResponse = DirectCast(oRequest.GetResponse(), FtpWebResponse)
            Return oResponse.LastModified
        End Using
    End Function

    ''' <summary>
    ''' Returns the server's closing status (226 or 250 on success), or 0 when the upload failed;
    ''' LastErrorText then holds why.
    ''' </summary>
    Public Function PutFile(sLocalFile As String, sRemoteFile As String) As FtpStatusCode
        Try
            Dim oRequest As FtpWebRequest = NewRequest(WebRequestMethods.Ftp.UploadFile, RemotePath(sRemoteFile))
            Dim bData As Byte() = IO.File.ReadAllBytes(sLocalFile)
            oRequest.ContentLength = bData.Length
            Using oStream = oRequest.GetRequestStream()
                oStream.Write(bData, 0, bData.Length)
            End Using
            Using oResponse As FtpWebResponse = DirectCast(oRequest.GetResponse(), FtpWebResponse)
                Return oResponse.StatusCode
            End Using
        Catch ex As Exception
            _lastError = ex.Message
            Return 0
        End Try
    End Function

    Protected Function Send(sMethod As String, sPath As String) As FtpStatusCode
        Try
            Using oResponse As FtpWebResponse = DirectCast(NewRequest(sMethod, sPath).GetResponse(), FtpWebResponse)
                Return oResponse.StatusCode
            End Using
        Catch ex As Exception
            _lastError = ex.Message
            Return 0
        End Try
    End Function

    Protected Function RemotePath(sPath As String) As String
        If sPath.StartsWith("/") Then Return sPath
        Return _remoteDir & sPath
    End Function

    Protected Function NewRequest(sMethod As String, sPath As String) As FtpWebRequest
        Dim oRequest As FtpWebRequest = DirectCast(WebRequest.Create("ftp://" & hostname & ":" & port & sPath), FtpWebRequest)
        oRequest.Method = sMethod
        oRequest.Credentials = New NetworkCredential(username, password)
        oRequest.UsePassive = Passive
        oRequest.UseBinary = True
        Return oRequest
    End Function
End Class
