' Helpers for records from a web-service library and for FTP transfers: reading and adding custom
' field values on a CustomRecord, uploading files only when the remote copy is older, and mapping
' a country name to a Country enum value. Both transfer functions follow one pattern: build the
' remote path under the configured FTP remote directory, change to its folder, read the remote
' modified time with ListPattern set to the file name, and upload only if that time is earlier
' than the local one. Failures are logged to the passed clsErrorLogging and returned as False
' rather than thrown.
Imports RalleBex
Imports RalleBex.com.netsuite.webservices
Imports System.Net

Module modNetsuiteFunctions

    ''' <summary>
    ''' Returns the value of the first custom field whose scriptId matches, for string, select and
    ''' boolean fields; any other field type is returned as the field reference itself, and no match
    ''' or any error gives Nothing.
    ''' </summary>
    Function getNSCustomValue(ByRef CR As CustomRecord, sFieldName As String) As Object
        Try
            Dim oField As CustomFieldRef
            Dim sType As String

            For Each oField In CR.customFieldList
                If oField.scriptId = sFieldName Then
                    ' Types are compared by short name only, so a same-named type from another
                    ' namespace would also match.
                    sType = oField.GetType.Name

                    If sType = GetType(StringCustomFieldRef).Name Then
                        Return CType(oField, StringCustomFieldRef).value
                    ElseIf sType = GetType(SelectCustomFieldRef).Name Then
                        Return CType(oField, SelectCustomFieldRef).value
                    ElseIf sType = GetType(BooleanCustomFieldRef).Name Then
                        Return CType(oField, BooleanCustomFieldRef).value
                    Else
                        Return oField
                    End If
                End If
            Next

            Return Nothing
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Adds a field reference to the record's custom field list and returns False if anything
    ''' throws.
    ''' </summary>
    Function setNSCustomValue(ByRef CR As CustomRecord, oNewValue As CustomFieldRef) As Boolean
        Try
            If IsNothing(CR.customFieldList) Then
                ' A Nothing list is replaced with an empty array so AddToArray always receives an
                ' array.
                ReDim CR.customFieldList(-1)
            End If
            AddToArray(CR.customFieldList, oNewValue)

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Prepares the main image and a thumbnail, then uploads two local temp files: original.jpg
    ''' under the plain name and small.jpg under resized/ with "_r" inserted. A failed upload of the
    ''' first file is logged but the second is still tried, and the result is False if either
    ''' failed.
    ''' </summary>
    Function TransferNetsuiteImage(fimageFile As File, fthumbnailFile As File, ByRef ftpcontrol As clsFTP, ByVal sFolder As String, ByRef _logErrors As clsErrorLogging, ByVal CreateThumbnail As Boolean, ByVal sFileName As String) As Boolean
        Try
            Dim bMoved As Boolean = True

            ' Ensures the folder ends in "/" so the file name can be appended directly.
            If Right(sFolder, 1) <> "/" Then sFolder = sFolder & "/"

            Dim resizeImages As Boolean = VALRALIA_OPTIONS.ShoppingCart.Current.Items.resize_images
            'resize image
            Dim sTempPath As String
            Dim sRemotePath As String
            Dim dateLocalTime, dateRemoteTime As Date
            Dim remotedir = VALRALIA_OPTIONS.ShoppingCart.Current.FTP.ftp_remote_path
            Dim sOriginalFileName As String = ""

            TransferNetsuiteImage = False

            If IsNothing(fimageFile) Then
                _logErrors.AddGenericError(Nothing, "modNetsuiteFunctions", System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.WARNING, "Primary image is not set", "")
                Return False
            End If

            If IsNothing(fthumbnailFile) Then
                _logErrors.AddGenericError(Nothing, "modNetsuiteFunctions", System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.WARNING, "Thumbnail image is not set", "")
                Return False
            End If

            ' The resize_images option picks ResizeImage or CopyImage; either failure is logged
            ' with ImageErrors and stops the transfer before any upload.
            If resizeImages Then
                If ResizeImage(fimageFile.url, fthumbnailFile.url) = False Then
                    _logErrors.AddGenericError(Nothing, "modNetsuiteFunctions", System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.WARNING, ImageErrors, "")
                    Return False
                End If
            Else
                If CopyImage(fimageFile.url, fthumbnailFile.url) = False Then
                    _logErrors.AddGenericError(Nothing, "modNetsuiteFunctions", System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.WARNING, ImageErrors, "")
                    Return False
                End If
            End If


            ' An empty sFileName falls back to the image's own name, so the caller can rename the
            ' uploaded file.
            If sFileName = "" Then
                sOriginalFileName = fimageFile.name
            Else
                sOriginalFileName = sFileName
            End If

            'upload new images
            For ii = 1 To 2

                If ii = 2 Then
                    sTempPath = VALRALIA_OPTIONS.Transfers.temp_path + "\small.jpg"
                    ' Replace acts on every dot, for example "photo.jpg" becomes
                    ' "resized/photo_r.jpg", but "a.b.jpg" becomes "a_r.b_r.jpg".
                    sRemotePath = sFolder & "resized/" & sOriginalFileName.Replace(".", "_r.")
                Else
                    sTempPath = VALRALIA_OPTIONS.Transfers.temp_path + "\original.jpg"
                    sRemotePath = sFolder + sOriginalFileName
                End If
                ' Absolute paths are kept as given; relative ones get the configured remote
                ' directory in front, for example "/www/" plus "images/photo.jpg".
                If Left(sRemotePath, 1) <> "/" Then sRemotePath = remotedir & sRemotePath   'If its a relative path then include the remote dir

                'check if we need to transfer this image or not
                Try
                    ' Both passes compare against the main image's modified date.
                    dateLocalTime = fimageFile.lastModifiedDate
                    Dim sRemoteName As String = If(ii = 2, sOriginalFileName.Replace(".", "_r."), sOriginalFileName)
                    ' Cutting the name's length off the end leaves the directory, for example
                    ' "/www/images/photo.jpg" minus 9 characters gives "/www/images/".
                    ftpcontrol.ChangeRemoteDir(Left(sRemotePath, Len(sRemotePath) - Len(sRemoteName)))
                    ftpcontrol.ListPattern = sRemoteName
                    dateRemoteTime = ftpcontrol.GetLastModifiedTime
                Catch ex2 As Exception
                    Try
                        ' If the remote time can't be read, it is set one day before the local
                        ' time so the comparison below forces an upload; if the local date is
                        ' unset, subtracting a day from the minimum date throws and the inner
                        ' catch uses a year ago instead.
                        dateRemoteTime = DateAdd(DateInterval.Day, -1, dateLocalTime)   'If we can't get the datetime from the server then it probably doesnt exist so lets force the upload'
                    Catch
                        dateRemoteTime = DateAdd(DateInterval.Year, -1, Now) 'force the upload'
                    End Try
                End Try

                ' A negative difference means the remote copy is older, for example local 10:00:00
                ' and remote 09:59:30 give -30, so the file is uploaded; equal or newer remote
                ' times skip it.
                If DateDiff(DateInterval.Second, dateLocalTime, dateRemoteTime) < 0 Then
                    ' Only these three FTP status codes count as success; any other code is logged
                    ' with the client's last error text.
                    Select Case ftpcontrol.PutFile(sTempPath, sRemotePath)
                        Case FtpStatusCode.CommandOK, FtpStatusCode.ClosingData, FtpStatusCode.FileActionOK
                            'All good
                        Case Else
                            _logErrors.AddGenericError(Nothing, "modNetsuiteFunctions", System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.TRANSFER, "FTP Error - Can't upload file (" + sTempPath + " to " + sRemotePath + ") : " + ftpcontrol.LastErrorText, "")
                            bMoved = False
                    End Select
                End If
            Next
            Return bMoved
        Catch ex As Exception
            _logErrors.AddGenericError(ex, "modNetsuiteFunctions", System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.TRANSFER, "Unhandled Error", "")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Uploads one file through the local temp file file.dat when the remote copy is older,
    ''' returning True when the upload works or is not needed, and False on a failed download, a
    ''' failed upload or any error.
    ''' </summary>
    Function TransferNetsuiteFile(ByVal fNetsuiteFile As com.netsuite.webservices.File, ByRef ftpcontrol As clsFTP, ByVal sFolder As String, ByRef _logErrors As clsErrorLogging, clProduct As VM2_Product) As Boolean
        Try

            If Right(sFolder, 1) <> "/" Then sFolder = sFolder & "/"
            Dim sTempFolder As String = VALRALIA_OPTIONS.Transfers.temp_path
            ' The temp folder gets a trailing backslash so "file.dat" joins it as a path.
            If Right(sTempFolder, 1) <> "\" Then sTempFolder = sTempFolder & "\"

            Dim sTempPath As String = sTempFolder + "file.dat"

            Dim sRemotePath As String
            Dim dateLocalTime, dateRemoteTime As Date
            Dim remotedir As String = VALRALIA_OPTIONS.ShoppingCart.Current.FTP.ftp_remote_path
            Dim sOriginalFileName As String = ""

            sOriginalFileName = fNetsuiteFile.name

            sRemotePath = sFolder + sOriginalFileName
            If Left(sRemotePath, 1) <> "/" Then sRemotePath = remotedir & sRemotePath   'If its a relative path then include the remote dir


            'check if we need to transfer this image or not
            Try
                dateLocalTime = fNetsuiteFile.lastModifiedDate
                ' Same directory and time check as in TransferNetsuiteImage, using the file's own
                ' name and date.
                ftpcontrol.ChangeRemoteDir(Left(sRemotePath, Len(sRemotePath) - Len(sOriginalFileName)))
                ftpcontrol.ListPattern = sOriginalFileName
                dateRemoteTime = ftpcontrol.GetLastModifiedTime
            Catch ex2 As Exception
                Try
                    dateRemoteTime = DateAdd(DateInterval.Day, -1, dateLocalTime)   'If we can't get the datetime from the server then it probably doesnt exist so lets force the upload'
                Catch
                    dateRemoteTime = DateAdd(DateInterval.Year, -1, Now) 'force the upload'
                End Try
            End Try

            If DateDiff(DateInterval.Second, dateLocalTime, dateRemoteTime) < 0 Then
                ' The name passed to DownloadFile matches the temp file that PutFile reads next; a
                ' failed download returns False without a log entry here.
                If DownloadFile(fNetsuiteFile.url, "file.dat") Then
                    Select Case ftpcontrol.PutFile(sTempPath, sRemotePath)
                        Case FtpStatusCode.CommandOK, FtpStatusCode.ClosingData, FtpStatusCode.FileActionOK
                            'All good
                        Case Else
                            _logErrors.AddGenericError(Nothing, "modNetsuiteFunctions", System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.TRANSFER, "FTP Error - Can't upload file (" + sTempPath + " to " + sRemotePath + ") : " + ftpcontrol.LastErrorText, "")
                            Return False
                    End Select
                Else
                    Return False
                End If
            Else
                'Nothing to do file was last modified AFTER the netsuite file - shouldn't happen normally.
                Return True
            End If
            Return True
        Catch ex As Exception
            ' The log entry names the product SKU and the file so a failed transfer can be traced.
            _logErrors.AddGenericError(ex, "modNetsuiteFunctions", System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.TRANSFER, "Unhandled Error", "Item: " & clProduct.product_sku & ", File: " & fNetsuiteFile.name)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Finds a Country enum value by walking the values from 0 upward and comparing each name with
    ''' the input, returning 0 when nothing matches or an error occurs.
    ''' </summary>
    Function getCountryID(sCountryName As String) As Country
        Try
            Dim EnumFound As Boolean = False
            Dim i As Integer = 0
            Dim cValue As Country = 0

            ' Blank input returns 0 at once; Nothing input throws inside the Try and also gives 0.
            If sCountryName.Trim.Length = 0 Then Return 0

            ' An enum value with no defined name turns into its digits, so Val becomes nonzero and
            ' the loop ends after the last defined value.
            While Val(cValue.ToString) = 0
                ' Korean names split on "DEMOCRA": input containing it only matches a value name
                ' containing it, and input without it only matches a value name without it.
                If sCountryName.ToUpper.Contains("KOREA") AndAlso cValue.ToString.ToUpper.Contains("KOREA") Then
                    If sCountryName.ToUpper.Contains("DEMOCRA") AndAlso cValue.ToString.ToUpper.Contains("DEMOCRA") Then
                        Return cValue
                    ElseIf sCountryName.ToUpper.Contains("DEMOCRA") = False AndAlso cValue.ToString.ToUpper.Contains("DEMOCRA") = False Then
                        Return cValue
                    End If
                End If

                If sCountryName.ToUpper.Contains("MICRONESIA") AndAlso cValue.ToString.ToUpper.Contains("MICRONESIA") Then
                    Return cValue
                End If
                If sCountryName.ToUpper.Contains("TAIWAN") AndAlso cValue.ToString.ToUpper.Contains("TAIWAN") Then
                    Return cValue
                End If
                ' Special cases return the first value, in numeric order, whose name holds the
                ' keyword, before the exact-name test below is tried.
                If sCountryName.ToUpper.Contains("COOK ISLANDS") AndAlso cValue.ToString.ToUpper.Contains("COOK") And cValue.ToString.ToUpper.Contains("ISLANDS") Then
                    Return cValue
                End If
                If sCountryName.ToUpper.Contains("UNITED STATES OF AMERICA") AndAlso cValue.ToString.ToUpper.Contains("UNITEDSTATES") Then
                    Return cValue
                End If

                'Find out if array contains the name of sCountryName
                i += 1
                cValue = i
                ' The input is lowercased with spaces, commas and apostrophes removed and prefixed
                ' with "_", for example "New Zealand" gives "_newzealand", which must equal the
                ' lowercased value name.
                If cValue.ToString.ToLower.Trim = "_" & sCountryName.ToString.Trim.Replace(" ", "").Replace(",", "").Replace("'", "").ToLower Then
                    EnumFound = True
                    Exit While
                End If
            End While

            ' The special cases return directly, so only the exact-name match reaches this point
            ' with EnumFound set.
            If EnumFound Then
                Return cValue
            Else
                Return 0
            End If
        Catch ex As Exception
            Return 0
        End Try
    End Function

End Module
