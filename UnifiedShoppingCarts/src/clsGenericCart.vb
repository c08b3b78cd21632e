' Uploads an item's main image, and optionally a thumbnail, to a web store over FTP and keeps the
' web-relative URLs of what was sent. UploadImage normalises the remote and web paths, then hands
' off to one source handler, chosen by which of the main image's path, encoded data or URL is set.
' The path and encoded handlers check their input and pass two local files to TransferTheImages.
' TransferTheImages calls ResizeImage or CopyImage, compares timestamps with the remote copy and
' puts the files. Every step reports failure as False.
Imports System.Net
Imports RalleBex
Imports RalleBex.Tables.GenericEntites

Public Class clsGenericCart

    ''' <summary>
    ''' Some failure paths return False without adding an entry here.
    ''' </summary>
    Public _logErrors As New clsErrorLogging
    ''' <summary>
    ''' This starts as Unknown and is only read here, through CartType.
    ''' </summary>
    Protected _CartType As clsGECartRegistryUpgrades.ShoppingCartTypes = clsGECartRegistryUpgrades.ShoppingCartTypes.Unknown
    ''' <summary>
    ''' Both URLs are set only after a successful FTP put and are relative to WebImagePath, without
    ''' RemotePath; a skipped or failed upload leaves the previous value.
    ''' </summary>
    Protected _sFullImageURL As String
    Protected _sThumbnailURL As String

    Public ReadOnly Property CartType As clsGECartRegistryUpgrades.ShoppingCartTypes
        Get
            Return _CartType
        End Get
    End Property

    Public ReadOnly Property sFullImageURL As String
        Get
            Return _sFullImageURL
        End Get
    End Property

    Public ReadOnly Property sThumbnailURL As String
        Get
            Return _sThumbnailURL
        End Get
    End Property

    Public Overridable Function UploadImage(clItem As GEItem, oParams As GEItemParams, Optional CreateThumbnail As Boolean = True) As Boolean

        Try

            If IsNothing(clItem.mainImage) Then Return False

            ' The trailing slashes let later code join the paths and the file name directly, so
            ' "/www" and "img" become "/www/" and "img/".
            If Right(oParams.RemotePath, 1) <> "/" Then oParams.RemotePath += "/"
            If Right(oParams.WebImagePath, 1) <> "/" Then oParams.WebImagePath += "/"

            ' The first source that isn't Nothing decides, and its result is returned even when
            ' False: an empty path string still goes to the path handler, and the encoded data is
            ' then never tried.
            Select Case IsNothing(clItem.mainImage.path)
                Case False
                    Return UploadImageFromPath(clItem, oParams, CreateThumbnail)
            End Select

            Select Case IsNothing(clItem.mainImage.encoded_image)
                Case False
                    Return UploadImageFromEncoded(clItem, oParams, CreateThumbnail)
            End Select

            Select Case IsNothing(clItem.mainImage.url)
                Case False
                    Return UploadImageFromUrl(clItem, oParams, CreateThumbnail)
            End Select

            Return False

        Catch ex As Exception
            _logErrors.AddGenericError(ex, Me.GetType.Name, Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.HighError)
            Return False
        End Try

    End Function

    Protected Overridable Function UploadImageFromPath(clItem As GEItem, oParams As GEItemParams, Optional CreateThumbnail As Boolean = True) As Boolean

        Try

            If IsNothing(clItem.mainImage) Then Return False

            If clItem.mainImage.path.Trim.Length = 0 Then Return False

            If clCommon.FileExists(clItem.mainImage.path) = False Then Return False

            ' With no separate thumbnail, the main image stands in for it, so the same file is
            ' checked and passed twice.
            If IsNothing(clItem.thumbImage) Then clItem.thumbImage = clItem.mainImage

            If clItem.thumbImage.path.Trim.Length = 0 Then Return False
            If clCommon.FileExists(clItem.thumbImage.path) = False Then Return False

            If IsNothing(oParams.FtpControl) Then Return False

            Dim sOrigFile As String = clItem.mainImage.path
            Dim sThumbnailFile As String = clItem.thumbImage.path

            Return TransferTheImages(clItem, oParams, sOrigFile, sThumbnailFile)

        Catch ex As Exception
            Return False
        End Try


    End Function
    Protected Overridable Function UploadImageFromEncoded(clItem As GEItem, oParams As GEItemParams, Optional CreateThumbnail As Boolean = True) As Boolean

        Try


            Try

                If IsNothing(clItem.mainImage) Then Return False

                If clItem.mainImage.encoded_image.Trim.Length = 0 Then Return False

                If IsNothing(clItem.thumbImage) Then clItem.thumbImage = clItem.mainImage

                If clItem.thumbImage.encoded_image.Trim.Length = 0 Then Return False

                ' Only the main image's data is decoded, and invalid Base64 throws and is logged
                ' below. The same bytes go into both temp files, so the thumbnail's encoded text
                ' is only checked for being non-empty.
                Dim byImage() As Byte = System.Convert.FromBase64String(clItem.mainImage.encoded_image)
                Dim sThumbnailPath = oParams.TempPath & "\original.jpg"
                IO.File.WriteAllBytes(sThumbnailPath, byImage)

                Dim sOrigPath As String = oParams.TempPath & "\thumbnail.jpg"
                IO.File.WriteAllBytes(sOrigPath, byImage)

                ' TempPath\original.jpg is passed as the main file and TempPath\thumbnail.jpg as
                ' the thumbnail file; both are overwritten on every call.
                Return TransferTheImages(clItem, oParams, sThumbnailPath, sOrigPath)

            Catch ex As Exception
                _logErrors.AddGenericError(ex, Me.GetType.Name, Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.HighError)
                Return False
            End Try

        Catch ex As Exception
            ' This is reached only if the inner handler itself throws, and it returns False
            ' without logging.
            Return False
        End Try

    End Function
    Protected Overridable Function UploadImageFromUrl(clItem As GEItem, oParams As GEItemParams, Optional CreateThumbnail As Boolean = True) As Boolean

        Return False

    End Function
    Protected Overridable Function TransferTheImages(clItem As GEItem, oParams As GEItemParams, sMainFile As String, sThumbnailFile As String) As Boolean
        Try

            Dim sImageName As String
            Dim sOrigName As String
            Dim sFTPFile As String

            Dim dNewLastWriteTime As Date
            Dim dOldLastWriteTime As Date

            Dim ftp = oParams.FtpControl

            ' ResizeImage works on the main file and CopyImage on the thumbnail file; a False from
            ' either is logged at medium severity and stops before any FTP work.
            If oParams.ResizeImage = True Then
                If ResizeImage(sMainFile, oParams) = False Then
                    _logErrors.AddGenericError(sender:=Me.GetType.Name, ProcName:=Reflection.MethodBase.GetCurrentMethod.Name, severity:=ErrorSeverity.MediumError, message:=ImageErrors)
                    Return False
                End If
            Else
                If CopyImage(sThumbnailFile, oParams) = False Then
                    _logErrors.AddGenericError(sender:=Me.GetType.Name, ProcName:=Reflection.MethodBase.GetCurrentMethod.Name, severity:=ErrorSeverity.MediumError, message:=ImageErrors)
                    Return False
                End If
            End If

            '' This is important: Must make a copy of the image name for the thumbnail before clCommon.MakeSKUSafe changes whatever variable passes in
            sImageName = Left(clCommon.MakeSKUSafe(clItem.sku) & Right(sMainFile, 4).ToLower, 100)
            ' The file put to the server is always TempPath\original.jpg, whatever sMainFile was.
            sOrigName = oParams.TempPath & "\original.jpg"
            sFTPFile = oParams.RemotePath & oParams.WebImagePath & sImageName


            Try
                dNewLastWriteTime = FileDateTime(sMainFile)
                ' Stripping the image name off again moves to RemotePath & WebImagePath before the
                ' remote modification time is read for sImageName.
                ftp.ChangeRemoteDir(Left(sFTPFile, Len(sFTPFile) - Len(sImageName)))
                ftp.ListPattern = sImageName
                dOldLastWriteTime = ftp.GetLastModifiedTime
            Catch ex As Exception
                ' If the remote time can't be read, the remote copy counts as one day older than
                ' the local file, which forces an upload. If the local time failed too,
                ' subtracting a day from its default date throws, so the remote time becomes a
                ' year ago and nothing is sent unless AlwaysUploadImages is set.
                Try
                    dOldLastWriteTime = DateAdd(DateInterval.Day, -1, dNewLastWriteTime)
                Catch ex2 As Exception
                    dOldLastWriteTime = DateAdd(DateInterval.Year, -1, Now)
                End Try
            End Try


            'Only send file if local is newer than remote, or oParams.AlwaysUploadImages is True
            If (oParams.AlwaysUploadImages = True) OrElse (DateDiff(DateInterval.Second, dNewLastWriteTime, dOldLastWriteTime) < 0) Then
                Select Case ftp.PutFile(sOrigName, sFTPFile)
                    Case FtpStatusCode.CommandOK, FtpStatusCode.ClosingData, FtpStatusCode.FileActionOK
                        ' WebImagePath "img/" and the name "ABC.jpg" give "img/ABC.jpg", while the
                        ' file itself went to RemotePath & "img/ABC.jpg".
                        _sFullImageURL = oParams.WebImagePath & sImageName
                    Case Else
                        _logErrors.AddGenericError(For_Computer:=clCommon.ComputerID, sender:="modNetsuiteFunctions", ProcName:=Reflection.MethodBase.GetCurrentMethod.Name, severity:=ErrorSeverity.HighError, message:="FTP Error - Can't upload file (" & sOrigName & " to " & sFTPFile & ") : " & ftp.LastErrorText)
                        Return False
                End Select

                If oParams.UploadThumbnail Then

                    ' If the "resized/" folder can't be entered, the call returns False even
                    ' though the main image was already uploaded.
                    Select Case oParams.FtpControl.ChangeRemoteDir(oParams.RemotePath & oParams.WebImagePath & "resized/")
                        Case FtpStatusCode.CommandOK, FtpStatusCode.ClosingData, FtpStatusCode.FileActionOK
                            '' continue
                        Case Else
                            _logErrors.AddGenericError(For_Computer:=clCommon.ComputerID, sender:="modNetsuiteFunctions", ProcName:=Reflection.MethodBase.GetCurrentMethod.Name, severity:=ErrorSeverity.HighError, message:="FTP Error - Change change to resized folder " & oParams.WebImagePath & "resized/: " & oParams.FtpControl.LastErrorText)
                            Return False
                    End Select

                    ' The name is clItem.sku, then "_r", then the thumbnail file's last four
                    ' characters lower-cased, so "ABC" and "thumbnail.jpg" give "ABC_r.jpg"; no
                    ' 100-character cut applies.
                    sImageName = clItem.sku & "_r" & Right(sThumbnailFile, 4).ToLower
                    sFTPFile = oParams.RemotePath & oParams.WebImagePath & "resized/" & sImageName
                    ' The thumbnail put always reads TempPath\small.jpg.
                    sOrigName = oParams.TempPath & "\small.jpg"

                    Select Case ftp.PutFile(sOrigName, sFTPFile)
                        Case FtpStatusCode.CommandOK, FtpStatusCode.ClosingData, FtpStatusCode.FileActionOK
                            _sThumbnailURL = oParams.WebImagePath & "resized/" & sImageName
                        Case Else
                            _logErrors.AddGenericError(For_Computer:=clCommon.ComputerID, sender:="modNetsuiteFunctions", ProcName:=Reflection.MethodBase.GetCurrentMethod.Name, severity:=ErrorSeverity.HighError, message:="FTP Error - Can't upload file (" & sOrigName & " to " & sFTPFile & ") : " & ftp.LastErrorText)
                            Return False
                    End Select

                End If


            End If

            ' True also covers the case where the remote copy was newer and nothing was sent.
            Return True

        Catch ex As Exception
            _logErrors.AddGenericError(ex, Me.GetType.Name, Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.HighError)
            Return False
        End Try
    End Function

End Class
