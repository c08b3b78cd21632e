' Asks remote servers for version numbers over HTTPS: GetLatestVersion reads a dotted version
' string from an update server and parses it into a VersionDef, while getLatestSupportedVersion
' sends a support date to a licence server and reads a version from its JSON reply. Both set TLS
' 1.2 process-wide before their request, and each takes its base URL from an app setting, falling
' back to a built-in address when the setting is Nothing.
Imports System.IO
Imports ModTransfer

Public Class Version

    ''' <summary>
    ''' Any failure, including a reply with fewer than four dot-separated parts, throws a wrapped
    ''' exception instead of returning the zeroed defaults.
    ''' </summary>
    Public Function GetLatestVersion(ByVal sApplication As String, Optional ByVal sSubfolder As String = "") As VersionDef

        Dim results As VersionDef
        results.Major = 0
        results.Minor = 0
        results.Build = 0
        results.Revision = 0

        sSubfolder = sSubfolder.Trim
        ' A subfolder such as "beta" becomes "beta/" so that it joins cleanly before version.php;
        ' an empty subfolder adds nothing to the URL.
        If sSubfolder.Length > 0 Then
            If Not clCommon.Right(sSubfolder.Trim, 1) = "/" Then
                sSubfolder = sSubfolder & "/"
            End If
        End If

        Try

            Dim sVersion As String

            Application.DoEvents()

            ' force TLS on webrequests
            Net.ServicePointManager.SecurityProtocol = Net.SecurityProtocolType.Tls12


            ' Spaces are stripped from the application name, so "My App" is sent as app=MyApp.
            Dim oRequest = System.Net.WebRequest.Create(If(ModTransfer.AppSetting("UpdateServerUrl"), "https://www.northwindsoftware.example/updates/") & sSubfolder & "version.php?app=" & sApplication.Replace(" ", ""))

            Dim oResponse = oRequest.GetResponse()
            Dim oStream = oResponse.GetResponseStream()
            Dim oReader As New System.IO.StreamReader(oStream)

            sVersion = oReader.ReadToEnd()
            oReader.Close()
            oStream.Close()
            oResponse.Close()

            Dim aVerInfo As String() = sVersion.Split(".")

            Application.DoEvents()

            results.Major = aVerInfo(0)
            results.Minor = aVerInfo(1)
            results.Build = aVerInfo(2)
            results.Revision = aVerInfo(3)


        Catch ex As Exception
            ' The underlying error is kept as the InnerException.
            Throw New Exception("Sorry, unable to get latest version information from the server", ex)

        End Try


        Return results

    End Function

    ''' <summary>
    ''' Returns the reported version on an OK status, Nothing for a short or non-OK reply or a
    ''' failed request, and an empty string if an earlier step throws.
    ''' </summary>
    Function getLatestSupportedVersion(dExpiryDate As Date) As String


        If Not IsDate(dExpiryDate) Then
            Return "1.0.0.0"
        End If

        Dim clsMysqlNet As New RalleBex.Tables.clsMYSQL_NET
        Dim objVersion As New clsValraliaVersion
        Try
            Dim dSupportDate As Date = objVersion.getSupportDate


            Net.ServicePointManager.Expect100Continue = True
            ' force TLS on webrequests
            Net.ServicePointManager.SecurityProtocol = Net.SecurityProtocolType.Tls12

            Dim url = If(ModTransfer.AppSetting("LicenceServerUrl"), "https://www.northwindsoftware.example/") & "index.php?option=com_us_office&task=latestsupportedversion&controller=authenticate"


            ' The posted date comes from getSupportDate rather than the parameter.
            Dim postData As String = "expirydate=" & System.Web.HttpUtility.UrlEncode(clCommon.MYSQLDate(dSupportDate))

            Dim data As Byte() = System.Text.Encoding.UTF8.GetBytes(postData)
            Dim uri As New Uri(url)

            Dim contentType As String = "application/json"
            contentType = "application/x-www-form-urlencoded" 'default


            Dim sResponse As String = ""

            Try

                sResponse = modJSON.SendRequest(uri, data, contentType, "GET")

                ' A trimmed reply shorter than 10 characters is treated as no answer.
                If sResponse.Trim.Length < 10 Then
                    Return Nothing
                End If

                Dim objResponse As Object = Newtonsoft.Json.JsonConvert.DeserializeObject(sResponse)

                If objResponse("status") = "OK" Then
                    Dim objExtension As clsValraliaExtension = modunifiedextensions.ConvertResponsetoExtension(objResponse)
                    Return objExtension.version

                End If

            Catch ex As Exception
                ' The user is warned and the method then falls through to return Nothing.
                MsgBox("Warning, I was unable To Get the subscription from Northwind Software's Servers" & vbNewLine &
                   "For further assistance please contact Northwind Software on sales@northwindsoftware.example" & vbNewLine &
                   "[" & ex.Message & "]",
                   MsgBoxStyle.Exclamation)
            End Try
            Return Nothing


        Catch ex As Exception
            Return ""
        End Try

    End Function


    Public Structure VersionDef

        Dim Major As Integer
        Dim Minor As Integer
        Dim Build As Integer
        Dim Revision As Integer
    End Structure

End Class
