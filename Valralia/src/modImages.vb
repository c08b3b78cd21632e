' Stages images in the configured temp folder as small.jpg and original.jpg. It does this either
' by scaling one source image to two size bounds, or by copying or downloading two files
' unchanged; a third function fetches any http URL into the same folder. The image functions
' delete the previous outputs first and return False, with a message in ImageErrors, if either
' file remains. ImageErrors is module state that callers read after a failure, and
' modTransfer.bolGlobalCancel is checked just before any source is read. Unexpected errors leave
' each function as a new Exception carrying the original message.
Imports System.IO.Compression
Imports System.IO
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Drawing.Bitmap

Module modImages
    ''' <summary>
    ''' Holds the message from the last failed call. ResizeImage and DownloadFile clear it on entry;
    ''' CopyImage does not.
    ''' </summary>
    Public ImageErrors As String
    ''' <summary>
    ''' Shared PictureBox that holds each resized bitmap while it is saved to disk.
    ''' </summary>
    Public TempPictureBox As New PictureBox

    ''' <summary>
    ''' Writes two JPEGs to temp_path from a local file or an http(s) source: small.jpg fits the
    ''' thumbnail bounds and original.jpg fits the image bounds. Returns False on cancel, on a
    ''' missing file (ImageErrors set) or when old output remains.
    ''' </summary>
    Public Function ResizeImage(ByVal imPath As String, Optional ByVal imThumbPath As String = "") As Boolean

        Try
            Dim FullSourceImage As Image

            ImageErrors = ""
            Dim strTempPath As String = modTransfer.VALRALIA_OPTIONS.Transfers.temp_path
            Try
                Kill(strTempPath & "\small.jpg")
            Catch ex As Exception

            End Try

            Try
                Kill(strTempPath & "\original.jpg")
            Catch ex As Exception

            End Try

            ' The deletes above ignore errors, so if either file still exists here the function
            ' stops rather than write over it.
            If Not (modTransfer.clCommon.FileExists(strTempPath & "\small.jpg") = True Or modTransfer.clCommon.FileExists(strTempPath & "\original.jpg") = True) Then

                ' dblHt holds thumbnail_width and dblWd holds thumbnail_height; below, they bound
                ' the small image's width and height.
                Dim dblHt As Integer = modTransfer.VALRALIA_OPTIONS.ShoppingCart.Current.Items.thumbnail_width
                Dim dblWd As Integer = modTransfer.VALRALIA_OPTIONS.ShoppingCart.Current.Items.thumbnail_height

                Dim dblHeight As Integer = modTransfer.VALRALIA_OPTIONS.ShoppingCart.Current.Items.image_height
                Dim dblWidth As Integer = modTransfer.VALRALIA_OPTIONS.ShoppingCart.Current.Items.image_width

                Try
                    If modTransfer.bolGlobalCancel Then Exit Function
                    If imPath.ToLower.Trim.Substring(0, 4) = "http" Then
                        Dim client As New Net.WebClient
                        Dim data As Byte() = client.DownloadData(imPath)
                        Dim stream As New IO.MemoryStream(data)
                        FullSourceImage = Bitmap.FromStream(stream)
                    Else
                        FullSourceImage = CType(Image.FromFile(imPath), Bitmap)
                    End If
                Catch ex As IO.FileNotFoundException
                    ImageErrors = "There was an error. Check the path to the image. " & imPath & " " & ex.Message
                    Exit Function
                End Try

                Dim ScaleHt As Single
                Dim ScaleWd As Single


                If Not IsNothing(FullSourceImage) Then


                    ' Each scale starts as the width bound over the source width, capped at 1 so
                    ' images are never enlarged. It is lowered further only when the scaled height
                    ' exceeds the height bound. E.g. a 1000x500 source with thumbnail 100x100
                    ' gives ScaleWd 0.1 and a 100x50 small image. With image bounds 800x300,
                    ' ScaleHt is 0.8, then 300/500 = 0.6, giving a 600x300 original.
                    If dblHt < FullSourceImage.Width Then
                        ScaleWd = CSng(dblHt / FullSourceImage.Width)
                    Else
                        ScaleWd = 1
                    End If

                    If dblWidth < FullSourceImage.Width Then
                        ScaleHt = CSng(dblWidth / FullSourceImage.Width)
                    Else
                        ScaleHt = 1
                    End If

                    If dblWd < ScaleWd * FullSourceImage.Height Then
                        ScaleWd = CSng(dblWd / FullSourceImage.Height)

                    End If

                    If dblHeight < ScaleHt * FullSourceImage.Height Then
                        ScaleHt = CSng(dblHeight / FullSourceImage.Height)
                    End If
                    ' Each output uses a single factor for both axes, so the aspect ratio is kept.
                    Dim NewBitmap As New Drawing.Bitmap(CInt(FullSourceImage.Width * ScaleWd), CInt(FullSourceImage.Height * ScaleWd))
                    Dim NewBitmap2 As New Drawing.Bitmap(CInt(FullSourceImage.Width * ScaleHt), CInt(FullSourceImage.Height * ScaleHt))
                    Dim g As Graphics = Graphics.FromImage(NewBitmap)
                    Dim g2 As Graphics = Graphics.FromImage(NewBitmap2)

                    g.DrawImage(FullSourceImage, 0, 0, NewBitmap.Width + 1, NewBitmap.Height + 1)
                    g2.DrawImage(FullSourceImage, 0, 0, NewBitmap2.Width + 1, NewBitmap2.Height + 1)
                    TempPictureBox.SizeMode = PictureBoxSizeMode.AutoSize

                    TempPictureBox.Image = NewBitmap

                    Try
                        ' The PictureBox image is swapped between the two saves. On a save
                        ' failure, every GDI object is disposed before rethrowing with the folder
                        ' in the message.
                        TempPictureBox.Image.Save(strTempPath & "\small.jpg", ImageFormat.Jpeg)

                        TempPictureBox.Image = NewBitmap2
                        TempPictureBox.Image.Save(strTempPath & "\original.jpg", ImageFormat.Jpeg)
                    Catch ex As Exception
                        g.Dispose()
                        g2.Dispose()
                        NewBitmap.Dispose()
                        NewBitmap2.Dispose()
                        FullSourceImage.Dispose()
                        Throw New Exception("Unable to save the temporary images to " & strTempPath, ex)
                    End Try

                    ' Processes pending window messages so the UI can repaint between images.
                    Application.DoEvents()

                    NewBitmap2.Dispose()
                    NewBitmap.Dispose()
                    g.Dispose()
                    g2.Dispose()
                    FullSourceImage.Dispose()
                Else
                    Throw New Exception("Unable to load source image")
                End If
                Return True
            Else
                ImageErrors = "Unable to remove the previous images" & imPath
                Return False
            End If

        Catch ex As Exception
            ' The new exception keeps the message and the inner exception; the caught exception
            ' itself is not attached.
            Throw New Exception(ex.Message, ex.InnerException)
        End Try

    End Function

    ''' <summary>
    ''' Places files unscaled: imThumbPath, defaulting to imPath, becomes small.jpg and imPath
    ''' becomes original.jpg. imPath alone decides whether both are downloaded or both are copied.
    ''' </summary>
    Public Function CopyImage(ByVal imPath As String, Optional ByVal imThumbPath As String = "") As Boolean

        Try
            If imThumbPath = "" Then imThumbPath = imPath

            Dim strTempPath As String = modTransfer.VALRALIA_OPTIONS.Transfers.temp_path
            Try
                Kill(strTempPath & "\small.jpg")
            Catch ex As Exception

            End Try

            Try
                Kill(strTempPath & "\original.jpg")
            Catch ex As Exception

            End Try
            If Not (modTransfer.clCommon.FileExists(strTempPath & "\small.jpg") = True Or modTransfer.clCommon.FileExists(strTempPath & "\original.jpg") = True) Then

                Try
                    If modTransfer.bolGlobalCancel Then Exit Function
                    If imPath.ToLower.Trim.Substring(0, 4) = "http" Then
                        My.Computer.Network.DownloadFile(imThumbPath, strTempPath & "\small.jpg")
                        My.Computer.Network.DownloadFile(imPath, strTempPath & "\original.jpg")
                    Else

                        ' File.Copy does not overwrite, which is why the destinations are deleted
                        ' and checked first.
                        System.IO.File.Copy(imThumbPath, strTempPath & "\small.jpg")
                        System.IO.File.Copy(imPath, strTempPath & "\original.jpg")

                    End If
                Catch ex As IO.FileNotFoundException
                    ImageErrors = "There was an error. Check the path to the image. " & imPath & " " & ex.Message
                    Exit Function
                End Try

                Return True
            Else
                ImageErrors = "Unable to remove the previous images" & imPath
                Return False
            End If

        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try

    End Function

    ''' <summary>
    ''' Fetches an http(s) URL into temp_path as sFileName, adding a trailing backslash when
    ''' missing. Returns False for non-http input or cancel; otherwise it reports whether the file
    ''' exists after the download.
    ''' </summary>
    Function DownloadFile(ByVal sURL As String, Optional ByVal sFileName As String = "file.dat") As Boolean

        Try
            Dim strTempPath As String = modTransfer.VALRALIA_OPTIONS.Transfers.temp_path
            ImageErrors = ""
            If Right(strTempPath, 1) <> "\" Then
                strTempPath &= "\"
            End If
            Try
                Kill(strTempPath & sFileName)
            Catch ex As Exception

            End Try

            Try
                If modTransfer.bolGlobalCancel Then Exit Function
                If sURL.ToLower.Trim.Substring(0, 4) = "http" Then
                    Dim w As New Net.WebClient
                    w.DownloadFile(sURL, strTempPath & sFileName)
                Else
                    Return False
                End If
            Catch ex As IO.FileNotFoundException
                ImageErrors = "There was an error. Check the path to the file. " & sURL & " " & ex.Message
                Exit Function
            End Try
            Return IO.File.Exists(strTempPath & sFileName)

        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try

    End Function

End Module
