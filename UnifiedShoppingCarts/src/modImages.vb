' Fills in a cart item's main and thumbnail images so that each carries a base64 encoding and,
' where possible, a file path in the temp folder. SetupImages drives the flow. It calls
' SaveEncodedImage to write supplied base64 data to disk, getEncodedImage to read a file or URL
' back as base64, and ResizeImage to produce a scaled thumbnail. ResizeImage, CopyImage and
' DownloadFile write fixed file names under oParams.TempPath and delete earlier copies first, so
' each call overwrites the previous output. The module-level TempPictureBox and ImageErrors are
' shared by every call.
Imports System.IO
Imports RalleBex
Imports RalleBex.Tables.GenericEntites
Imports UnifiedShoppingCarts.modUnifiedMagento.clCommon
Module modImages
    ''' <summary>
    ''' ResizeImage uses this to hold each scaled bitmap while it is saved to disk.
    ''' </summary>
    Public TempPictureBox As New PictureBox
    ''' <summary>
    ''' Holds the last failure message from ResizeImage, CopyImage or DownloadFile. ResizeImage and
    ''' DownloadFile clear it on entry, but CopyImage does not, so an older message can remain after
    ''' a CopyImage call.
    ''' </summary>
    Public ImageErrors As String
    ''' <summary>
    ''' Returns False when there is no main image or it has no encoded data, path or url, and also
    ''' when any exception is caught, since the empty Catch leaves the default False.
    ''' </summary>
    Public Function SetupImages(ByRef grItem As GEItem, oParams As GEItemParams) As Boolean
        Try

            ' A missing image name falls back to the item's SKU, passed through MakeSKUSafe.
            If IsNothing(grItem.mainImage) Then Return False
            If IsNothing(grItem.mainImage.name) Then
                grItem.mainImage.name = clCommon.MakeSKUSafe(grItem.sku)
            End If
            Dim ImgPath As String
            ' Select Case True takes the first true case, so encoded data wins over path, and path
            ' wins over url. For example, a main image with both a path and a url is encoded from
            ' the path and the url is ignored.
            Select Case True
                Case Not IsNothing(grItem.mainImage.encoded_image)
                    ' The temp file name is fixed, so every call overwrites it. The path is only
                    ' filled in when none was given and the save succeeded, so an existing path is
                    ' kept as it is.
                    ImgPath = oParams.TempPath & "\encoded_image.jpg"
                    If IsNothing(grItem.mainImage.path) Then
                        If SaveEncodedImage(grItem.mainImage.encoded_image, ImgPath) Then grItem.mainImage.path = ImgPath
                    End If
                Case Not IsNothing(grItem.mainImage.path)
                    ' getEncodedImage returns Nothing on any failure, so encoded_image can stay
                    ' empty while SetupImages still returns True.
                    grItem.mainImage.encoded_image = getEncodedImage(grItem.mainImage.path)
                Case Not IsNothing(grItem.mainImage.url)
                    grItem.mainImage.encoded_image = getEncodedImage(grItem.mainImage.url)
                Case Else
                    Return False
            End Select
            ' An empty thumbImage falls through to Case Else below, where the thumbnail is derived
            ' from the main image.
            If IsNothing(grItem.thumbImage) Then grItem.thumbImage = New GEItemImage
            Select Case True
                Case Not IsNothing(grItem.thumbImage.encoded_image)
                    ImgPath = oParams.TempPath & "\encoded_thumb_image.jpg"
                    If IsNothing(grItem.thumbImage.path) Then
                        If SaveEncodedImage(grItem.thumbImage.encoded_image, ImgPath) Then grItem.thumbImage.path = ImgPath
                    End If
                Case Not IsNothing(grItem.thumbImage.path)
                    grItem.thumbImage.encoded_image = getEncodedImage(grItem.thumbImage.path)
                Case Not IsNothing(grItem.thumbImage.url)
                    grItem.thumbImage.encoded_image = getEncodedImage(grItem.thumbImage.url)
                Case Else
                    'Either
                    '   they are both the same
                    '   the thumbImage was requested but no thumbImage specified, it will use mainImage by default
                    ImgPath = oParams.TempPath & "\small.jpg"
                    ' ImgPath is passed as sThumbFileName, so the thumbnail-sized output lands at
                    ' small.jpg, and the full-size copy goes to original.jpg in the temp folder.
                    If oParams.ResizeImage Then
                        Select Case True
                            Case Not IsNothing(grItem.mainImage.path)
                                ResizeImage(grItem.mainImage.path, oParams, , , ImgPath)
                                grItem.thumbImage.encoded_image = getEncodedImage(ImgPath)
                                grItem.thumbImage.path = ImgPath
                            Case Not IsNothing(grItem.mainImage.url)
                                ResizeImage(grItem.mainImage.url, oParams, , , ImgPath)
                                grItem.thumbImage.path = ImgPath
                                grItem.thumbImage.encoded_image = getEncodedImage(ImgPath)
                            Case Else
                                ' The main image has only encoded data here, so the thumbnail
                                ' becomes the same object as the main image, and changes to one
                                ' show in both.
                                grItem.thumbImage = grItem.mainImage
                        End Select
                    Else
                        ' Without resizing, the thumbnail is the main image object itself, so the
                        ' cases below re-encode the main image's own path or url.
                        If Not IsNothing(grItem.mainImage) Then grItem.thumbImage = grItem.mainImage
                        Select Case True
                            Case Not IsNothing(grItem.thumbImage.path)
                                grItem.thumbImage.encoded_image = getEncodedImage(grItem.thumbImage.path)
                            Case Not IsNothing(grItem.mainImage.url)
                                grItem.thumbImage.encoded_image = getEncodedImage(grItem.thumbImage.url)
                            Case Else
                                grItem.thumbImage = grItem.mainImage
                        End Select
                    End If
            End Select

            Return True
        Catch ex As Exception

        End Try
    End Function
    ''' <summary>
    ''' Loads the source from an http address or a file, computes two scale factors, and writes a
    ''' thumbnail-sized JPEG to sThumbFileName and a full-sized JPEG to sMainFileName. It returns
    ''' False on a failed delete or a missing file, and rethrows other errors.
    ''' </summary>
    Public Function ResizeImage(imPath As String, oParams As GEItemParams, Optional imThumbPath As String = "", Optional sMainFileName As String = "", Optional sThumbFileName As String = "") As Boolean
        Dim sTempPath As String
        Try
            'Define the default resolution for the images
            Dim fScaleFactor, fScaleFactorThumb As Single
            sTempPath = oParams.TempPath
            ' A trailing backslash is added so that the default file names below join correctly.
            If Right(sTempPath, 1) <> "\" Then sTempPath = sTempPath & "\"
            If sMainFileName = "" Then sMainFileName = sTempPath & "original.jpg"
            If sThumbFileName = "" Then sThumbFileName = sTempPath & "small.jpg"

            'reset any error handlers
            ImageErrors = ""

            ' When the source is the same file as the main output, it is first moved to a name
            ' prefixed with initial_ (built from ExtractPath and ExtractName), so the delete below
            ' does not destroy it.
            If sMainFileName = imPath Then
                Dim newPath As String = clCommon.ExtractPath(imPath) & "initial_" & clCommon.ExtractName(imPath)
                Try
                    If (System.IO.File.Exists(newPath)) Then Kill(newPath)
                Catch ex As Exception

                End Try
                System.IO.File.Move(imPath, newPath)
                imPath = newPath
            End If
            'delete the old images (may throw and error)
            Try
                ' Errors from Kill, such as a missing file, are ignored. The FileExists check that
                ' follows decides whether the old files are really gone.
                Kill(sThumbFileName)
            Catch ex As Exception
            End Try
            Try
                Kill(sMainFileName)
            Catch ex As Exception

            End Try

            'did the delete fail
            If clCommon.FileExists(sThumbFileName) Or clCommon.FileExists(sMainFileName) Then
                ImageErrors = "Unable to remove the previous images" & imPath
                Return False
            End If
            'Scale the image
            Dim newImage, newImageThumb As Bitmap
            Dim nWidth, nHeight, nFullWidth, NFullHeight As Integer
            'make sure we are working with numbers
            nWidth = Val(oParams.ThumbnailImageWidth)
            nHeight = Val(oParams.ThumbnailImageHeight)
            nFullWidth = Val(oParams.FullImageWidth)
            NFullHeight = Val(oParams.FullImageHeight)
            'Load the image file

            Dim oImage As Image
            Try
                ' Substring(0, 4) throws for paths shorter than four characters, and that error
                ' reaches the outer Catch.
                If imPath.ToLower.Trim.Substring(0, 4) = "http" Then
                    Dim oWC As Net.WebClient = New Net.WebClient()
                    Dim oData() As Byte = oWC.DownloadData(imPath)
                    Dim oMemoryStream As IO.MemoryStream = New IO.MemoryStream(oData)
                    oImage = Bitmap.FromStream(oMemoryStream)
                Else
                    oImage = CType(Bitmap.FromFile(imPath), Bitmap)
                End If
            Catch ex As IO.FileNotFoundException
                ImageErrors = "There was an error. Check the path to the image. " & imPath & " " & ex.Message
                ' Only FileNotFoundException is turned into a False return with ImageErrors set;
                ' any other load error is rethrown by the outer Catch.
                Exit Function
            End Try
            If oImage Is Nothing Then Throw New Exception("Unable to load source image")
            ' fScaleFactor uses the thumbnail limits and fScaleFactorThumb the full limits, and
            ' neither exceeds 1, so nothing is upscaled. For a 1000x500 source with 200x200
            ' thumbnail and 800x800 full limits, the factors are 0.2 and 0.8, giving 200x100 and
            ' 800x400.
            If nWidth < oImage.Width Then fScaleFactor = nWidth / oImage.Width Else fScaleFactor = 1

            If nFullWidth < oImage.Width Then fScaleFactorThumb = nFullWidth / oImage.Width Else fScaleFactorThumb = 1

            ' The height test uses the height already scaled by width. If it still exceeds the
            ' limit, the factor is recomputed from height alone. For a 500x1000 source and a
            ' 200x200 limit, 0.4 becomes 0.2, giving 100x200.
            If nHeight < fScaleFactor * oImage.Height Then
                fScaleFactor = nHeight / oImage.Height
            End If
            If NFullHeight < fScaleFactorThumb * oImage.Height Then
                fScaleFactorThumb = NFullHeight / oImage.Height
            End If

            'calculate the dimensions for the thumbnail
            newImage = New Bitmap(CInt(oImage.Width * fScaleFactor), CInt(oImage.Height * fScaleFactor))
            'calculate the dimenstions for the full size image
            newImageThumb = New Bitmap(CInt(oImage.Width * fScaleFactorThumb), CInt(oImage.Height * fScaleFactorThumb))
            'Create a new Graphic surface. This essentially draws the source image on to the bitmap or destination iamge.
            Dim newgrImage As Graphics = Graphics.FromImage(newImage)
            Dim newgrImage2 As Graphics = Graphics.FromImage(newImageThumb)
            newgrImage.DrawImage(oImage, 0, 0, newImage.Width + 1, newImage.Height + 1)
            newgrImage2.DrawImage(oImage, 0, 0, newImageThumb.Width + 1, newImageThumb.Height + 1)

            'Set the picture box to the correct size
            TempPictureBox.SizeMode = PictureBoxSizeMode.AutoSize
            TempPictureBox.Image = newImage
            'Save the images.
            Try
                ' newImage, scaled by the thumbnail limits, is saved to sThumbFileName first, and
                ' then newImageThumb, scaled by the full limits, is saved to sMainFileName.
                TempPictureBox.Image.Save(sThumbFileName, Imaging.ImageFormat.Jpeg)

                TempPictureBox.Image = newImageThumb
                TempPictureBox.Image.Save(sMainFileName, Imaging.ImageFormat.Jpeg)

            Catch ex As Exception
                ' The new exception keeps only the inner exception, so the save error's own
                ' message is not carried along.
                Throw New Exception("Unable to save the temporary images to " & oParams.TempPath, ex.InnerException)
            End Try
            Application.DoEvents()
            ' Disposal happens only on the success path; any earlier throw skips it.
            newImageThumb.Dispose()
            newImage.Dispose()
            newgrImage.Dispose()
            newgrImage2.Dispose()
            oImage.Dispose()

            Return True

        Catch ex As Exception
            ' The rethrow keeps the message and inner exception but not the original exception
            ' type or stack trace.
            Throw New Exception(ex.Message, ex.InnerException)
        End Try

    End Function
    ''' <summary>
    ''' Uses the same temp file names and delete check as ResizeImage but copies or downloads the
    ''' files unscaled. The thumbnail source defaults to the main source.
    ''' </summary>
    Public Function CopyImage(imPath As String, oParams As GEParams, Optional imThumbPath As String = "", Optional sMainFileName As String = "", Optional sThumbFileName As String = "") As Boolean
        Dim sTempPath As String
        Try
            sTempPath = oParams.TempPath
            If Right(sTempPath, 1) <> "\" Then sTempPath = sTempPath & "\"
            If sMainFileName = "" Then sMainFileName = sTempPath & "original.jpg"
            If sThumbFileName = "" Then sThumbFileName = sTempPath & "small.jpg"
            If imThumbPath = "" Then imThumbPath = imPath
            'delete the old images (may throw and error)
            Try
                Kill(sThumbFileName)
            Catch ex As Exception
            End Try
            Try
                Kill(sMainFileName)
            Catch ex As Exception

            End Try

            'did the delete fail
            If clCommon.FileExists(sThumbFileName) Or clCommon.FileExists(sMainFileName) Then
                ImageErrors = "Unable to remove the previous images" & imPath
                ' Exit Function returns False here, with ImageErrors set.
                Exit Function
            End If
            'Just copy the image

            'Are the images web based
            Try
                ' Only the main path decides between download and copy, so the thumbnail source is
                ' assumed to use the same scheme.
                If imPath.ToLower.Trim.Substring(0, 4) = "http" Then
                    My.Computer.Network.DownloadFile(imThumbPath, sThumbFileName)
                    My.Computer.Network.DownloadFile(imPath, sMainFileName)
                Else
                    ' File.Copy does not overwrite existing files; it can only succeed because
                    ' both targets were just removed.
                    IO.File.Copy(imThumbPath, sThumbFileName)


                    IO.File.Copy(imPath, sMainFileName)
                End If
            Catch ex As IO.FileNotFoundException
                ImageErrors = "There was an error. Check the path to the image. " & imPath & " " & ex.Message
                Exit Function
            End Try

            Return True
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try


    End Function
    ''' <summary>
    ''' Only http addresses are downloaded; anything else returns False without setting ImageErrors.
    ''' The backslash is appended to oParams.TempPath itself, so the caller's object keeps the
    ''' change.
    ''' </summary>
    Public Function DownloadFile(sURL As String, oParams As GEParams, Optional sFileName As String = "file.dat") As Boolean
        Try
            ImageErrors = ""
            If Right(oParams.TempPath, 1) <> "\" Then oParams.TempPath += "\"
            'delete the old file
            Try
                Kill(oParams.TempPath & sFileName)
            Catch ex As Exception

            End Try
            Try
                'read the image from a web file
                If sURL.ToLower.Trim.Substring(0, 4) = "http" Then
                    Dim myWebClient As Net.WebClient = New Net.WebClient()
                    myWebClient.DownloadFile(sURL, oParams.TempPath & sFileName)
                Else
                    Return False
                End If
            Catch ex As IO.FileNotFoundException
                ImageErrors = "There was an error. Check the path to the file. " & sURL & " " & ex.Message
                Exit Function
            End Try
            ' Success is judged by whether the target file exists after the download.
            Return IO.File.Exists(oParams.TempPath & sFileName)
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try

    End Function
    ''' <summary>
    ''' A well-formed absolute URI is downloaded; anything else is opened as a local file. Either
    ''' way the bytes are returned as base64, and any error returns Nothing.
    ''' </summary>
    Public Function getEncodedImage(sFileName As String) As String
        Try
            Dim aImage() As Byte
            If Uri.IsWellFormedUriString(sFileName, UriKind.Absolute) Then
                Dim myWebClient As Net.WebClient = New Net.WebClient()
                aImage = myWebClient.DownloadData(sFileName)
                Return clCommon.ToBase64(aImage)
            Else
                Dim oFileStream As FileStream = New FileStream(sFileName, FileMode.Open, FileAccess.Read, FileShare.Read)
                Dim oBR As BinaryReader = New BinaryReader(oFileStream)
                ' The whole file is read in one call, using the stream length as the byte count.
                aImage = oBR.ReadBytes(oFileStream.Length)
                oFileStream.Close()
                Return clCommon.ToBase64(aImage)
            End If
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' FileMode.Create replaces any existing file. The ASCII encoding only affects string writes,
    ''' so the decoded bytes are written unchanged. Any error returns False.
    ''' </summary>
    Public Function SaveEncodedImage(sEncodedImage As String, sFileName As String) As Boolean
        Try
            Dim oFileStream As FileStream = New FileStream(sFileName, FileMode.Create, FileAccess.Write)
            Dim oBW As BinaryWriter = New BinaryWriter(oFileStream, System.Text.Encoding.ASCII)
            Dim aImage() As Byte = clCommon.FromBase64(sEncodedImage)
            oBW.Write(aImage)
            oFileStream.Close()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

End Module
